Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Net.Mail
Imports System.Threading
Public Class Form1

    Friend Shared randomPassword As String
    Shared filteredPage, unFilteredPage, configInfo, SMTP, eMailAddress, oldIP, comment, myUserName, myPassword, myPort, emailFrom As String
    Shared freq, timeCounter As Integer
    Shared OnlyIfChanged As Boolean
    Shared startMin As Boolean = False
    Shared homeDir As String
    Dim showIcon1 As Boolean = True
    Dim myVersion As String
    Dim configOnce As Boolean = False

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

    End Sub
    ''' <summary>
    ''' Runs once at startup in a fixed order. The registry value "lic" becomes the key that every
    ''' scramble call depends on, so it must be read before any config is decoded; a missing value
    ''' makes ToString fail on Nothing. The IP lookup runs before the config is loaded, and the
    ''' timer starts last so the first countdown uses the loaded frequency.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Lic.checkLic()
        NotifyIcon1.Visible = True

        CenterToScreen()
        OnlyIfChanged = False
        Dim ImportRegistryKey As Microsoft.Win32.RegistryKey
        ImportRegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Cytanex\eMailMyIP\")
        randomPassword = ImportRegistryKey.GetValue("lic").ToString
        ImportRegistryKey.Close()
        SMTP = ""
        eMailAddress = ""
        comment = ""
        myPort = ""
        myUserName = ""
        myPassword = ""
        ' The settings file path is built by appending to this folder, so the config is read from
        ' wherever the process was started, not from the executable's folder.
        homeDir = IO.Directory.GetCurrentDirectory() & "/"
        Call GetIp()
        loadConfigFile()
        Timer1.Start()
        PictureBox2.Text = "TEST"
    End Sub
    ''' <summary>
    ''' Pairs each character of body with a key character, cycling through the key. Because + binds
    ''' tighter than Xor, each body code is XORed with the key code plus 75. Applying the same key
    ''' twice gives back the input, so this one routine both encodes and decodes. For example, body
    ''' code 65 with key code 10 gives 65 Xor 85 = 20, and 20 Xor 85 = 65.
    ''' </summary>
    Protected Shared Function scramble(ByVal body As String, ByVal key As String) As String
        ' SCRAMBLE & UNSCRAMBLE TEXT
        Dim body_length As Integer
        Dim key_length As Integer
        Dim a As Integer
        Dim q As Integer
        Dim l As Integer
        Dim x As Char
        Dim m As Char
        Dim temp_char As Char
        Dim temp_string As String = ""
        l = 1 'this counts the letters in THE KEY
        temp_char = ""
        body_length = body.Length
        key_length = key.Length
        For q = 1 To body_length
            x = Mid(body, q, 1) 'this reads the letters of THE BODY
            temp_char = Mid(key, l, 1) 'this reads the letters of THE KEY
            a = Asc(x) Xor Asc(temp_char) + 75 ' this scrambles your letters
            m = Chr(a)
            temp_string = temp_string + m 'this lets you see it
            l = l + 1 'this moves us along
            ' Wraps back to the first key character. A key of length 3 applies characters
            ' 1,2,3,1,2,... to body positions 1,2,3,4,5.
            If l > key_length Then l = 1
        Next
        Return temp_string

    End Function
    ''' <summary>
    ''' Resets every setting to its default, then decodes the whole settings file with the registry
    ''' key. The first character "T" switches on send-only-on-change. Characters 2 and 3 are
    ''' skipped. From position 4 on, fields end at each carriage return, and line feeds are dropped.
    ''' </summary>
    Protected Shared Sub loadConfigFile()
        Dim character As Char
        OnlyIfChanged = False
        freq = 10
        SMTP = ""
        eMailAddress = ""
        comment = ""
        myPort = ""
        myUserName = ""
        myPassword = ""
        emailFrom = ""
        ' Opening in Binary ReadWrite mode and closing at once creates an empty file if none
        ' exists, so the Input open below cannot fail for a missing file.
        FileOpen(1, homeDir + "emip.dat", OpenMode.Binary, OpenAccess.ReadWrite)
        FileClose(1)
        'open file for this program only setings
        FileOpen(1, homeDir + "emip.dat", OpenMode.Input, OpenAccess.Read)
        ' An empty or one-byte file counts as unconfigured. configOnce on the default form
        ' instance limits the prompt to one showing.
        If LOF(1) <= 1 Then
            FileClose(1)
            If My.Forms.Form1.configOnce = False Then
                MsgBox("Configure First")
                My.Forms.Form1.configOnce = True
                Exit Sub
            End If
        Else
            startMin = True
            configInfo = InputString(1, LOF(1))
            FileClose(1)
            configInfo = scramble(configInfo, randomPassword)
            Dim counter As Integer
            counter = 0
            If Mid(configInfo, 1, 1) = "T" Then
                OnlyIfChanged = True
            Else
                OnlyIfChanged = False
            End If
            Dim myTemp As String = ""
            For i = 4 To Len(configInfo)
                character = Mid(configInfo, i, 1)
                If (character = vbCr) Then
                    If counter = 0 Then
                        ' The first field is converted implicitly to an integer, so it must hold
                        ' numeric text or the load throws.
                        freq = myTemp
                        myTemp = ""
                        counter += 1
                    ElseIf counter = 1 Then
                        SMTP = myTemp
                        myTemp = ""
                        counter += 1
                    ElseIf counter = 2 Then
                        eMailAddress = myTemp
                        myTemp = ""
                        counter += 1
                    ElseIf counter = 3 Then
                        comment = myTemp
                        myTemp = ""
                        counter += 1
                    ElseIf counter = 4 Then
                        myUserName = myTemp
                        myTemp = ""
                        counter += 1
                    ElseIf counter = 5 Then
                        ' The file is decoded as a whole, so the password field comes out in plain
                        ' text here. Scrambling it again keeps it encoded in memory until
                        ' SendEmail or config decodes it for use.
                        myPassword = scramble(myTemp, randomPassword)
                        myTemp = ""
                        counter += 1
                    ElseIf counter = 6 Then
                        myPort = myTemp
                        myTemp = ""
                        counter += 1
                    Else
                        ' The eighth field is the sender address. Reading stops here, and anything
                        ' after it is ignored.
                        emailFrom = myTemp
                        myTemp = ""
                        counter = 0
                        GoTo cycleDone
                    End If
                End If
                If character <> vbCr And character <> vbLf Then
                    myTemp = myTemp + character
                End If
            Next
        End If
cycleDone:
    End Sub
    ''' <summary>
    ''' Reloads the settings and restarts the countdown at 1. Clearing myPassword afterwards means
    ''' any later use must call loadConfigFile again, as SendEmail and config both do.
    ''' </summary>
    Friend Shared Sub reloadInfo()
        OnlyIfChanged = False
        SMTP = ""
        eMailAddress = ""
        freq = 0
        loadConfigFile()
        timeCounter = 1
        myPassword = ""
    End Sub
    Private Sub btnGetSource_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetSource.Click
        Call GetIp()
    End Sub
    ''' <summary>
    ''' Fetches the lookup page, then makes two passes over it. The first pass fills filteredPage
    ''' and the text box with the IP line. The second pass stores the text between braces in
    ''' unFilteredPage. Any error jumps to L1, which reloads the settings and shows an error text in
    ''' place of an address.
    ''' </summary>
    Protected Sub GetIp()
        On Error GoTo L1
        txtPageSource.Text = ""
        Dim ipPageUrl As String = "http://www.cytanex.com/IPBETA300.php"
        Dim page As String
        Dim a As Integer
        Dim q As Integer
        Dim t As Char
        Dim temp1 As String
        Dim request As HttpWebRequest = HttpWebRequest.Create(ipPageUrl)
        Dim response As WebResponse = request.GetResponse()
        Dim mystream As Stream = response.GetResponseStream()
        Dim reader As StreamReader = New StreamReader(mystream, Encoding.ASCII)
        page = reader.ReadToEnd
        reader.Close()
        mystream.Close()
        response.Close()
        filteredPage = page
        unFilteredPage = page
        temp1 = ""
        'this extracts the ip address from heavy stuff
        For a = 1 To Len(filteredPage)
            t = Mid(filteredPage, a, 1)
            ' After a "Y", up to 40 following characters are gathered until a line feed. The "Y"
            ' itself ends up as the first character kept, because t is appended before the next
            ' one is read.
            If t = "Y" Then
                For q = (a + 1) To (a + 40)
                    If t = vbLf Then
                        txtPageSource.Text = temp1
                        filteredPage = temp1
                        temp1 = ""
                        GoTo here
                    End If
                    temp1 = temp1 & t
                    t = Mid(filteredPage, q, 1)
                Next
            End If
        Next
here:
        'this extracts the heavy stuff from inbetween  { and } 
        t = ""
        For a = 1 To Len(unFilteredPage)
            t = Mid(unFilteredPage, a, 1)
            ' Collects the characters after the first "{" up to the next "}", without either
            ' brace. If no braces are found, unFilteredPage keeps the whole page.
            If t = "{" Then
                t = ""
                For q = (a + 1) To Len(unFilteredPage)
                    If t = "}" Then
                        unFilteredPage = temp1
                        temp1 = ""
                        Exit Sub
                    End If
                    temp1 = temp1 & t
                    t = Mid(unFilteredPage, q, 1)
                Next
            End If
        Next
        Exit Sub
L1:
        If response IsNot Nothing Then response.Close()
        Call reloadInfo()
        txtPageSource.Text = "Server Unreachable. Will try again at next interval"
    End Sub
    ''' <summary>
    ''' Refreshes the IP and the settings before each send. The text box and filteredPage match only
    ''' when GetIp extracted an address; after a failed lookup the text box holds the error text, so
    ''' sending is refused.
    ''' </summary>
    Protected Function SendEmail() As Boolean
        GetIp()
        loadConfigFile()
        Dim subject As String = String.Empty
        Try
            If txtPageSource.Text = "" Or txtPageSource.Text <> filteredPage Then
                MsgBox("Get IP First", MsgBoxStyle.Exclamation)
                Return False
            Else
                If SMTP = "" Then
                    MsgBox("Configure Settings First", MsgBoxStyle.Critical)
                    Return False
                End If
            End If

            Dim _smtpServer As New System.Net.Mail.SmtpClient(SMTP)
            Dim _to As New System.Net.Mail.MailAddress(eMailAddress, eMailAddress)
            Dim _from As New System.Net.Mail.MailAddress(emailFrom)
            Dim _message As New System.Net.Mail.MailMessage
            Dim basicAuthenticationInfo As New _
                System.Net.NetworkCredential(myUserName, scramble(myPassword, randomPassword))
            _message.To.Add(_to)
            _message.From = _from
            _message.IsBodyHtml = True
            ' The subject is whatever comes before the first semicolon of the extracted IP line.
            ' The HTML body adds the comment, the current time and the brace text from the page.
            subject = filteredPage.Split(";")(0)
            _message.Subject = subject
            _message.Body = subject & "<br />Comment:  " & comment & "<br />" & Now & _
            "<br /><br /><br />Powered by <a href='http://www.cytanex.com'>www.cytanex.com </a><br /><br />" & unFilteredPage
            _smtpServer.UseDefaultCredentials = False
            _smtpServer.Credentials = basicAuthenticationInfo
            ' The port string is converted implicitly, so a blank or non-numeric port throws and
            ' ends up in the Catch.
            _smtpServer.Port = myPort
            _smtpServer.Send(_message)
            _message.Dispose()
            _smtpServer.Dispose()
            myPassword = ""
            Return True
        Catch
            ' Any failure, including a bad address format, lands here and reloads the settings.
            ' This also restarts the countdown.
            reloadInfo()
            MsgBox("SMTP Server rejected email, email address does not exist, port is wrong, or" + vbCrLf + "SMTPauthentication failed")
            Return False
        End Try
    End Function
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        SendEmail()
    End Sub
    Private Sub lblConfigure_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblConfigure.LinkClicked
        Call config()
    End Sub
    ''' <summary>
    ''' Shows the current settings with the password masked. On Yes, it reloads the file and opens
    ''' the config form prefilled with those values. The password is decoded only to fill its box,
    ''' and is then cleared from memory.
    ''' </summary>
    Protected Shared Sub config()
        If MsgBox("SendOnlyIfIPChanges:" & vbCrLf & OnlyIfChanged.ToString & vbCrLf + vbCrLf + "How Often to Send(Min.):" & vbCrLf & freq.ToString & vbCrLf + vbCrLf + "SMTP Server:" & vbCrLf & SMTP & vbCrLf + vbCrLf + "UserName:" & vbCrLf & _
        myUserName & vbCrLf + vbCrLf + "Password:" & vbCrLf & "<*>" + vbCrLf + vbCrLf + "Port:" & vbCrLf & myPort & vbCrLf + vbCrLf + "From: Email Address:" & vbCrLf + emailFrom + vbCrLf + vbCrLf + "To: Email Address:" & vbCrLf & eMailAddress & vbCrLf + vbCrLf + "Comment:" & vbCrLf & comment & vbCrLf + vbCrLf + vbCrLf + "Modify this information?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            loadConfigFile()
            Dim myConfig As New config()
            myConfig.Show()
            myConfig.txtEmail.Text = eMailAddress
            myConfig.txtFreq.Text = freq
            myConfig.txtSmtp.Text = SMTP
            myConfig.txtUserName.Text = myUserName
            myConfig.txtPassword.Text = scramble(myPassword, randomPassword)
            myConfig.txtPort.Text = myPort
            myConfig.txtHomeDir.Text = homeDir
            myConfig.txtComment.Text = comment
            myConfig.txtFrom.Text = emailFrom
            If OnlyIfChanged = True Then
                myConfig.cbOnlyIfch.Checked = True
            End If
            myPassword = ""
        End If
    End Sub
    ''' <summary>
    ''' Counts timer ticks, and the label treats each tick as a second. With freq = 10, the work
    ''' fires when the count reaches 600. The count then restarts at 1. In send-only-on-change mode,
    ''' oldIP is updated only after a successful send, so a failed send is retried at the next
    ''' interval.
    ''' </summary>
    Private Sub Timer1_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer1.Elapsed
        timeCounter += 1
        lblTime.Text = ((freq * 60) - timeCounter).ToString & " Seconds"
        If timeCounter = (freq * 60) Then
            Call GetIp()
            If OnlyIfChanged = True Then
                If filteredPage <> oldIP Then
                    If SendEmail() Then oldIP = filteredPage
                    timeCounter = 1
                Else
                    timeCounter = 1
                End If
            Else
                SendEmail()
                timeCounter = 1
            End If
        End If
    End Sub
    Private Sub lnkAbout_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkAbout.LinkClicked
        ' The About box runs on its own thread. Because it is shown with the ServiceNotification
        ' option, the form's own UI thread is not blocked while it is open.
        Dim aThread As Thread = New Thread(AddressOf myMessage)
        aThread.Start()
    End Sub
    Protected Sub myMessage()
        Dim myMsg As String
        myMsg = "Yet Another Useless Kickass Program by CYTANEX" & vbCrLf & _
         "eMailMyIP is a simple utility that sends an email to you when your public IP Address changes." & vbCrLf & "This is especially useful when you are away from home and need access to your computer." & vbCrLf & "Use the configure button to enter your email address and SMTP server (your ISP's SMTP - the same" & vbCrLf & "one that is in Outlook or other email client configuration)" & vbCrLf & vbCrLf & "As always CYTANEX software is free.  If you would like to make a donation or would just like to visit" & vbCrLf & "our website and find other useless CYTANEX software Click 'OK'"
        ' Handle the result.
        If System.Windows.Forms.MessageBox.Show(myMsg, "eMailMyIP 3.0.0", System.Windows.Forms.MessageBoxButtons.OKCancel, System.Windows.Forms.MessageBoxIcon.Information, System.Windows.Forms.MessageBoxDefaultButton.Button1, System.Windows.Forms.MessageBoxOptions.ServiceNotification) = System.Windows.Forms.DialogResult.OK Then
            Dim thisPage As New ProcessStartInfo()
            thisPage.FileName = "http://www.cytanex.com"
            thisPage.UseShellExecute = True

            Process.Start(thisPage)
        End If
    End Sub
    ''' <summary>
    ''' Brings the window back from the tray after Form1_Resize hid it.
    ''' </summary>
    Private Sub NotifyIcon1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotifyIcon1.DoubleClick
        Me.SetTopLevel(True)
        Me.ShowInTaskbar = True
        Me.Visible = True
        Me.WindowState = FormWindowState.Normal
    End Sub


    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Minimizing shrinks the window below 40 pixels high, and hiding it then leaves only the
        ' tray icon.
        If Me.Size.Height < 40 Then
            Me.Hide()
        End If
    End Sub
End Class
