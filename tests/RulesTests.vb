' The rules the settings rest on: the scramble that emip.dat is written with, and the order of its fields.
Public Class RulesTests
    ''' <summary>
    ''' These 48 capitals have the same shape as the machine key the program stores in the registry
    ''' under lic.
    ''' </summary>
    Private Const Key As String = "QWERTYUIOPASDFGHJKLZXCVBNMQWERTYUIOPASDFGHJKLZXC"

    ''' <summary>
    ''' These subclasses exist only to reach the scramble and config members of Form1 and config
    ''' from outside.
    ''' </summary>
    Private Class MainRules
        Inherits Form1
        Shared Function Mix(body As String, key As String) As String
            Return scramble(body, key)
        End Function
        Shared Sub ShowSettings()
            config()
        End Sub
    End Class

    Private Class ConfigRules
        Inherits config
        Function Mix(body As String, key As String) As String
            Return scramble(body, key)
        End Function
    End Class

    <Fact>
    Public Sub BothScramblesAgreeAndUndoThemselves()
        Dim plain As String = "T" & vbCrLf & "10" & vbCrLf & "mail.example.org" & vbCrLf & "you@example.org" & vbCrLf
        Dim mixed As String = MainRules.Mix(plain, Key)
        ' The scramble must change the text, give the same result from both classes, and restore
        ' the text when applied a second time with the same key.
        Assert.NotEqual(plain, mixed)
        Assert.Equal(mixed, New ConfigRules().Mix(plain, Key))
        Assert.Equal(plain, MainRules.Mix(mixed, Key))
    End Sub

    <Fact>
    Public Sub SettingsFileIsReadBackFieldByField()
        Desk.Begin()
        Try
            Desk.Start()
            ' This is set after Start, replacing whatever key the program loaded, so the program
            ' reads the file with the key the test writes it with.
            Form1.randomPassword = Key
            Dim fields As String() = {"T", "7", "mail.example.org", "you@example.org", "Office PC", "bob", "s3cret!", "2525", "me@example.org"}
            FileOpen(1, "emip.dat", OpenMode.Output, OpenAccess.Write)
            Print(1, MainRules.Mix(String.Join(vbCrLf, fields) & vbCrLf, Key))
            FileClose(1)
            Desk.Reply(DialogResult.Yes)
            MainRules.ShowSettings()
            Dim win As config = Desk.Opened(Of config)()
            Assert.True(win.cbOnlyIfch.Checked)
            ' The first field "T" sets the checkbox. The rest follow the file's order: frequency,
            ' server, to, comment, user name, password, port and from.
            Assert.Equal(fields.Skip(1), {win.txtFreq.Text, win.txtSmtp.Text, win.txtEmail.Text, win.txtComment.Text, win.txtUserName.Text, win.txtPassword.Text, win.txtPort.Text, win.txtFrom.Text})
        Finally
            Desk.Finish()
        End Try
    End Sub
End Class
