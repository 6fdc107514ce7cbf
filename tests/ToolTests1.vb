Imports System.Reflection
Imports DRABETRO.Data
Imports TMComLib.Game

''' <summary>
''' Jobs 7 (Options), 8 (Config Swapper), 9 (Backups), 19 (JukeBox) and 20 (Block images) through
''' their forms' own handlers on stand-in installs; the dialogs a click opens are answered by a timer.
''' </summary>
Public Class ToolTests1
    ''' <summary>
    ''' xUnit builds a new instance for each test, so this queue starts empty. Click and Answering
    ''' add answers to it, and Answer takes one per dialog in the order the dialogs open. Answers a
    ''' click did not use stay queued for the next dialog of the test. An empty queue answers
    ''' Cancel.
    ''' </summary>
    Private moAnswers As New Queue(Of Object)
    ''' <summary>
    ''' The message of every dialog Answer closed, kept in order over the whole test so asserts can
    ''' index it. In the swapper test the dup input box is 0, the first rename box is 1 and its
    ''' refusal is 2.
    ''' </summary>
    Private moAsked As New List(Of String)

    ''' <summary>
    ''' Start lays each install out only once per run and sets up the log, parameters, skin and
    ''' translations only on its first call. Later calls just re-point the TMS and TMU paths and
    ''' reload the games.
    ''' </summary>
    Public Sub New()
        TestProgram.Start("TMS", "TMU")
    End Sub

    ''' <summary>
    ''' Clicks a button of a shown form; each dialog it opens takes the next answer (the text of an
    ''' InputBox, else a DialogResult name, or an action on the dialog; Cancel when none is left) and
    ''' its message is kept.
    ''' </summary>
    Private Sub Click(ByVal oButton As Button, ByVal ParamArray sAnswers() As Object)
        ' PerformClick only clicks a button that can be selected, and a button on a hidden tab
        ' page cannot be, so the page holding the button is brought to the front first.
        Dim oPage As Control = oButton.Parent
        ' Stops at the first TabPage ancestor, or at Nothing when the button sits on no tab; in
        ' that case no tab is changed.
        Do Until oPage Is Nothing OrElse TypeOf oPage Is TabPage
            oPage = oPage.Parent
        Loop
        If oPage IsNot Nothing Then CType(oPage.Parent, TabControl).SelectedTab = CType(oPage, TabPage)
        Answering(AddressOf oButton.PerformClick, sAnswers)
    End Sub

    Private Sub Answering(ByVal oAction As Action, ByVal ParamArray sAnswers() As Object)
        For Each sAnswer As Object In sAnswers
            moAnswers.Enqueue(sAnswer)
        Next
        ' The timer starts before the action, so its ticks fire inside the message loop of any
        ' modal dialog the action opens; the action does not return until those dialogs close.
        Dim oTimer As New Timer With {.Interval = 50}
        AddHandler oTimer.Tick, AddressOf Answer
        oTimer.Start()
        oAction()
        ' Disposing stops the answering once the action is back; answers it did not use remain in
        ' moAnswers.
        oTimer.Dispose()
    End Sub

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
        For Each oForm As Form In Application.OpenForms
            ' Only one dialog is answered per tick: the first visible modal form that still has no
            ' result. A form whose DialogResult is already set is closing and is skipped, so it
            ' cannot take a second answer.
            If oForm.Modal AndAlso oForm.Visible AndAlso oForm.DialogResult = DialogResult.None Then
                ' Cancel closes a dialog the test did not expect, instead of leaving the test
                ' blocked in that dialog's loop.
                Dim sAnswer As Object = If(moAnswers.Count > 0, moAnswers.Dequeue(), "Cancel")
                ' A private field read by reflection holds the message box text when the dialog's
                ' type has it. Other dialogs are recorded by their first label, or by their
                ' caption when they have no label.
                Dim oText As FieldInfo = oForm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                moAsked.Add(If(oText Is Nothing, If(oForm.Controls.OfType(Of Label)().FirstOrDefault(), oForm).Text, CStr(oText.GetValue(oForm))))
                ' An Action answer receives the form itself and must close it, for example by
                ' clicking its OK button; Answer sets no result in that case.
                If TypeOf sAnswer Is Action(Of Form) Then
                    CType(sAnswer, Action(Of Form))(oForm)
                    Return
                End If
                ' For an input dialog, each text box takes the answer's text and the result then
                ' becomes OK. So "My Conf" fills the box and closes it with OK, while "Yes" on a
                ' box with no text box becomes DialogResult.Yes.
                For Each oBox As TextBox In oForm.Controls.OfType(Of TextBox)()
                    oBox.Text = sAnswer
                    sAnswer = "OK"
                Next
                ' Enum.Parse here is case-sensitive and needs the exact name of a DialogResult
                ' member.
                oForm.DialogResult = CType([Enum].Parse(GetType(DialogResult), sAnswer), DialogResult)
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' A new Traductor per call reads the same English file the forms use, so expected messages
    ''' follow that file; aArgs fill the message's placeholders.
    ''' </summary>
    Private Function Trad(ByVal sFile As String, ByVal sKey As String, ByVal ParamArray aArgs() As String) As String
        Return New Traductor(Path.Combine(Application.StartupPath, "Interface", "Lang_English", sFile)).Trad(sKey, aArgs)
    End Function

    Private Function Game(ByVal sCode As String) As TMGame
        ' goGames holds the games that InitGames loaded, keyed by their code.
        Return CType(goGames(sCode), TMGame)
    End Function

    ''' <summary>
    ''' Runs the message loop (and so the timers) until bDone, 10 s at most.
    ''' </summary>
    Private Sub Pump(ByVal bDone As Func(Of Boolean))
        ' Pump goes through Answering with no answers of its own, so any dialog opened while it
        ' waits takes an answer left in the queue, or else Cancel. It stops after 10 s without
        ' failing; the asserts that follow decide the outcome.
        Dim oWatch As Stopwatch = Stopwatch.StartNew()
        Answering(Sub()
                      Do Until bDone() OrElse oWatch.ElapsedMilliseconds > 10000
                          Application.DoEvents()
                          Threading.Thread.Sleep(20)
                      Loop
                  End Sub)
    End Sub

    <Fact>
    Public Sub OptionsSavesTabsMenuEntriesAndSearchEngines()
        ' The search list and these five parameters are saved here and put back in the Finally
        ' block, since the test changes them on disk.
        Dim sParam As String = Path.Combine(sData, "Param")
        Dim sSearch As String = File.ReadAllText(Path.Combine(sParam, "Search.xml"))
        Dim aKeys() As String = {"HTTPPath", "FolderMap", "MusicStart", "TSServer", "SkinDL"}
        Dim aOld() As String = Array.ConvertAll(aKeys, Function(s) goPar.Param(s))
        ' With Menu.xml gone the menu list starts empty, so the entry added below is item 0 and
        ' the first node read back.
        File.Delete(Path.Combine(sParam, "Menu.xml"))
        goPar.Param("SkinDL") = "Gone"  ' no such folder: its list has no selection
        ' Reloading makes SearchList match Search.xml before the form fills lstSearch from it.
        clsWiki.LoadSearch()
        Dim oForm As New frmOptions(0)
        oForm.Show()
        Try
            ' The form must show the current values: the map folder parameter and the TMS install
            ' path.
            Assert.Equal(goPar.Param("FolderMap"), oForm.txtMapPath.Text)
            Assert.Equal(Game("TMS").PathGame, oForm.txtTMSPath.Text)
            Assert.Equal(clsWiki.SearchList.Count, oForm.lstSearch.Items.Count)
            oForm.txtHTTPPath.Text = "http://maps.example/"
            oForm.txtMapPath.Text = "Mine"
            oForm.chkMusic.Checked = True
            oForm.txtTSServer.Text = "ts.my.example"
            oForm.txtName.Text = "Stb"
            oForm.cboType.SelectedIndex = 0
            oForm.txtLocation.Text = "/bin/true"
            oForm.txtParam.Text = "-v"
            Click(oForm.cmdAdd)
            ' Renamed: selecting the entry loads its parameters, which the edit keeps.
            oForm.txtParam.Text = ""
            oForm.lstMenu.Items(0).Selected = True
            oForm.txtName.Text = "Stub"
            Click(oForm.cmdEdit)
            oForm.txtSearchEngine.Text = "Stub"
            oForm.txtURLTitle.Text = "http://s.example/t?{0}"
            oForm.txtURLFull.Text = "http://s.example/f?{0}"
            ' The new engine is appended, so it is the last item of lstSearch.
            Click(oForm.cmdAdd_Search)
            Dim oItem As ListViewItem = oForm.lstSearch.Items(oForm.lstSearch.Items.Count - 1)
            oItem.Selected = True
            oForm.txtSearchEngine.Text = "Stub2"
            Click(oForm.cmdEdit_Search)
            ' Unchecking after the edit is expected to be saved as Active False in Search.xml.
            oItem.Checked = False
            Click(oForm.cmdOK)

            ' chkMusic gives MusicStart 1, and SkinDL stays Gone because its list had no selection
            ' to save.
            Assert.Equal("http://maps.example/|Mine|1|ts.my.example|Gone", String.Join("|", Array.ConvertAll(aKeys, Function(s) goPar.Param(s))))
            Assert.Contains("<param id=""FolderMap"">Mine</param>", File.ReadAllText(Path.Combine(sParam, "Param.xml")))
            Assert.Contains("<param id=""TSServer"">ts.my.example</param>", File.ReadAllText(Path.Combine(sParam, "Param.xml")))
            ' cboType index 0 is expected as type 1 in Menu.xml. The param -v survives the cleared
            ' text box because selecting the entry reloaded it.
            Dim oNode As Xml.XmlNode = New XmlDb("menu", "item").ReadAll(Path.Combine(sParam, "Menu.xml"))(0)
            Assert.Equal("Stub|1|/bin/true|-v", String.Join("|", oNode("name").InnerText, oNode("type").InnerText, oNode("location").InnerText, oNode("param").InnerText))
            ' Reloading reads Search.xml back from disk, so the check covers what cmdOK saved.
            clsWiki.LoadSearch()
            Dim oWiki As clsWiki = CType(clsWiki.SearchList(clsWiki.SearchList.Count - 1), clsWiki)
            Assert.Equal("Stub2|http://s.example/t?{0}|False", String.Join("|", oWiki.Name, oWiki.SearchTitle, oWiki.Active))
        Finally
            ' Parameters, Search.xml, Menu.xml and the search list go back to their starting state
            ' for later tests.
            For i As Integer = 0 To aKeys.Length - 1
                goPar.Param(aKeys(i)) = aOld(i)
            Next
            goPar.SaveParams()
            File.WriteAllText(Path.Combine(sParam, "Search.xml"), sSearch)
            File.Delete(Path.Combine(sParam, "Menu.xml"))
            clsWiki.LoadSearch()
        End Try
    End Sub

    <Fact>
    Public Sub OptionsFromTheTrayRebuildsTheMenus()
        File.WriteAllText(Path.Combine(sData, "Param_Splash.ini"), "Splash=0")
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://127.0.0.1:9/")  ' the update check fails at once
        Using oMenu As New frmMenu
            oMenu.SysIcon.Visible = False
            ' Start runs again once the menu form is built, re-pointing both game paths at the
            ' test installs and reloading the games before the menu is used.
            TestProgram.Start("TMS", "TMU")
            Try
                ' The menu entry opens the options form as a modal dialog. The Action fills in a
                ' web entry and clicks Add and then OK; each of those Click calls runs its own
                ' answering timer inside this one.
                Answering(AddressOf oMenu.mnuComWebOpt.PerformClick, New Action(Of Form)(
                    Sub(oForm)
                        Dim oOptions As frmOptions = CType(oForm, frmOptions)
                        oOptions.txtName.Text = "My site"
                        oOptions.cboType.SelectedIndex = 1
                        oOptions.txtLocation.Text = "http://my.example/"
                        Click(oOptions.cmdAdd)
                        Click(oOptions.cmdOK)
                    End Sub))
                ' The web submenu is rebuilt after the options close, so the new entry's name must
                ' be among its items.
                Assert.Contains("My site", oMenu.mnuComWeb.DropDownItems.Cast(Of ToolStripItem).Select(Function(o) o.Text))
            Finally
                ' Menu.xml is deleted so other tests start with no menu entries.
                File.Delete(Path.Combine(sData, "Param", "Menu.xml"))
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub FirstStartOpensTheOptionsWithTheSettings()
        File.WriteAllText(Path.Combine(sData, "Param_Splash.ini"), "Splash=0")
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://127.0.0.1:9/")  ' the update check fails at once
        ' FirstStart.txt is expected to make frmMenu's construction open a message and then the
        ' options form, and to be gone afterwards.
        File.WriteAllText(Path.Combine(sData, "FirstStart.txt"), "")
        Dim sRead As String = ""
        Dim oMenu As frmMenu = Nothing
        ' Answers are taken in the order the dialogs open: OK for the first dialog, and the Action
        ' for the options form.
        Answering(Sub() oMenu = New frmMenu, "OK", New Action(Of Form)(
            Sub(oForm)
                ' What the options form showed is kept, to be compared once the globals are set up
                ' again.
                sRead = CType(oForm, frmOptions).txtMapPath.Text & "|" & CStr(CType(oForm, frmOptions).lstLang.SelectedItem)
                Click(CType(oForm, frmOptions).cmdOK)
            End Sub))
        oMenu.SysIcon.Visible = False
        oMenu.Dispose()
        ' Start re-points the games after the menu form's own start-up.
        TestProgram.Start("TMS", "TMU")
        Assert.Equal(goPar.Param("FolderMap") & "|" & goPar.Param("Lang"), sRead)
        Assert.False(File.Exists(Path.Combine(sData, "FirstStart.txt")))
    End Sub

    <Fact>
    Public Sub OptionsDeletesASkinButNotTheCurrentOne()
        ' A second skin folder gives the list an entry other than the current skin; the list shows
        ' the name after Skin_, here Old.
        Dim sSkin As String = Path.Combine(Application.StartupPath, "Interface", "Skin_Old")
        Directory.CreateDirectory(sSkin)
        ' The form is built after the folder exists so that its skin list includes Old.
        Dim oForm As New frmOptions(3)
        oForm.Show()
        ' Deleting the current skin is refused with ERR_DELSKIN, the first message recorded; OK
        ' closes it.
        oForm.lstSkin.SelectedItem = goPar.Param("Skin")
        Click(oForm.cmdDelSkin, "OK")
        oForm.lstSkin.SelectedItem = "Old"
        ' OK answers the dialog this delete opens; the folder must be gone afterwards, while the
        ' current skin's folder is untouched.
        Click(oForm.cmdDelSkin, "OK")
        oForm.Close()
        Assert.Equal(Trad("Lang_Options.xml", "ERR_DELSKIN"), moAsked(0))
        Assert.False(Directory.Exists(sSkin))
        Assert.DoesNotContain("Old", oForm.lstSkin.Items.Cast(Of String))
        Assert.True(Directory.Exists(Path.Combine(Application.StartupPath, "Interface", "Skin_" & goPar.Param("Skin"))))
    End Sub

    <Fact>
    Public Sub SwapperDuplicatesRenamesDeletesAndStarts()
        Dim oGame As TMGame = Game("TMS")
        Dim sLog As String = Path.Combine(oGame.PathGame, "started.log")
        File.Delete(sLog)
        Dim oForm As New frmSwapper("TMS")
        oForm.Show()
        ' Selects the configuration row whose text is s; First fails the test when no row has that
        ' text.
        Dim Pick As Action(Of String) = Sub(s) oForm.lstConf.Items.Cast(Of ListViewItem).First(Function(o) o.Text = s).Selected = True
        Pick("Fast")
        ' The input box gets My Conf, and the copy is then listed as My_Conf, with the space
        ' turned into an underscore.
        Click(oForm.cmdDup, "My Conf")
        Pick("My_Conf")
        ' Renaming to Fast, which already exists, is refused with MSG_NOREN (message 2); OK closes
        ' it and My_Conf stays.
        Click(oForm.cmdRename, "Fast", "OK")
        Assert.True(File.Exists(Path.Combine(oGame.PathConf, "My_Conf.SystemConfig.Gbx")))
        Pick("My_Conf")
        Click(oForm.cmdRename, "Race")
        Assert.True(File.Exists(Path.Combine(oGame.PathConf, "Race.SystemConfig.Gbx")))
        Assert.False(File.Exists(Path.Combine(oGame.PathConf, "My_Conf.SystemConfig.Gbx")))
        Pick("Race")
        ' Yes confirms MSG_SUPPR (message 4), leaving Default and Fast.
        Click(oForm.cmdSuppr, "Yes")
        Assert.Equal("Default|Fast", String.Join("|", oForm.lstConf.Items.Cast(Of ListViewItem).Select(Function(o) o.Text).OrderBy(Function(s) s)))
        Pick("Fast")
        Click(oForm.cmdPlay)
        oForm = New frmSwapper("TMS")
        oForm.Show()
        Pick("Fast")
        Click(oForm.cmdSwap)
        ' Waits until started.log holds two lines. Each expected line names an executable with
        ' /config=Fast.SystemConfig.Gbx; the lines are sorted before comparing, so their order
        ' does not matter.
        Pump(Function() File.Exists(sLog) AndAlso File.ReadAllLines(sLog).Length = 2)
        Assert.Equal("TmSunrise.exe /config=Fast.SystemConfig.Gbx|TmSunriseLauncher.exe /config=Fast.SystemConfig.Gbx", String.Join("|", File.ReadAllLines(sLog).OrderBy(Function(x) x)))
        ' Message indices count every dialog in order: dup input 0, rename input 1, refusal 2,
        ' second rename input 3, delete confirmation 4.
        Assert.Equal(Trad("Lang_Swapper.xml", "MSG_NOREN", "My_Conf", "Fast"), moAsked(2))
        Assert.Equal(Trad("Lang_Swapper.xml", "MSG_SUPPR", "Race"), moAsked(4))
    End Sub

    <Fact>
    Public Sub SwapperKeepsDefault()
        Dim oForm As New frmSwapper("TMS")
        oForm.Show()
        ' Item 0 is Default, as the asserts show.
        oForm.lstConf.Items(0).Selected = True
        ' Other fills the rename box (message 0), and OK closes the MSG_NOREN refusal (message 1).
        Click(oForm.cmdRename, "Other", "OK")
        ' OK closes MSG_NOSUPPR (message 2); Default's file must still exist afterwards.
        Click(oForm.cmdSuppr, "OK")
        oForm.Close()
        Assert.Equal(Trad("Lang_Swapper.xml", "MSG_NOREN", "Default", "Other"), moAsked(1))
        Assert.Equal(Trad("Lang_Swapper.xml", "MSG_NOSUPPR", "Default"), moAsked(2))
        Assert.True(File.Exists(Path.Combine(Game("TMS").PathConf, "Default.SystemConfig.Gbx")))
    End Sub

    <Fact>
    Public Sub AutoBackupKeepsFourOnePerDay()
        Dim sOld As String = goPar.Param("BackupPath")
        Dim sDir As String = Path.Combine(Path.GetTempPath(), "EasyTMTests", "AutoBackup")
        If Directory.Exists(sDir) Then Directory.Delete(sDir, True)
        Directory.CreateDirectory(sDir)
        ' Four older automatic backups named Auto_TMS_ plus yyyyMMdd, dated 1 to 4 January 2020 on
        ' disk as well.
        For i As Integer = 1 To 4
            Dim sZip As String = Path.Combine(sDir, "Auto_TMS_2020010" & i & ".zip")
            File.WriteAllText(sZip, "")
            File.SetLastWriteTime(sZip, New Date(2020, 1, i))
        Next
        goPar.Param("BackupPath") = sDir
        goPar.Param("AutoBackup") = "1"
        Try
            ' The expected results are 0 on the first call with AutoBackup on, 1 on a second call
            ' the same day, and 2 once AutoBackup is off.
            Assert.Equal(0, InitBackup())
            Assert.Equal(1, InitBackup())
            goPar.Param("AutoBackup") = "0"
            Assert.Equal(2, InitBackup())
        Finally
            goPar.Param("AutoBackup") = "1"
            goPar.Param("BackupPath") = sOld
        End Try
        Dim aZips() As String = Array.ConvertAll(Directory.GetFiles(sDir, "Auto_TMS_*.zip"), Function(s) Path.GetFileName(s))
        Array.Sort(aZips)
        ' Only four backups remain: the oldest, 20200101, is gone and today's was added.
        Assert.Equal("Auto_TMS_20200102.zip|Auto_TMS_20200103.zip|Auto_TMS_20200104.zip|Auto_TMS_" & Now.ToString("yyyyMMdd") & ".zip", String.Join("|", aZips))
    End Sub

    <Fact>
    Public Sub SaverBacksUpListsRestoresDeletesAndSwitches()
        Dim sOld As String = goPar.Param("BackupPath")
        Dim sDir As String = Path.Combine(Path.GetTempPath(), "EasyTMTests", "Saver")
        If Directory.Exists(sDir) Then Directory.Delete(sDir, True)
        goPar.Param("BackupPath") = sDir  ' not made yet: nothing listed until the first backup makes it
        Dim oGame As TMGame = Game("TMS")
        Dim sConf As String = Path.Combine(oGame.PathConf, "Fast.SystemConfig.Gbx")
        Dim sText As String = File.ReadAllText(sConf)
        Dim oForm As New frmSaver()
        Try
            oForm.Show()
            oForm.ctrlGame.Selected = oGame
            ' The first backup creates the folder and lists one zip.
            Click(oForm.cmdBackup)
            Assert.Equal(1, oForm.lstConf.Items.Count)
            File.WriteAllText(sConf, "changed")
            oForm.lstConf.Items(0).Selected = True
            ' Yes confirms the restore; the file must be back to its saved text.
            Click(oForm.cmdRestore, "Yes")
            Assert.Equal(sText, File.ReadAllText(sConf))
            oForm.lstConf.Items(0).Selected = True
            ' Yes confirms the delete; the zip must be gone from both disk and list.
            Click(oForm.cmdSuppr, "Yes")
            Assert.Equal(0, Directory.GetFiles(sDir).Length + oForm.lstConf.Items.Count)
            ' Without a Scores folder the backup fails and says so; the zip it began is closed whole.
            Dim sScores As String = Path.Combine(oGame.PathUser, "Scores")
            Directory.Move(sScores, sScores & "_")
            Try
                Click(oForm.cmdBackup, "OK")
            Finally
                Directory.Move(sScores & "_", sScores)
            End Try
            ' Message 2 follows the restore (0) and delete (1) confirmations. The game name is
            ' filled in and the other argument left empty, so only the start of the message is
            ' compared.
            Assert.StartsWith(Trad("Lang_Global.xml", "ERR_NOBACKUP", oGame.NameLong, ""), moAsked(2))
            ' The failed backup's zip is still listed as item 0 and must pass a full archive test.
            Using oZip As New ICSharpCode.SharpZipLib.Zip.ZipFile(Path.Combine(sDir, oForm.lstConf.Items(0).Text))
                Assert.True(oZip.TestArchive(True))
            End Using
            ' Unchecking writes AutoBackup 0 at once, without OK.
            oForm.chkBackup.CheckState = CheckState.Unchecked
            Assert.Equal("0", goPar.Param("AutoBackup"))
            Dim sNew As String = Directory.CreateDirectory(Path.Combine(sDir, "New")).FullName
            ' The folder dialog is answered by setting dlgDir's path first and then OK, so
            ' cmdChange reads sNew from it.
            Click(oForm.cmdChange, New Action(Of Form)(
                Sub(oDialog)
                    oForm.dlgDir.SelectedPath = sNew
                    oDialog.DialogResult = DialogResult.OK
                End Sub))
            Assert.Equal(sNew & "|" & sNew, goPar.Param("BackupPath") & "|" & oForm.txtBackup.Text)
        Finally
            oForm.Close()
            goPar.Param("AutoBackup") = "1"
            goPar.Param("BackupPath") = sOld
        End Try
    End Sub

    <Fact>
    Public Sub JukeBoxPlaysTheCheckedSetNextStopVolumeAndBacksUp()
        Dim sOld As String = goPar.Param("MusicCode")
        Dim oPlay As New clsPlayer
        ' Removing the TMS music folder makes InitMusic lay it out again, as the next assert
        ' checks.
        If Directory.Exists(Path.Combine(sData, "Music", "TMS")) Then Directory.Delete(Path.Combine(sData, "Music", "TMS"), True)
        oPlay.InitMusic()
        Assert.True(File.Exists(Path.Combine(sData, "Music", "TMS", "ISLAND", "Island.mp3")))
        Dim oForm As New frmJukeBox(oPlay)
        oForm.Show()
        Try
            ' Across all four groups only the TMS Coast box stays checked.
            For Each oBox As CheckBox In {oForm.grpTMO, oForm.grpTMS, oForm.grpTMN, oForm.grpTMU}.SelectMany(Function(o) o.Controls.OfType(Of CheckBox))
                oBox.Checked = (oBox Is oForm.chkTMSCoast)
            Next
            Click(oForm.cmdPlay)
            ' That single checked set gives MusicCode 32.
            Assert.Equal("32", goPar.Param("MusicCode"))
            Pump(Function() oPlay.Music IsNot Nothing)
            Assert.Equal("Coast.mp3", oPlay.Music.Title)
            Assert.Contains("Coast.mp3", oForm.lblMusic.Text)
            oForm.traVol.Value = 40
            ' Setting Value does not raise Scroll, so the handler is invoked by reflection with no
            ' sender.
            oForm.GetType().GetMethod("traVol_Scroll", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(oForm, {Nothing, EventArgs.Empty})
            Assert.Equal(40, oPlay.Volume)
            ' Next clears Music at once and a new track starts later; with only Coast checked it
            ' is Coast.mp3 again.
            Click(oForm.cmdNext)
            Assert.Null(oPlay.Music)
            Pump(Function() oPlay.Music IsNot Nothing)
            Assert.Equal("Coast.mp3", oPlay.Music.Title)
            Click(oForm.cmdStop)
            ' Pumps for 1.2 s after Stop so that a pending play would have started; Music must
            ' stay Nothing and the label empty.
            Dim oWait As Stopwatch = Stopwatch.StartNew()
            Pump(Function() oWait.ElapsedMilliseconds > 1200)
            Assert.Null(oPlay.Music)
            Assert.Equal("", oForm.lblMusic.Text)
        Finally
            oForm.Close()
            oForm.Dispose()
            goPar.Param("MusicCode") = sOld
            goPar.SaveParams()
        End Try
    End Sub

    <Fact>
    Public Sub MusicMaskPicksOnlyTheSetsOfItsBits()
        Dim sOld As String = goPar.Param("MusicCode")
        Dim oPlay As New clsPlayer
        oPlay.InitMusic()
        ' 16 + 1024 = 1040 sets two bits, and the asserts tie them to TMS Island and TMU Speed.
        goPar.Param("MusicCode") = CStr(16 + 1024)
        Dim oNext As MethodInfo = GetType(clsPlayer).GetMethod("PlayNextMusic", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim oSeen As New SortedSet(Of String)
        ' PlayNextMusic is called 30 times by reflection; the set of game and environment pairs
        ' must hold exactly those two.
        For i As Integer = 1 To 30
            oNext.Invoke(oPlay, Nothing)
            oSeen.Add(oPlay.Music.Game & " " & oPlay.Music.Env)
        Next
        oPlay.Quit()
        ' The form is built before MusicCode is restored, so its boxes show mask 1040.
        Dim oForm As New frmJukeBox(oPlay)
        goPar.Param("MusicCode") = sOld
        Assert.Equal("TMS ISLAND|TMU SPEED", String.Join("|", oSeen))
        Assert.Equal("True|False|True|False", String.Join("|", oForm.chkTMSIsland.Checked, oForm.chkTMSCoast.Checked, oForm.chkTMUSpeed.Checked, oForm.chkTMUMenu.Checked))
    End Sub

    <Fact>
    Public Sub BlockImagesOfEachGame()
        Dim oForm As New frmBlock()
        oForm.Show()
        oForm.cboGames.SelectedItem = Game("TMS")
        ' The block list is expected to hold 7 entries for TMS and 9 for TMU.
        Dim iTMS As Integer = oForm.cboBloc.Items.Count
        oForm.cboBloc.SelectedIndex = 1
        ' Each image row is joined column by column: name, width, height, format and a last column
        ' that is either X or empty.
        Dim aRows() As String = oForm.lstImg.Items.Cast(Of ListViewItem).Select(Function(o) String.Join("|", o.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(x) x.Text))).ToArray()
        oForm.cboGames.SelectedItem = Game("TMU")
        Dim iTMU As Integer = oForm.cboBloc.Items.Count
        oForm.Close()
        Assert.Equal("7 9", iTMS & " " & iTMU)
        Assert.Equal("Sign.dds|128|128|DXT1|X SignBig.dds|256|128|DXT1|", String.Join(" ", aRows))
    End Sub

    <Fact>
    Public Sub BlockImagesOpenWithNoGamePresent()
        Dim aCodes() As String = {"TMO", "TMS", "TMN", "TMU"}
        Dim aOld() As String = Array.ConvertAll(aCodes, Function(s) goPar.Param(s & "Path"))
        For Each sCode As String In aCodes
            ' Every game points at a folder that does not exist, so InitGames loads no game; the
            ' Finally block restores the paths and reloads.
            goPar.Param(sCode & "Path") = Path.Combine(sGames, "None")
        Next
        InitGames()
        Try
            Using oForm As New frmBlock()
                oForm.Show()
                Assert.Equal(0, oForm.cboGames.Items.Count + oForm.cboBloc.Items.Count + oForm.lstImg.Items.Count)
            End Using
        Finally
            For i As Integer = 0 To aCodes.Length - 1
                goPar.Param(aCodes(i) & "Path") = aOld(i)
            Next
            InitGames()
        End Try
    End Sub

    <Fact>
    Public Sub OptionsChecksTheCommunityCodeWithTheSignInStandIn()
        ' WebStub is started on the fixed port 18931, which is then set as the default proxy.
        Dim oInfo As New ProcessStartInfo("mono", """" & Path.Combine(sRoot, "stubs", "WebStub", "bin", "Debug", "WebStub.exe") & """ 18931")
        oInfo.UseShellExecute = False
        oInfo.RedirectStandardOutput = True
        Dim oStub As Process = Process.Start(oInfo)
        ' Reading one line blocks until the process writes it, before the form sends any request.
        oStub.StandardOutput.ReadLine()
        Dim oProxy As Net.IWebProxy = Net.WebRequest.DefaultWebProxy
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://127.0.0.1:18931/")
        Try
            Dim oForm As New frmOptions(1)
            oForm.Show()
            oForm.txtTMULogin.Text = "player1"
            oForm.txtTMUCCode.Text = "CODE1234"
            ' OK closes each result message. The final assert expects MSG_AUTHYES for CODE1234 and
            ' MSG_AUTHNO for CODE5678, and no other dialog.
            Click(oForm.cmdCheck, "OK")
            oForm.txtTMUCCode.Text = "CODE5678"
            Click(oForm.cmdCheck, "OK")
            oForm.Close()
        Finally
            ' The proxy is restored and the process killed even when an assert fails.
            Net.WebRequest.DefaultWebProxy = oProxy
            oStub.Kill()
        End Try
        Assert.Equal(Trad("Lang_Options.xml", "MSG_AUTHYES") & "|" & Trad("Lang_Options.xml", "MSG_AUTHNO"), String.Join("|", moAsked))
    End Sub
End Class
