' Data holders describing what an extension module contributes. cMenuDest places one ribbon button
' by tab and group name, with its title, handler name, images and tooltip.
' cExtModuleAssociatedFile pairs a source path with a destination path, both set as public fields
' after construction.
Option Explicit On 
Option Strict On
''' <summary>
''' Definitions utiles pour la gestion des modules
''' </summary>
''' <remarks></remarks>
Public Module extDefs
    ''' <summary>
    ''' No constructor sets tabImage or buttonSmallImage, and only the six-argument one sets
    ''' buttonToolTip; those fields are assigned directly when needed.
    ''' </summary>
    Public Class cMenuDest
        Public tabName As String
        Public tabImage As Image
        Public groupName As String

        Public buttonTitle As String
        ''' <summary>
        ''' The handler is held by name as text, not as a delegate.
        ''' </summary>
        Public buttonHandlerName As String
        Public buttonBigImage As Image
        Public buttonSmallImage As Image
        Public buttonToolTip As String

        ''' <summary>
        ''' Group-only form: the title is empty and there is no handler, so only the tab and group
        ''' are described.
        ''' </summary>
        Public Sub New(ByVal tabName As String, ByVal groupName As String)
            Me.tabName = tabName
            Me.groupName = groupName
            buttonTitle = ""
            buttonHandlerName = Nothing
            buttonBigImage = Nothing
        End Sub

        Public Sub New(ByVal tabName As String, ByVal groupName As String, ByVal buttonTitle As String, ByVal buttonHandler As String)
            Me.tabName = tabName
            Me.groupName = groupName
            Me.buttonTitle = buttonTitle
            Me.buttonHandlerName = buttonHandler
            buttonBigImage = Nothing
        End Sub

        Public Sub New(ByVal tabName As String, ByVal groupName As String, _
        ByVal buttonTitle As String, ByVal buttonHandler As String, ByVal buttonBigImage As Image)
            Me.tabName = tabName
            Me.groupName = groupName
            Me.buttonTitle = buttonTitle
            Me.buttonHandlerName = buttonHandler
            Me.buttonBigImage = buttonBigImage
        End Sub
        Public Sub New(ByVal tabName As String, ByVal groupName As String, _
       ByVal buttonTitle As String, ByVal buttonHandler As String, ByVal buttonBigImage As Image, _
       ByVal buttonTooltip As String)
            Me.tabName = tabName
            Me.groupName = groupName
            Me.buttonTitle = buttonTitle
            Me.buttonHandlerName = buttonHandler
            Me.buttonBigImage = buttonBigImage
            Me.buttonToolTip = buttonTooltip
        End Sub
    End Class

    Public Class cExtModuleAssociatedFile
        Public sourceFile As String
        Public destFile As String
        Public Sub New()

        End Sub
    End Class


End Module
