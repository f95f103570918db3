Imports Syvoza.slBase

''' <summary>
''' m_maxSize is the kept size. MaxSize is a preview size that PreserveWindowsControl copies into
''' m_maxSize.
''' </summary>
Public MustInherit Class cBaseDBLabel
    Inherits cEtiqLabel

    Protected m_maxSize As Integer

    Private tmp_maxSize As Integer

    Public MustOverride Function GetDisplayText() As String

    Protected Sub New()
    End Sub


    Property MaxSize() As Integer
        Get
            Return tmp_maxSize
        End Get
        Set(ByVal value As Integer)
            tmp_maxSize = value
        End Set
    End Property


    Public ReadOnly Property WindowsControl() As Label
        Get
            Return CType(m_windowsCtrl, Label)
        End Get
    End Property

    ''' <summary>
    ''' The result always holds exactly MaxSize characters. With a size of 6, "Prix" becomes
    ''' "[PRIXXX]". With a size of 3 it becomes "[PRI]".
    ''' </summary>
    Protected Function GetDisplayText(ByVal text As String) As String

        If tmp_maxSize < text.Length Then
            text = text.Substring(0, tmp_maxSize)
        Else
            text = text.PadRight(tmp_maxSize, "X"c)
        End If
        Return "[" & text.ToUpper & "]"
    End Function

    ''' <summary>
    ''' This function returns the max number of characters possible regardless of the device being shown on (preview, object instance, ...).
    ''' </summary>
    ''' <returns>
    ''' The maximum number of characters this label can hold, padded with "W"
    ''' </returns>
    Public Function GetMaxChars() As String
        Dim repeatStr As String = ""
        Return repeatStr.PadRight(tmp_maxSize, "W"c)
    End Function


    ''' <summary>
    ''' Copying the preview size here makes it the size that is saved, exported and used to cut
    ''' data.
    ''' </summary>
    Public Overrides Sub PreserveWindowsControl()
        MyBase.PreserveWindowsControl()

        ' Preview ...
        m_maxSize = tmp_maxSize
    End Sub


End Class
