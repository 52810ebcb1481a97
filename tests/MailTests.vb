Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Text
Imports netDumbster.smtp

' Get IP, Send now and the scheduled send, with the IP page stand-in as the program's proxy and
' netDumbster as its SMTP server.
Public Class MailTests
    Implements IDisposable
    ''' <summary>
    ''' Port 0 lets the system pick a free port for the IPv4 listener, and IpPage reuses that port
    ''' for [::1], so one Port value reaches both addresses.
    ''' </summary>
    Private ReadOnly page As New IpPage.IpPage(0)
    Private ReadOnly smtp As SimpleSmtpServer = Configuration.Configure().WithRandomPort().WithAddress(IPAddress.Loopback).Build()
    Private ReadOnly main As Form1

    Public Sub New()
        Desk.Begin()
        Through("127.0.0.1", page.Port)
        main = Desk.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Desk.Finish()
        page.Stop()
        smtp.Stop()
    End Sub

    ' Sends the program's requests for the IP page to the given address and port.
    Private Shared Sub Through(host As String, port As Integer)
        ' The program's web requests use the process-wide default proxy. The page answers whatever
        ' URL is asked for and echoes the Host header the program sent, not the proxy's address.
        WebRequest.DefaultWebProxy = New WebProxy("http://" & host & ":" & port)
    End Sub

    <Fact>
    Public Sub GetIpShowsTheAddressThePageSawOrThatItIsUnreachable()
        ' Connecting over [::1] makes the page see ::1. The box keeps only the IP line up to its
        ' semicolon, without the {...} part.
        Through("[::1]", page.Port)
        main.btnGetSource.PerformClick()
        Assert.Equal("Your IP Address: ::1;", main.txtPageSource.Text)
        ' After the listeners stop, the connection is refused and the program reports the page as
        ' unreachable.
        page.Stop()
        main.btnGetSource.PerformClick()
        Assert.Equal("Server Unreachable. Will try again at next interval", main.txtPageSource.Text)
    End Sub

    <Fact>
    Public Sub SendNowMailsTheAddressWithTheCommentAndThePageDetails()
        Desk.Configure(main, "localhost", smtp.Configuration.Port)
        main.Button1.PerformClick()
        ' This waits up to two seconds for the mail to arrive, because delivery to netDumbster is
        ' not immediate.
        Desk.WaitFor(Function() smtp.ReceivedEmailCount > 0, 2000)
        Dim mail As SmtpMessage = smtp.ReceivedEmail.Single()
        Assert.Equal("Your IP Address: 127.0.0.1", mail.Headers("Subject"))
        Assert.Equal("me@example.org", mail.FromAddress.Address)
        Assert.Equal("you@example.org", mail.ToAddresses.Single().Address)
        Assert.Contains("Comment:  Office PC<br />", mail.MessageParts(0).BodyData)
        ' Behind a proxy, the Host header names the page's own host, and the page returns it
        ' together with the User-Agent.
        Assert.Contains("Host: www.cytanex.com<br />User-Agent:", mail.MessageParts(0).BodyData)
        ' With the page gone, Send now refuses with "Get IP First" instead of mailing the earlier
        ' address again, so the count stays at one.
        page.Stop()
        main.Button1.PerformClick()
        Assert.Equal("Get IP First", Desk.Said.Last())
        Assert.Equal(1, smtp.ReceivedEmailCount)
    End Sub

    <Fact>
    Public Sub SendNowWithoutServerOrWithAWrongPortSendsNothing()
        ' Desk.Begin deleted emip.dat, so there is no SMTP server to send to yet.
        main.Button1.PerformClick()
        Assert.Equal("Configure Settings First", Desk.Said.Last())
        Desk.Configure(main, "localhost", ClosedPort())
        main.Button1.PerformClick()
        Assert.StartsWith("SMTP Server rejected email, ", Desk.Said.Last())
        Assert.Equal(0, smtp.ReceivedEmailCount)
    End Sub

    ' A local port that nothing listens on.
    Private Shared Function ClosedPort() As Integer
        ' This binds port 0 to learn a free port and then releases it, so a connection to that
        ' port is refused.
        Dim closed As New TcpListener(IPAddress.Loopback, 0)
        closed.Start()
        ClosedPort = CType(closed.LocalEndpoint, IPEndPoint).Port
        closed.Stop()
    End Function

    <Fact>
    Public Sub APageWithoutTheEndOfTheIpLineLeavesTheBoxEmpty()
        ' This one-shot server answers a single connection with a status line and an IP line of
        ' forty nines, with none of the {...} part.
        Dim bad As New TcpListener(IPAddress.Loopback, 0)
        bad.Start()
        bad.BeginAcceptTcpClient(Sub(r)
                                     Using client As TcpClient = bad.EndAcceptTcpClient(r)
                                         Dim reply As Byte() = Encoding.ASCII.GetBytes("HTTP/1.0 200 OK" & vbCrLf & vbCrLf & "Your IP Address: " & New String("9"c, 40) & ";" & vbLf)
                                         client.GetStream().Write(reply, 0, reply.Length)
                                     End Using
                                 End Sub, Nothing)
        Through("127.0.0.1", CType(bad.LocalEndpoint, IPEndPoint).Port)
        Desk.Configure(main, "localhost", smtp.Configuration.Port)
        main.Button1.PerformClick()
        bad.Stop()
        Assert.Equal("", main.txtPageSource.Text)
        Assert.Equal("Get IP First", Desk.Said.Last())
        Assert.Equal(0, smtp.ReceivedEmailCount)
    End Sub

    ' Brings the countdown to its last second and lets the timer end the round.
    Private Sub Round()
        ' timeCounter is a private shared field. Setting it to 59 puts the countdown at its last
        ' second, and the wait ends once Timer1's tick has reset it below 59.
        Dim counter As FieldInfo = GetType(Form1).GetField("timeCounter", BindingFlags.Static Or BindingFlags.NonPublic)
        counter.SetValue(Nothing, 59)
        Desk.WaitFor(Function() CInt(counter.GetValue(Nothing)) < 59)
    End Sub

    <Fact>
    Public Sub ScheduledSendOnlyIfChangedMailsOnlyANewAddress()
        ' The frequency is one minute and only-if-changed is on, but the port is closed, so this
        ' round's send fails.
        Desk.Configure(main, "localhost", ClosedPort(), "1", True)
        Round()
        Assert.StartsWith("SMTP Server rejected email, ", Desk.Said.Last())
        Desk.Configure(main, "localhost", smtp.Configuration.Port, "1", True)
        Round()
        Assert.Equal(1, smtp.ReceivedEmailCount)
        Round()
        Assert.Equal(1, smtp.ReceivedEmailCount)
        ' Switching to [::1] gives a new address, so the following round mails again.
        Through("[::1]", page.Port)
        Round()
        Assert.Equal(2, smtp.ReceivedEmailCount)
        Assert.Contains("Your IP Address: ::1", smtp.ReceivedEmail.Select(Function(m) m.Headers("Subject")))
    End Sub

    <Fact>
    Public Sub ScheduledSendMailsEveryRound()
        ' Without only-if-changed, every round mails even when the address stays the same.
        Desk.Configure(main, "localhost", smtp.Configuration.Port, "1")
        Round()
        Round()
        Assert.Equal(2, smtp.ReceivedEmailCount)
    End Sub
End Class
