Imports System.IO.Ports

''' <summary>
''' Settings of a serial port, kept as one string "baud rate,data bits,stop bits,parity,handshake",
''' for example "9600,8,One,None,None". An empty string gives those values.
''' </summary>
Public Class cCOMPortConfig
    Public BaudRate As Integer = 9600
    Public DataBits As Integer = 8
    Public StopBits As StopBits = StopBits.One
    Public Parity As Parity = Parity.None
    Public Handshake As Handshake = Handshake.None

    Public Sub New(ByVal config As String)
        If String.IsNullOrEmpty(config) Then Exit Sub
        Dim values() As String = config.Split(","c)
        BaudRate = CInt(values(0))
        DataBits = CInt(values(1))
        StopBits = CType([Enum].Parse(GetType(StopBits), values(2)), StopBits)
        Parity = CType([Enum].Parse(GetType(Parity), values(3)), Parity)
        Handshake = CType([Enum].Parse(GetType(Handshake), values(4)), Handshake)
    End Sub

    Public Overrides Function ToString() As String
        Return String.Format("{0},{1},{2},{3},{4}", BaudRate, DataBits, StopBits, Parity, Handshake)
    End Function
End Class
