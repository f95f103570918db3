Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Input
Imports C1.Win.C1Command
Imports C1.Data
Imports System.Data.SqlClient

Imports Syvoza.slBase
Imports Syvoza.slConnect
Imports Syvoza.slBons.Utils
Imports Syvoza.slCommun
Imports Syvoza.slTools
Imports Syvoza.slBase.TypeRetro
Imports Syvoza.slStVt
Imports Syvoza.slStock

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCommande
    Inherits frmBaseDlg

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents UcModeRetrocession1 As Syvoza.slCommun.ucModeRetrocession
    Friend WithEvents pnTotauxExp As System.Windows.Forms.Panel
    Friend WithEvents C1Sizer6 As C1.Win.C1Sizer.C1Sizer
    Friend WithEvents C1Sizer7 As C1.Win.C1Sizer.C1Sizer
    Friend WithEvents chkPointe As System.Windows.Forms.CheckBox

#Region " Variables "
    ' ====== Parameters ======
    Protected typeDeBon As TypeBon
    ''' <summary>
    ''' This defaults to 0 until assigned.
    ''' </summary>
    Protected idExp As Integer

    ' ====== Data Storage ======
    Protected DSSaisie As C1DataSet
    ''' <summary>
    ''' These have the same types as the order (BC) and delivery-note (BL) views above, so either
    ''' pair can be held here.
    ''' </summary>
    Protected dvBon As C1DataView
    Protected dvLigneBon As C1DataView
    ''' <summary>
    ''' This defaults to False, meaning the form is not in model-edit mode until it is set.
    ''' </summary>
    Protected modelEdition As Boolean       ' Indique si on est en mode modification d'un modèle

    Protected rowsBon As ArrayList          ' Contains line idx of current model bons
    Protected numBons As ArrayList          ' Contains num bons Idx for the current model

    Protected idCurMod As Integer           ' Current model's Idx
    Protected idCurFourn As Integer         ' Current Provider's Idx
    Protected idGam As Integer

    'Stocke le plus petit Id des Articles SANS REFERENCES
    Private minIdArt As Long

    ' ====== Display itemization ======
    Private styleRecapDeleted As CellStyle
    ''' <summary>
    ''' This array stays Nothing until it is sized or assigned. Each element is a separate ArrayList
    ''' that must also be created before use.
    ''' </summary>
    Protected recapList() As ArrayList
    Private ffb As FlexFreezeBottom

    ' ====== Data cache ======
    Private destCount As Integer        ' Number of store

    ' ====== Retro Pricing ======
    Private retroInfoList As Dictionary(Of Integer, cRetroInfo)
    ''' <summary>
    ''' A Dictionary throws on Add with a key already present and on reading a missing key through
    ''' the indexer. Use ContainsKey or TryGetValue where a model may be absent.
    ''' </summary>
    Private remiseList As Dictionary(Of Integer, Double)

    ' ====== Stock & Stats Update trigger ======

#End Region

End Class
