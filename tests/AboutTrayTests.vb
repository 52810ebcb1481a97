Imports System.IO
Imports System.Reflection

' The About box, which opens the maker's site through the browser stand-in (stubs/browser), and the tray icon.
Public Class AboutTrayTests
    Implements IDisposable
    Private ReadOnly main As Form1
    ''' <summary>
    ''' Each test deletes this file first, so the lines read back are only the openings logged
    ''' through BROWSER_LOG during that test.
    ''' </summary>
    Private ReadOnly opened As String = Path.GetFullPath("browser.log")

    Public Sub New()
        Desk.Begin()
        File.Delete(opened)
        ' This path goes four levels up from the test binaries to the stubs folder, and putting it
        ' first on PATH makes that browser command the one found.
        Dim browser As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "stubs", "browser"))
        Environment.SetEnvironmentVariable("PATH", browser & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
        Environment.SetEnvironmentVariable("BROWSER_LOG", opened)
        main = Desk.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Desk.Finish()
    End Sub

    <Fact>
    Public Sub AboutOkOpensTheSiteAndCancelDoesNot()
        ' The first About box is answered OK and the second Cancel; any later box gets OK by
        ' Desk's default.
        Desk.Reply(DialogResult.OK, DialogResult.Cancel)
        Desk.Click(main.lnkAbout)
        Desk.WaitFor(Function() File.Exists(opened))
        Assert.Contains("eMailMyIP is a simple utility", Desk.Said.Last())
        Assert.Equal({"opened http://www.cytanex.com"}, File.ReadAllLines(opened))
        Desk.Click(main.lnkAbout)
        ' This waits until three boxes have been answered in all, then pumps one more second so
        ' that a launch caused by Cancel would have time to reach the log.
        Desk.WaitFor(Function() Desk.Said.Count = 3)
        Desk.Pump(1000)
        Assert.Equal(1, File.ReadAllLines(opened).Length)
    End Sub

    <Fact>
    Public Sub ShrunkUnder40PixelsItHidesAndADoubleClickOnTheTrayIconShowsIt()
        ' A height of 30 is under 40, so the window is expected to hide once the resize has been
        ' processed.
        main.Size = New Drawing.Size(main.Width, 30)
        Desk.Pump(200)
        Assert.False(main.Visible)
        ' NotifyIcon has no public way to raise DoubleClick, so its protected OnDoubleClick is
        ' called by reflection, the same way a real double click raises it.
        GetType(NotifyIcon).GetMethod("OnDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(main.NotifyIcon1, {EventArgs.Empty})
        Desk.Pump(200)
        Assert.True(main.Visible)
        Assert.True(main.ShowInTaskbar)
    End Sub
End Class
