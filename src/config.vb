Imports Microsoft.Win32.Registry
Imports System.Math

Public Class config


    ''' <summary>
    ''' Saves the settings to emip.dat in scrambled form, then closes the dialog and has Form1
    ''' reload them, so any reader of the file must expect the same field order and key.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Form1.Enabled = True

        ' Without required credentials the user name and password are blanked, so empty lines are
        ' saved in their place.
        If Not ckbCredReq.Checked Then
            txtUserName.Text = ""
            txtPassword.Text = ""
        End If

        ' Output mode replaces any earlier file, and the home directory text is joined straight to
        ' the file name, so it must already end with a path separator.
        FileOpen(1, txtHomeDir.Text & "emip.dat", OpenMode.Output, OpenAccess.Write)

        Dim plainConfigInfo As String
        Dim configInfo As String

        ' The first line is the T/F flag, followed by one line per field in a fixed order.
        If cbOnlyIfch.Checked Then
            configInfo = "T"
        Else
            configInfo = "F"
        End If

        ' Empty port and frequency fall back to 25 and 10.
        If txtPort.Text = "" Then
            txtPort.Text = 25
        End If

        If txtFreq.Text = "" Then
            txtFreq.Text = 10
        End If

        configInfo &= vbCrLf
        configInfo &= txtFreq.Text & vbCrLf
        configInfo &= txtSmtp.Text & vbCrLf
        configInfo &= txtEmail.Text & vbCrLf
        configInfo &= txtComment.Text & vbCrLf
        configInfo &= txtUserName.Text & vbCrLf
        configInfo &= txtPassword.Text & vbCrLf
        configInfo &= txtPort.Text & vbCrLf
        configInfo &= txtFrom.Text & vbCrLf

        plainConfigInfo = configInfo
        configInfo = scramble(configInfo, Form1.randomPassword)

        ' Scrambling twice with the same key should give back the plain text, and this check
        ' proves the saved file can be read back.
        If scramble(configInfo, Form1.randomPassword) = plainConfigInfo Then
            'Scramble -> unscramble worked, so save
        Else
            'Scramble worked again through avoiding reg bug
            For i As Integer = 1 To 12
                ' Each retry calls Lic.setLic, re-reads the lic value from the program's
                ' LocalMachine registry key as the new key and scrambles again. After 12 failed
                ' tries the last result is written anyway.
                configInfo = plainConfigInfo
                Call Lic.setLic()
                Dim reg As Microsoft.Win32.RegistryKey
                reg = LocalMachine.OpenSubKey("Software\Cytanex\eMailMyIP\")
                Form1.randomPassword = reg.GetValue("lic").ToString
                reg.Close()
                configInfo = scramble(configInfo, Form1.randomPassword)
                If scramble(configInfo, Form1.randomPassword) = plainConfigInfo Then
                    Exit For
                End If
            Next
        End If

        Print(1, configInfo)
        FileClose(1)

        txtPassword.Text = ""
        Me.Visible = False

        Me.Dispose()
        Form1.reloadInfo()
    End Sub


    ''' <summary>
    ''' Uses Xor, so the same call both scrambles and unscrambles. Because + binds tighter than Xor,
    ''' each character is Xored with its key character's code plus 75, and the key repeats. Example:
    ''' 'A' (65) with key 'a' (97+75=172) gives 237, and 237 Xor 172 gives 65 again.
    ''' </summary>
    Protected Function scramble(ByVal body As String, ByVal key As String) As String

        Dim encryptedNum As Integer
        Dim scrambledText As String = ""
        Dim bodychar, tempkeychar As Char
        Dim lenBody, lenKey, j, cnt As Integer
        tempkeychar = ""

        lenBody = body.Length
        lenKey = key.Length

        cnt = 1
        For j = 1 To lenBody
            bodychar = Mid(body, j, 1)
            tempkeychar = Mid(key, cnt, 1)

            encryptedNum = Asc(bodychar) Xor Asc(tempkeychar) + 75
            bodychar = Chr(encryptedNum)
            scrambledText &= bodychar
            cnt += 1
            If cnt > lenKey Then cnt = 1
        Next


        Return scrambledText

    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Form1.Enabled = True

        Me.Visible = False
        Me.Dispose()
    End Sub

    Private Sub txtFreq_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFreq.KeyPress
        ' Only digits and control keys such as Backspace get through.
        If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub txtPort_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPort.KeyPress
        If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub ckbCredReq_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckbCredReq.CheckedChanged
        If ckbCredReq.Checked Then
            txtUserName.ReadOnly = False
            txtPassword.ReadOnly = False
        Else
            txtUserName.ReadOnly = True
            txtPassword.ReadOnly = True
        End If
    End Sub

    Private Sub txtUserName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUserName.TextChanged
        ' Typing a user name ticks the box, which makes both credential fields editable.
        If txtUserName.Text <> "" Then ckbCredReq.Checked = True
    End Sub

    Private Sub config_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Form1.Enabled = True
    End Sub

    Private Sub config_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Form1 stays disabled while this dialog is open.
        Form1.Enabled = False
    End Sub
End Class
