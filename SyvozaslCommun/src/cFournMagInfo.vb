' Loads one supplier's or shop's address, contact details, discount and tax identity. The
' constructor gets them through the GetMagInfo procedure and stores them in public fields that
' nothing refreshes afterwards. The fill methods copy those fields into C1 RenderTable cells for
' printed documents. FillAdressTable writes a sender block in the first column or a recipient
' block in the last column. FillClientLivrAdressTable treats the same id as a client and fetches a
' delivery address through GetClientInfo. It also writes labelled number, date, client number and
' VAT rows above. AddInfoToFooter hands the legal identifiers to the grid printer's footer. In
' every block, a line is written only when its value is non-empty, so empty fields leave no gaps.
Imports Syvoza.slConnect
Imports System.Data.SqlClient
Imports C1.C1Preview
Imports Syvoza.slBase

''' <summary>
''' Classe d'exploitation des informations d'adresse, incluant maintenant les informations fiscales
''' </summary>
Public Class cFournMagInfo

    Public id As Integer
    Public type As DestType
    Public nom As String
    Public adress As String
    Public adress2 As String
    Public codeP As String
    Public ville As String
    Public pays As String
    Public tel As String
    Public fax As String
    Public societe As String
    Public initiales As String
    Public remise As Double
    Public siret As String
    Public codeTVA As String
    Public codeAPE As String
    Public capital As String
    Public eMail As String
    ''' <summary>How VAT is invoiced to this destination, and the mention printed above the VAT totals.</summary>
    Public typeTVA As TypeTVA
    Public mentionFacture As String

    ''' <summary>
    ''' Constructeur
    ''' </summary>
    ''' <param name="id">Identifiant dans la base du fournissuer ou du magasin demande</param>
    Public Sub New(ByVal id As Integer)
        ' Kept because FillClientLivrAdressTable passes this same value as idClient.
        Me.id = id

        Using pe As New cProcExec("GetMagInfo")
            pe.AddParam("idFournMag", id, ParameterDirection.Input)

            pe.AddParam("type", ParameterDirection.Output)
            ' The numbers are the declared maximum lengths of the returned strings. Each one has a
            ' matching read after Exec.
            pe.AddParam("nom", "", 32, ParameterDirection.Output)
            pe.AddParam("adr", "", 50, ParameterDirection.Output)
            pe.AddParam("adr2", "", 50, ParameterDirection.Output)
            pe.AddParam("codeP", "", 10, ParameterDirection.Output)
            pe.AddParam("vil", "", 32, ParameterDirection.Output)
            pe.AddParam("pay", "", 20, ParameterDirection.Output)
            pe.AddParam("tel", "", 20, ParameterDirection.Output)
            pe.AddParam("fax", "", 20, ParameterDirection.Output)
            pe.AddParam("societe", "", 30, ParameterDirection.Output)
            pe.AddParam("initiales", "", 3, ParameterDirection.Output)
            pe.AddParam("remise", 0D, ParameterDirection.Output)
            pe.AddParam("siret", "", 15, ParameterDirection.Output)
            pe.AddParam("codeTVA", "", 30, ParameterDirection.Output)
            pe.AddParam("codeAPE", "", 30, ParameterDirection.Output)
            pe.AddParam("capital", "", 30, ParameterDirection.Output)
            pe.AddParam("email", "", 32, ParameterDirection.Output)
            pe.AddParam("typeTVA", 0, ParameterDirection.Output)
            pe.AddParam("mentionFacture", "", 255, ParameterDirection.Output)
            ' Output values exist only after Exec, so every read below must follow it.
            pe.Exec()

            ' The integer is cast without a range check, so an unknown code becomes an unnamed
            ' DestType value.
            Me.type = CType(pe.IntParamValue("type"), DestType)
            Me.nom = pe.StrParamValue("nom")
            Me.adress = pe.StrParamValue("adr")
            Me.adress2 = pe.StrParamValue("adr2")
            Me.codeP = pe.StrParamValue("codeP")
            Me.ville = pe.StrParamValue("vil")
            Me.pays = pe.StrParamValue("pay")
            Me.tel = pe.StrParamValue("tel")
            Me.fax = pe.StrParamValue("fax")
            Me.societe = pe.StrParamValue("societe")
            Me.initiales = pe.StrParamValue("initiales")
            Me.remise = pe.DblParamValue("remise")
            Me.siret = pe.StrParamValue("siret")
            Me.codeTVA = pe.StrParamValue("codeTVA")
            Me.codeAPE = pe.StrParamValue("codeAPE")
            Me.capital = pe.StrParamValue("capital")
            Me.eMail = pe.StrParamValue("email")
            Me.typeTVA = CType(pe.IntParamValue("typeTVA"), TypeTVA)
            Me.mentionFacture = pe.StrParamValue("mentionFacture")
        End Using
    End Sub


    ''' <summary>
    ''' Starts on the table's last existing row, in column 2, and moves down one row per written
    ''' value. A blank nom lets adress take its row.
    ''' </summary>
    Public Shared Sub FillSimpleAdressTable(ByVal adressTable As RenderTable, ByVal nom As String, ByVal adress As String)
        Dim rowIndex As Integer = adressTable.Rows.Count - 1

        If nom.Length Then
            adressTable.Cells(rowIndex, 2).Text = nom
            rowIndex += 1
        End If
        If adress.Length Then
            adressTable.Cells(rowIndex, 2).Text = adress
            rowIndex += 1
        End If
    End Sub


    ''' <summary>
    ''' Src and Left equal Expediteur, and Dest equals Destinataire, so comparisons against either
    ''' name match both.
    ''' </summary>
    Public Enum FillAddressTablePosition
        Expediteur
        Destinataire
        Src = Expediteur
        Dest = Destinataire
        ' l'expediteur est a gauche
        Left = Expediteur
    End Enum

    ''' <summary>
    ''' Remplir un tableau Rendertable d'adresse, a destination des états
    ''' </summary>
    ''' <param name="adressTable">Le tableau contenant les informations d'adresse</param>
    ''' <param name="position">La position du tableau dans le document: expediteur ou destinataire</param>
    Public Sub FillAdressTable(ByVal adressTable As RenderTable, ByVal position As FillAddressTablePosition)
        ' Ne pas ecrire les informations de l'expediteur si l'on imprime sur papier pre-imprime
        If MyPoste.UsePreformatedPaper AndAlso position = cFournMagInfo.FillAddressTablePosition.Expediteur AndAlso Me.type = DestType.Magasin Then Exit Sub

        ' The early exit above applies only to a shop shown as sender. Suppliers and recipients
        ' are always written.
        Dim colIndex As Integer
        Dim rowIndex As Integer
        Dim makeBold As Boolean

        ' L'expediteur est a gauche, en haut (0 comme colonne, dernier element comme premiere ligne)
        ' Le destinataire est a droite et le nom est ecrit sur l'avant derniere ligne (a cote de la date et du numero)
        If position = cFournMagInfo.FillAddressTablePosition.Expediteur Then
            colIndex = 0
            ' The sender block begins on the last existing row, so later lines go to row indexes
            ' beyond the table's current count.
            rowIndex = adressTable.Rows.Count - 1
            makeBold = False
        Else
            colIndex = adressTable.Cols.Count - 1
            ' Row 6 is the row where FillClientLivrAdressTable also places the name, below its
            ' four labelled rows and two spacer rows.
            rowIndex = 6
            makeBold = True
        End If

        If nom.Length Then
            adressTable.Cells(rowIndex, colIndex).Text = nom
            adressTable.Cells(rowIndex, colIndex).Style.FontBold = makeBold
            ' Adds to the cell's current size, so filling the same cell twice enlarges it twice.
            adressTable.Cells(rowIndex, colIndex).Style.FontSize += 2
            rowIndex += 1
        End If
        If societe.Length Then
            adressTable.Cells(rowIndex, colIndex).Text = societe
            rowIndex += 1
        End If
        If adress.Length Then
            adressTable.Cells(rowIndex, colIndex).Text = adress
            rowIndex += 1
        End If
        If adress2.Length Then
            adressTable.Cells(rowIndex, colIndex).Text = adress2
            rowIndex += 1
        End If
        ' Either part alone prints the line. For example, codeP "75001" with ville empty gives
        ' "75001 ".
        If (codeP & ville).Length Then
            adressTable.Cells(rowIndex, colIndex).Text = codeP + " " + ville
            rowIndex += 1
        End If
        If pays.Length Then
            adressTable.Cells(rowIndex, colIndex).Text = pays
            rowIndex += 1
        End If

        ' Phone, fax and mail lines are written only for the sender block.
        If position = cFournMagInfo.FillAddressTablePosition.Expediteur Then
            If tel.Length Then
                adressTable.Cells(rowIndex, colIndex).Text = "Tél: " & tel
                rowIndex += 1
            End If
            If fax.Length Then
                adressTable.Cells(rowIndex, colIndex).Text = "Fax: " & fax
                rowIndex += 1
            End If
            If eMail.Length Then
                adressTable.Cells(rowIndex, colIndex).Text = "Mail: " & eMail
                rowIndex += 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Labels go in column 1 and values in column 2 at fixed rows. The name, société and VAT code
    ''' come from the GetMagInfo values already held. The street, postcode, city, country and client
    ''' number come from GetClientInfo for the same id.
    ''' </summary>
    Public Sub FillClientLivrAdressTable(ByVal adressTable As RenderTable, Optional ByVal numBon As String = "", Optional ByVal dateBon As String = "")
        Dim rowIndex As Integer

        Using pe As New cProcExec("GetClientInfo")
            pe.AddParam("idClient", id, ParameterDirection.Input)
            pe.AddParam("adr", "", 50, ParameterDirection.Output)
            pe.AddParam("adr2", "", 50, ParameterDirection.Output)
            pe.AddParam("codeP", "", 10, ParameterDirection.Output)
            pe.AddParam("vil", "", 32, ParameterDirection.Output)
            pe.AddParam("pay", "", 20, ParameterDirection.Output)
            pe.AddParam("numCli", "", 15, ParameterDirection.Output)
            pe.Exec()

            ' The number and date rows are filled only when a date is given; a number without a
            ' date is dropped.
            If dateBon.Length Then
                adressTable.Cells(0, 1).Text = "N°:"
                adressTable.Cells(0, 2).Text = numBon
                adressTable.Cells(1, 1).Text = "Date:"
                adressTable.Cells(1, 2).Text = dateBon
            End If
            adressTable.Cells(2, 1).Text = "N° client:"
            adressTable.Cells(2, 2).Text = pe.StrParamValue("numCli")
            adressTable.Cells(3, 1).Text = "N° T.V.A.:"
            adressTable.Cells(3, 2).Text = codeTVA

            ' The two spacer rows get a single space, and the name block then starts at row 6.
            adressTable.Cells(4, 1).Text = " " : adressTable.Cells(5, 1).Text = " "
            rowIndex = 6

            If nom.Length Then
                adressTable.Cells(rowIndex, 2).Text = nom
                adressTable.Cells(rowIndex, 2).Style.FontBold = True
                adressTable.Cells(rowIndex, 2).Style.FontSize += 2
                rowIndex += 1
            End If
            If societe.Length Then
                adressTable.Cells(rowIndex, 2).Text = societe
                rowIndex += 1
            End If
            If pe.StrParamValue("adr").Length Then
                adressTable.Cells(rowIndex, 2).Text = pe.StrParamValue("adr")
                rowIndex += 1
            End If
            If pe.StrParamValue("adr2").Length Then
                adressTable.Cells(rowIndex, 2).Text = pe.StrParamValue("adr2")
                rowIndex += 1
            End If
            If (pe.StrParamValue("codeP") & pe.StrParamValue("vil")).Length Then
                ' Only the postcode is trimmed before joining.
                adressTable.Cells(rowIndex, 2).Text = Trim(pe.StrParamValue("codeP")) & " " & pe.StrParamValue("vil")
                rowIndex += 1
            End If
            If pe.StrParamValue("pay").Length Then
                adressTable.Cells(rowIndex, 2).Text = pe.StrParamValue("pay")
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Passes capital, SIRET, VAT code and APE code, in that order.
    ''' </summary>
    Public Sub AddInfoToFooter(ByVal cp As cGridPrinter)
        ' Ne pas ecrire les informations de l'expediteur si l'on imprime sur papier pre-imprime
        If MyPoste.UsePreformatedPaper Then Exit Sub

        cp.AddInfoToFooter(Me.capital, Me.siret, Me.codeTVA, Me.codeAPE)
    End Sub

End Class
