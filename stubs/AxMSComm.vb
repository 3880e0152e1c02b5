' Stand-in for the MSComm ActiveX control (AxMSCommLib.AxMSComm), which needs COM and a serial
' port that this machine lacks. COM n is reached as a TCP connection to 127.0.0.1 port 4000 + n,
' where the meter stand-in (stubs/meter) listens. Only the members the program uses are here.
Namespace AxMSCommLib

    Public Class AxMSComm
        Inherits System.ComponentModel.Component

        Private client As System.Net.Sockets.TcpClient

        Public Property Handshaking As Integer
        Public Property CommPort As Short = 1
        ' Kept as given: a TCP connection has no baud rate or framing.
        Public Property Settings As String = "9600,n,8,1"

        ' Setting True connects; when nothing listens the error is raised and the port stays
        ' closed. Setting False closes.
        Public Property PortOpen As Boolean
            Get
                Return client IsNot Nothing
            End Get
            Set(ByVal value As Boolean)
                If client IsNot Nothing Then client.Close()
                client = Nothing
                If value Then
                    Dim c As New System.Net.Sockets.TcpClient()
                    c.Connect("127.0.0.1", 4000 + CommPort)
                    client = c
                End If
            End Set
        End Property

        ' All text that has arrived since the last read, without waiting; "" when none.
        Public ReadOnly Property Input As String
            Get
                If client Is Nothing Then Return ""
                Dim n As Integer = client.Available
                If n = 0 Then Return ""
                Dim buf(n - 1) As Byte
                n = client.GetStream().Read(buf, 0, n)
                Return System.Text.Encoding.ASCII.GetString(buf, 0, n)
            End Get
        End Property

        ' Sends the text as it is.
        Public WriteOnly Property Output As String
            Set(ByVal value As String)
                Dim buf() As Byte = System.Text.Encoding.ASCII.GetBytes(value)
                client.GetStream().Write(buf, 0, buf.Length)
            End Set
        End Property
    End Class

End Namespace
