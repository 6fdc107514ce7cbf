Imports System.Reflection
Imports System.Web
Imports ICSharpCode.SharpZipLib.Zip
Imports TMComLib.Game

''' <summary>
''' Map'O'Checker, Cache Grabber, Mod Swapper, File and Zip Pack Installer, Zip Pack Creator, TMUP
''' manager and Map Filter on the TMS stand-in install; dialogs they open are answered by a timer.
''' </summary>
Public Class ToolTests2
    Implements IDisposable

    ''' <summary>
    ''' Eight hex characters of a new GUID. xUnit builds a new instance per test, so each test names
    ''' its files and folders apart from other tests and earlier runs.
    ''' </summary>
    Private ReadOnly msId As String = Guid.NewGuid.ToString("N").Substring(0, 8)
    ''' <summary>
    ''' Each test's own folder under the temp directory; nothing here deletes it afterwards.
    ''' </summary>
    Private ReadOnly msDir As String = Path.Combine(Path.GetTempPath(), "EasyTMTests", msId)
    Private ReadOnly moGame As TMGame
    ''' <summary>
    ''' Each dialog's message, or the type name of any other modal form, in order; tests mostly
    ''' compare the last one.
    ''' </summary>
    Private ReadOnly moSeen As New List(Of String)
    ''' <summary>
    ''' The result given to every message box: OK unless a test sets Yes.
    ''' </summary>
    Private meAnswer As DialogResult = DialogResult.OK
    ''' <summary>
    ''' OK clicks the file dialog's own Save button; any other value is set directly as its
    ''' DialogResult.
    ''' </summary>
    Private meFileAnswer As DialogResult = DialogResult.OK
    ''' <summary>
    ''' Enabled from construction, so it answers modal dialogs throughout the test; its ticks run
    ''' inside each dialog's message loop every 100 ms.
    ''' </summary>
    Private WithEvents moCloser As New Timer With {.Interval = 100, .Enabled = True}

    Public Sub New()
        TestProgram.Start("TMS")
        TMComLib.TMUP.Tools.UnitedSupport = False
        moGame = CType(AppGlobals.goGames("TMS"), TMGame)
        Directory.CreateDirectory(msDir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The timer is disposed first so no tick runs while forms close. Forms a test left open,
        ' such as the uploader, are then closed over a copy of OpenForms, since closing a form
        ' changes it.
        moCloser.Dispose()
        For Each oForm As Form In New ArrayList(Application.OpenForms)
            oForm.Close()
        Next
    End Sub

    ''' <summary>
    ''' Each modal dialog is answered with meAnswer, the save dialog with meFileAnswer; its message (or
    ''' type) is kept. Mono's file dialog gives OK only through its own Save button.
    ''' </summary>
    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs) Handles moCloser.Tick
        ' A copy again, because answering a dialog can close it and change OpenForms during the
        ' loop; every modal form open is handled in the same tick.
        For Each oForm As Form In New ArrayList(Application.OpenForms)
            If Not oForm.Modal Then Continue For
            Dim oText As FieldInfo = oForm.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            moSeen.Add(If(oText Is Nothing, oForm.GetType.Name, CStr(oText.GetValue(oForm))))
            ' A message box is recognised by its private msgbox_text field; any other modal form
            ' is treated as a file dialog.
            If oText IsNot Nothing Then
                oForm.DialogResult = meAnswer
            ElseIf meFileAnswer = DialogResult.OK Then
                ' The private owner field leads from the dialog form to its FileDialog, whose
                ' private openSaveButton is clicked as a user would.
                Dim oDialog As Object = oForm.GetType.GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(oForm)
                CType(GetType(FileDialog).GetField("openSaveButton", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(oDialog), Button).PerformClick()
            Else
                oForm.DialogResult = meFileAnswer
            End If
        Next
    End Sub

    ''' <summary>
    ''' Only non-public instance methods are found. An exception thrown inside reaches the caller
    ''' wrapped in a TargetInvocationException.
    ''' </summary>
    Private Shared Function CallPrivate(ByVal o As Object, ByVal sName As String, ByVal ParamArray oArgs() As Object) As Object
        Return o.GetType.GetMethod(sName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(o, oArgs)
    End Function

    ''' <summary>
    ''' Calls the target's private e_DragDrop handler directly with a FileDrop of the paths, so no
    ''' real drag-and-drop takes place; the target is also passed as the sender.
    ''' </summary>
    Private Shared Sub DropOn(ByVal oTarget As Control, ByVal ParamArray sFiles() As String)
        Dim oData As New DataObject(DataFormats.FileDrop, sFiles)
        CallPrivate(oTarget, "e_DragDrop", oTarget, New DragEventArgs(oData, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
    End Sub

    ''' <summary>
    ''' First fails the test when no row has sText in column iCol.
    ''' </summary>
    Private Shared Function Row(ByVal oList As ListView, ByVal sText As String, Optional ByVal iCol As Integer = 0) As ListViewItem
        Return oList.Items.Cast(Of ListViewItem).First(Function(o) o.SubItems(iCol).Text = sText)
    End Function

    ''' <summary>The usrRess context menu as a right click builds it, then the entry tagged sTag.</summary>
    Private Shared Sub Pick(ByVal oRess As usrRess, ByVal sTag As String)
        ' The short menu is built as on a right click; its entry is then found by Tag and clicked.
        CallPrivate(oRess, "CreateShortList")
        oRess.mnuShortList.Items.OfType(Of ToolStripMenuItem).First(Function(o) CStr(o.Tag) = sTag).PerformClick()
    End Sub

    ''' <summary>
    ''' A minimal map file: a fixed prefix, then an XML header with the environment, author, price,
    ''' author time and one dep element per path, then a NUL.
    ''' </summary>
    Private Shared Function MapBytes(ByVal sEnv As String, ByVal sAuthor As String, ByVal iCost As Integer, ByVal iTime As Integer, ByVal ParamArray sDeps() As String) As Byte()
        Dim sDeps2 As String = String.Concat(sDeps.Select(Function(s) "<dep file=""" & s & """/>"))
        Return Text.Encoding.ASCII.GetBytes("GBX" & Chr(6) & "<header type=""challenge"" version=""5"" exever=""1.8.0"">" &
            "<ident uid=""u"" name=""M"" author=""" & sAuthor & """/><desc envir=""" & sEnv & """ mood=""Day"" type=""Race"" nlaps=""0"" price=""" & iCost & """/>" &
            "<times bronze=""60000"" silver=""50000"" gold=""45000"" authortime=""" & iTime & """ authorscore=""0""/><deps>" & sDeps2 & "</deps></header>" & Chr(0))
    End Function

    ''' <summary>
    ''' Every map written here gets price 1234 and author time 40120 ms. That time shows as 0:40.12
    ''' and sorts into -60s, and the price falls in 1000-2000.
    ''' </summary>
    Private Shared Function WriteMap(ByVal sFile As String, ByVal sEnv As String, ByVal sAuthor As String, ByVal ParamArray sDeps() As String) As String
        Directory.CreateDirectory(Path.GetDirectoryName(sFile))
        File.WriteAllBytes(sFile, MapBytes(sEnv, sAuthor, 1234, 40120, sDeps))
        Return sFile
    End Function

    ''' <summary>A zip of (entry name, bytes) pairs.</summary>
    Private Shared Function WriteZip(ByVal sFile As String, ByVal ParamArray oEntries() As Object) As String
        Directory.CreateDirectory(Path.GetDirectoryName(sFile))
        Using oZip As New ZipOutputStream(File.Create(sFile))
            For i As Integer = 0 To oEntries.Length - 1 Step 2
                Dim abyData As Byte() = CType(oEntries(i + 1), Byte())
                oZip.PutNextEntry(New ZipEntry(CStr(oEntries(i))))
                oZip.Write(abyData, 0, abyData.Length)
            Next
        End Using
        Return sFile
    End Function

    Private Shared Function Bytes(ByVal s As String) As Byte()
        Return Text.Encoding.ASCII.GetBytes(s)
    End Function

    ''' <summary>
    ''' Polls up to 600 times at 100 ms, 60 s in all, without running the message loop, so it suits
    ''' only work done outside the UI thread, such as another process.
    ''' </summary>
    Private Shared Function WaitFor(ByVal oTest As Func(Of Boolean)) As Boolean
        For i As Integer = 1 To 600
            If oTest() Then Return True
            Threading.Thread.Sleep(100)
        Next
        Return False
    End Function

    ''' <summary>True while a process runs the program sExe (Linux /proc).</summary>
    Private Shared Function Running(ByVal sExe As String) As Boolean
        ' Each /proc entry's cmdline is searched for the path. Folders that are not processes, or
        ' processes that end meanwhile, throw when read and are skipped.
        For Each sProc As String In Directory.GetDirectories("/proc")
            Try
                If File.ReadAllText(Path.Combine(sProc, "cmdline")).Contains(sExe) Then Return True
            Catch ex As Exception
            End Try
        Next
        Return False
    End Function

    Private Function LogFiles(ByVal sType As String) As String
        ' A game's install log for one resource type; it is empty when the file is missing, so
        ' Contains and DoesNotContain still work.
        Dim sLog As String = Path.Combine(TestProgram.sData, "Log", "TMS", sType & ".xml")
        Return If(File.Exists(sLog), File.ReadAllText(sLog), "")
    End Function

    ' ---- one test per job ----

    <Fact>
    Public Sub MapCheckerShowsDroppedMapAndGrabsDependencyFromCache()
        ' Dependency paths use backslashes, as the map stores them.
        Dim sPanel As String = "Skins\Any\Advertisement\" & msId & ".dds"
        ' A sign outside an environment folder: its type is found, its environment is the map's.
        Dim sSign As String = "Skins\Signs\" & msId & ".dds"
        ' Three deps: the panel is in the cache, the Any path is nowhere, and the sign is in the
        ' cache too.
        Dim sMap As String = WriteMap(Path.Combine(msDir, "c.Challenge.Gbx"), "Bay", "bob", sPanel, "Skins\Any\" & msId & ".dds", sSign)
        ' A cache file's name is a number, an underscore and the URL-encoded dep path; the numbers
        ' differ from test to test.
        File.WriteAllText(Path.Combine(moGame.PathCache, "77_" & HttpUtility.UrlEncode(sPanel)), "img")
        File.WriteAllText(Path.Combine(moGame.PathCache, "78_" & HttpUtility.UrlEncode(sSign)), "sign")
        Using oForm As New frmChecker
            oForm.Show()
            DropOn(oForm, sMap)
            Assert.Equal("Author: bob", oForm.lblAuthor.Text)
            Assert.Equal("Environment: Bay", oForm.lblEnvir.Text)
            ' The 40120 ms author time shows as 0:40.12.
            Assert.Equal("Author time: 0:40.12", oForm.lblAuthTime.Text)
            Assert.Equal("Missing", Row(oForm.lstDep, "Skins\Any\" & msId & ".dds").SubItems(1).Text)
            Dim oItem As ListViewItem = Row(oForm.lstDep, sPanel)
            Assert.Equal("In the cache", oItem.SubItems(1).Text)
            oItem.Selected = True
            Row(oForm.lstDep, sSign).Selected = True
            ' Grabbing is enabled once cached rows are selected.
            Assert.True(oForm.cmdGrabCache.Enabled)
            oForm.cmdGrabCache.PerformClick()
            Assert.Equal("In the folder", oItem.SubItems(1).Text)
        End Using
        ' The panel is copied under the user folder at its dep path, and the PANEL log names the
        ' tool.
        Assert.Equal("img", File.ReadAllText(Path.Combine(moGame.PathUser, sPanel)))
        Assert.Contains("Map'O'Checker", LogFiles("PANEL"))
        ' The sign is placed where the SIGN type puts it for the map's environment, upper-cased to
        ' BAY.
        Assert.Equal("sign", File.ReadAllText(moGame.TypeGet("SIGN").Path(moGame, "BAY", "", msId & ".dds")))
    End Sub

    <Fact>
    Public Sub CacheGrabberInstallsSelectedFileAndClearsCache()
        Dim sPanel As String = "Skins\Any\Advertisement\" & msId & ".dds"
        Dim sCached As String = Path.Combine(moGame.PathCache, "88_" & HttpUtility.UrlEncode(sPanel))
        File.WriteAllText(sCached, "img")
        ' The .loc side file holds the download address and is expected to be copied along with
        ' the file.
        File.WriteAllText(sCached & ".loc", "http://host.example/p.dds")
        Using oForm As New frmGrabber
            oForm.Show()
            oForm.ctrlGame.Selected = moGame
            ' The row is found by the cache file's full path in column 0, and column 5 shows the
            ' type found for it.
            Dim oItem As ListViewItem = Row(oForm.lstCache.lstRess, sCached)
            Assert.Equal("PANEL", oItem.SubItems(5).Text)
            oItem.Selected = True
            oForm.cmdCopy.PerformClick()
            ' The summary message is the last dialog answered.
            Assert.Equal("1 file(s) done, 0 failed.", moSeen.Last)
            oForm.cmdClearCache.PerformClick()
            ' Clearing empties both the cache folder and the list.
            Assert.Empty(Directory.GetFiles(moGame.PathCache))
            Assert.Equal(0, oForm.lstCache.GetItems.Count)
        End Using
        Dim sDest As String = Path.Combine(moGame.PathUser, sPanel)
        Assert.True(File.Exists(sDest) And File.Exists(sDest & ".loc"))
        Assert.Contains("Cache Grabber", LogFiles("PANEL"))
    End Sub

    <Fact>
    Public Sub CacheGrabberListsNothingWhileTheCacheFolderIsMissing()
        ' The cache folder is moved away here and moved back in the Finally block.
        Directory.Move(moGame.PathCache, moGame.PathCache & ".away")
        Try
            Using oForm As New frmGrabber
                oForm.Show()
                oForm.ctrlGame.Selected = moGame
                Assert.Equal(0, oForm.lstCache.GetItems.Count)
                oForm.cmdClearCache.PerformClick()
                ' The cursor must be back to default after clearing a cache folder that is not
                ' there.
                Assert.Equal(Cursors.Default, oForm.Cursor)
            End Using
        Finally
            Directory.Move(moGame.PathCache & ".away", moGame.PathCache)
        End Try
    End Sub

    <Fact>
    Public Sub ModSwapperInstallsRemovesAndPurgesAMod()
        Dim sImage As String = Path.Combine(moGame.PathUser, "Bay", "Media", "Texture", "Image", msId & ".dds")
        ' An original image in the Bay texture folder, which the mod will overwrite.
        File.WriteAllText(sImage, "orig")
        ' The mod zip holds an image and a sound under Mod/; the asserts expect them in
        ' Media/Texture/Image and Media/Audio/Sound/wav.
        Dim sZip As String = WriteZip(Path.Combine(moGame.PathUser, "Skins", "Bay", "Mod", msId & ".zip"),
            "Mod/Image/" & msId & ".dds", Bytes("mod"), "Mod/Sound/" & msId & ".wav", Bytes("snd"))
        Dim sSound As String = Path.Combine(moGame.PathUser, "Bay", "Media", "Audio", "Sound", "wav", msId & ".wav")
        Try
            Using oForm As New frmModer
                oForm.Show()
                oForm.ctrlGame.Selected = moGame
                oForm.cboEnvir.SelectedItem = "Bay"
                oForm.lstZips.SelectedItem = msId
                oForm.cmdInstall.PerformClick()
                Assert.Equal(msId, oForm.txtMod.Text)
                Assert.Equal("mod", File.ReadAllText(sImage))
                Assert.True(File.Exists(sSound))
                ' Remove puts the original back and deletes the sound the mod added.
                oForm.cmdRemove.PerformClick()
                Assert.Equal("Nadeo default", oForm.txtMod.Text)
                Assert.Equal("orig", File.ReadAllText(sImage))
                Assert.False(File.Exists(sSound))
                oForm.lstZips.SelectedItem = msId
                oForm.cmdInstall.PerformClick()
                ' Restore after a second install also brings back the original and leaves no
                ' DMS_Backup folder in the game folder.
                oForm.cmdRestore.PerformClick()
                Assert.Equal("orig", File.ReadAllText(sImage))
                Assert.False(Directory.Exists(Path.Combine(moGame.PathGame, "DMS_Backup")))
            End Using
        Finally
            File.Delete(sZip)
            File.Delete(sImage)
        End Try
    End Sub

    <Fact>
    Public Sub FileInstallerInstallsDroppedFilesWithTypeAndEnvPickedFromMenu()
        Dim sMap As String = WriteMap(Path.Combine(msDir, msId & ".Challenge.Gbx"), "Bay", "bob")
        Dim sPic As String = Path.Combine(msDir, msId & ".jpg")
        File.WriteAllText(sPic, "jpg")
        Using oForm As New frmInstaller("INSTALL")
            oForm.Show()
            DropOn(oForm.lstRess, sMap, sPic)
            ' The map's environment, read from its header, appears in column 6.
            Assert.Equal("BAY", Row(oForm.lstRess.lstRess, sMap).SubItems(6).Text)
            Dim oPic As ListViewItem = Row(oForm.lstRess.lstRess, sPic)
            ' A jpg could be any of five types, which column 5 lists separated by spaces.
            Assert.Equal("MAP_IMG MT_IMG AVATAR PANEL SIGN", oPic.SubItems(5).Text)
            oPic.Selected = True
            ' Picking AVATAR narrows the type, but column 6 still holds several choices until the
            ' TMS entry is picked.
            Pick(oForm.lstRess, "AVATAR")
            Assert.Equal("AVATAR", oPic.SubItems(5).Text)
            Assert.True(oPic.SubItems(6).Text.Contains(" "))
            Pick(oForm.lstRess, "TMS")
            oForm.cmdTrtFull.PerformClick()
            Assert.Equal("2 file(s) done, 0 failed.", moSeen.Last)
        End Using
        ' The map and the avatar are installed in an EasyTM subfolder of the game's Tracks and
        ' Avatars folders, and the avatar is logged.
        Assert.True(File.Exists(Path.Combine(moGame.PathUser, "Tracks", "Challenges", "EasyTM", msId & ".Challenge.Gbx")))
        Assert.True(File.Exists(Path.Combine(moGame.PathUser, "Skins", "Avatars", "EasyTM", msId & ".jpg")))
        Assert.Contains(msId & ".jpg", LogFiles("AVATAR"))
    End Sub

    <Fact>
    Public Sub ZipPackInstallerUnpacksAnalysesAndInstalls()
        ' A skin zip that is packed inside the pack, so one zip is nested in another.
        Dim abySkin As Byte() = File.ReadAllBytes(WriteZip(Path.Combine(msDir, "s.zip"), "Diffuse.dds", Bytes("i")))
        ' With its folder entries, as zip -r writes them.
        Dim sZip As String = WriteZip(Path.Combine(msDir, "pack.zip"), "Challenges/", New Byte() {}, "Challenges/" & msId & ".Challenge.Gbx", MapBytes("Bay", "bob", 1, 1),
            "Vehicles/BayCar/" & msId & ".zip", abySkin)
        Using oForm As New frmInstaller("PACKINSTALL")
            oForm.Show()
            DropOn(oForm.lstRess, sZip)
            ' Two rows: the folder entry gives no row, and the inner skin zip is a single row.
            Assert.Equal(2, oForm.lstRess.GetItems.Count)
            oForm.cmdTrtFull.PerformClick()
            Assert.Equal("2 file(s) done, 0 failed.", moSeen.Last)
        End Using
        Assert.True(File.Exists(Path.Combine(moGame.PathUser, "Tracks", "Challenges", "EasyTM", msId & ".Challenge.Gbx")))
        ' The inner zip is installed as it is, under Skins/Vehicles/BayCar.
        Assert.True(File.Exists(Path.Combine(moGame.PathUser, "Skins", "Vehicles", "BayCar", msId & ".zip")))
        Assert.Contains("Zip Pack Installer", LogFiles("SKIN"))
    End Sub

    <Fact>
    Public Sub ZipPackCreatorPacksInGameLayoutAndHandsOverToUploader()
        Dim sMap As String = WriteMap(Path.Combine(msDir, msId & ".Challenge.Gbx"), "Bay", "bob")
        Dim sZip As String = Path.Combine(msDir, "out.zip")
        ' Yes answers the upload question, which opens the uploader form.
        meAnswer = DialogResult.Yes
        Using oForm As New frmInstaller("PACK")
            oForm.Show()
            DropOn(oForm.lstRess, sMap)
            ' The save dialog starts with this name.
            oForm.dlgZip.FileName = sZip
            ' Cancelled with the name of an earlier run still in the dialog: no pack is made.
            meFileAnswer = DialogResult.Cancel
            oForm.cmdTrtFull.PerformClick()
            Assert.False(File.Exists(sZip))
            meFileAnswer = DialogResult.OK
            ' OK now clicks the file dialog's Save button, which writes the zip at sZip.
            oForm.cmdTrtFull.PerformClick()
        End Using
        Using oZip As New ZipFile(sZip)
            ' The map's entry lies under Challenges/, as in the game folder.
            Assert.Equal("Challenges/" & msId & ".Challenge.Gbx", oZip(0).Name)
        End Using
        Assert.Contains("The pack is made. Upload it now?", moSeen)
        ' Exactly one uploader must be open; its row for the pack shows type TMUP_PACK and game
        ' TMS.
        Dim oUp As frmUploader = Application.OpenForms.OfType(Of frmUploader).Single
        Dim oItem As ListViewItem = Row(oUp.lstRess.lstRess, sZip)
        Assert.Equal("TMUP_PACK", oItem.SubItems(5).Text)
        Assert.Equal("TMS", oItem.SubItems(6).Text)
    End Sub

    <Fact>
    Public Sub TmupManagerListsUninstallsChecksAndUpdates()
        Dim sDir As String = Path.Combine(moGame.PathUser, "Tracks", "Challenges", "EasyTM")
        Dim sKept As String = WriteMap(Path.Combine(sDir, msId & "k.Challenge.Gbx"), "Bay", "bob")
        Dim sGone As String = Path.Combine(sDir, msId & "g.Challenge.Gbx")
        ' The kept map has a tmup source; the gone one has only an http source and no file on
        ' disk.
        Tools.LogEntry("MAP", "BAY", sKept, "tmup://host.example/k.Challenge.Gbx|MAP|BAY")
        Tools.LogEntry("MAP", "BAY", sGone, "http://host.example/g.Challenge.Gbx")
        Using oForm As New frmUninstall
            oForm.Show()
            oForm.ctrlGame.Selected = moGame
            ' Selects the MAP node under the first root node.
            oForm.tvwTypes.SelectedNode = oForm.tvwTypes.Nodes(0).Nodes.Cast(Of TreeNode).First(Function(o) CStr(o.Tag) = "MAP")
            ' Column 5 holds the file path, and a row whose file is missing is drawn in dark red.
            Dim oGone As ListViewItem = Row(oForm.lstRess, sGone, 5)
            Assert.Equal(Drawing.Color.DarkRed, oGone.ForeColor)
            oGone.Selected = True
            ' The selection handler is called directly so the menu entries follow the selection;
            ' an http source leaves Update disabled.
            CallPrivate(oForm, "lstRess_Sel", oForm.lstRess, EventArgs.Empty)
            Assert.False(oForm.mnuRessUpdate.Enabled)
            ' Check drops log entries whose file is missing.
            oForm.mnuRessCheck.PerformClick()
            Assert.DoesNotContain(sGone, LogFiles("MAP"))

            Dim oKept As ListViewItem = Row(oForm.lstRess, sKept, 5)
            oKept.Selected = True
            CallPrivate(oForm, "lstRess_Sel", oForm.lstRess, EventArgs.Empty)
            Assert.True(oForm.mnuRessUpdate.Enabled)
            Directory.CreateDirectory(Path.Combine(msDir, "TMUP"))
            ' DataPath points at msDir only for the update, so the queued .tmup file lands in
            ' msDir/TMUP; the Finally block sets it back.
            AppGlobals.goPar("DataPath") = msDir
            Try
                oForm.mnuRessUpdate.PerformClick()
            Finally
                AppGlobals.goPar("DataPath") = TestProgram.sData
            End Try
            Dim sQueued As String = File.ReadAllText(Directory.GetFiles(Path.Combine(msDir, "TMUP"), "*.tmup").Single)
            ' The queued file holds the log source, URL-encoded.
            Assert.Equal("tmup://host.example/k.Challenge.Gbx|MAP|BAY", HttpUtility.UrlDecode(sQueued))
            Dim sClient As String = Path.Combine(Application.StartupPath, "TMUPClient.exe")
            ' The update starts TMUPClient.exe from the program folder; each wait lasts at most 60
            ' s, first for the client to start, then for it to end.
            Assert.True(WaitFor(Function() Running(sClient)))
            Assert.True(WaitFor(Function() Not Running(sClient)))
            ' Uninstall deletes the kept file and its log entry.
            oForm.mnuRessUninst.PerformClick()
            Assert.False(File.Exists(sKept))
            Assert.DoesNotContain(sKept, LogFiles("MAP"))
        End Using
    End Sub

    <Fact>
    Public Sub TmupManagerListIsEmptiedWhenTheGameChanges()
        ' Lays out and loads TMU as well.
        TestProgram.Start("TMU")
        Dim oTms As TMGame = CType(AppGlobals.goGames("TMS"), TMGame), oTmu As TMGame = CType(AppGlobals.goGames("TMU"), TMGame)
        ' The same map installed in both games: one log key in each game's log.
        Dim sTms As String = WriteMap(Path.Combine(oTms.PathUser, "Tracks", "Challenges", "EasyTM", msId & ".Challenge.Gbx"), "Bay", "bob")
        Dim sTmu As String = WriteMap(Path.Combine(oTmu.PathUser, "Tracks", "Challenges", "EasyTM", msId & ".Challenge.Gbx"), "Bay", "bob")
        Tools.LogEntry("MAP", "BAY", sTms, "File Installer")
        ' The TMU entry is written with the extra argument 1 and is expected to remain in
        ' Log/TMU/MAP.xml at the end.
        Tools.LogEntry("MAP", "BAY", sTmu, "File Installer", 1)
        Using oForm As New frmUninstall
            oForm.Show()
            oForm.ctrlGame.Selected = oTms
            oForm.tvwTypes.SelectedNode = oForm.tvwTypes.Nodes(0).Nodes.Cast(Of TreeNode).First(Function(o) CStr(o.Tag) = "MAP")
            Row(oForm.lstRess, sTms, 5).Selected = True
            CallPrivate(oForm, "lstRess_Sel", oForm.lstRess, EventArgs.Empty)
            ' The game changes after the TMS row was selected, so Uninstall must remove nothing in
            ' either game: the TMS file stays and the TMU log keeps its entry.
            oForm.ctrlGame.Selected = oTmu
            oForm.mnuRessUninst.PerformClick()
        End Using
        Assert.True(File.Exists(sTms))
        Assert.Contains(sTmu, File.ReadAllText(Path.Combine(TestProgram.sData, "Log", "TMU", "MAP.xml")))
    End Sub

    <Fact>
    Public Sub MapFilterSortsTracksIntoPatternFolders()
        Dim sSrc As String = Path.Combine(msDir, "src")
        Dim sMap As String = WriteMap(Path.Combine(sSrc, "sub", "m1.Challenge.Gbx"), "Bay", "bob")
        File.WriteAllText(Path.Combine(sSrc, "sub", "m1.Replay.Gbx"), "r")
        Tools.LogEntry("MAP", "BAY", sMap, "File Installer")
        Using oForm As New frmMapFilter
            oForm.Show()
            oForm.ctrlGame.Selected = moGame
            oForm.txtSource.Text = sSrc
            oForm.txtDest.Text = Path.Combine(msDir, "dst")
            ' The pattern is built from scratch by adding the environment, author and time items
            ' in that order.
            oForm.txtSub.Text = ""
            For Each sItem As String In New String() {"{ENV}", "{AUTHOR}", "{TIME}"}
                oForm.cboItem.SelectedItem = oForm.cboItem.Items.Cast(Of clsGenItem).First(Function(o) o.ID = sItem)
                oForm.cmdAdd.PerformClick()
            Next
            oForm.chkRecurs.Checked = True
            oForm.chkMove.Checked = True
            ' With recursion and move on, the map in src/sub sorts into dst/Bay/bob/-60s (40120 ms
            ' author time), and its replay with the same base name goes along.
            oForm.cmdTri.PerformClick()
            ' The pattern used is saved as the MapFilter parameter.
            Assert.Equal(oForm.txtSub.Text, AppGlobals.goPar.Param("MapFilter"))
        End Using
        Dim sNew As String = Path.Combine(msDir, "dst", "Bay", "bob", "-60s")
        Assert.True(File.Exists(Path.Combine(sNew, "m1.Challenge.Gbx")) And File.Exists(Path.Combine(sNew, "m1.Replay.Gbx")))
        ' The emptied sub folder is removed after the move.
        Assert.False(Directory.Exists(Path.Combine(sSrc, "sub")))
        ' The map and its replay count as two tracks, and the map's log entry now names its new
        ' path.
        Assert.Equal("2 track(s) sorted, 0 failed.", moSeen.Last)
        Assert.Contains(Path.Combine(sNew, "m1.Challenge.Gbx"), LogFiles("MAP"))
    End Sub

    <Fact>
    Public Sub MapFilterKeepsTracksWithLongerNamesApartAndReportsAMissingSource()
        Dim sSrc As String = Path.Combine(msDir, "src")
        WriteMap(Path.Combine(sSrc, "a1.Challenge.Gbx"), "Bay", "bob")
        ' a1 and a10 have different authors; a1 must not take a10 with it even though a1 is a
        ' prefix of a10.
        WriteMap(Path.Combine(sSrc, "a10.Challenge.Gbx"), "Bay", "ann")
        ' A game with nothing installed yet: it has no log folder.
        If Directory.Exists(Path.Combine(TestProgram.sData, "Log", "TMS")) Then Directory.Delete(Path.Combine(TestProgram.sData, "Log", "TMS"), True)
        Using oForm As New frmMapFilter
            oForm.Show()
            oForm.ctrlGame.Selected = moGame
            oForm.txtSource.Text = sSrc
            oForm.txtDest.Text = Path.Combine(msDir, "dst")
            oForm.txtSub.Text = "{AUTHOR}"
            ' Copies instead of moving.
            oForm.chkMove.Checked = False
            oForm.cmdTri.PerformClick()
            Assert.Equal("2 track(s) sorted, 0 failed.", moSeen.Last)
            oForm.txtSource.Text = Path.Combine(msDir, "none")
            oForm.cmdTri.PerformClick()
            ' A missing source folder counts as one failure, and the cursor is reset afterwards.
            Assert.Equal("0 track(s) sorted, 1 failed.", moSeen.Last)
            Assert.Equal(Cursors.Default, oForm.Cursor)
        End Using
        ' bob's folder must hold only a1.
        Assert.Equal(New String() {"a1.Challenge.Gbx"}, Directory.GetFiles(Path.Combine(msDir, "dst", "bob")).Select(Function(s) Path.GetFileName(s)).ToArray)
        Assert.True(File.Exists(Path.Combine(msDir, "dst", "ann", "a10.Challenge.Gbx")))
    End Sub

    ' ---- rules these jobs rest on ----

    <Fact>
    Public Sub CheckerIgnoresOtherFilesAndShowsScoresOfPlatformMaps()
        Dim sMap As String = WriteMap(Path.Combine(msDir, "p.Challenge.Gbx"), "Bay", "bob")
        ' Changes the type to Platform and the author score to 7.
        File.WriteAllText(sMap, File.ReadAllText(sMap).Replace("type=""Race""", "type=""Platform""").Replace("authorscore=""0""", "authorscore=""7"""))
        Using oForm As New frmChecker
            Dim sBefore As String = oForm.lblAuthor.Text
            ' A Replay path, not even on disk, is ignored and the labels stay unchanged.
            DropOn(oForm, Path.Combine(msDir, "p.Replay.Gbx"))
            Assert.Equal(sBefore, oForm.lblAuthor.Text)
            DropOn(oForm, sMap)
            ' A Platform map shows its author score instead of the author time.
            Assert.Equal("Author score: 7", oForm.lblAuthTime.Text)
        End Using
    End Sub

    <Fact>
    Public Sub CheckerGrabsTmuMapDependencyIntoTmu()
        TestProgram.Start("TMU")
        Dim oTmu As TMGame = CType(AppGlobals.goGames("TMU"), TMGame)
        Dim sPanel As String = "Skins\Any\Advertisement\" & msId & ".dds"
        Dim sMap As String = WriteMap(Path.Combine(msDir, "u.Challenge.Gbx"), "Bay", "bob", sPanel)
        ' Only exever changes. With that change the dependency is expected in the TMU user folder
        ' and not in TMS's, so the game follows from this value.
        File.WriteAllText(sMap, File.ReadAllText(sMap).Replace("1.8.0", "2.11.11"))
        ' The TMU cache folder may not exist yet.
        Directory.CreateDirectory(oTmu.PathCache)
        File.WriteAllText(Path.Combine(oTmu.PathCache, "9_" & HttpUtility.UrlEncode(sPanel)), "img")
        Using oForm As New frmChecker
            oForm.Show()
            DropOn(oForm, sMap)
            Row(oForm.lstDep, sPanel).Selected = True
            oForm.cmdGrabCache.PerformClick()
        End Using
        Assert.True(File.Exists(Path.Combine(oTmu.PathUser, sPanel)))
        Assert.False(File.Exists(Path.Combine(moGame.PathUser, sPanel)))
    End Sub

    <Fact>
    Public Sub InstallerSkipsSideFilesAndCountsAmbiguousRowsAsFailed()
        Dim sPic As String = Path.Combine(msDir, msId & ".jpg")
        ' A jpg, its .loc side file and a .tmp file.
        For Each sFile As String In New String() {sPic, sPic & ".loc", Path.Combine(msDir, "a.tmp")}
            File.WriteAllText(sFile, "x")
        Next
        Using oForm As New frmInstaller("INSTALL")
            oForm.Show()
            ' Dropping the folder lists only the jpg.
            DropOn(oForm.lstRess, msDir)
            Assert.Equal(1, oForm.lstRess.GetItems.Count)
            ' The jpg's type is still ambiguous, so it counts as failed and nothing is logged.
            oForm.cmdTrtFull.PerformClick()
        End Using
        Assert.Equal("0 file(s) done, 1 failed.", moSeen.Last)
        Assert.DoesNotContain(msId, LogFiles("AVATAR"))
    End Sub

    <Fact>
    Public Sub PackInstallerSkipsEntriesOutsideItsFolderAndClearsTheList()
        ' The ../ entry points out of the unpack folder; only the Challenges entry is listed.
        Dim sZip As String = WriteZip(Path.Combine(msDir, "a.zip"), "../" & msId & ".Challenge.Gbx", MapBytes("Bay", "bob", 1, 1),
            "Challenges/a.Challenge.Gbx", MapBytes("Bay", "bob", 1, 1))
        Dim sZip2 As String = WriteZip(Path.Combine(msDir, "b.zip"), "Challenges/b.Challenge.Gbx", MapBytes("Bay", "bob", 1, 1))
        Using oForm As New frmInstaller("PACKINSTALL")
            oForm.Show()
            DropOn(oForm.lstRess, sZip)
            Assert.Equal(1, oForm.lstRess.GetItems.Count)
            ' A second pack replaces the list, whose only row is then b.
            DropOn(oForm.lstRess, sZip2)
            Assert.EndsWith("b.Challenge.Gbx", oForm.lstRess.GetItems(0).Text)
            Assert.Equal(1, oForm.lstRess.GetItems.Count)
        End Using
        ' The entry that points outward must not have been written into Data/Temp.
        Assert.False(File.Exists(Path.Combine(TestProgram.sData, "Temp", msId & ".Challenge.Gbx")))
    End Sub

    <Fact>
    Public Sub PackCreatorRefusesTwoGamesButSkipsRowsWithoutOne()
        Dim sZip As String = Path.Combine(msDir, "1.zip")
        Using oForm As New frmInstaller("PACK")
            oForm.Show()
            File.WriteAllText(Path.Combine(msDir, "p.jpg"), "x")
            DropOn(oForm.lstRess, WriteMap(Path.Combine(msDir, "a.Challenge.Gbx"), "Bay", "bob"), Path.Combine(msDir, "p.jpg"))
            ' The map and the jpg together give game TMS; the jpg has no game but is still packed,
            ' as the second entry.
            Assert.Equal("TMS", oForm.lstRess.CreateZip(sZip, True))
            DropOn(oForm.lstRess, WriteMap(Path.Combine(msDir, "n.Challenge.Gbx"), "Stadium", "bob"))
            ' With a Stadium map added, the creation returns empty, shows "No game found for this
            ' file." and writes no 2.zip.
            Assert.Equal("", oForm.lstRess.CreateZip(Path.Combine(msDir, "2.zip"), True))
        End Using
        Assert.Equal("No game found for this file.", moSeen.Last)
        Assert.False(File.Exists(Path.Combine(msDir, "2.zip")))
        Using oZip As New ZipFile(sZip)
            Assert.Equal("p.jpg", oZip(1).Name)
        End Using
    End Sub

    <Fact>
    Public Sub ModSwapperPutsOriginalsBackBeforeTheNextMod()
        Dim sImage As String = Path.Combine(moGame.PathUser, "Coast", "Media", "Texture", "Image")
        Dim sMods As String = Path.Combine(moGame.PathUser, "Skins", "Coast", "Mod")
        Dim oEnvir As New clsEnvir(moGame.PathGame, "Coast")
        ' Purging first ensures no earlier mod leaves files behind.
        oEnvir.PPurge()
        Array.ForEach(Directory.GetFiles(sImage), AddressOf File.Delete)
        File.WriteAllText(Path.Combine(sImage, "o.dds"), "orig")
        ' a.zip overwrites o.dds and adds a.dds; b.zip only adds b.dds.
        WriteZip(Path.Combine(sMods, "a.zip"), "Image/o.dds", Bytes("a"), "Image/a.dds", Bytes("a"))
        WriteZip(Path.Combine(sMods, "b.zip"), "Image/b.dds", Bytes("b"))
        Try
            oEnvir.PMod("a.zip")
            ' Installing b undoes a first: a.dds is gone and o.dds is orig again before b.dds is
            ' added.
            oEnvir.PMod("b.zip")
            Assert.Equal(New String() {"b.dds", "o.dds"}, Directory.GetFiles(sImage).Select(Function(s) Path.GetFileName(s)).OrderBy(Function(s) s).ToArray)
            Assert.Equal("orig", File.ReadAllText(Path.Combine(sImage, "o.dds")))
            Assert.Equal("b.zip", oEnvir.GetModName)
            oEnvir.PPurge()
            ' Purging removes b.dds, leaving only the original.
            Assert.Equal(New String() {"o.dds"}, Directory.GetFiles(sImage).Select(Function(s) Path.GetFileName(s)).ToArray)
            ' The stand-in has no mood folders, so this extraction stops after overwriting o.dds.
            WriteZip(Path.Combine(sMods, "c.zip"), "Image/o.dds", Bytes("c"), "Moods/Day/c.dds", Bytes("c"))
            Assert.ThrowsAny(Of IOException)(Sub() oEnvir.PMod("c.zip"))
            ' Restore puts the original back after the failed extraction.
            oEnvir.PRestore()
            Assert.Equal("orig", File.ReadAllText(Path.Combine(sImage, "o.dds")))
            oEnvir.PPurge()
        Finally
            Array.ForEach(Directory.GetFiles(sMods), AddressOf File.Delete)
            Array.ForEach(Directory.GetFiles(sImage), AddressOf File.Delete)
        End Try
    End Sub

    <Fact>
    Public Sub MapFilterPatternsAndTheirDefaults()
        ' The author is a:b and the map has a mod dep Skins\Bay\Mod\Retro.zip; the write date is
        ' fixed so that {DAY} and {MONTH} are known.
        Dim sMap As String = WriteMap(Path.Combine(msDir, "a.Challenge.Gbx"), "Bay", "a:b", "Skins\Bay\Mod\Retro.zip")
        File.SetLastWriteTime(sMap, New Date(2007, 3, 4))
        Dim sBare As String = Path.Combine(msDir, "b.Challenge.Gbx")
        ' A header with no author, environment, mood, times or mod.
        File.WriteAllText(sBare, "GBX<header type=""challenge"" exever=""1.8.0""><ident/><desc price=""0""/></header>" & Chr(0) & "rest")
        Using oForm As New frmMapFilter
            Dim sAll As String = "{AUTHOR}|{TYPE}|{ENV}|{MOOD}|{TIME}|{COST}|{MOD}|{DAY}|{MONTH}"
            ' The author's colon becomes an underscore (a_b), price 1234 falls in 1000-2000, 40120
            ' ms falls in -60s, the mod name comes from the dep without .zip, and the dates come
            ' from the file's write time.
            Assert.Equal("a_b|Race|Bay|Day|-60s|1000-2000|Retro|2007-03-04|2007-03", CallPrivate(oForm, "CalulatePath", New TMComLib.Types.clsMap(sMap), sAll))
            ' Every value the header lacks becomes _Power-Up.
            Assert.Equal("_Power-Up|_Power-Up|_Power-Up|_Power-Up|_Power-Up|_Power-Up|_Power-Up", CallPrivate(oForm, "CalulatePath", New TMComLib.Types.clsMap(sBare), "{AUTHOR}|{TYPE}|{ENV}|{MOOD}|{TIME}|{COST}|{MOD}"))
        End Using
    End Sub
End Class
