' Specializes a shared bon detail dialog for internal orders that leave a depot. The constructor
' fixes the bon mode, type and label, and InitializeDialog adjusts controls before handing over to
' the base dialog. CSV export and grid printing are overridden but fall back to the base behaviour
' unless their conditions hold. The export reads order lines from the ListBCLines procedure, adds
' the storage locations of each article and sorts the rows by location. The ticket print reads
' ListBCLinesForTicketPrint and totals the quantities. The purchase-price checkbox is saved and
' restored with the dialog options.
Imports System.Data.SqlClient
Imports System.IO

Imports Syvoza.slBase
Imports Syvoza.slConnect
Imports Syvoza.slCommun
Imports Syvoza.slTools

Public Class frmDetailBCInterne

    Public Sub New()

        InitializeComponent()

        szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid

        modeDeBon = ModeBon.eMoOutDepot

        typeBonText = My.Resources.TxtCommandeInterne
        typeDeBon = TypeBon.eTTypeBonCI

    End Sub

    Protected Overrides Sub InitializeDialog()
        SetIcon(My.Resources.BCI_Base_16)

        tbNum.Enabled = False
        ' Or evaluates both flags, so the discount box is locked in read-only mode or in barcode
        ' entry mode.
        If ReadOnlyMode Or modeSaisieCB Then
            tbRemise.Enabled = False
        End If

        colPVM = 0
        colPAExp = 8

        btPrintEtiq.Visible = False

        MyBase.InitializeDialog()

    End Sub

    Protected Overrides Sub ExportExcelGrid()
        ' The custom CSV runs only when the configuration flag is set, the warehouse manager is in
        ' use, the bon comes from the current depot and the grid has rows. Every other case uses
        ' the base export.
        If gDBConfigMgr.IsToto AndAlso _
           cBaseEntrepotMgr.IsInUse AndAlso _
           ((idSource = gIdDepot) AndAlso dataRows <> 0) Then

            Dim tmp As String = ""

            Dim lLigneCSV As New List(Of String)
            Dim lLignesCSV As New List(Of List(Of String))

            Dim nomFichier As String = ""
            ' The bon number plus ".csv" is offered as the default file name. An empty number
            ' leaves the suggestion blank.
            If Len(tbNum.Text.Trim) > 0 Then
                nomFichier = tbNum.Text.Trim & ".csv"
            End If
            nomFichier = cTools.GetSaveFileName("Fichier Excel (*.csv)|*.csv", "Nom du fichier d'exportation", "", nomFichier)

            ' A Nothing result from the save dialog skips the whole export.
            If Not nomFichier Is Nothing Then

                Using txCtx As New dcBonsDataContext(gDBConfigMgr.cxString)
                    Using xp As New cProcExec("ListBCLines")
                        xp.AddParam("id", IdBon)
                        Dim rx As SqlDataReader = xp.ExecReader()
                        While rx.Read
                            Dim idArt As Int64 = rx.GetInt64(0)
                            lLigneCSV = New List(Of String)
                            ' When either EAN option is set, the first field repeats reader column
                            ' 1, which is also written as the second field. Otherwise the first
                            ' field is the article id.
                            If (gGlobalOptions.UseEANFourn OrElse MyPoste.ShowEAN) Then
                                lLigneCSV.Add(rx.GetString(1))
                            Else
                                lLigneCSV.Add(idArt.ToString)
                            End If
                            lLigneCSV.Add(rx.GetString(1))
                            lLigneCSV.Add(rx.GetString(12))
                            lLigneCSV.Add(rx.GetString(2))
                            lLigneCSV.Add(rx.GetString(14))
                            lLigneCSV.Add(rx.GetString(5))
                            lLigneCSV.Add(rx.GetString(6))
                            lLigneCSV.Add(CStr(gGlobalOptions.QttValue(rx.GetDecimal(8))))
                            ' The article's locations are read into tmp and become the ninth
                            ' field, at index 8, which the sort below uses.
                            txCtx.EntrepotGetEmplacements(idArt, tmp)
                            lLigneCSV.Add(tmp)

                            lLignesCSV.Add(lLigneCSV)
                        End While
                        rx.Close()
                        rx = Nothing
                    End Using
                End Using

                ' Rows are ordered by location text so the file follows the warehouse layout. For
                ' example, "A02" comes before "B01". List.Sort is not stable, so rows with the
                ' same location may come out in any order.
                lLignesCSV.Sort(Function(x, y) x(8).CompareTo(y(8)))

                ' False overwrites any existing file. The header names nine columns, matching the
                ' nine fields added per row.
                Using sw As StreamWriter = New StreamWriter(nomFichier, False)
                    sw.WriteLine("code;EAN;Fournisseur;Modele;Observations;Couleur;Taille;Qtt;Emplacements")
                    For Each lig As List(Of String) In lLignesCSV
                        sw.WriteLine(String.Join(";", lig.ToArray))
                    Next
                End Using

            End If
        Else
            MyBase.ExportExcelGrid()
        End If

    End Sub

    Protected Overrides Sub ProcessPrintGrid()
        ' The workstation setting chooses between a receipt-printer ticket and the base grid
        ' print.
        If MyPoste.PrintRetroTicket Then
            PrintTicketRetro()
        Else
            MyBase.ProcessPrintGrid()
        End If
    End Sub

    Private Sub PrintTicketRetro()

        ' Fiscal printers cannot print bons, so the user is warned and nothing is printed.
        If Utils.UseFiscalPrinter() Then
            SyvozaMessage.Show(My.Resources.ImpressionDeBonsNonSupportéeSurUneImprimanteFiscale, My.Resources.TitleAttention)
            Return
        End If

        Using printer As New cTicketPrinter

            Dim nbCol As Integer

            If printer.IsOpen Then
                Dim total As Decimal

                Try
                    printer.PrintLn("Le " & lblDate.Text, TicketLineMode.DoubleSizeBit)
                    printer.LineFeed(1)

                    With sourceInfo
                        If .nom.Length <> 0 Then printer.PrintLn(.nom, TicketLineMode.DoubleWidthBit)
                        If .societe.Length <> 0 Then printer.PrintLn(.societe, TicketLineMode.DoubleWidthBit)
                        If .adress.Length <> 0 Then printer.PrintLn(.adress)
                        If .adress2.Length <> 0 Then printer.PrintLn(.adress2)
                        ' Postcode and town are tested together, so the line prints if either one
                        ' is present.
                        If (.codeP & .ville).Length <> 0 Then printer.PrintLn(.codeP & " " & .ville)
                        If .pays.Length <> 0 Then printer.PrintLn(.pays)
                        If .tel.Length <> 0 Then printer.PrintLn(.tel)
                        If .fax.Length <> 0 Then printer.PrintLn(.fax)
                        If .eMail.Length <> 0 Then printer.PrintLn(.eMail)
                    End With
                    printer.LineFeed(1)

                    With destInfo
                        Dim decalage As Integer

                        Dim bld As New System.Text.StringBuilder()

                        ' Only the fields printed below count toward the width. Phone, fax and
                        ' email are neither counted nor printed.
                        nbCol = Math.Max(.nom.Length, .societe.Length)
                        nbCol = Math.Max(nbCol, .adress.Length)
                        nbCol = Math.Max(nbCol, .adress2.Length)
                        nbCol = Math.Max(nbCol, (.codeP & " " & .ville).Length)
                        nbCol = Math.Max(nbCol, .pays.Length)

                        ' This right-aligns the recipient block on a 40-column ticket, with the
                        ' width capped at 30. For example, a longest field of 18 gives 22 spaces
                        ' of indent, and one of 45 gives 10.
                        decalage = 40 - Math.Min(30, nbCol)

                        bld.Append(" "c, decalage)

                        If .nom.Length <> 0 Then printer.PrintLn(bld.ToString & .nom, TicketLineMode.DoubleWidthBit)
                        If .societe.Length <> 0 Then printer.PrintLn(bld.ToString & .societe, TicketLineMode.DoubleWidthBit)
                        If .adress.Length <> 0 Then printer.PrintLn(bld.ToString & .adress)
                        If .adress2.Length <> 0 Then printer.PrintLn(bld.ToString & .adress2)
                        If (.codeP & .ville).Length <> 0 Then printer.PrintLn(bld.ToString & .codeP & " " & .ville)
                        If .pays.Length <> 0 Then printer.PrintLn(bld.ToString & .pays)
                    End With
                    printer.LineFeed(1)

                    printer.PrintLn(String.Format(My.Resources.TxtFormatBonDeCommandeInterneN0, tbNum.Text))
                    printer.LineFeed(1)
                    If gGlobalOptions.UseEANFourn Then
                        printer.PrintLn(My.Resources.TxtREFDESIGNATIONRESTE, TicketLineMode.Reversed)
                    Else
                        printer.PrintLn(My.Resources.TxtREFDESIGNATIONRESTEBis, TicketLineMode.Reversed)
                    End If

                    Using xp As New cProcExec("ListBCLinesForTicketPrint")
                        xp.AddParam("id", IdBon)
                        Dim rx As SqlDataReader = xp.ExecReader()
                        ' Both layouts fill 40 columns: 13+1+22+1+3 with the supplier EAN, or
                        ' 6+1+29+1+3 with the numeric article id.
                        If gGlobalOptions.UseEANFourn Then
                            While rx.Read
                                printer.PrintLn(String.Format("{0,-13} {1,-22} {2,3}", rx.GetString(1), rx.GetString(2), rx.GetDecimal(3)))
                                ' Quantities from column 3 are summed to give the total printed at
                                ' the end.
                                total += rx.GetDecimal(3)
                            End While
                        Else
                            While rx.Read
                                printer.PrintLn(String.Format("{0,-6} {1,-29} {2,3}", rx.GetInt64(0).ToString, rx.GetString(2), rx.GetDecimal(3)))
                                total += rx.GetDecimal(3)
                            End While
                        End If
                        rx.Close()
                        rx = Nothing
                    End Using
                    printer.LineFeed(1)
                    printer.PrintLn(String.Format(My.Resources.TxtTOTAL03, total), TicketLineMode.DoubleWidthBit)

                    printer.EndTicket()
                Catch ex As Exception
                    SyvozaMessage.Show(ex.Message, My.Resources.TitleAttention)
                End Try
            Else
                ' Opening the printer failed, so no ticket is started.
                cTicketPrinter.DisplayPrinterError()
            End If

        End Using

    End Sub

    Protected Overrides Sub SaveDialogOptions()
        MyBase.SaveDialogOptions()

        ' The base options are saved first, then this dialog's purchase-price display checkbox.
        gDialogOptMgr.SetOption(Me, chkAffichageDesPrixDachatExpediteur)

    End Sub

    Protected Overrides Sub LoadDialogOptions()
        MyBase.LoadDialogOptions()

        ' The saved state is restored only for users allowed to view purchase prices, with the
        ' current Checked value as the default. For other users the checkbox is hidden and keeps
        ' its existing state.
        If Utils.CanViewPA() Then
            gDialogOptMgr.GetOption(Me, chkAffichageDesPrixDachatExpediteur, chkAffichageDesPrixDachatExpediteur.Checked)
        Else
            chkAffichageDesPrixDachatExpediteur.Visible = False
        End If
    End Sub

End Class
