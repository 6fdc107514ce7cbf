Imports System.Net
Imports System.Reflection

''' <summary>
''' EasyTM's start (frmMenu.InitAll) step by step, every tool window opened through the tray menu's
''' own handlers, quit (job 27) and the Easy TM group registration at start and after Options (job 28).
''' </summary>
Public Class StartTests
    Implements IDisposable

    Private ReadOnly moProxy As IWebProxy = WebRequest.DefaultWebProxy
    ''' <summary>
    ''' The text of every message box the timer closed. ToolWindowOpensWithBannerAndTexts asserts it
    ''' is empty, so any box fails that test.
    ''' </summary>
    Private ReadOnly moSeen As New List(Of String)
    ''' <summary>
    ''' Every path in this list is deleted by Dispose. Param.xml is in it from the start, and Ini
    ''' and the group test add more.
    ''' </summary>
    Private ReadOnly msFiles As New List(Of String) From {Path.Combine(TestProgram.sData, "Param", "Param.xml")}
    ''' <summary>
    ''' Set only by the group test. Dispose kills it when present.
    ''' </summary>
    Private moWeb As Process
    ''' <summary>
    ''' A one-shot check that the timer runs on the first visible form other than frmMenu. The timer
    ''' then closes that form.
    ''' </summary>
    Private mfCheck As Action(Of Form)
    ''' <summary>
    ''' Ticks every 200 ms while a test pumps messages, so boxes and awaited windows are handled
    ''' promptly.
    ''' </summary>
    Private WithEvents moTimer As New Timer With {.Interval = 200, .Enabled = True}

    ''' <summary>
    ''' Message boxes are kept and closed; a window that mfCheck waits for is checked, then closed.
    ''' </summary>
    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs) Handles moTimer.Tick
        For Each oForm As Form In New ArrayList(Application.OpenForms)
            If oForm.GetType.Name.Contains("MessageBox") Then
                ' Reads a non-public instance field named msgbox_text by reflection. If the form
                ' type has no such field, GetField returns Nothing and this line throws.
                moSeen.Add(CStr(oForm.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(oForm)))
                oForm.Close()
            ElseIf mfCheck IsNot Nothing AndAlso Not TypeOf oForm Is frmMenu AndAlso oForm.Visible Then
                Dim fCheck As Action(Of Form) = mfCheck
                ' Cleared before the call, so the check runs once only, even for other forms later
                ' in this loop or on later ticks.
                mfCheck = Nothing
                fCheck(oForm)
                oForm.Close()
            End If
        Next
    End Sub

    Public Sub New()
        ' xUnit builds a new instance for each test, so each test starts the program afresh.
        TestProgram.Start()
    End Sub

    Private Shared Sub Handler(ByVal oMenu As frmMenu, ByVal sName As String, ByVal oSender As Object)
        ' Calls a private handler with the given sender and EventArgs.Empty. An exception thrown
        ' inside it arrives wrapped in TargetInvocationException.
        GetType(frmMenu).GetMethod(sName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(oMenu, New Object() {oSender, EventArgs.Empty})
    End Sub

    Private Function Ini(ByVal sName As String, ByVal sValue As String) As String
        ' Each ini file is recorded for deletion. Ini("Splash", "0") writes "Splash=0" to
        ' Param_Splash.ini. The value is returned, so callers can use it inline.
        msFiles.Add(Path.Combine(TestProgram.sData, "Param_" & sName & ".ini"))
        File.WriteAllText(msFiles.Last, sName & "=" & sValue)
        Return sValue
    End Function

    ''' <summary>
    ''' The tray menu as InitAll builds it (no splash), the editions named found through their
    ''' Param_*.ini as a stand-in install sets them.
    ''' </summary>
    Private Function NewMenu(ByVal ParamArray sCodes() As String) As frmMenu
        Ini("Splash", "0")
        For Each sCode As String In sCodes
            TestProgram.LayGame(sCode)
            Ini(sCode & "Path", Path.Combine(TestProgram.sGames, sCode))
        Next
        ' The menu is built only after the ini files exist, so its start-up reads them. The tray
        ' icon is then hidden.
        NewMenu = New frmMenu
        NewMenu.SysIcon.Visible = False
    End Function

    Private Shared Function Texts(ByVal oControl As Control) As IEnumerable(Of String)
        ' Yields the control's own Text and then, recursively, the texts of all its descendants in
        ' pre-order.
        Return New String() {oControl.Text}.Concat(oControl.Controls.Cast(Of Control).SelectMany(Function(o) Texts(o)))
    End Function

    Private Shared Function Items(ByVal oItems As ToolStripItemCollection) As IEnumerable(Of ToolStripItem)
        ' Flattens the menu tree: each item comes first, followed by its drop-down items at any
        ' depth. Items that are not ToolStripMenuItem add only themselves.
        Return oItems.Cast(Of ToolStripItem).SelectMany(Function(o) New ToolStripItem() {o}.Concat(If(TypeOf o Is ToolStripMenuItem, Items(CType(o, ToolStripMenuItem).DropDownItems), New ToolStripItem() {})))
    End Function

    Private Shared Function HasImage(ByVal oControl As Control) As Boolean
        ' True when the control or any descendant has a BackgroundImage, which the tool window
        ' test takes as the banner.
        Return oControl.BackgroundImage IsNot Nothing OrElse oControl.Controls.Cast(Of Control).Any(Function(o) HasImage(o))
    End Function

    <Fact>
    Public Sub ParametersFromXmlAndIniFiles()
        ' Param.xml gives TMULogin "fromxml", but the ini file's value must win, and the ini must
        ' be deleted once it has been read.
        File.WriteAllText(msFiles(0), "<params><param id=""Fast"">0</param><param id=""TMULogin"">fromxml</param></params>")
        Ini("TMULogin", "fromini")
        AppGlobals.InitParams(Application.StartupPath, TestProgram.sData)
        Assert.Equal("0", AppGlobals.goPar("Fast"))
        Assert.Equal("fromini", AppGlobals.goPar("TMULogin"))
        Assert.False(File.Exists(Path.Combine(TestProgram.sData, "Param_TMULogin.ini")))
    End Sub

    <Fact>
    Public Sub SkinListsItsImages()
        AppGlobals.InitSkin()
        Assert.Contains("BAN_MENU", AppGlobals.goListImg.Keys.Cast(Of String))
        ' Every listed image path must exist. The message names any missing file.
        Assert.All(AppGlobals.goListImg.Values.Cast(Of String), Sub(s) Assert.True(File.Exists(s), s))
    End Sub

    <Fact>
    Public Sub MenuAndBalloonTranslated()
        Using oMenu As frmMenu = NewMenu("TMS")
            ' The test treats "??" in an item's text or tooltip as an untranslated string, and no
            ' menu item at any depth may have one.
            Assert.DoesNotContain(Items(oMenu.SysMenu.Items), Function(o) (o.Text & o.ToolTipText).Contains("??"))
            Assert.DoesNotContain("??", oMenu.SysIcon.BalloonTipText)
            Assert.Contains(" - " & AppGlobals.goGames("TMS").NameLong, oMenu.SysIcon.BalloonTipText)
        End Using
    End Sub

    <Fact>
    Public Sub GamesFoundEnableTheirMenus()
        ' Only TMS is laid out, so its game menu is enabled and the TMN one is not.
        Using oMenu As frmMenu = NewMenu("TMS")
            Assert.True(oMenu.mnuTMSGame.Enabled)
            Assert.False(oMenu.mnuTMNGame.Enabled)
            Assert.Contains("Fast", oMenu.mnuTMSGame.DropDownItems.Cast(Of ToolStripItem).Select(Function(o) CStr(o.Tag)))
            Assert.True(oMenu.mnuComPuzzle.Enabled)
            Assert.False(oMenu.mnuComShoot.Enabled)
        End Using
    End Sub

    <Theory>
    <InlineData("StartOutils", "mnuTMUPUninst", "frmUninstall")>
    <InlineData("StartOutils", "mnuInstall", "frmInstaller")>
    <InlineData("StartOutils", "mnuPackInstall", "frmInstaller")>
    <InlineData("StartOutils", "mnuTMUPPack", "frmInstaller")>
    <InlineData("StartOutils", "mnuGrabber", "frmGrabber")>
    <InlineData("StartOutils", "mnuToolUpload", "frmUploader")>
    <InlineData("StartOutils", "mnuChecker", "frmChecker")>
    <InlineData("StartOutils", "mnuModer", "frmModer")>
    <InlineData("StartOutils", "mnuSaver", "frmSaver")>
    <InlineData("StartOutils", "mnuMapFilter", "frmMapFilter")>
    <InlineData("StartOutils", "mnuToolJukeBox", "frmJukeBox")>
    <InlineData("StartOutils", "mnuToolBlock", "frmBlock")>
    <InlineData("StartOutils", "mnuComPuzzle", "frmSolver")>
    <InlineData("StartOutils", "mnuComRadio", "frmAlarm")>
    <InlineData("StartOutils", "mnuComShoot", "frmShooter")>
    <InlineData("StartOutils", "mnuComMC", "frmManiaCode")>
    <InlineData("mnuSwapper_Click", "mnuSwapper", "frmSwapper")>
    <InlineData("mnuOptions_Click", "mnuOptions", "frmOptions")>
    <InlineData("mnuJalvoLin_Click", "mnuJalvoLin", "frmJalvoLin")>
    <InlineData("mnuCredit_Click", "mnuCredit", "frmSplash")>
    Public Sub ToolWindowOpensWithBannerAndTexts(ByVal sHandler As String, ByVal sItem As String, ByVal sForm As String)
        Using oMenu As frmMenu = NewMenu("TMS", "TMN", "TMU")
            ' An empty Player profile is written into the TMS user folder before the tool opens.
            File.WriteAllText(Path.Combine(AppGlobals.goGames("TMS").PathUser, "Profiles", "Player.Profile.Gbx"), "")
            Dim sName As String = Nothing, bImage As Boolean, sUntranslated() As String = Nothing
            ' Records the first visible window's name, whether it has a background image, and any
            ' texts that start with "??".
            mfCheck = Sub(oForm)
                          sName = oForm.Name
                          bImage = HasImage(oForm)
                          sUntranslated = Texts(oForm).Where(Function(s) s.StartsWith("??")).ToArray()
                      End Sub
            ' The menu item, fetched through its private property, is passed as the sender. Rows
            ' that share StartOutils expect different windows, so that handler must pick the
            ' window by its sender.
            Handler(oMenu, sHandler, GetType(frmMenu).GetProperty(sItem, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(oMenu))
            ' Waits up to 10 seconds, pumping messages so the timer can tick and run mfCheck.
            Dim dtEnd As Date = Now.AddSeconds(10)
            Do While sName Is Nothing And Now < dtEnd
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            Loop
            Assert.Equal(sForm, sName)
            Assert.True(bImage)
            Assert.Empty(sUntranslated)
            Assert.Empty(moSeen)
        End Using
    End Sub

    <Fact>
    Public Sub QuitSavesParametersAndLeavesNoMenuToFinalize()
        Dim oMenu As frmMenu = NewMenu()
        Using oMenu
            ' Clicking this item leads to WikiSearch being saved as "2" on quit, as the final
            ' assertion checks.
            oMenu.mnuWikiChkFull.PerformClick()
            ' Without its icon the handler stops after the save, before End ends the test run.
            oMenu.SysIcon = Nothing
            ' The handler must fail, and reflection wraps that failure in
            ' TargetInvocationException.
            Assert.Throws(Of TargetInvocationException)(Sub() Handler(oMenu, "mnuQuit_Click", Nothing))
        End Using
        ' The closed form has disposed its menu and search box: End runs no finalizer of theirs.
        Assert.True(oMenu.SysMenu.IsDisposed And oMenu.txtToolWiki.IsDisposed)
        ' Re-reads the parameters from disk, so the assertion sees what quit saved.
        AppGlobals.InitParams(Application.StartupPath, TestProgram.sData)
        Assert.Equal("2", AppGlobals.goPar("WikiSearch"))
    End Sub

    <Fact>
    Public Sub GroupJoinedAtStartAndLeftAfterOptions()
        Dim iPort As Integer = FreePort()
        Dim sStub As String = Path.Combine(TestProgram.sRoot, "stubs", "WebStub", "bin", "Debug")
        ' Starts WebStub.exe under mono, with the free port as its argument, and waits until the
        ' port is listening.
        moWeb = Process.Start(New ProcessStartInfo("mono", String.Format("""{0}"" {1}", Path.Combine(sStub, "WebStub.exe"), iPort)) With {.UseShellExecute = False})
        WaitListening(iPort)
        msFiles.Add(Path.Combine(TestProgram.sData, "Param", "Menu.xml"))
        ' The expected line is "GROUP;EasyTM;player2", because Ini returns the login it writes.
        Dim sGroup As String = "GROUP;EasyTM;" & Ini("TMULogin", "player2")
        Ini("TMUCCode", "CODE5678")
        Ini("ProxyIP", "127.0.0.1")
        ' The proxy settings point the program at the WebStub port, where saved.txt records what
        ' arrives.
        Ini("ProxyPort", iPort)
        Using oMenu As frmMenu = NewMenu()
            ' Registration at start-up must already be recorded once the menu has been
            ' constructed.
            Assert.Contains(sGroup, File.ReadAllLines(Path.Combine(sStub, "saved.txt")))
            mfCheck = Sub(oForm)
                          ' Unchecking auto-registration and confirming with OK must remove the
                          ' group line.
                          CType(oForm, frmOptions).chkAutoReg.Checked = False
                          CType(oForm, frmOptions).cmdOK.PerformClick()
                      End Sub
            Handler(oMenu, "mnuOptions_Click", oMenu.mnuOptions)
        End Using
        Assert.DoesNotContain(sGroup, File.ReadAllLines(Path.Combine(sStub, "saved.txt")))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        moTimer.Dispose()
        ' Kill is followed by WaitForExit, so the port and saved.txt are released before the next
        ' test.
        If moWeb IsNot Nothing Then moWeb.Kill() : moWeb.WaitForExit()
        For Each sFile As String In msFiles
            File.Delete(sFile)
        Next
        WebRequest.DefaultWebProxy = moProxy
        ' Resets the parameters this class changes, so later tests see the defaults again.
        AppGlobals.goPar("TMULogin") = ""
        AppGlobals.goPar("ProxyIP") = ""
        AppGlobals.goPar("RegisterGroup") = "1"
    End Sub
End Class
