Imports System.IO
Imports System.Net
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Test helpers: one working folder and one registry folder for the run, a timer that answers the
' program's message boxes as a person would (and notes what they said), and message pumping.
Module Desk
    Public ReadOnly Said As New List(Of String)
    Private ReadOnly replies As New Queue(Of DialogResult)
    Private ReadOnly answered As New HashSet(Of Form)
    Private closer As Timer
    Private ready As Boolean

    ' Fresh state for a test: no emip.dat, the IP page unreachable, dialogs answered OK unless told.
    Sub Begin()
        If Not ready Then
            Dim root As String = Path.Combine(Path.GetTempPath(), "emip-tests-" & Process.GetCurrentProcess().Id)
            Directory.CreateDirectory(Path.Combine(root, "reg"))
            Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(root, "reg"))
            Directory.SetCurrentDirectory(root)
            ready = True
        End If
        File.Delete("emip.dat")
        Said.Clear()
        replies.Clear()
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:1")
        closer = New Timer With {.Interval = 50}
        AddHandler closer.Tick, AddressOf Answer
        closer.Start()
    End Sub

    ' Closes every window the test opened, the main window's default instance too, stopping its countdown first.
    Sub Finish()
        closer.Dispose()
        eMailMyIP.My.MyProject.Forms.Form1.Timer1.Stop()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If TypeOf f Is Form1 Then CType(f, Form1).Timer1.Stop()
            f.Dispose()
        Next
        eMailMyIP.My.MyProject.Forms.Form1 = Nothing
        Pump(100)
    End Sub

    ' The replies for the next message boxes, in order.
    Sub Reply(ParamArray results As DialogResult())
        For Each r As DialogResult In results
            replies.Enqueue(r)
        Next
    End Sub

    Private Sub Answer(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
            If text Is Nothing OrElse Not f.Visible OrElse answered.Contains(f) Then Continue For
            answered.Add(f)
            Said.Add(CStr(text.GetValue(f)))
            Dim wanted As DialogResult = If(replies.Count > 0, replies.Dequeue(), DialogResult.OK)
            f.DialogResult = wanted
        Next
    End Sub

    ' Lets the windows run until done says so, or ms have passed.
    Sub WaitFor(done As Func(Of Boolean), Optional ms As Integer = 10000)
        Dim until As Date = Now.AddMilliseconds(ms)
        Do Until done() OrElse Now > until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    Sub Pump(ms As Integer)
        WaitFor(Function() False, ms)
    End Sub

    ' Shows the main window as the program does, through its default instance.
    Function Start() As Form1
        Dim main As Form1 = eMailMyIP.My.MyProject.Forms.Form1
        main.Show()
        Pump(200)
        Return main
    End Function

    ' The open window of type T, as a person sees it.
    Function Opened(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().Single()
    End Function

    ' Clicks a link label as the mouse does.
    Sub Click(link As LinkLabel)
        GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links(0))})
    End Sub

    ' Types text into a box key by key, as the keyboard does (WM_CHAR messages to the box).
    Sub Type(box As Control, text As String)
        Dim wndProc As MethodInfo = GetType(Control).GetMethod("WndProc", BindingFlags.Instance Or BindingFlags.NonPublic)
        For Each c As Char In text
            wndProc.Invoke(box, {Message.Create(box.Handle, &H102, New IntPtr(AscW(c)), IntPtr.Zero)})
        Next
    End Sub

    ' Opens the settings window from the main window as a person does: the link, then Yes.
    Function OpenSettings(main As Form1) As config
        Reply(DialogResult.Yes)
        Click(main.lblConfigure)
        Return Opened(Of config)()
    End Function

    ' Fills in the settings window and saves it as a person does: the given server, port, frequency and
    ' only-if-changed box, with user name and password, from, to and comment.
    Sub Configure(main As Form1, smtp As String, port As String, Optional freq As String = "10", Optional onlyIfChanged As Boolean = False)
        Dim win As config = OpenSettings(main)
        win.cbOnlyIfch.Checked = onlyIfChanged
        win.txtFreq.Text = freq
        win.txtSmtp.Text = smtp
        win.ckbCredReq.Checked = True
        win.txtUserName.Text = "bob"
        win.txtPassword.Text = "s3cret!"
        win.txtPort.Text = port
        win.txtFrom.Text = "me@example.org"
        win.txtEmail.Text = "you@example.org"
        win.txtComment.Text = "Office PC"
        win.btnSave.PerformClick()
    End Sub
End Module
