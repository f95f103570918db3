' Runs a dialog that chooses the default label format for a product or loyalty label. The format
' comes either from editor-defined labels loaded through cEtiqManager, or from .fab files in the
' Etiq folder beside the executable. ShowDialog prepares the choices by checking a radio button.
' The CheckedChanged handlers then rebind the single list lstFormat to the matching source, and
' each handler remembers the other mode's selection. Editor loading can set cancelLaunch before
' the form is shown, in which case ShowDialog returns that result without displaying the form. On
' OK, ValidateForm writes the selection and port settings to MyPoste.
Imports Syvoza.slBase
Imports Syvoza.slBase.defs
Imports Syvoza.slTools
Imports Syvoza.slCommun
Imports System.Windows.Forms
Imports System.IO
Imports System.Security
Public Class frmDefaultEtiq
    Inherits frmBaseDlg

    ''' <summary>
    ''' Describes one label file. LongName is the full path and ShortName is the file name without
    ''' its extension, so a file named A.fab in the Etiq folder gives ShortName "A".
    ''' </summary>
    Private Class FileFormatItem

        Private mShortName As String
        Private mLongName As String

        Public Sub New(ByVal strlongName As String, ByVal strShortName As String)
            mShortName = strShortName
            mLongName = strlongName
        End Sub

        Public ReadOnly Property ShortName() As String
            Get
                Return mShortName
            End Get
        End Property

        Public ReadOnly Property LongName() As String
            Get
                Return mLongName
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return ShortName & " - " & LongName
        End Function

    End Class

    Private etiqMgr As cEtiqManager
    ''' <summary>
    ''' Holds the FileFormatItem entries that are bound to lstFormat in file mode.
    ''' </summary>
    Private fileFormatList As New ArrayList
    Private typeEtiq As typeEtiqEnum
    Private EtiqFileDirectory As String = _
        Application.StartupPath & "\Etiq"
    ''' <summary>
    ''' These save the list selection of the mode that is not shown, so switching back can restore
    ''' it. The value -1 means nothing has been saved yet.
    ''' </summary>
    Private keepEditorIndex As Integer = -1
    Private keepFileIndex As Integer = -1
    ''' <summary>
    ''' Stays None unless SelectEditorFormat decides not to show the form. Retry asks for the editor
    ''' instead, and Abort means there is nothing usable.
    ''' </summary>
    Private cancelLaunch As DialogResult = DialogResult.None

    ''' <summary>
    ''' Checking a radio button raises CheckedChanged and runs the matching Select routine before
    ''' MyBase.ShowDialog. That routine may set cancelLaunch. Loyalty labels can only use editor
    ''' formats, so file mode and the port control are disabled for them.
    ''' </summary>
    Public Shadows Function ShowDialog(ByVal typeEtiq As typeEtiqEnum) As DialogResult
        Me.typeEtiq = typeEtiq
        If typeEtiq = typeEtiqEnum.fidel Then
            rbFormatEditor.Checked = True
            rbFormatFile.Enabled = False
            Me.UcPrinterPort1.Enabled = False
        Else
            Me.UcPrinterPort1.PortName = MyPoste.ProductEtiqFileFormatPort
            Me.UcPrinterPort1.PortConfig = MyPoste.ProductEtiqFileFormatPortConfig
            If InitFileList() Then
                Select Case MyPoste.TypeFormatEtiqProduct
                    Case TypeFormatEtiq.editor
                        rbFormatEditor.Checked = True
                    Case TypeFormatEtiq.file
                        rbFormatFile.Checked = True
                End Select
            Else
                rbFormatEditor.Checked = True
            End If
        End If
        If cancelLaunch = DialogResult.None Then
            Return MyBase.ShowDialog()
        Else
            Return cancelLaunch
        End If
    End Function

    ''' <summary>
    ''' Scans only the top level of the folder, creating the folder if it is missing. It returns
    ''' False and disables file mode when no .fab file is found.
    ''' </summary>
    Private Function InitFileList() As Boolean
        If My.Computer.FileSystem.DirectoryExists(EtiqFileDirectory) Then
            For Each srcFilePath As String In My.Computer.FileSystem.GetFiles(EtiqFileDirectory, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, "*.fab")
                fileFormatList.Add(New FileFormatItem(srcFilePath, Path.GetFileNameWithoutExtension(srcFilePath)))
            Next
        Else
            My.Computer.FileSystem.CreateDirectory(EtiqFileDirectory)
        End If
        If fileFormatList.Count = 0 Then
            rbFormatFile.Enabled = False
            Me.UcPrinterPort1.Enabled = False
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' The list still shows the file items when this runs, so their selection goes to
    ''' keepFileIndex. The label manager is created only on the first call. Later calls reuse it and
    ''' leave defaultEtiq at 0, which restores keepEditorIndex instead of the saved default.
    ''' </summary>
    Private Sub SelectEditorFormat()
        Dim defaultEtiq As Integer
        keepFileIndex = lstFormat.SelectedIndex
        If etiqMgr Is Nothing Then
            etiqMgr = New cEtiqManager(typeEtiq)
            If etiqMgr.etiqListArray.Count = 0 Then
                If MyPoste.IsCentral Then
                    ' On a central station, answering Yes sets Retry. Answering No falls back to
                    ' file mode when it exists, and otherwise sets Abort.
                    If SyvozaMessage.Show(My.Resources.TxtAucuneEtiquetteNAEteDefinieVoulezVousLancerLEditeur, My.Resources.TitleEtiquettes, _
                            SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        Me.cancelLaunch = DialogResult.Retry
                        Exit Sub
                    Else
                        If rbFormatFile.Enabled Then
                            rbFormatEditor.Enabled = False
                            rbFormatFile.Checked = True
                        Else
                            cancelLaunch = DialogResult.Abort
                        End If
                        Exit Sub
                    End If
                Else
                    cancelLaunch = DialogResult.Abort
                    Exit Sub
                End If
            End If
            Select Case typeEtiq
                Case typeEtiqEnum.product
                    defaultEtiq = MyPoste.DefaultProductEtiq
                Case typeEtiqEnum.fidel
                    defaultEtiq = MyPoste.DefaultFidelEtiq
            End Select
        End If
        lstFormat.DataSource = etiqMgr.etiqListArray
        lstFormat.DisplayMember = "Value"
        lstFormat.ValueMember = "ID"
        ' A stored default of 0 counts as unset.
        If defaultEtiq <> 0 Then
            lstFormat.SelectedValue = defaultEtiq
        Else
            lstFormat.SelectedIndex = keepEditorIndex
        End If
    End Sub

    ''' <summary>
    ''' Saves the editor selection, then binds the file items so that SelectedValue is the full
    ''' path.
    ''' </summary>
    Private Sub SelectFileFormat()
        keepEditorIndex = lstFormat.SelectedIndex
        lstFormat.DataSource = fileFormatList
        lstFormat.DisplayMember = "ShortName"
        lstFormat.ValueMember = "LongName"
        ' Only the first entry into file mode uses the saved default. If that saved path no longer
        ' matches any file, the first file is selected and the default is cleared.
        If keepFileIndex = -1 Then
            If MyPoste.DefaultProductEtiqFileFormat.Length <> 0 Then
                lstFormat.SelectedValue = MyPoste.DefaultProductEtiqFileFormat
                If lstFormat.SelectedIndex = -1 Then
                    lstFormat.SelectedIndex = 0
                    MyPoste.DefaultProductEtiqFileFormat = ""
                End If
            End If
        Else
            lstFormat.SelectedIndex = keepFileIndex
        End If
    End Sub

    ''' <summary>
    ''' In editor mode no port check is made, and only product labels record the format type. In
    ''' file mode the port must pass CheckPort before anything is saved.
    ''' </summary>
    Private Sub ValidateForm()
        If rbFormatEditor.Checked Then
            Select Case typeEtiq
                Case typeEtiqEnum.product
                    MyPoste.TypeFormatEtiqProduct = TypeFormatEtiq.editor
                    MyPoste.DefaultProductEtiq = CInt(lstFormat.SelectedValue)
                Case typeEtiqEnum.fidel
                    MyPoste.DefaultFidelEtiq = CInt(lstFormat.SelectedValue)
            End Select
            Me.DialogResult = Windows.Forms.DialogResult.OK
        ElseIf UcPrinterPort1.CheckPort Then
            MyPoste.ProductEtiqFileFormatPort = UcPrinterPort1.PortName
            MyPoste.ProductEtiqFileFormatPortConfig = UcPrinterPort1.PortConfig
            MyPoste.TypeFormatEtiqProduct = TypeFormatEtiq.file
            MyPoste.DefaultProductEtiqFileFormat = CStr(lstFormat.SelectedValue)
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            ' None keeps the dialog open so the user can correct the port.
            Me.DialogResult = Windows.Forms.DialogResult.None
        End If
    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        ValidateForm()
    End Sub

    Private Sub rbFormatEditor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbFormatEditor.CheckedChanged
        If rbFormatEditor.Checked Then
            SelectEditorFormat()
        End If
    End Sub

    Private Sub rbFormatFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbFormatFile.CheckedChanged
        If rbFormatFile.Checked Then
            SelectFileFormat()
        End If
    End Sub

End Class
