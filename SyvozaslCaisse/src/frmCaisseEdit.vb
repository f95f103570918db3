' Declares part of a form class derived from frmBaseRech; the fields hold its grid column
' descriptors, sale records keyed by integer, cell styles, text formats and two sorted breakdowns.
Imports Syvoza.slConnect
Imports C1.Win.C1FlexGrid
Imports Syvoza.slCommun
Imports Syvoza.slTools

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCaisseEdit
    Inherits Syvoza.slBaseGrid.frmBaseRech

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Private artColList As List(Of cGridColDesc)
    Private ventesColList As List(Of cGridColDesc)
    ''' <summary>
    ''' Dictionary rejects a duplicate key passed to Add with an exception, while assigning through
    ''' the indexer replaces the existing entry.
    ''' </summary>
    Private lstVentes As Dictionary(Of Integer, cVenteInfo)
    Private dateCurrentCaisse As String
    Private currentVTInfo As cVenteInfo
    Private csInfo As cCaisseInfo
    Private styleNoStock As CellStyle
    Private styleNormal As CellStyle
    Private styleCanceled As CellStyle
    Private styleRetour As CellStyle
    Private styleAcompte As CellStyle
    Private styleCarteCadeau As CellStyle
    Private styleRetourVt As CellStyle
    Private styleAcompteVt As CellStyle
    Private styleCarteCadeauVt As CellStyle
    Private styleFixedSize As CellStyle
    Private procGetStockArt As cProcExec
    Private montantDetaxe As Double
    Private remiseSoldes As Double
    Private allowChange As Boolean
    Private currentTicketPos As Integer
    ''' <summary>
    ''' Unlike every other field here, this one is Public, so code outside the class can read and
    ''' set it.
    ''' </summary>
    Public idCaisseCloture As Integer

    Private qteArtVente As Decimal
    Private lineFormat0 As String
    Private lineformat1 As String
    Private lineformat2 As String
    Private lineformat3 As String
    Private lineFormatRegl1 As String
    Private lineFormatRegl2 As String
    Private heureVente As String
    ''' <summary>
    ''' SortedDictionary yields its entries in key order using the default string comparer, which is
    ''' culture-sensitive.
    ''' </summary>
    Private ventilationCat As SortedDictionary(Of String, cVentilationLine)
    Private ventilationFourn As SortedDictionary(Of String, cVentilationLine)
    Private tr As CBaseTrace
    Private csOptList() As csList
End Class
