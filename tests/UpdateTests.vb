Imports System.Net
Imports System.Threading
Imports Microsoft.Win32
Imports EasyUpdateDll

''' <summary>
''' EasyUpdateDll: the update list, reached through the default proxy (a listener on 127.0.0.1 here).
''' </summary>
Public Class UpdateTests
    Implements IDisposable

    Private Const PROG As String = "UpdTestProg"
    ''' <summary>
    ''' Every request except /list.xml gets these bytes back, so the download test can compare the
    ''' saved file with them exactly.
    ''' </summary>
    Private ReadOnly mbSetup As Byte() = {77, 90, 1, 2, 3}
    Private ReadOnly moListener As New HttpListener
    ''' <summary>
    ''' Saved before the constructor replaces the default proxy, so Dispose can put it back.
    ''' </summary>
    Private ReadOnly moProxy As IWebProxy = WebRequest.DefaultWebProxy
    ''' <summary>
    ''' A new GUID folder for each instance keeps test runs apart; Dispose deletes it recursively.
    ''' </summary>
    Private ReadOnly msDir As String = Path.Combine(Path.GetTempPath(), "EasyTMTests", Guid.NewGuid.ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(msDir)
        Dim iPort As Integer = FreePort()
        ' The "+" prefix accepts any host name on this port, so proxied requests match whatever
        ' URL they asked for.
        moListener.Prefixes.Add("http://+:" & iPort & "/")
        moListener.Start()
        Dim oThread As New Thread(AddressOf Serve)
        oThread.IsBackground = True
        oThread.Start()
        WebRequest.DefaultWebProxy = New WebProxy("127.0.0.1", iPort)
    End Sub

    Private Sub Serve()
        Try
            Do
                ' GetContext blocks until a request arrives; once Dispose closes the listener it
                ' throws, and the empty Catch ends the loop and the thread.
                Dim oCtx As HttpListenerContext = moListener.GetContext()
                Dim bData As Byte() = mbSetup
                ' AbsolutePath drops the host, so the list is matched by path alone.
                If oCtx.Request.Url.AbsolutePath = "/list.xml" Then bData = Text.Encoding.UTF8.GetBytes( _
                    "<list><software name=""" & PROG & """ version=""2.1.0"" link=""http://update.easytm.example/Setup.exe"" languages=""FR"">x</software></list>")
                oCtx.Response.OutputStream.Write(bData, 0, bData.Length)
                oCtx.Response.Close()
            Loop
        Catch
        End Try
    End Sub

    Private Sub SetInstalled(ByVal sVersion As String)
        Registry.LocalMachine.CreateSubKey("SOFTWARE\Nadeo\TmTools\" & PROG).SetValue("Version", sVersion)
    End Sub

    <Fact>
    Public Sub ToDateComparesInstalledVersionWithList()
        SetInstalled("2.1.0")
        ' The served list gives 2.1.0, so an installed 2.1.0 counts as current and 2.0.0 does not.
        Assert.True(New EasyUpdate().ToDate(PROG))
        SetInstalled("2.0.0")
        Assert.False(New EasyUpdate().ToDate(PROG))
    End Sub

    <Fact>
    Public Sub DownloadNewVersionSavesSetup()
        Dim sFile As String = Path.Combine(msDir, "Install.exe")
        Dim oUpd As New EasyUpdate
        oUpd.DownloadNewVersion(PROG, sFile)
        Assert.Equal(mbSetup, File.ReadAllBytes(sFile))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        WebRequest.DefaultWebProxy = moProxy
        moListener.Close()
        ' False avoids an exception when the key was never created, as when only the download test
        ' ran.
        Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\Nadeo\TmTools\" & PROG, False)
        Directory.Delete(msDir, True)
    End Sub
End Class
