Imports Microsoft.Win32
Class Lic
    Friend Shared Sub checkLic()
        Dim License As String = ""
        ' CreateSubKey opens or creates the key, so setLic's later OpenSubKey finds it.
        Dim rk As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\Cytanex\eMailMyIP\")
        License = rk.GetValue("lic", "").ToString ' read the value
        rk.Close()
        ' Only an absent or empty value triggers generation.
        If License = "" Then
            setLic()
        End If
    End Sub
    Friend Shared Sub setLic()
        Dim licstr As String = ""
        Dim num As Integer = 0
        Randomize()
        Dim int As Integer = 0
        num = 1
        Do
            ' CInt rounds to 0 through 90, and only 65 to 90, the letters A to Z, are kept.
            int = CInt(Rnd() * 90)
            If int < 65 Then
                ' Cancels the increment below, so exactly 48 letters are accepted.
                num -= 1
            Else
                licstr += Chr(int)
            End If
            num += 1
        Loop While num <= 48
        Dim rk3 As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Cytanex\eMailMyIP\", RegistryKeyPermissionCheck.ReadWriteSubTree)
        rk3.SetValue("lic", licstr)
        rk3.Close()
    End Sub
End Class
