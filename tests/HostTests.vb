Imports System.Net
Imports System.Reflection
Imports Microsoft.Win32

''' <summary>
''' The stand-ins reached through the program (issue 6) and the tray menu's play, link, video, tool,
''' wiki and update jobs from their start.
''' </summary>
Public Class HostTests
    Implements IDisposable

    Private moWeb As Process
    ''' <summary>
    ''' Holds the proxy in use when the instance is built; Dispose puts it back after
    ''' UpdateCheckFailsWithoutServer replaces it.
    ''' </summary>
    Private ReadOnly moProxy As IWebProxy = WebRequest.DefaultWebProxy
    Private ReadOnly msMenuXml As String = Path.Combine(TestProgram.sData, "Param", "Menu.xml")
    Private ReadOnly msTools As String = Path.Combine(TestProgram.sGames, "Tools")
    ''' <summary>
    ''' A Windows Forms timer only ticks while a message loop pumps, and a message box's modal loop
    ''' does pump. So boxes opened by the code under test are closed every 500 ms.
    ''' </summary>
    Private WithEvents moTimer As New Timer With {.Interval = 500, .Enabled = True}
    ''' <summary>
    ''' Holds the texts of closed message boxes, in order; CommunityCodeChecked compares them whole.
    ''' </summary>
    Private ReadOnly moBoxes As New List(Of String)

    ''' <summary>
    ''' Closes message boxes, keeping their text (Mono's field): Process.Start of a URL or document
    ''' fails here, and the update check and the community code check tell.
    ''' </summary>
    Private Sub CloseBoxes(ByVal sender As Object, ByVal e As EventArgs) Handles moTimer.Tick
        ' The list is copied first, since closing a form changes Application.OpenForms during the
        ' loop.
        For Each oForm As Form In New ArrayList(Application.OpenForms)
            If Not oForm.GetType.Name.Contains("MessageBox") Then Continue For
            moBoxes.Add(CStr(oForm.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(oForm)))
            oForm.Close()
        Next
    End Sub

    ''' <summary>
    ''' The tray menu as InitAll builds it (no splash), with the TMS stand-in, then the web stand-in.
    ''' </summary>
    Private Function NewMenu() As frmMenu
        TestProgram.Start()
        File.WriteAllText(Path.Combine(TestProgram.sData, "Param_Splash.ini"), "Splash=0")
        NewMenu = New frmMenu
        NewMenu.SysIcon.Visible = False
        TestProgram.Start("TMS")
        NewMenu.InitGames()
        NewMenu.InitGameMenu()
        moWeb = StartWeb()
    End Function

    Private Shared Function Item(ByVal oMenu As ToolStripMenuItem, ByVal sText As String) As ToolStripItem
        ' First throws when no item has exactly that text, which fails the test at once.
        Return oMenu.DropDownItems.Cast(Of ToolStripItem).First(Function(o) o.Text = sText)
    End Function

    Private Function Tool(ByVal sName As String) As String
        Directory.CreateDirectory(msTools)
        Tool = Path.Combine(msTools, sName)
        ' Copies the built GameStub.exe under the wanted name, overwriting any earlier copy. The
        ' tests expect each copy, once started, to add its file name and arguments as a line of
        ' started.log in its folder.
        File.Copy(Path.Combine(TestProgram.sRoot, "stubs", "GameStub", "bin", "Debug", "GameStub.exe"), Tool, True)
    End Function

    <Fact>
    Public Sub GroupJoinedAndLeft()
        moWeb = StartWeb()
        AppGlobals.goPar("TMULogin") = "player1"
        AppGlobals.goPar("TMUCCode") = "CODE1234"
        ' With the login and code set, joining (True) and then leaving (False) the group are both
        ' expected to succeed; Dispose clears the login afterwards.
        Assert.True(AppGlobals.RegisterEasyTMGroup(True))
        Assert.True(AppGlobals.RegisterEasyTMGroup(False))
    End Sub

    <Fact>
    Public Sub CommunityCodeChecked()
        moWeb = StartWeb()
        Using oForm As New frmOptions(0)
            oForm.txtTMULogin.Text = "player1"
            oForm.txtTMUCCode.Text = "CODE1234"
            Handler(oForm, "cmdCheck_Click")
        End Using
        ' The check answers with a message box, so the only text CloseBoxes recorded must be the
        ' success message.
        Assert.Equal(New String() {"The login and community code are right."}, moBoxes)
    End Sub

    <Fact>
    Public Sub SplashShowsCount()
        moWeb = StartWeb()
        Using oSplash As New frmSplash(False)
            oSplash.Show()
            ' The count arrives after the form is shown, so the test waits for the label to fill.
            ' The pattern needs a leading space, digits and " users !".
            Assert.True(WaitFor(Function() oSplash.lnkDL.Text.Trim <> ""))
            Assert.Matches("^ \d+ users !$", oSplash.lnkDL.Text)
            ' The count is drawn inside its label, in the label's colour.
            Using oImage As New Drawing.Bitmap(oSplash.lnkDL.Width, oSplash.lnkDL.Height)
                oSplash.lnkDL.DrawToBitmap(oImage, New Drawing.Rectangle(0, 0, oImage.Width, oImage.Height))
                Dim iDrawn As Integer = 0
                For x As Integer = 0 To oImage.Width - 1
                    For y As Integer = 0 To oImage.Height - 1
                        ' Counts the pixels in exactly the label's fore colour; more than 20 shows
                        ' that the text was painted, not only set.
                        If oImage.GetPixel(x, y).ToArgb = oSplash.lnkDL.ForeColor.ToArgb Then iDrawn += 1
                    Next
                Next
                Assert.True(iDrawn > 20)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub GameAndLauncherStartedWithConfigAfterSetIP()
        Using oMenu As frmMenu = NewMenu()
            AppGlobals.goPar("ModIP") = "1"
            Dim sGame As String = AppGlobals.goGames("TMS").PathGame
            Dim sLog As String = Path.Combine(sGame, "started.log")
            File.Delete(sLog)
            File.WriteAllText(Path.Combine(sGame, "Default.SystemConfig.Gbx"), "Stand-in" & vbLf & "192.0.2.1:2350" & vbLf)
            Dim oItems = oMenu.mnuTMSGame.DropDownItems.Cast(Of ToolStripItem)()
            ' The item tagged "" starts the game, and the last item tagged "Fast" starts the
            ' launcher with that config.
            oItems.First(Function(o) "".Equals(o.Tag)).PerformClick()
            oItems.Last(Function(o) "Fast".Equals(o.Tag)).PerformClick()
            Assert.True(WaitFor(Function() File.Exists(sLog) AndAlso File.ReadAllLines(sLog).Length = 2))
            ' The lines are sorted, since the two processes may write in either order.
            ' "TmSunrise.exe " ends in a space because the game got no arguments.
            Assert.Equal(New String() {"TmSunrise.exe ", "TmSunriseLauncher.exe /config=Fast.SystemConfig.Gbx"}, File.ReadAllLines(sLog).OrderBy(Function(s) s).ToArray())
            Assert.Equal("Stand-in" & vbLf & "127.0.0.1:2350", File.ReadAllText(Path.Combine(sGame, "Default.SystemConfig.Gbx")).Replace(vbCrLf, vbLf).Trim)
        End Using
    End Sub

    <Fact>
    Public Sub LinksInMenus()
        File.WriteAllText(msMenuXml, "<menu><item id=""W""><type>2</type><name>MyWeb</name><location>http://web.example/</location><param /></item>" & _
                          "<item id=""C""><type>3</type><name>MyCup</name><location>http://cup.example/</location><param /></item></menu>")
        Using oMenu As frmMenu = NewMenu()
            ' Type 2 items are expected in the web menu and type 3 items in the competition menu,
            ' each with its location as Tag.
            Assert.Equal("http://web.example/", Item(oMenu.mnuComWeb, "MyWeb").Tag)
            Assert.Equal("http://cup.example/", Item(oMenu.mnuComCompet, "MyCup").Tag)
            Assert.Equal(AppGlobals.goGames("TMS").TmWebSite(False), oMenu.mnuTMSGame.DropDownItems.Cast(Of ToolStripItem).First(Function(o) Convert.ToString(o.Tag).StartsWith("http")).Tag)
        End Using
    End Sub

    <Fact>
    Public Sub VideoDownloadedOnFirstUse()
        Dim sVideo As String = Path.Combine(TestProgram.sData, "Video", "VideoTuto1FR.wmv")
        ' The video is deleted first, so the click has to download it, and the result must match
        ' the served file byte for byte.
        File.Delete(sVideo)
        Using oMenu As frmMenu = NewMenu()
            oMenu.mnuVideo.DropDownItems(0).PerformClick()
        End Using
        Assert.Equal(File.ReadAllBytes(Path.Combine(TestProgram.sRoot, "stubs", "web", "www.tmup-links.org", "download", "video", "VideoTuto1FR.wmv")), File.ReadAllBytes(sVideo))
    End Sub

    <Fact>
    Public Sub CustomAppAndTeamSpeakStarted()
        File.WriteAllText(msMenuXml, String.Format("<menu><item id=""T""><type>1</type><name>MyTool</name><location>{0}</location><param>-x</param></item></menu>", Tool("MyTool.exe")))
        ' The teamspeak protocol's DefaultIcon points at a copy of the program. mnuComTS is
        ' expected to start it with an address, nickname and channel in one argument, as the last
        ' assertion shows.
        Registry.LocalMachine.CreateSubKey("SOFTWARE\Classes\teamspeak\DefaultIcon").SetValue("", Tool("TeamSpeak.exe"))
        Dim sLog As String = Path.Combine(msTools, "started.log")
        File.Delete(sLog)
        Using oMenu As frmMenu = NewMenu()
            Item(oMenu.mnuToolsExt, "MyTool").PerformClick()
            Assert.True(WaitFor(Function() File.Exists(sLog)))
            oMenu.mnuComTS.PerformClick()
            Assert.True(WaitFor(Function() File.Exists(sLog) AndAlso File.ReadAllLines(sLog).Length = 2))
        End Using
        Assert.Equal(New String() {"MyTool.exe -x", "TeamSpeak.exe ts.example:8767?nickname=EasyTM?loginname=?password=?channel=Trackmania"}, File.ReadAllLines(sLog).OrderBy(Function(s) s).ToArray())
    End Sub

    ''' <summary>
    ''' Typed into the tray menu's box with xdotool: a click clears it and Return searches. The
    ''' search engine's address is a program named after the word, so the search starts it.
    ''' </summary>
    <Fact>
    Public Sub WikiSearchModeChosenAndSearched()
        Dim sSearch As String = Path.Combine(TestProgram.sData, "Param", "Search.xml")
        ' Search.xml is kept and put back in Finally, and LoadSearch then reloads it, so later
        ' tests search with the usual engines.
        Dim sOld As String = File.ReadAllText(sSearch)
        ' The full-text address is a program path with {0} standing for the word, so searching
        ' Stadium starts the Stadium.exe copied below.
        File.WriteAllText(sSearch, String.Format("<metasearch><searchengine id=""S""><name>S</name><searchtitle /><searchfulltext>{0}</searchfulltext><autoaddtm>0</autoaddtm><active>1</active></searchengine></metasearch>", Path.Combine(msTools, "{0}.exe")))
        Tool("Stadium.exe")
        File.Delete(Path.Combine(msTools, "started.log"))
        Try
            Using oMenu As frmMenu = NewMenu()
                oMenu.mnuWikiChkFull.PerformClick()
                Assert.Equal("2", AppGlobals.goPar("WikiSearch"))
                Assert.False(oMenu.mnuWikiChkTitle.Checked)
                ' The menu must be on screen so the text box has a screen point. xdotool clicks
                ' 10,5 inside the box, waits 0.5 s, types the word and presses Return.
                oMenu.SysMenu.Show(New Drawing.Point(50, 50))
                Dim oBox As Drawing.Point = oMenu.txtToolWiki.TextBox.PointToScreen(New Drawing.Point(10, 5))
                Process.Start("sh", String.Format("-c ""xdotool mousemove {0} {1} click 1 sleep 0.5 type Stadium; xdotool key Return""", oBox.X, oBox.Y))
                Assert.True(RunLoop(Function() File.Exists(Path.Combine(msTools, "started.log"))))
                oMenu.SysMenu.Close()
            End Using
            ' TrimEnd drops the line ending; the trailing space means the program got no
            ' arguments.
            Assert.Equal("Stadium.exe ", File.ReadAllText(Path.Combine(msTools, "started.log")).TrimEnd(vbCr, vbLf))
        Finally
            File.WriteAllText(sSearch, sOld)
            clsWiki.LoadSearch()
        End Try
    End Sub

    <Fact>
    Public Sub UpdateListShownSetupStartedAndProgramEnded()
        ' The setup is expected to write its started.log in the temp folder, not in the tools
        ' folder.
        Dim sStarted As String = Path.Combine(Path.GetTempPath(), "started.log")
        File.Delete(sStarted)
        Using oMenu As frmMenu = NewMenu()
            ' With version 1.0.0 recorded, the check is expected to list EasyTM as an update in
            ' the first row.
            Registry.LocalMachine.CreateSubKey("SOFTWARE\Nadeo\TmTools\EasyTM").SetValue("Version", "1.0.0")
            Handler(oMenu, "mnuAboutCheck_Click")
            Dim oList As Form = Application.OpenForms.Cast(Of Form).First(Function(o) o.Name = "frmList")
            Dim oRow As ListViewItem = DirectCast(oList.Controls.Find("ListProg", True)(0), ListView).Items(0)
            Assert.Equal({"EasyTM", "update"}, {oRow.Text, oRow.SubItems(3).Text})
            ' Once the setup runs, Application.Exit ends EasyTM's message loop (40 s at most here).
            ' Cross-thread calls checked, as after a shoot (frmShooter.ProcExit) in the same session.
            Dim bCheck As Boolean = Control.CheckForIllegalCrossThreadCalls
            Control.CheckForIllegalCrossThreadCalls = True
            DirectCast(oList.Controls.Find("cmdDownload", True)(0), Button).PerformClick()
            Dim bEnded As Boolean = RunLoop(Function() False)
            ' The setting is put back before the assertions, so a failure does not leave the check
            ' on for other tests.
            Control.CheckForIllegalCrossThreadCalls = bCheck
            Assert.True(bEnded)
            Assert.True(oList.IsDisposed)
            Assert.True(WaitFor(Function() File.Exists(sStarted)))
            Assert.StartsWith("EasyUpdate_Setup.exe", File.ReadAllText(sStarted))
        End Using
    End Sub

    <Fact>
    Public Sub UpdateCheckFailsWithoutServer()
        TestProgram.Start()
        WebRequest.DefaultWebProxy = New WebProxy("127.0.0.1", FreePort())
        Assert.Equal(2, AppGlobals.InitUpdate())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        moTimer.Dispose()
        ' WaitForExit follows Kill, so the web process is gone before the next test starts its
        ' own.
        If moWeb IsNot Nothing Then moWeb.Kill() : moWeb.WaitForExit()
        File.Delete(msMenuXml)
        Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\Classes\teamspeak", False)
        ' Shared parameters are cleared so the next test does not inherit them.
        AppGlobals.goPar("ProxyIP") = ""
        AppGlobals.goPar("TMULogin") = ""
        WebRequest.DefaultWebProxy = moProxy
    End Sub
End Class
