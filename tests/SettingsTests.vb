Imports System.IO
Imports Microsoft.Win32

''' <summary>
''' Each test calls Desk.Begin and then Desk.Finish in Finally, so a failed assertion still closes
''' its windows.
''' </summary>
Public Class SettingsTests
    <Fact>
    Public Sub StartMakesTheMachineKeyAndAsksForSettings()
        Desk.Begin()
        Try
            ' The machine key is removed so that startup has to create a new one; False means no
            ' error if it is already absent.
            Registry.LocalMachine.DeleteSubKeyTree("Software\Cytanex", False)
            Dim shown As String = Nothing
            Dim main As Form1 = eMailMyIP.My.MyProject.Forms.Form1
            ' The Shown handler records the box text, stops the countdown and closes through
            ' BeginInvoke, so Close runs after Shown returns and Application.Run can end.
            AddHandler main.Shown, Sub()
                                       shown = main.txtPageSource.Text
                                       main.Timer1.Stop()
                                       main.BeginInvoke(New MethodInvoker(AddressOf main.Close))
                                   End Sub
            ' This runs the program's own startup and blocks until the main window closes.
            eMailMyIP.My.MyProject.Application.Run({})
            ' Desk.Begin's proxy on port 1 makes the page unreachable, so the first lookup fails.
            Assert.Equal("Server Unreachable. Will try again at next interval", shown)
            Assert.Matches("^[A-Z]{48}$", Registry.LocalMachine.OpenSubKey("Software\Cytanex\eMailMyIP").GetValue("lic"))
            ' A fresh start with no emip.dat shows exactly one box.
            Assert.Equal({"Configure First"}, Desk.Said)
        Finally
            Desk.Finish()
        End Try
    End Sub

    <Fact>
    Public Sub SettingsAreSavedScrambledAndShownAgain()
        Desk.Begin()
        Try
            Dim main As Form1 = Desk.Start()
            Desk.Configure(main, "mail.example.org", "2525", "7", True)
            ' Saving must leave the main window enabled again.
            Assert.True(main.Enabled)
            Dim saved As String = File.ReadAllText("emip.dat")
            ' None of the typed values may appear in plain text. "example.org" covers both
            ' addresses.
            For Each plain As String In {"mail.example.org", "bob", "s3cret!", "2525", "example.org", "Office PC"}
                Assert.DoesNotContain(plain, saved)
            Next

            Dim win As config = Desk.OpenSettings(main)
            Assert.True(win.cbOnlyIfch.Checked)
            Assert.Equal({"7", "mail.example.org", "bob", "s3cret!", "2525", "me@example.org", "you@example.org", "Office PC"},
                         {win.txtFreq.Text, win.txtSmtp.Text, win.txtUserName.Text, win.txtPassword.Text, win.txtPort.Text, win.txtFrom.Text, win.txtEmail.Text, win.txtComment.Text})
            ' The Yes/No box that OpenSettings answers shows the saved server.
            Assert.Contains("SMTP Server:" & vbCrLf & "mail.example.org", Desk.Said.Last())
        Finally
            Desk.Finish()
        End Try
    End Sub

    <Fact>
    Public Sub CancelWritesNothing()
        Desk.Begin()
        Try
            Dim win As config = Desk.OpenSettings(Desk.Start())
            win.txtSmtp.Text = "mail.example.org"
            win.btnCancel.PerformClick()
            ' FileInfo.Length throws if the file is missing, so this also requires that emip.dat
            ' exists, only empty.
            Assert.Equal(0, New FileInfo("emip.dat").Length)
        Finally
            Desk.Finish()
        End Try
    End Sub

    <Fact>
    Public Sub WithoutCredentialsBoxNameAndPasswordAreDroppedAndEmptyPortAndFrequencyTakeTheirDefaults()
        Desk.Begin()
        Try
            Dim main As Form1 = Desk.Start()
            Dim win As config = Desk.OpenSettings(main)
            win.txtSmtp.Text = "mail.example.org"
            win.txtUserName.Text = "bob"
            win.txtPassword.Text = "s3cret!"
            ' The name and password are typed, but with the box unchecked they must not be saved.
            win.ckbCredReq.Checked = False
            ' Empty port and frequency read back as 25 and 10.
            win.txtPort.Text = ""
            win.txtFreq.Text = ""
            win.btnSave.PerformClick()
            win = Desk.OpenSettings(main)
            Assert.Equal({"", "", "25", "10"}, {win.txtUserName.Text, win.txtPassword.Text, win.txtPort.Text, win.txtFreq.Text})
        Finally
            Desk.Finish()
        End Try
    End Sub

    <Fact>
    Public Sub LettersTypedIntoFrequencyOrPortAreRefused()
        Desk.Begin()
        Try
            Dim win As config = Desk.OpenSettings(Desk.Start())
            For Each box As TextBox In {win.txtFreq, win.txtPort}
                box.Text = ""
                ' Desk.Type sends the characters one at a time as WM_CHAR messages. The box keeps
                ' the digits and refuses the x, so "1x5" becomes "15".
                Desk.Type(box, "1x5")
                Assert.Equal("15", box.Text)
            Next
        Finally
            Desk.Finish()
        End Try
    End Sub
End Class
