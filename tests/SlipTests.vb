Imports System.Net
Imports System.Reflection
Imports TMComLib.Game

''' <summary>
''' The jobs of issue 7 run from their start with the stand-ins: puzzle replay, shooter, upload,
''' radio alarm, Options search engines and Menus sorting.
''' </summary>
Public Class SlipTests
    Implements IDisposable

    ''' <summary>
    ''' Every process a test starts is added here, so that Dispose kills each one and waits for it
    ''' to exit, whether the test passed or failed.
    ''' </summary>
    Private ReadOnly moProcs As New List(Of Process)
    ''' <summary>
    ''' The default proxy in force when the test instance is built, which Dispose puts back as the
    ''' process-wide default.
    ''' </summary>
    Private ReadOnly moProxy As IWebProxy = WebRequest.DefaultWebProxy
    ''' <summary>
    ''' The timer is enabled at construction, so its count starts with the test instance and not
    ''' with a job. Its Tick is delivered only while the UI thread pumps messages, including inside
    ''' a modal message box's own loop. That is how a blocking box still gets closed.
    ''' </summary>
    Private WithEvents moTimer As New Timer With {.Interval = 20000, .Enabled = True}
    ''' <summary>
    ''' Counts the boxes that CloseBoxes has queued for closing. A test reads it before a step and
    ''' waits until it grows, which shows that a box appeared.
    ''' </summary>
    Private miBoxes As Integer

    ''' <summary>
    ''' Closes the open message boxes, on their own threads, and counts them. The timer calls it
    ''' after 20 s, so that a failing job fails its test instead of blocking the run.
    ''' </summary>
    Private Sub CloseBoxes(ByVal sender As Object, ByVal e As EventArgs) Handles moTimer.Tick
        ' Works on a snapshot of OpenForms, so that forms closing or opening during the loop do
        ' not disturb the enumeration. Matching on the type name catches the box's form class
        ' whatever its namespace.
        For Each oForm As Form In New ArrayList(Application.OpenForms)
            ' BeginInvoke queues Close on the form's own thread. The count rises when the close is
            ' queued, not when it completes.
            If oForm.GetType.Name.Contains("MessageBox") Then oForm.BeginInvoke(New MethodInvoker(AddressOf oForm.Close)) : miBoxes += 1
        Next
    End Sub

    ''' <summary>
    ''' Takes a port from FreePort and substitutes it for {0} in sArgs, so "-p {0}" with port 40123
    ''' becomes "-p 40123". The process is registered for Dispose, and the function returns only
    ''' after WaitListening(iPort) returns.
    ''' </summary>
    Private Function StartServer(ByVal sExe As String, ByVal sArgs As String) As Integer
        Dim iPort As Integer = FreePort()
        moProcs.Add(Process.Start(New ProcessStartInfo(sExe, String.Format(sArgs, iPort)) With {.UseShellExecute = False}))
        WaitListening(iPort)
        Return iPort
    End Function

    <Fact>
    Public Sub PuzzleReplayDownloadedAndInstalled()
        ' The game must be started before AppGlobals.goGames("TMS") is read below.
        TestProgram.Start("TMS")
        moProcs.Add(StartWeb())
        Dim oGame As TMGame = AppGlobals.goGames("TMS")
        ' A profile file named Solver is laid down before the form is created, and the test later
        ' selects "Solver" in cboProfile.
        File.WriteAllText(Path.Combine(oGame.PathUser, "Profiles", "Solver.Profile.Gbx"), "profile")
        ' The base path ends with a dot, so the extensions Gbx, txt and bak can be appended to it
        ' below.
        Dim sReplay As String = Path.Combine(oGame.PathUser, "Tracks", "Replays", "Autosaves", "Solver_Tight Budget.Replay.")
        ' The old txt and bak files are removed, so a txt found afterwards must have come from
        ' this download. The Gbx holds "mine" so that replacing it can be detected.
        File.Delete(sReplay & "txt") : File.Delete(sReplay & "bak")
        File.WriteAllText(sReplay & "Gbx", "mine")
        Using oForm As New frmSolver(oGame)
            oForm.Show()
            oForm.cboProfile.SelectedItem = "Solver"
            ' Selects the fifth child (index 4) of the first root node as the puzzle.
            oForm.tvwPuzzle.SelectedNode = oForm.tvwPuzzle.Nodes(0).Nodes(4)
            Handler(oForm, "cmdDL_Click")
        End Using
        ' The downloaded replay is stored under the server's TMC_TightBudget name, but it must end
        ' up under the profile's autosave name, replacing "mine" with the server file's text.
        Assert.Equal(File.ReadAllText(Path.Combine(TestProgram.sRoot, "stubs", "web", "www.tm-community.com", "puzzles", "replays", "TMC_TightBudget.Replay.Gbx")), File.ReadAllText(sReplay & "Gbx"))
        Assert.True(File.Exists(sReplay & "txt"))
    End Sub

    <Fact>
    Public Sub ShooterDownloaded()
        TestProgram.Start("TMN")
        moProcs.Add(StartWeb())
        ' The shooter program is deleted, so the form opens with cmdShoot disabled and only the
        ' download through cmdChange_Click can enable it.
        Dim sShooter As String = Path.Combine(AppGlobals.goGames("TMN").PathGame, "TmNationsShooter.exe")
        File.Delete(sShooter)
        Using oForm As New frmShooter(AppGlobals.goGames("TMN"))
            Assert.False(oForm.cmdShoot.Enabled)
            Handler(oForm, "cmdChange_Click")
            Assert.True(oForm.cmdShoot.Enabled)
        End Using
        Assert.True(File.Exists(sShooter))
    End Sub

    <Fact>
    Public Sub VideosShotOneAfterTheOtherAndRenamed()
        TestProgram.Start("TMN")
        Dim sGame As String = AppGlobals.goGames("TMN").PathGame
        ' Shortened to 500 ms, so each completion box closes quickly and WaitFor below is not held
        ' for 20 s.
        moTimer.Interval = 500
        Using oForm As New frmShooter(AppGlobals.goGames("TMN"))
            oForm.Show()
            oForm.chkRename.Checked = True
            For Each sName As String In New String() {"Shot", "Shot2"}
                ' Each replay holds its own name as text. The assertion expects the .avi to hold
                ' the same text, which ties each video to the replay it came from.
                Dim sReplay As String = Path.Combine(TestProgram.sGames, sName & ".Replay.Gbx")
                File.WriteAllText(sReplay, sName)
                ' A leftover video is deleted, so the file read below must be produced by this
                ' shoot.
                File.Delete(Path.Combine(sGame, sName & ".avi"))
                oForm.lstRep.Items.Add(New clsGenItem(sReplay, sName & ".Replay.Gbx"))
                oForm.lstRep.SelectedIndex = 0
                ' Snapshot of the closed-box count, compared after the shoot to detect the
                ' completion message.
                Dim iBoxes As Integer = miBoxes
                Handler(oForm, "cmdShoot_Click")
                ' Each shoot ends with its message, closed by the timer.
                Assert.True(WaitFor(Function() miBoxes > iBoxes))
                ' With chkRename checked, the video must carry the replay's base name, for example
                ' Shot2.avi for Shot2.Replay.Gbx.
                Assert.Equal(sName, File.ReadAllText(Path.Combine(sGame, sName & ".avi")))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub FileUploadedWithLink()
        TestProgram.Start("TMN")
        Dim sFtp As String = Path.Combine(TestProgram.sGames, "ftp")
        Directory.CreateDirectory(Path.Combine(sFtp, "maps"))
        File.Delete(Path.Combine(sFtp, "maps", "Up.Replay.Gbx"))
        Dim sFile As String = Path.Combine(TestProgram.sGames, "Up.Replay.Gbx")
        File.WriteAllText(sFile, "upload")
        AppGlobals.goPar("FTPSrv") = "127.0.0.1:" & StartServer("/usr/bin/python3", "-m pyftpdlib -i 127.0.0.1 -p {0} -w -d """ & sFtp & """ -u up -P pw")
        AppGlobals.goPar("FTPPath") = "maps" : AppGlobals.goPar("FTPUser") = "up" : AppGlobals.goPar("FTPPwd") = "pw"
        AppGlobals.goPar("HTTPPath") = "files.example/maps"
        Using oForm As New frmUploader()
            oForm.chkAuto.Checked = False
            oForm.cboFormat.SelectedIndex = 0
            oForm.lstRess.AddFile(sFile, False)
            Handler(oForm, "cmdUpload_Click")
            Assert.Equal("[url]http://files.example/maps/Up.Replay.Gbx[/url]", oForm.txtLink.Text)
        End Using
        ' The upload must land in the FTP root under maps with its content unchanged.
        Assert.Equal("upload", File.ReadAllText(Path.Combine(sFtp, "maps", "Up.Replay.Gbx")))
    End Sub

    ''' <summary>
    ''' An alarm five seconds after this time of day, iDays on: outside UTC (frmAlarm stores the time
    ''' in UTC), and for tomorrow, where Honolulu (UTC-10) then Kiritimati (UTC+14), neither with
    ''' summer time, move the clock on exactly one day while the program runs.
    ''' </summary>
    <Theory>
    <InlineData("Asia/Kolkata", 0, "Asia/Kolkata")>
    <InlineData("Pacific/Honolulu", 1, "Pacific/Kiritimati")>
    Public Sub AlarmOpensAlarmWindow(ByVal sZone As String, ByVal iDays As Integer, ByVal sZoneAfter As String)
        TestProgram.Start("TMN")
        Dim sRadio As String = Path.Combine(TestProgram.sGames, "Radio", "Radio.exe")
        Directory.CreateDirectory(Path.GetDirectoryName(sRadio))
        ' A copy of TmNations.exe serves as the radio program. The test waits for started.log in
        ' its folder, so any older log is removed first.
        File.Copy(Path.Combine(AppGlobals.goGames("TMN").PathGame, "TmNations.exe"), sRadio, True)
        File.Delete(Path.Combine(TestProgram.sGames, "Radio", "started.log"))
        ' Written before frmMenu is constructed, so start-up runs without a splash.
        File.WriteAllText(Path.Combine(TestProgram.sData, "Param_Splash.ini"), "Splash=0")
        ' The caller's TZ is kept and restored in Finally. ClearCachedData after every change
        ' makes TimeZoneInfo re-read the local zone.
        Dim sTZ As String = Environment.GetEnvironmentVariable("TZ")
        Environment.SetEnvironmentVariable("TZ", sZone) : TimeZoneInfo.ClearCachedData()
        Try
            Using oMenu As New frmMenu()
                oMenu.SysIcon.Visible = False
                ' Edited after start, as frmAlarm does: only the timer that start-up set fires it.
                Dim dtDue As Date = Now.AddSeconds(5)
                ' The day field is Weekday with Monday as 1, so a Wednesday due date with iDays 1
                ' gives 4. The time is the due moment in UTC, so in Asia/Kolkata (UTC+5:30)
                ' 14:00:05 local is written as 08:30:05.
                File.WriteAllText(Path.Combine(TestProgram.sData, "Param", "Alarm.xml"), String.Format( _
                    "<alarm><item id=""0""><name>Wake</name><day>{0}</day><time>{1:HH:mm:ss}</time><active>X</active><location>{2}</location></item></alarm>", _
                    Weekday(dtDue.AddDays(iDays), FirstDayOfWeek.Monday), dtDue.ToUniversalTime, sRadio))
                ' Reloads the alarms after the file has been written.
                oMenu.InitRadio(False)
                ' Going from Honolulu to Kiritimati moves local clocks 24 hours ahead while the
                ' UTC instant stays the same. The Kolkata row keeps its zone.
                Environment.SetEnvironmentVariable("TZ", sZoneAfter) : TimeZoneInfo.ClearCachedData()
                Dim bOpened As Boolean = WaitFor(Function() File.Exists(Path.Combine(TestProgram.sGames, "Radio", "started.log")))
                ' The alarm file is removed before the assertion, so a failure leaves no live
                ' alarm for later tests.
                File.Delete(Path.Combine(TestProgram.sData, "Param", "Alarm.xml"))
                Assert.True(bOpened)
                ' Single throws unless exactly one alarm window is open.
                Application.OpenForms.OfType(Of frmAlarm).Single().Close()
            End Using
        Finally
            Environment.SetEnvironmentVariable("TZ", sTZ) : TimeZoneInfo.ClearCachedData()
        End Try
    End Sub

    <Fact>
    Public Sub DeletedSearchEngineGoneAfterOK()
        TestProgram.Start()
        Dim sParam As String = Path.Combine(TestProgram.sData, "Param")
        ' The original Search.xml is kept and written back before the assertion.
        Dim sSearch As String = File.ReadAllText(Path.Combine(sParam, "Search.xml"))
        File.WriteAllText(Path.Combine(sParam, "Search.xml"), _
            "<metasearch><searchengine id=""A""><name>A</name><searchtitle>t</searchtitle><searchfulltext>f</searchfulltext><autoaddtm>0</autoaddtm><active>1</active></searchengine>" & _
            "<searchengine id=""B""><name>B</name><searchtitle>t</searchtitle><searchfulltext>f</searchfulltext><autoaddtm>0</autoaddtm><active>1</active></searchengine></metasearch>")
        ' Loads the two-engine file into SearchList before the form reads it.
        clsWiki.LoadSearch()
        Using oForm As New frmOptions(8)
            oForm.Show()
            ' Selects the first row, engine A, for deletion. OK then saves the remaining list.
            oForm.lstSearch.Items(0).Selected = True
            Handler(oForm, "cmdDel_Search_Click")
            Handler(oForm, "cmdOK_Click")
        End Using
        ' Reloads from disk, so that SearchList reflects what OK wrote and not the list in memory.
        clsWiki.LoadSearch()
        Dim sLeft As String = String.Join("|", clsWiki.SearchList.Cast(Of clsWiki).Select(Function(o) o.Name))
        ' The files are restored or removed before the assertion, so a failure does not leak them
        ' into later tests.
        File.WriteAllText(Path.Combine(sParam, "Search.xml"), sSearch)
        File.Delete(Path.Combine(sParam, "Param.xml")) : File.Delete(Path.Combine(sParam, "Menu.xml"))
        clsWiki.LoadSearch()
        Assert.Equal("B", sLeft)
    End Sub

    <Fact>
    Public Sub MenusSortedByClickedColumn()
        TestProgram.Start()
        Using oForm As New frmOptions(7)
            oForm.Show()
            ' The rows are replaced with three rows in a known order, so each sort result can be
            ' checked exactly.
            oForm.lstMenu.Items.Clear()
            oForm.lstMenu.Items.Add(New ListViewItem(New String() {"C", "2", "1"}))
            oForm.lstMenu.Items.Add(New ListViewItem(New String() {"A", "3", "2"}))
            oForm.lstMenu.Items.Add(New ListViewItem(New String() {"B", "1", "3"}))
            Handler(oForm, "lstMenu_Trier", New ColumnClickEventArgs(0))
            Assert.Equal("ABC", String.Concat(oForm.lstMenu.Items.Cast(Of ListViewItem).Select(Function(o) o.Text)))
            ' Sorting on column 1 compares the values 2, 3 and 1, which gives B(1), C(2), A(3), or
            ' "BCA".
            Handler(oForm, "lstMenu_Trier", New ColumnClickEventArgs(1))
            Assert.Equal("BCA", String.Concat(oForm.lstMenu.Items.Cast(Of ListViewItem).Select(Function(o) o.Text)))
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        moTimer.Dispose()
        For Each oProc As Process In moProcs
            ' WaitForExit after Kill ensures that a server's port and files are released before
            ' the next test.
            oProc.Kill()
            oProc.WaitForExit()
        Next
        ' Clears a proxy setting and restores the default proxy saved at construction.
        AppGlobals.goPar("ProxyIP") = ""
        WebRequest.DefaultWebProxy = moProxy
    End Sub
End Class
