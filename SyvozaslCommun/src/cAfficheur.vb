Imports System.IO.Ports

Public Class cAfficheur : Implements IDisposable
    Private disposed As Boolean
    Private moRS232 As SerialPort

    Public Overloads Sub Dispose() Implements System.IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' When opening or configuring the port throws, the error is swallowed. If the port never
    ''' opened, moRS232 stays Nothing and IsOpen returns False, so callers should check IsOpen
    ''' before using the write methods.
    ''' </summary>
    Public Sub New()
        Try
            ' Open the serial port.
            moRS232 = My.Computer.Ports.OpenSerialPort("COM" & defs.gAfficheurOptMgr.ComPort)

            If moRS232.IsOpen Then
                Dim cfg As New cCOMPortConfig(defs.gAfficheurOptMgr.ComPortConfig)

                With moRS232
                    .BaudRate = cfg.BaudRate
                    .DataBits = cfg.DataBits
                    .StopBits = cfg.StopBits
                    .Parity = cfg.Parity
                    .Handshake = cfg.Handshake
                    .WriteTimeout = 1500
                    .Encoding = System.Text.Encoding.Default
                End With
                ' Init runs only after the settings are applied, so the first command goes out
                ' with the configured baud rate and encoding.
                Init()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Init()
        moRS232.Write(Chr(&H1B) & Chr(&H40))	' Init
    End Sub

    Public ReadOnly Property IsOpen() As Boolean
        Get
            If Not moRS232 Is Nothing Then
                If moRS232.IsOpen Then Return True
            End If
            Return False
        End Get
    End Property

    Public Sub SelfTest()
        moRS232.Write(Chr(&H1B) & Chr(&H74))	' Self Test
    End Sub

    Public Sub Clear()
        moRS232.Write(Chr(12))	' Clear
    End Sub

    ''' <summary>
    ''' moRS232 is set to Nothing here, so IsOpen returns False after disposal. A second call finds
    ''' the flag set and does nothing.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposed Then
            If Not (moRS232 Is Nothing) Then
                moRS232.Close()
                moRS232.Dispose()
                moRS232 = Nothing
            End If
        End If
        Me.disposed = True
    End Sub

    Public Sub DisplayVente(ByVal description As String, ByVal value As Double)
        Dim message As String

        Clear()
        ' The description fills a left-aligned 20-column field, and the amount with its currency
        ' letter is right-aligned in a second 20-column field.
        message = String.Format("{0, -20}{1, 20:#,##0.00 """ & My.Resources.NomDeviseUneLettre & """}", description, value)
        moRS232.Write(message)
    End Sub

    Public Sub DisplayVente(ByVal description As String, ByVal qte As Integer, ByVal value As Double)
        ' The quantity is shown as "qte x price". For example, 3 and 2.5 give "3 x 2.50" followed
        ' by the currency letter, right-aligned in the second field.
        Dim totaux As String = String.Format("{0} x {1:#,##0.00 """ & My.Resources.NomDeviseUneLettre & """}", CStr(qte), value)

        Clear()
        Dim message As String = String.Format("{0, -20}{1, 20}", description, totaux)
        moRS232.Write(message)
    End Sub

    Public Sub DisplayVente(ByVal description As String, ByVal message As String, ByVal value As Double)
        Dim totaux As String = String.Format("{0:#,##0.00} {1}", value, My.Resources.NomDeviseUneLettre)
        ' If the currency resource is one character, 12.5 gives the 7-character totaux "12.50 X".
        ' That makes maxL 12, so the message, one space and totaux fill the 20 columns exactly.
        Dim maxL As Integer = 20 - (totaux.Length + 1) ' 1 is for space between text and price
        Dim displayLine As String

        ' The message is cut to maxL so the amount stays at the right edge of the field.
        If message.Length > maxL Then message = message.Substring(0, maxL)
        Clear()
        displayLine = String.Format("{0, -20}{1, -" & maxL & "} {2}", description, message, totaux)
        moRS232.Write(displayLine)
    End Sub

    Public Sub DisplayVente(ByVal description As String, ByVal message As String, ByVal qte As Integer, ByVal value As Double)
        Dim totaux As String = String.Format("{0} x {1:#,##0.00 """ & My.Resources.NomDeviseUneLettre & """}", CStr(qte), value)
        ' For example, 2 and 3.5 give "2 x 3.50 X" (10 characters) with a one-character currency,
        ' leaving maxL at 9.
        Dim maxL As Integer = 20 - (totaux.Length + 1) ' 1 is for space between text and price
        Dim displayLine As String

        If message.Length > maxL Then message = message.Substring(0, maxL)
        Clear()
        displayLine = String.Format("{0, -20}{1, -" & maxL & "} {2}", description, message, totaux)
        moRS232.Write(displayLine)
    End Sub

    Public Sub DisplayTotal(ByVal value As Double)
        DisplayVente(My.Resources.TxtTOTAL, value)
    End Sub

    Public Sub SetMessage(ByVal msgNumber As Integer, ByVal line1 As String, ByVal line2 As String)
        Clear()
        moRS232.Write(String.Format("{0, -20}{1, -20:c}", line1, line2))
        ' Adding msgNumber to &H30 turns 1 into the character "1", so only single-digit numbers
        ' produce a single character.
        moRS232.Write(Chr(&H4) & Chr(&H1) & "S" & Chr(&H30 + msgNumber) & Chr(&H17)) ' 1 to 6
        ' After the text is sent and stored, the screen is cleared again.
        Clear()
    End Sub

    Public Enum AffDisplayMethod
        None = &H0  'Méthode d’affichage
        Defile = &H1 ' Le message défile de droite à gauche
        Tourne = &H2 ' Le message défile droite/gauche et gauche/droite successivement
        AlterneTout = &H3 'Le message est affiché entièrement puis l’écran est vidé
        Alterne = AlterneTout
    End Enum

    Public Sub DisplayMessage(ByVal msg1 As Boolean, ByVal msg2 As Boolean, ByVal msg3 As Boolean, ByVal displayMode As AffDisplayMethod)
        Dim iFlag As Integer

        Clear()
        ' VB converts True to -1, so each flag adds a negative weight, and Math.Abs turns the sum
        ' into a bit mask. For example, msg1 and msg3 give -1 + -4 = -5, which becomes 5.
        iFlag = Math.Abs((msg1 * 1) + (msg2 * 2) + (msg3 * 4))
        moRS232.Write(Chr(&H4) & Chr(&H1) & "D" & Chr(&H30 + iFlag) & Chr(&H30 + displayMode) & Chr(&H17))
    End Sub
End Class
