' Stand-in for the IP lookup page (http://www.cytanex.com/IPBETA300.php) that Form1.GetIp reads, which
' can't be reached here. It listens on loopback, 127.0.0.1 and ::1, at the port given on its command line
' (mono IpPage.exe PORT) and answers each GET with what GetIp parses: the line
' "Your IP Address: <the address the request came from>;" and a {...} part with the Host and User-Agent
' the request was sent with. The program reaches it as its proxy: http_proxy=http://127.0.0.1:PORT.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Class IpPage
    Private ReadOnly listeners As New List(Of TcpListener)
    Public ReadOnly Property Port As Integer

    ' Port 0 takes a free one.
    Public Sub New(port As Integer)
        For Each address As IPAddress In {IPAddress.Loopback, IPAddress.IPv6Loopback}
            Dim listener As New TcpListener(address, port)
            listener.Start()
            port = CType(listener.LocalEndpoint, IPEndPoint).Port
            listeners.Add(listener)
            Dim serving As New Thread(Sub() Serve(listener)) With {.IsBackground = True}
            serving.Start()
        Next
        Me.Port = port
    End Sub

    Public Sub [Stop]()
        For Each listener As TcpListener In listeners
            listener.Stop()
        Next
    End Sub

    Private Shared Sub Serve(listener As TcpListener)
        Try
            Do
                Using client As TcpClient = listener.AcceptTcpClient()
                    Answer(client)
                End Using
            Loop
        Catch stopped As SocketException
        Catch stopped As ObjectDisposedException
        End Try
    End Sub

    Private Shared Sub Answer(client As TcpClient)
        Dim stream As NetworkStream = client.GetStream()
        Dim reader As New StreamReader(stream, Encoding.ASCII)
        Dim request As String = reader.ReadLine()
        Dim headers As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Dim line As String = reader.ReadLine()
        Do While Not String.IsNullOrEmpty(line)
            Dim colon As Integer = line.IndexOf(":"c)
            If colon > 0 Then headers(line.Substring(0, colon).Trim()) = line.Substring(colon + 1).Trim()
            line = reader.ReadLine()
        Loop
        Dim status As String = "200 OK"
        Dim body As String = ""
        If request IsNot Nothing AndAlso request.StartsWith("GET ") Then
            Dim from As IPAddress = CType(client.Client.RemoteEndPoint, IPEndPoint).Address
            Dim host As String = Nothing, agent As String = Nothing
            headers.TryGetValue("Host", host)
            headers.TryGetValue("User-Agent", agent)
            body = "Your IP Address: " & from.ToString() & ";" & vbLf & "{Host: " & host & "<br />User-Agent: " & agent & "}" & vbLf
        Else
            status = "405 Method Not Allowed"
        End If
        Dim reply As Byte() = Encoding.ASCII.GetBytes("HTTP/1.0 " & status & vbCrLf & "Content-Type: text/plain" & vbCrLf &
            "Content-Length: " & body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf & body)
        stream.Write(reply, 0, reply.Length)
    End Sub
End Class

Module Program
    Sub Main(args As String())
        Dim page As New IpPage(Integer.Parse(args(0)))
        Console.WriteLine("IP page stand-in on 127.0.0.1 and [::1], port " & page.Port)
        Thread.Sleep(Timeout.Infinite)
    End Sub
End Module
