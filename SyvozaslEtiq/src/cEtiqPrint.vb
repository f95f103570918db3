' Starts label printing for one print option. It picks a label id for Produit, Fidel or ArtSpe
' printing. An id of 0 prints through the station's default file format. Any other id loads that
' label through cEtiqManager into an slEtiq.ucEtiq editor, which prints it. ArtSpe needs no
' station default: the _ARTSPE label is found by name, or created from its template the first
' time.
Imports System.Data.SqlClient
Imports Syvoza.slTools
Imports Syvoza.slCommun
Imports Syvoza.slConnect
Imports Syvoza.slBase.defs

Public Class cEtiqPrint
    Public Shared Sub StartPrint(ByVal type As slBase.EtiqPrintOpt, ByVal previewMode As Boolean, ByVal showMagSelection As Boolean)
        ' Because the variable is Static, the ArtSpe id is looked up or created once per process
        ' and reused afterwards. A value of -1 means it has not been looked up yet.
        Static ArtSpeEtiqId As Integer = -1
        Dim etiqId As Integer
        Select Case type
            Case slBase.EtiqPrintOpt.Produit
                If Utils.HasDefaultEtiq(typeEtiqEnum.product) = False Then
                    SyvozaMessage.Show(My.Resources.ErrorVeuillezDAbordSelectionnerUnFormatDEtiquetteAUtiliser, My.Resources.TitleImpressionEtiquettes, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                ' For Produit, the id stays 0 unless the station's format type is Etiq, so
                ' printing goes to PrintEtiqFile.
                If MyPoste.TypeFormatEtiqProduct = slBase.TypeFormatEtiq.Etiq Then
                    etiqId = MyPoste.DefaultProductEtiq
                End If
            Case slBase.EtiqPrintOpt.Fidel, slBase.EtiqPrintOpt.FidelDirect
                If Utils.HasDefaultEtiq(typeEtiqEnum.fidel) = False Then
                    SyvozaMessage.Show(My.Resources.ErrorVeuillezDAbordSelectionnerUnFormatDEtiquetteAUtiliserPourLesCartes, My.Resources.TitleImpressionEtiquettes, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                etiqId = MyPoste.DefaultFidelEtiq
            Case slBase.EtiqPrintOpt.ArtSpe

                If ArtSpeEtiqId = -1 Then
                    'Verifie qu'une étiquette utilisable avec les articles spécifique est présente
                    ArtSpeEtiqId = SqlUtils.GetIntegerFromBase("Select id FROM Etiq WHERE nom = '_ARTSPE'")
                    ' A result of 0 is taken to mean no _ARTSPE label exists. The template data is
                    ' created and copied under that name, and the id of the copy is cached.
                    If ArtSpeEtiqId = 0 Then
                        'Creation de l'étiquette pour les articles spécifiques
                        SqlUtils.ExecReturnProc("CreateDefaultArtSpeEtiqData", "idE", 0)

                        Using proc As New cProcExec("CopyEtiq")
                            proc.AddParam("srcName", "__ARTSPE__DEFAULT__")
                            proc.AddParam("dstName", "_ARTSPE")
                            proc.AddParam("idDest", 0, ParameterDirection.Output)
                            proc.Exec()
                            ArtSpeEtiqId = proc.IntParamValue("idDest")
                        End Using

                    End If
                End If
                etiqId = ArtSpeEtiqId
        End Select

        ' The id is also 0 for any option value that matches no Case above.
        If etiqId = 0 Then
            PrintEtiqFile(showMagSelection)
        Else
            PrintEtiqEditor(type, previewMode, showMagSelection, etiqId)
        End If
    End Sub

    Private Shared Sub PrintEtiqFile(ByVal showMagSelection As Boolean)
        Dim etiqFileFormat As New cEtiqFileFormatPrint
        If etiqFileFormat.Initialize(MyPoste.DefaultProductEtiqFileFormat) = True Then
            etiqFileFormat.StartPrint(showMagSelection)
        End If
    End Sub
    Private Shared Sub PrintEtiqEditor(ByVal type As slBase.EtiqPrintOpt, ByVal previewMode As Boolean, ByVal showMagSelection As Boolean, ByVal etiqId As Integer)
        ' Both the manager and the editor are disposed on every exit, including the early Exit Sub
        ' after a load error.
        Using mgr As New cEtiqManager(typeEtiqEnum.Aucun)
            Dim etiq As cEtiq
            Try
                etiq = mgr.LoadEtiq(etiqId)
            Catch ex As Exception
                SyvozaMessage.Show(My.Resources.ErrorLeFormatDEtiquetteParDefautEstIntrouvableVeuillezEn, My.Resources.TitleImpressionEtiquettes, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
                Select Case type
                    Case slBase.EtiqPrintOpt.Produit
                        MyPoste.DefaultProductEtiq = 0
                    Case slBase.EtiqPrintOpt.Fidel, slBase.EtiqPrintOpt.FidelDirect
                        MyPoste.DefaultFidelEtiq = 0
                End Select
                Exit Sub
            End Try

            Using etiqEditor As New slEtiq.ucEtiq()
                ' Printing only happens when Initialize accepts the label. For Fidel and
                ' FidelDirect, the option is passed on so the editor receives which of the two was
                ' chosen.
                If etiqEditor.Initialize(etiq) = True Then
                    Select Case type
                        Case slBase.EtiqPrintOpt.Produit
                            etiqEditor.EtiqPrintProduct(previewMode, showMagSelection)
                        Case slBase.EtiqPrintOpt.Fidel, slBase.EtiqPrintOpt.FidelDirect
                            etiqEditor.EtiqPrintFidel(previewMode, type)
                        Case slBase.EtiqPrintOpt.ArtSpe
                            etiqEditor.EtiqPrintArtSpe(previewMode)
                    End Select
                Else
                    SyvozaMessage.Show(My.Resources.ErrorLeFormatDEtiquettesEstIntrouvableEssayezDeRelancerL, My.Resources.TitleImpressionEtiquettes, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End Using
        End Using
    End Sub
End Class
