Imports System.Net
Imports System.Threading
Imports TMComLib.Game
Imports TMUPClient

''' <summary>
''' TMUPClient: the link queue run by clsListener, with files served on 127.0.0.1 and a display
''' that records what it is shown.
''' </summary>
Public Class TMUPClientTests
    Implements IDisposable

    ''' <summary>
    ''' Serves files from msWeb over HTTP for the tmup links.
    ''' </summary>
    Private ReadOnly moServer As New HttpListener
    ''' <summary>
    ''' Each instance gets a unique temporary folder, which Dispose deletes.
    ''' </summary>
    Private ReadOnly msWeb As String = Path.Combine(Path.GetTempPath(), "EasyTMTests", Guid.NewGuid.ToString("N"))
    ''' <summary>
    ''' Eight hex characters added to file names, so that files in the shared user folders cannot
    ''' clash with those of other tests or runs.
    ''' </summary>
    Private ReadOnly msId As String = Guid.NewGuid.ToString("N").Substring(0, 8)
    Private ReadOnly msHost As String
    Private ReadOnly msUser As String

    ''' <summary>
    ''' Raises the stop event that sStopOn names at the first Downloading status, then clears
    ''' sStopOn so it fires only once. It also keeps every non-empty error code.
    ''' </summary>
    Private Class FakeDisplay
        Implements IDisplayLink
        Public Event StopAll() Implements IDisplayLink.StopAll
        Public Event StopOne(ByVal bErr As Boolean) Implements IDisplayLink.StopOne
        Public oErrors As New List(Of String)
        Public sStopOn As String = ""
        Public Sub InitDisplay() Implements IDisplayLink.InitDisplay
        End Sub
        Public Sub StartDisplay() Implements IDisplayLink.StartDisplay
        End Sub
        Public Sub StopDisplay() Implements IDisplayLink.StopDisplay
        End Sub
        Public Sub SetQueueSize(ByVal iSize As Integer) Implements IDisplayLink.SetQueueSize
        End Sub
        Public Sub SetStatus(ByVal eStatus As DLStatus) Implements IDisplayLink.SetStatus
            If eStatus <> DLStatus.Downloading Then Return
            If sStopOn = "ALL" Then RaiseEvent StopAll()
            If sStopOn = "ONE" Then RaiseEvent StopOne(False)
            sStopOn = ""
        End Sub
        Public Sub SetError(ByVal sCode As String) Implements IDisplayLink.SetError
            If sCode <> "" Then oErrors.Add(sCode)
        End Sub
        Public Sub SetData(ByVal sTMUP As String, ByVal sURL As String, ByVal sGame As String, ByVal sEnv As String, ByVal sType As String, ByVal sFile As String) Implements IDisplayLink.SetData
        End Sub
        Public Sub SetProgress(ByVal lRead As Long, ByVal lSize As Long) Implements IDisplayLink.SetProgress
        End Sub
    End Class

    Public Sub New()
        TestProgram.Start("TMS")
        AppGlobals.goPar("Fast") = "0"
        msUser = CType(AppGlobals.goGames("TMS"), TMGame).PathUser
        Directory.CreateDirectory(msWeb)
        msHost = "tmup://127.0.0.1:" & FreePort() & "/"
        moServer.Prefixes.Add(msHost.Replace("tmup:", "http:"))
        moServer.Start()
        ' The thread is a background thread, so it cannot keep the process alive once the tests
        ' end.
        Dim oThread As New Thread(AddressOf Serve)
        oThread.IsBackground = True
        oThread.Start()
    End Sub

    Private Sub Serve()
        Try
            Do
                Dim oCtx As HttpListenerContext = moServer.GetContext()
                ' AbsolutePath excludes the query, so ".Challenge.Gbx?v=2" is served from the file
                ' without "?v=2".
                Dim sFile As String = Path.Combine(msWeb, oCtx.Request.Url.AbsolutePath.TrimStart("/"c))
                If File.Exists(sFile) Then
                    Dim bData As Byte() = File.ReadAllBytes(sFile)
                    oCtx.Response.OutputStream.Write(bData, 0, bData.Length)
                Else
                    ' A missing file gets a 404, which the display reports as MSG_NODL.
                    oCtx.Response.StatusCode = 404
                End If
                oCtx.Response.Close()
            Loop
        Catch
        End Try
    End Sub

    Private Function Run(ByVal oDisplay As FakeDisplay, ByVal ParamArray sLinks() As String) As FakeDisplay
        For Each sLink As String In sLinks
            ' Each link is written to the queue with 20 ms between writes, before any listener
            ' exists.
            AppGlobals.PWriteURLtoFile(msHost & sLink)
            Thread.Sleep(20)
        Next
        Dim oListener As New clsListener(oDisplay, True)
        ' The TMUP folder must be empty when the constructor returns, so the constructor has to
        ' work through the whole queue first.
        Assert.Empty(Directory.GetFiles(Path.Combine(TestProgram.sData, "TMUP")))
        Return oDisplay
    End Function

    Private Function Zip(ByVal sName As String, ByVal ParamArray sEntries() As String) As String
        Using oZip As New ICSharpCode.SharpZipLib.Zip.ZipOutputStream(File.Create(Path.Combine(msWeb, sName)))
            For Each sEntry As String In sEntries
                oZip.PutNextEntry(New ICSharpCode.SharpZipLib.Zip.ZipEntry(sEntry))
                ' Each entry holds one byte, 65, so that every extracted file is non-empty.
                oZip.WriteByte(65)
            Next
        End Using
        Return sName
    End Function

    <Fact>
    Public Sub QueuedListIsDownloadedInstalledAndLogged()
        File.WriteAllText(Path.Combine(msWeb, msId & ".Challenge.Gbx"), "map")
        File.WriteAllText(Path.Combine(msWeb, msId & ".ogg"), "ogg")
        ' The map's link carries a query: the file takes its name from the link's path alone.
        File.WriteAllText(Path.Combine(msWeb, "list.txt"), msHost & msId & ".Challenge.Gbx?v=2|MAP|BAY" & vbLf & msHost & "none.gbx|MAP|BAY" & vbLf & msHost & msId & ".ogg#MUSIC#BAY")
        Dim oDisplay As FakeDisplay = Run(New FakeDisplay, "list.txt|TMUP_LIST")
        Assert.Equal("map", File.ReadAllText(Path.Combine(msUser, "Tracks", "Challenges", "EasyTM", msId & ".Challenge.Gbx")))
        Dim sMusic As String = Path.Combine(msUser, "Skins", "ChallengeMusics", msId & ".ogg")
        Assert.Equal("http://" & msHost.Substring(7) & msId & ".ogg", File.ReadAllText(sMusic & ".loc"))
        Assert.Contains(msId & ".Challenge.Gbx", File.ReadAllText(Path.Combine(TestProgram.sData, "Log", "TMS", "MAP.xml")))
        ' Only the missing none.gbx reports an error.
        Assert.Equal(New String() {"MSG_NODL"}, oDisplay.oErrors.ToArray)
    End Sub

    <Fact>
    Public Sub AnalyseGivesNoGameAndNoURL()
        Dim oListener As New clsListener(New FakeDisplay, True)
        Assert.Equal(ErrorCode.NoError, CType(New clsLink(msHost & "l.txt|TMUP_LIST", oListener).Analyse, ErrorCode))
        Assert.Equal(ErrorCode.NoGame, CType(New clsLink(msHost & "a.gbx|MAP|SPEED", oListener).Analyse, ErrorCode))
        Assert.Equal(ErrorCode.NoURL, CType(New clsLink(msHost & "a.gbx|MAP|MOON", oListener).Analyse, ErrorCode))
        ' The two errors are sorted before comparing, so the test does not depend on the order
        ' they are reported in.
        Dim oErrors As List(Of String) = Run(New FakeDisplay, "a.gbx|MAP|SPEED", "a.gbx|MAP|MOON").oErrors
        oErrors.Sort()
        Assert.Equal(New String() {"MSG_NOGAME", "MSG_NOURL"}, oErrors.ToArray)
    End Sub

    <Fact>
    Public Sub MatchPlaylistIsRewritten()
        File.WriteAllText(Path.Combine(msWeb, msId & ".txt"), "<playlist><challenge><file>Campaigns\Race\A\B.Challenge.Gbx</file></challenge>" &
            "<challenge><file>Challenges\X\Y.Challenge.Gbx</file></challenge><challenge><file>Other\Z.Gbx</file></challenge></playlist>")
        ' Each path takes its own folder: maps under Challenges, campaign tracks under Campaigns.
        AppGlobals.goPar("FolderMap") = "MyTracks" : AppGlobals.goPar("FolderCamp") = "MyCamps"
        Try
            Run(New FakeDisplay, msId & ".txt|MATCH|BAY")
        Finally
            AppGlobals.goPar("FolderMap") = "EasyTM" : AppGlobals.goPar("FolderCamp") = "EasyTM"
        End Try
        Dim sMatch As String = File.ReadAllText(Path.Combine(msUser, "Tracks", "MatchSettings", msId & ".txt"))
        ' Campaigns\Race\A\B becomes Campaigns\Downloaded\MyCamps\A\B, keeping the path below the
        ' race folder. Challenges\X\Y becomes Challenges\MyTracks\Y. Other paths stay unchanged.
        Assert.Contains("<file>Campaigns\Downloaded\MyCamps\A\B.Challenge.Gbx</file>", sMatch)
        Assert.Contains("<file>Challenges\MyTracks\Y.Challenge.Gbx</file>", sMatch)
        Assert.Contains("<file>Other\Z.Gbx</file>", sMatch)
    End Sub

    <Fact>
    Public Sub PackIsUnpackedByFolderAndMapZipByExtension()
        Run(New FakeDisplay, Zip("p.zip", "Challenges/Sub/P" & msId & ".Challenge.Gbx", "Signs/Bay/s" & msId & ".dds", "Layers/Bay/l" & msId & ".dds") & "|TMUP_PACK|BAY",
            Zip("m.zip", "deep/Z" & msId & ".Challenge.Gbx", "v" & msId & ".bik", "r" & msId & ".txt") & "|MAP_ZIP|COAST")
        Dim sMaps As String = Path.Combine(msUser, "Tracks", "Challenges", "EasyTM")
        Assert.True(File.Exists(Path.Combine(sMaps, "P" & msId & ".Challenge.Gbx")))
        ' The game's folders are case-blind: Skins\BAY is the stand-in's Skins/Bay when that exists.
        Dim sSign As String = Directory.GetFiles(Path.Combine(msUser, "Skins"), "s" & msId & ".dds", SearchOption.AllDirectories).Single()
        ' Compared in upper case, so a folder named Bay or BAY passes the test equally.
        Assert.Equal(Path.Combine(msUser, "Skins", "BAY", "Signs").ToUpper, Path.GetDirectoryName(sSign).ToUpper)
        Assert.True(File.Exists(Path.Combine(sMaps, "Z" & msId & ".Challenge.Gbx")))
        Assert.True(File.Exists(Path.Combine(sMaps, "v" & msId & ".bik")))
        ' The text file from the map zip and the Layers image from the pack must not be extracted
        ' anywhere under the user folder's parent.
        Assert.Empty(Directory.GetFiles(Path.GetDirectoryName(msUser), "*" & msId & ".txt", SearchOption.AllDirectories))
        Assert.Empty(Directory.GetFiles(Path.GetDirectoryName(msUser), "l" & msId & ".dds", SearchOption.AllDirectories))
    End Sub

    <Fact>
    Public Sub NextSkipsOneLinkAndStopPurgesTheQueue()
        File.WriteAllText(Path.Combine(msWeb, "a" & msId & ".Challenge.Gbx"), "a")
        File.WriteAllText(Path.Combine(msWeb, "b" & msId & ".Challenge.Gbx"), "b")
        Dim oDisplay As New FakeDisplay
        ' "ONE" skips the first link once it starts downloading, so exactly one of the two maps
        ' should arrive.
        oDisplay.sStopOn = "ONE"
        Run(oDisplay, "a" & msId & ".Challenge.Gbx|MAP|BAY", "b" & msId & ".Challenge.Gbx|MAP|BAY")
        Dim sMaps As String = Path.Combine(msUser, "Tracks", "Challenges", "EasyTM")
        Assert.Single(Directory.GetFiles(sMaps, "*" & msId & ".Challenge.Gbx"))
        For Each sFile As String In Directory.GetFiles(sMaps, "*" & msId & ".Challenge.Gbx")
            File.Delete(sFile)
        Next
        ' "ALL" stops the queue on the first download, so neither map should arrive.
        oDisplay.sStopOn = "ALL"
        Run(oDisplay, "a" & msId & ".Challenge.Gbx|MAP|BAY", "b" & msId & ".Challenge.Gbx|MAP|BAY")
        Assert.Empty(Directory.GetFiles(sMaps, "*" & msId & ".Challenge.Gbx"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        moServer.Close()
        ' The served folder is deleted together with all its files.
        Directory.Delete(msWeb, True)
    End Sub
End Class
