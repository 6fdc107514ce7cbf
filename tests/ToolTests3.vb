Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Xml

''' <summary>
''' The FTP server (pyftpdlib) and the web stand-in (stubs/WebStub, a private copy) for ToolTests3.
''' </summary>
Public Class Servers3
    Implements IDisposable

    ''' <summary>
    ''' Each fixture gets its own folder under the temp path, named with a 32-digit hex Guid, so
    ''' runs never share FTP or stub files; the FTP root and the stub's copy sit beneath it.
    ''' </summary>
    Public ReadOnly sDir As String = Path.Combine(Path.GetTempPath(), "EasyTMTests", "Servers3-" & Guid.NewGuid.ToString("N"))
    Public ReadOnly sFTP As String = Path.Combine(sDir, "ftp")
    Public ReadOnly sWeb As String = Path.Combine(sDir, "web")
    ''' <summary>
    ''' The ports are chosen once, when the fixture is built; ToolTests3 reads them to build the FTP
    ''' address and to point the proxy at the stub.
    ''' </summary>
    Public ReadOnly iFTP As Integer = FreePort()
    Public ReadOnly iWeb As Integer = FreePort()
    ''' <summary>
    ''' Every process that Run starts, kept so Dispose can stop the servers when the test class is
    ''' done.
    ''' </summary>
    Private ReadOnly moProcs As New List(Of Process)

    ''' <summary>
    ''' Both folders must exist before the servers start. The "pub" folder is the FTP path the tests
    ''' set, and every upload check reads from it.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(Path.Combine(sFTP, "pub"))
        Directory.CreateDirectory(sWeb)
        Dim sStub As String = Path.Combine(TestProgram.sRoot, "stubs", "WebStub")
        ' The stub is built only when its exe is missing. WaitForExit makes the build finish
        ' before the copy, which throws if the build left no exe.
        If Not File.Exists(Path.Combine(sStub, "bin", "Debug", "WebStub.exe")) Then Process.Start("dotnet", "build -v q """ & Path.Combine(sStub, "WebStub.vbproj") & """").WaitForExit()
        ' The stub runs from this private copy, and the tests read its saved.txt from the same
        ' folder. File.Copy does not overwrite, which is fine only because the folder is new for
        ' each fixture.
        File.Copy(Path.Combine(sStub, "bin", "Debug", "WebStub.exe"), Path.Combine(sWeb, "WebStub.exe"))
        File.Copy(Path.Combine(sStub, "accounts.txt"), Path.Combine(sWeb, "accounts.txt"))
        ' The pyftpdlib flags bind to loopback on the chosen port (-i, -p), allow writes (-w),
        ' serve the ftp folder (-d) and accept one user (-u, -P). These must match the FTPUser and
        ' FTPPwd values the tests set.
        Run("/usr/bin/python3", "-m pyftpdlib -i 127.0.0.1 -p " & iFTP & " -w -d """ & sFTP & """ -u tester -P secret", iFTP)
        ' The stub gets its port and the stubs/web folder; the solver tests read their expected
        ' solution files from that same tree.
        Run("mono", """" & Path.Combine(sWeb, "WebStub.exe") & """ " & iWeb & " """ & Path.Combine(TestProgram.sRoot, "stubs", "web") & """", iWeb)
    End Sub

    ''' <summary>
    ''' Output and errors are redirected and read asynchronously, which keeps the child's pipes
    ''' drained. The process is listed before the wait, so it is in the kill list even if
    ''' WaitListening throws.
    ''' </summary>
    Private Sub Run(ByVal sExe As String, ByVal sArgs As String, ByVal iPort As Integer)
        Dim oInfo As New ProcessStartInfo(sExe, sArgs) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        Dim oProc As Process = Process.Start(oInfo)
        oProc.BeginOutputReadLine()
        oProc.BeginErrorReadLine()
        moProcs.Add(oProc)
        WaitListening(iPort)
    End Sub

    ''' <summary>
    ''' Only processes still running are killed. The temp folder and the uploaded files are left in
    ''' place.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each oProc As Process In moProcs
            If Not oProc.HasExited Then oProc.Kill()
        Next
    End Sub
End Class

''' <summary>
''' Uploader (job 16), Puzzle solver (21) and ManiaCode wizard (24) on stand-in installs, driven
''' through their own handlers.
''' </summary>
Public Class ToolTests3
    Implements IClassFixture(Of Servers3), IDisposable

    ''' <summary>
    ''' Every AppGlobals.goPar key any test changes. The constructor saves them and Dispose writes
    ''' them back, so a test that changes another key must add it here.
    ''' </summary>
    Private Shared ReadOnly msKeys() As String = {"FTPSrv", "FTPPath", "FTPUser", "FTPPwd", "HTTPPath", "ProxyIP", "ProxyPort", "TMULogin", "TMUCCode"}
    Private ReadOnly moSrv As Servers3
    Private ReadOnly msSaved As New Dictionary(Of String, String)
    ''' <summary>
    ''' Field initialisers run before the constructor body, so this captures the proxy as it was
    ''' before SetProxy and InitProxy change it; Dispose puts it back.
    ''' </summary>
    Private ReadOnly moProxy As IWebProxy = WebRequest.DefaultWebProxy
    ''' <summary>
    ''' Eight hex digits built into the name of each file the tests put in the shared game folders,
    ''' so Dispose can find them with the "*id*" pattern.
    ''' </summary>
    Private ReadOnly msId As String = Guid.NewGuid.ToString("N").Substring(0, 8)
    Private ReadOnly msDir As String = Path.Combine(Path.GetTempPath(), "EasyTMTests", "T3-" & msId)
    Private ReadOnly moForms As New List(Of Form)
    ''' <summary>
    ''' Created the first time a form is shown, then reused for every dialog in the test.
    ''' </summary>
    Private moDlg As Dialogs

    ''' <summary>
    ''' Answers every modal dialog (MsgBox, InputBox) of the test's thread, so that none waits: in
    ''' turn with the results last given, then Cancel; their texts go to the list Answer gave.
    ''' </summary>
    Private NotInheritable Class Dialogs
        Implements IDisposable

        ''' <summary>
        ''' Both fields are replaced by Answer, and Tick always writes to the current ones. Before
        ''' any Answer call, texts collect in a list nobody reads and every dialog gets Cancel.
        ''' </summary>
        Private moTexts As New List(Of String)
        Private moAnswers As New Queue(Of DialogResult)
        ''' <summary>
        ''' The Windows Forms timer ticks on the thread that created it, and a modal dialog's own
        ''' message loop still pumps it, so Tick runs while MsgBox or InputBox is blocking the test.
        ''' </summary>
        Private ReadOnly moTimer As New Timer With {.Interval = 50}

        Public Sub New()
            AddHandler moTimer.Tick, AddressOf Tick
            moTimer.Start()
        End Sub

        ''' <summary>
        ''' Callers keep the returned list; texts of later dialogs are added to it until the next
        ''' Answer call. For example, Answer(No, Yes) answers the first dialog No, the second Yes
        ''' and any further one Cancel.
        ''' </summary>
        Public Function Answer(ByVal ParamArray eAnswers() As DialogResult) As List(Of String)
            moAnswers = New Queue(Of DialogResult)(eAnswers)
            moTexts = New List(Of String)
            Return moTexts
        End Function

        ''' <summary>
        ''' OpenForms is copied with ToList because setting DialogResult closes the modal form,
        ''' which changes the collection.
        ''' </summary>
        Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
            For Each oForm As Form In Application.OpenForms.Cast(Of Form).ToList()
                ' Non-modal forms are skipped. So is a dialog that already has a result but has
                ' not closed yet, so it is never answered or recorded twice across ticks.
                If Not oForm.Modal OrElse oForm.DialogResult <> DialogResult.None Then Continue For
                ' The text is read from a private msgbox_text field when the form's type has one;
                ' otherwise the texts of its labels are joined with spaces.
                Dim oText As FieldInfo = oForm.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                moTexts.Add(If(oText Is Nothing, String.Join(" ", oForm.Controls.OfType(Of Label).Select(Function(o) o.Text)), CStr(oText.GetValue(oForm))))
                ' Setting DialogResult on a modal form ends its ShowDialog with that value.
                oForm.DialogResult = If(moAnswers.Count > 0, moAnswers.Dequeue(), DialogResult.Cancel)
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            moTimer.Dispose()
        End Sub
    End Class

    ''' <summary>
    ''' xUnit builds the Servers3 fixture once for the class and a new instance of this class for
    ''' each test, so the saves and overrides below happen once per test.
    ''' </summary>
    Public Sub New(ByVal oSrv As Servers3)
        moSrv = oSrv
        TestProgram.Start("TMS", "TMU")
        For Each sKey As String In msKeys
            msSaved(sKey) = AppGlobals.goPar(sKey)
        Next
        ' The uploader and the wizard send files to the local pyftpdlib server as tester/secret,
        ' into "pub". HTTPPath is only the public base that links and scripts are built from.
        AppGlobals.goPar("FTPSrv") = "ftp://127.0.0.1:" & oSrv.iFTP
        AppGlobals.goPar("FTPPath") = "pub"
        AppGlobals.goPar("FTPUser") = "tester"
        AppGlobals.goPar("FTPPwd") = "secret"
        AppGlobals.goPar("HTTPPath") = "http://files.example/pub"
        SetProxy(oSrv.iWeb)
        Directory.CreateDirectory(msDir)
    End Sub

    ''' <summary>
    ''' The dialog timer stops first, then the forms are disposed, then the parameters and the proxy
    ''' are restored.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If moDlg IsNot Nothing Then moDlg.Dispose()
        For Each oForm As Form In moForms
            oForm.Dispose()
        Next
        For Each sKey As String In msKeys
            AppGlobals.goPar(sKey) = msSaved(sKey)
        Next
        WebRequest.DefaultWebProxy = moProxy
        ' The shared stand-in installs keep no file of this test.
        For Each sFile As String In Directory.GetFiles(TestProgram.sGames, "*" & msId & "*", SearchOption.AllDirectories)
            File.Delete(sFile)
        Next
    End Sub

    ''' <summary>
    ''' Loopback plus the given port. With the stub's port, web requests reach the stub;
    ''' SolverFailedDownloadPutsPlayerReplayBack passes another port so the download fails.
    ''' </summary>
    Private Sub SetProxy(ByVal iPort As Integer)
        AppGlobals.goPar("ProxyIP") = "127.0.0.1"
        AppGlobals.goPar("ProxyPort") = CStr(iPort)
        AppGlobals.InitProxy()
    End Sub

    ''' <summary>
    ''' Generic so callers get the typed form back. The dialog hook is made here, on the test
    ''' thread, before any shown form can open a modal dialog. The form is shown without being
    ''' modal, so handlers can be called directly.
    ''' </summary>
    Private Function Shown(Of T As Form)(ByVal oForm As T) As T
        If moDlg Is Nothing Then moDlg = New Dialogs()
        moForms.Add(oForm)
        oForm.Show()
        Return oForm
    End Function

    ''' <summary>
    ''' Files dropped on a form or control, through its own DragDrop handler.
    ''' </summary>
    Private Shared Sub Drop(ByVal oTarget As Object, ByVal ParamArray sFiles() As String)
        ' A FileDrop data object with key state and position zero and Copy allowed and chosen. The
        ' private e_DragDrop handler is called by reflection with the target as sender; a target
        ' without that method fails with a null reference.
        Dim oArgs As New DragEventArgs(New DataObject(DataFormats.FileDrop, sFiles), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)
        oTarget.GetType.GetMethod("e_DragDrop", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(oTarget, {oTarget, oArgs})
    End Sub

    ''' <summary>
    ''' The folder is created first, and an existing file is overwritten.
    ''' </summary>
    Private Function NewFile(ByVal sFolder As String, ByVal sName As String, Optional ByVal sText As String = "data") As String
        Dim sFile As String = Path.Combine(sFolder, sName)
        Directory.CreateDirectory(sFolder)
        File.WriteAllText(sFile, sText)
        Return sFile
    End Function

    ''' <summary>
    ''' A minimal map whose header declares the environment Bay and the type Race; the uploader
    ''' tests expect that environment as BAY in TMUP links.
    ''' </summary>
    Private Function NewMap(ByVal sFolder As String, ByVal sName As String) As String
        Return NewFile(sFolder, sName, "GBX" & Chr(6) & "<header type=""challenge"" version=""5"" exever=""2.11.11""><ident uid=""u1"" name=""M"" author=""bob""/>" &
            "<desc envir=""Bay"" mood=""Day"" type=""Race"" nlaps=""0"" price=""1""/><times bronze=""6"" silver=""5"" gold=""4"" authortime=""3"" authorscore=""3""/><deps></deps></header>" & Chr(0))
    End Function

    ''' <summary>
    ''' Reads straight from the FTP server's disk; Nothing means the file was not uploaded.
    ''' </summary>
    Private Function OnFTP(ByVal ParamArray sParts() As String) As String
        Dim sFile As String = Path.Combine(moSrv.sFTP, Path.Combine(sParts))
        Return If(File.Exists(sFile), File.ReadAllText(sFile), Nothing)
    End Function

    ' ---------- Uploader (job 16) ----------

    <Fact>
    Public Sub UploaderSendsDroppedFileCopiesLinkAndWritesLocator()
        ' The sign lies in the TMS skin folder for Bay Signs, so dropping it uploads it at once.
        ' The link gets #SIGN#BAY, and a .loc file holding HTTPPath plus the name is written
        ' beside the sign.
        Dim sName As String = "pub" & msId & ".jpg"
        Dim sSign As String = NewFile(Path.Combine(TestProgram.sGames, "TMS", "GameData", "Skins", "Bay", "Signs"), sName, "sign")
        Dim oForm As frmUploader = Shown(New frmUploader())
        Drop(oForm.lstRess, sSign)
        Assert.Equal("sign", OnFTP("pub", sName))
        Assert.Equal("[url=tmup://files.example/pub/" & sName & "#SIGN#BAY]" & sName & " (TMUP)[/url]", oForm.txtLink.Text)
        Assert.Equal(oForm.txtLink.Text, Clipboard.GetText())
        Assert.Equal("http://files.example/pub/" & sName, File.ReadAllText(sSign & ".loc"))
    End Sub

    <Fact>
    Public Sub UploaderLinkFormats()
        Dim sName As String = "m" & msId & ".Challenge.Gbx"
        ' Placed under Tracks/Challenges in the TMS install, so it is a game map and is uploaded
        ' on drop.
        Dim sMap As String = NewMap(Path.Combine(TestProgram.sGames, "TMS", "GameData", "Tracks", "Challenges"), sName)
        Dim oForm As frmUploader = Shown(New frmUploader())
        Drop(oForm.lstRess, sMap)
        ' The index of each entry is its format; SelectedIndex 8, "Address only", is used again in
        ' a later test.
        Assert.Equal({"Forum: address", "Forum: file name", "Forum: TMUP address", "Forum: TMUP file name", "Web page: address", "Web page: file name",
                      "Web page: TMUP address", "Web page: TMUP file name", "Address only", "TMUP link only"}, oForm.cboFormat.Items.Cast(Of Object).Select(Function(o) o.ToString))
        Dim sURL As String = "http://files.example/pub/" & sName, sTMUP As String = "tmup://files.example/pub/" & sName
        Dim sWanted() As String = {"[url]" & sURL & "[/url]", "[url=" & sURL & "]" & sName & "[/url]",
            "[url]" & sTMUP & "#MAP#BAY[/url]", "[url=" & sTMUP & "#MAP#BAY]" & sName & " (TMUP)[/url]",
            "<a href=""" & sURL & """>" & sURL & "</a>", "<a href=""" & sURL & """>" & sName & "</a>",
            "<a href=""" & sTMUP & "|MAP|BAY"">" & sTMUP & "|MAP|BAY</a>", "<a href=""" & sTMUP & "|MAP|BAY"">" & sName & " (TMUP)</a>",
            sURL, sTMUP & "|MAP|BAY"}
        ' Each change of format must rewrite both the text box and the clipboard.
        For i As Integer = 0 To sWanted.Length - 1
            oForm.cboFormat.SelectedIndex = i
            Assert.Equal(sWanted(i), oForm.txtLink.Text)
            Assert.Equal(sWanted(i), Clipboard.GetText())
        Next
        ' Maps take no locator.
        Assert.False(File.Exists(sMap & ".loc"))
    End Sub

    <Fact>
    Public Sub UploaderWaitsForUploadWhenEnvironmentUnknownAndEscapesLink()
        ' The space in the name checks the escaping: with "Address only" it becomes %20.
        Dim sName As String = "my pic" & msId & ".jpg"
        ' Outside the game folders, so the drop alone does not upload, and the link stays empty
        ' until cmdUpload.
        Dim sPic As String = NewFile(msDir, sName)
        Dim oForm As frmUploader = Shown(New frmUploader())
        Drop(oForm.lstRess, sPic)
        Assert.Null(OnFTP("pub", sName))
        Assert.Equal("", oForm.txtLink.Text)
        oForm.cmdUpload.PerformClick()
        Assert.Equal("data", OnFTP("pub", sName))
        Assert.Equal("No TMUP link: the file type or environment is unknown.", oForm.txtLink.Text)
        oForm.cboFormat.SelectedIndex = 8
        Assert.Equal("http://files.example/pub/my%20pic" & msId & ".jpg", oForm.txtLink.Text)
        Assert.False(File.Exists(sPic & ".loc"))
    End Sub

    <Fact>
    Public Sub UploaderLocatorNeedsItsBoxAndTheGameFolder()
        Dim sName As String = "s" & msId & ".jpg"
        ' Same Bay/Signs folder tail as a game skin, but under msDir. It is still uploaded on
        ' drop, yet it gets no locator because it is outside the game folder.
        Dim sOut As String = NewFile(Path.Combine(msDir, "Bay", "Signs"), sName)
        Dim sIn As String = NewFile(Path.Combine(TestProgram.sGames, "TMS", "GameData", "Skins", "Bay", "Signs"), sName)
        Dim oForm As frmUploader = Shown(New frmUploader())
        Drop(oForm.lstRess, sOut)
        Assert.Equal("data", OnFTP("pub", sName))
        Assert.False(File.Exists(sOut & ".loc"))
        ' The upload is removed so the next checks see only the second file's upload.
        File.Delete(Path.Combine(moSrv.sFTP, "pub", sName))
        oForm.chkLoc.Checked = False
        oForm.chkAuto.Checked = False
        ' With chkAuto off, even a file in the game folder waits for cmdUpload; with chkLoc off,
        ' it gets no .loc.
        Drop(oForm.lstRess, sIn)
        Assert.Null(OnFTP("pub", sName))
        oForm.cmdUpload.PerformClick()
        Assert.Equal("data", OnFTP("pub", sName))
        Assert.False(File.Exists(sIn & ".loc"))
    End Sub

    <Fact>
    Public Sub UploaderReportsBadServerAndFailedUpload()
        Dim oForm As frmUploader = Shown(New frmUploader())
        oForm.chkAuto.Checked = False
        Drop(oForm.lstRess, NewMap(msDir, "e" & msId & ".Challenge.Gbx"))
        ' An address that cannot be parsed. Answer() with no results answers every dialog with
        ' Cancel and records its text.
        AppGlobals.goPar("FTPSrv") = "ftp://[bad"
        Dim oTexts As List(Of String) = moDlg.Answer()
        oForm.cmdUpload.PerformClick()
        AppGlobals.goPar("FTPSrv") = "ftp://127.0.0.1:" & moSrv.iFTP
        ' The server address is good again, but the password is wrong, so the second click reaches
        ' the server and fails there.
        AppGlobals.goPar("FTPPwd") = "wrong"
        oForm.cmdUpload.PerformClick()
        Assert.Equal(2, oTexts.Count)
        Assert.Equal("Set the FTP server in the options first.", oTexts(0))
        Assert.StartsWith("The upload failed: ", oTexts(1))
        Assert.Equal("", oForm.txtLink.Text)
    End Sub

    ' ---------- Puzzle solver (job 21) ----------

    Private ReadOnly msAutosaves As String = Path.Combine(TestProgram.sGames, "TMS", "GameData", "Tracks", "Replays", "Autosaves")

    ''' <summary>
    ''' Each profile is a small file in the TMS Profiles folder, created before the form so the form
    ''' can list it.
    ''' </summary>
    Private Function NewSolver(ByVal ParamArray sProfiles() As String) As frmSolver
        For Each sProfile As String In sProfiles
            NewFile(Path.Combine(TestProgram.sGames, "TMS", "GameData", "Profiles"), sProfile & ".Profile.Gbx")
        Next
        Return Shown(New frmSolver(CType(AppGlobals.goGames("TMS"), TMComLib.Game.TMGame)))
    End Function

    ''' <summary>
    ''' Puzzles are searched only among the children of the root nodes; First throws if no puzzle
    ''' has that text.
    ''' </summary>
    Private Shared Sub Pick(ByVal oForm As frmSolver, ByVal sProfile As String, ByVal sPuzzle As String)
        oForm.cboProfile.SelectedItem = sProfile
        oForm.tvwPuzzle.SelectedNode = oForm.tvwPuzzle.Nodes.Cast(Of TreeNode).SelectMany(Function(o) o.Nodes.Cast(Of TreeNode)).First(Function(o) o.Text = sPuzzle)
    End Sub

    ''' <summary>
    ''' Replays are named &lt;profile&gt;_&lt;puzzle&gt;.Replay.&lt;ext&gt;, where the ext is Gbx,
    ''' bak or txt.
    ''' </summary>
    Private Function Replay(ByVal sProfile As String, ByVal sPuzzle As String, ByVal sExt As String) As String
        Dim sFile As String = Path.Combine(msAutosaves, sProfile & "_" & sPuzzle & ".Replay." & sExt)
        Return If(File.Exists(sFile), File.ReadAllText(sFile), Nothing)
    End Function

    ''' <summary>
    ''' The expected solution file is read from the stubs/web tree the stub serves, under TMC_ and
    ''' the puzzle name without spaces, for example TightBudget.
    ''' </summary>
    Private Shared Function Solution(ByVal sShort As String) As String
        Return File.ReadAllText(Path.Combine(TestProgram.sRoot, "stubs", "web", "www.tm-community.com", "puzzles", "replays", "TMC_" & sShort & ".Replay.Gbx"))
    End Function

    <Fact>
    Public Sub SolverInstallsAndUninstallsSolutionOfProfile()
        Dim sProfile As String = "A" & msId
        ' An existing player replay, which the install must keep as .bak and the uninstall must
        ' put back.
        NewFile(msAutosaves, sProfile & "_Tight Budget.Replay.Gbx", "mine")
        Dim oForm As frmSolver = NewSolver(sProfile)
        Pick(oForm, sProfile, "Tight Budget")
        oForm.cmdDL.PerformClick()
        Assert.Equal(Solution("TightBudget"), Replay(sProfile, "Tight Budget", "Gbx"))
        Assert.Equal("mine", Replay(sProfile, "Tight Budget", "bak"))
        Assert.NotNull(Replay(sProfile, "Tight Budget", "txt"))
        Assert.Equal("Uninstall", oForm.cmdDL.Text)
        oForm.cmdDL.PerformClick()
        Assert.Equal("mine", Replay(sProfile, "Tight Budget", "Gbx"))
        Assert.Null(Replay(sProfile, "Tight Budget", "bak"))
        Assert.Null(Replay(sProfile, "Tight Budget", "txt"))
        Assert.Equal("Install", oForm.cmdDL.Text)
    End Sub

    <Fact>
    Public Sub SolverRestoresOnlyTheChosenProfileWhenConfirmed()
        Dim sA As String = "A" & msId, sB As String = "B" & msId
        NewFile(msAutosaves, sA & "_Trident.Replay.Gbx", "mine")
        Dim oForm As frmSolver = NewSolver(sA, sB)
        ' Installs three solutions, two for profile A and one for B, so the restore can be checked
        ' against the profile that is left alone.
        For Each sPick As String() In {New String() {sA, "Trident"}, New String() {sA, "Tangram"}, New String() {sB, "Trident"}}
            Pick(oForm, sPick(0), sPick(1))
            oForm.cmdDL.PerformClick()
        Next
        oForm.cboProfile.SelectedItem = sA
        ' The first restore is answered No and must change nothing; the second is answered Yes.
        Dim oTexts As List(Of String) = moDlg.Answer(DialogResult.No, DialogResult.Yes)
        oForm.cmdBackup.PerformClick()
        Assert.Equal(Solution("Trident"), Replay(sA, "Trident", "Gbx"))
        oForm.cmdBackup.PerformClick()
        Assert.Equal({"Restore the puzzle replays of " & sA & "?", "Restore the puzzle replays of " & sA & "?"}, oTexts)
        Assert.Equal("mine", Replay(sA, "Trident", "Gbx"))
        ' Tangram had no player replay before, so restoring removes its solution and the .txt
        ' file, and leaves no Gbx.
        Assert.Null(Replay(sA, "Tangram", "Gbx"))
        Assert.Null(Replay(sA, "Tangram", "txt"))
        ' B's installed solution must survive A's restore.
        Assert.Equal(Solution("Trident"), Replay(sB, "Trident", "Gbx"))
        Assert.NotNull(Replay(sB, "Trident", "txt"))
    End Sub

    <Fact>
    Public Sub SolverOpensWithoutProfiles()
        ' An empty Profiles folder in a private install.
        Directory.CreateDirectory(Path.Combine(msDir, "GameData", "Profiles"))
        ' The form must open with no profile and with the first puzzle, Brain Teaser, selected.
        Dim oForm As frmSolver = Shown(New frmSolver(New TMComLib.Game.TMSunrise(msDir)))
        Assert.Equal(0, oForm.cboProfile.Items.Count)
        Assert.Equal("Brain Teaser", oForm.tvwPuzzle.SelectedNode.Text)
    End Sub

    <Fact>
    Public Sub SolverFailedDownloadPutsPlayerReplayBack()
        Dim sProfile As String = "A" & msId
        NewFile(msAutosaves, sProfile & "_Work Around.Replay.Gbx", "mine")
        Dim oForm As frmSolver = NewSolver(sProfile)
        Pick(oForm, sProfile, "Work Around")
        ' The proxy is moved off the stub, so the download fails after the player replay was set
        ' aside; Dispose restores the proxy settings.
        SetProxy(FreePort())
        Dim oTexts As List(Of String) = moDlg.Answer()
        oForm.cmdDL.PerformClick()
        Assert.Equal({"The solution could not be installed."}, oTexts)
        Assert.Equal("mine", Replay(sProfile, "Work Around", "Gbx"))
        Assert.Null(Replay(sProfile, "Work Around", "bak"))
        Assert.Null(Replay(sProfile, "Work Around", "txt"))
        Assert.Equal("Install", oForm.cmdDL.Text)
    End Sub

    ' ---------- ManiaCode wizard (job 24) ----------

    Private Function NewWizard(ByVal sLogin As String, ByVal ParamArray sFiles() As String) As frmManiaCode
        ' The login and community code are set before the form is built, since the no-login case
        ' is expected to show with registration already off.
        AppGlobals.goPar("TMULogin") = sLogin
        AppGlobals.goPar("TMUCCode") = "CODE1234"
        Dim oForm As frmManiaCode = Shown(New frmManiaCode())
        ' Files are dropped on the form itself, not on a list.
        If sFiles.Length > 0 Then Drop(oForm, sFiles)
        Return oForm
    End Function

    ''' <summary>
    ''' Clicks Next or Back until the tab index matches. The loop relies on each click moving one
    ''' page.
    ''' </summary>
    Private Shared Sub GoToPage(ByVal oForm As frmManiaCode, ByVal iPage As Integer)
        Do While oForm.tabCtrl.SelectedIndex <> iPage
            Dim oButton As Button = If(oForm.tabCtrl.SelectedIndex < iPage, oForm.cmdNext, oForm.cmdBack)
            oButton.PerformClick()
        Loop
    End Sub

    ''' <summary>
    ''' Page 2 holds the beneficiary fields.
    ''' </summary>
    Private Shared Sub AddBenef(ByVal oForm As frmManiaCode, ByVal sLogin As String, ByVal iCoppers As Integer)
        GoToPage(oForm, 2)
        oForm.txtMCLogin.Text = sLogin
        oForm.txtMCIncome.Text = CStr(iCoppers)
        oForm.cmdMCAdd.PerformClick()
    End Sub

    Private Shared Function Coppers(ByVal oForm As frmManiaCode) As String
        ' Each row as login=coppers, taken from the first two columns and joined with spaces.
        Return String.Join(" ", oForm.lstBenef.Items.Cast(Of ListViewItem).Select(Function(o) o.Text & "=" & o.SubItems(1).Text))
    End Function

    Private Function Go(ByVal oForm As frmManiaCode, ByVal sName As String, ByVal ParamArray eAnswers() As DialogResult) As List(Of String)
        oForm.txtMCName.Text = sName
        GoToPage(oForm, 3)
        ' The answers are queued before the click, because cmdGo's dialogs open while PerformClick
        ' is still running.
        Dim oTexts As List(Of String) = moDlg.Answer(eAnswers)
        oForm.cmdGo.PerformClick()
        Return oTexts
    End Function

    Private Function Saved() As String()
        Dim sFile As String = Path.Combine(moSrv.sWeb, "saved.txt")
        ' Lines the stub saved for registrations, or an empty array before the first one.
        Return If(File.Exists(sFile), File.ReadAllLines(sFile), New String() {})
    End Function

    <Fact>
    Public Sub ManiaCodeUploadsFilesAndScriptAndRegistersIt()
        Dim sMap As String = NewMap(msDir, "m" & msId & ".Challenge.Gbx")
        Dim sSign As String = NewFile(Path.Combine(msDir, "Bay", "Signs"), "pub.jpg")
        ' The sign has a .loc address, so the script must install it from that address instead of
        ' an upload path.
        File.WriteAllText(sSign & ".loc", "http://skins.example/pub.jpg")
        Dim oForm As frmManiaCode = NewWizard("player1", sMap, sSign)
        AddBenef(oForm, "player2", 5)
        ' Price 20 with player2 at 5 leaves player1 13; the other 2 go to the first row.
        oForm.txtPrice.Text = "20"
        oForm.cmdCalc.PerformClick()
        Dim sName As String = "mc" & msId
        Assert.Equal({"The ManiaCode " & sName & " is registered."}, Go(oForm, sName))
        Assert.Equal(File.ReadAllText(sMap), OnFTP("pub", Path.GetFileName(sMap)))
        Dim oDoc As New XmlDocument
        oDoc.LoadXml(OnFTP("pub", sName & ".xml"))
        ' Each install node's url child holds the address the file was uploaded to, under
        ' HTTPPath.
        Assert.Equal("http://files.example/pub/" & Path.GetFileName(sMap), oDoc.SelectSingleNode("/maniacode/install_track[name='" & Path.GetFileName(sMap) & "']/url").InnerText)
        Assert.Equal("http://skins.example/pub.jpg", oDoc.SelectSingleNode("/maniacode/install_skin[name='pub.jpg']/url").InnerText)
        Assert.Equal(Path.Combine("Skins\BAY\Signs", "pub.jpg"), oDoc.SelectSingleNode("/maniacode/install_skin/file").InnerText)
        ' Registration lines are ML;name;login;script address;price and MCP;name;login;coppers.
        Assert.Contains("ML;" & sName & ";player1;http://files.example/pub/" & sName & ".xml;20", Saved())
        Assert.Contains("MCP;" & sName & ";player2;5", Saved())
        Assert.Contains("MCP;" & sName & ";player1;13", Saved())
    End Sub

    <Fact>
    Public Sub ManiaCodeCoppersSplit()
        Dim oForm As frmManiaCode = NewWizard("player1")
        ' With the default price, the first row gets 1 and the login 9 of the 10.
        Assert.Equal("Nadeo=1 player1=9", Coppers(oForm))
        oForm.txtPrice.Text = "25"
        AddBenef(oForm, "player2", 5)
        ' The same login in other case replaces the earlier row, so player2 ends with 7, not 5
        ' plus 7.
        AddBenef(oForm, "PLAYER2", 7)
        oForm.cmdCalc.PerformClick()
        Assert.Equal("Nadeo=3 player1=15 player2=7", Coppers(oForm))
        ' The first row and player2 are selected; the delete must still leave every row.
        oForm.lstBenef.Items(2).Selected = True
        oForm.lstBenef.Items(0).Selected = True
        oForm.cmdMCDelete.PerformClick()
        Assert.Equal("Nadeo=3 player1=15 player2=7", Coppers(oForm))
        Dim oTexts As List(Of String) = moDlg.Answer()
        ' An empty price and 501 both give the 500-copper message; 7 gives the beneficiary
        ' message.
        oForm.txtPrice.Text = ""
        oForm.cmdCalc.PerformClick()
        oForm.txtPrice.Text = "501"
        oForm.cmdCalc.PerformClick()
        oForm.txtPrice.Text = "7"
        oForm.cmdCalc.PerformClick()
        Assert.Equal({"The price cannot be more than 500 coppers.", "The price cannot be more than 500 coppers.", "The coppers of the beneficiaries are more than the price."}, oTexts)
        ' After the failed price of 7, the rows still show a split: 1 and 7 leave player1 at -1.
        Assert.Equal("Nadeo=1 player1=-1 player2=7", Coppers(oForm))
        ' With no login, registration is off and Nadeo keeps the rest.
        Dim oNoLogin As frmManiaCode = NewWizard("")
        ' No login must check registration off, lock that box and disable the calculation.
        Assert.True(oNoLogin.chkNoReg.Checked And Not oNoLogin.chkNoReg.Enabled And Not oNoLogin.cmdCalc.Enabled)
        Assert.Equal("Nadeo=10", Coppers(oNoLogin))
    End Sub

    <Fact>
    Public Sub ManiaCodeGoChecksAndSplitsAnEditedPrice()
        Dim oForm As frmManiaCode = NewWizard("player1")
        Dim sName As String = "mc" & msId
        oForm.txtPrice.Text = "501"
        ' Go checks the price too, and nothing is registered on failure.
        Assert.Equal({"The price cannot be more than 500 coppers."}, Go(oForm, sName))
        Assert.DoesNotContain(Saved(), Function(s) s.StartsWith("ML;" & sName & ";"))
        oForm.txtPrice.Text = "30"
        Assert.Equal({"The ManiaCode " & sName & " is registered."}, Go(oForm, sName))
        Assert.Contains("ML;" & sName & ";player1;http://files.example/pub/" & sName & ".xml;30", Saved())
        ' A price of 30 leaves player1 27 after the first row's 3.
        Assert.Contains("MCP;" & sName & ";player1;27", Saved())
    End Sub

    <Fact>
    Public Sub ManiaCodeScriptFollowsFileModesAndMessages()
        Dim sSub As String = "s" & msId
        ' The subfolder must already exist on the server; the next test uses a missing one to make
        ' the upload fail.
        Directory.CreateDirectory(Path.Combine(moSrv.sFTP, "pub", sSub))
        Dim sUp As String = NewMap(msDir, "u" & msId & ".Challenge.Gbx")
        Dim oForm As frmManiaCode = NewWizard("", sUp, NewMap(msDir, "w" & msId & ".Challenge.Gbx"), NewMap(msDir, "k" & msId & ".Challenge.Gbx"))
        ' Selecting a row loads that file into ctrlMCItem, so the second map gets a URL and the
        ' third is ignored.
        oForm.lstFile.Items(1).Selected = True
        oForm.ctrlMCItem.optURL.Checked = True
        oForm.ctrlMCItem.txtURL.Text = "http://maps.example/w.Challenge.Gbx"
        oForm.lstFile.Items(2).Selected = True
        oForm.ctrlMCItem.optIgnore.Checked = True
        oForm.chkMsgStart.Checked = True
        oForm.txtMsgStart.Text = "Hello"
        ' The end message is on but has no text, and the script must hold no node for it.
        oForm.chkMsgEnd.Checked = True
        oForm.txtFTPSub.Text = sSub
        Dim sName As String = "mc" & msId
        ' With no login, the manual registration message is the only dialog, answered Cancel.
        Assert.Equal({"Register this address by hand on your player page (it is copied to the clipboard):"}, Go(oForm, sName, DialogResult.Cancel))
        Assert.Equal({sName & ".xml", Path.GetFileName(sUp)}, Directory.GetFiles(Path.Combine(moSrv.sFTP, "pub", sSub)).Select(Function(o) Path.GetFileName(o)).OrderBy(Function(o) o))
        Dim oDoc As New XmlDocument
        oDoc.LoadXml(OnFTP("pub", sSub, sName & ".xml"))
        ' InnerText joins a node's child texts, so each install_track shows the name followed
        ' directly by the address. The ignored map is absent.
        Assert.Equal({"show_message:Hello", "install_track:" & Path.GetFileName(sUp) & "http://files.example/pub/" & sSub & "/" & Path.GetFileName(sUp),
                      "install_track:w" & msId & ".Challenge.Gbxhttp://maps.example/w.Challenge.Gbx"},
                     oDoc.DocumentElement.ChildNodes.Cast(Of XmlNode).Select(Function(o) o.Name & ":" & o.InnerText))
    End Sub

    <Fact>
    Public Sub ManiaCodeStopsOnMissingNameUnreadyFileAndFailedUpload()
        Dim sMap As String = NewMap(msDir, "c" & msId & ".Challenge.Gbx")
        Dim oForm As frmManiaCode = NewWizard("", sMap)
        Dim sName As String = "mc" & msId
        ' An empty name stops Go before anything else.
        Assert.Equal({"Give the ManiaCode a name."}, Go(oForm, ""))
        oForm.ctrlMCItem.optURL.Checked = True
        oForm.ctrlMCItem.txtURL.Text = "ftp://maps.example/c.Challenge.Gbx"
        Assert.Equal({Path.GetFileName(sMap) & " is not ready."}, Go(oForm, sName))
        oForm.ctrlMCItem.optUpload.Checked = True
        ' The subfolder does not exist on the server, so the upload fails; answering No must stop
        ' the script from being written to the Temp folder.
        oForm.txtFTPSub.Text = "missing"
        Assert.Equal({sMap & " could not be uploaded. Go on?"}, Go(oForm, sName, DialogResult.No))
        Assert.False(File.Exists(Path.Combine(TestProgram.sData, "Temp", sName & ".xml")))
    End Sub

    <Fact>
    Public Sub ManiaCodeRegistrationErrorsFallBackToManualRegistration()
        Dim oForm As frmManiaCode = NewWizard("player1")
        Dim sName As String = "mc" & msId, sManual As String = "Register this address by hand on your player page (it is copied to the clipboard):"
        ' The name is registered to player2 first, so the wizard's own registration is refused.
        AppGlobals.RunNadeoScript("saveManiaLink.php?manialink=" & sName & "&login=player2&ccode=CODE5678&ismaniacode=1&url=x&copperscost=1")
        ' The first three texts are checked; the remaining OK answers cover any later dialogs.
        Dim oTexts As List(Of String) = Go(oForm, sName, DialogResult.OK, DialogResult.OK, DialogResult.OK, DialogResult.OK)
        Assert.Equal({"This ManiaCode name belongs to another player.", "The ManiaCode could not be registered.", sManual}, oTexts.Take(3))
        Assert.Equal("http://files.example/pub/" & sName & ".xml", Clipboard.GetText())
        ' The earlier registration must stay player2's.
        Assert.Contains("ML;" & sName & ";player2;x;1", Saved())
        AppGlobals.goPar("TMUCCode") = "WRONG"
        ' Each case uses a new name so an earlier registration cannot answer it.
        Assert.Equal({"Wrong login or community code.", "The ManiaCode could not be registered.", sManual}, Go(oForm, "b" & sName, DialogResult.OK, DialogResult.OK))
        AppGlobals.goPar("TMUCCode") = "CODE1234"
        AddBenef(oForm, "nobody", 2)
        Assert.Equal({"Unknown beneficiary login.", "The ManiaCode could not be registered.", sManual}, Go(oForm, "c" & sName, DialogResult.OK, DialogResult.OK))
    End Sub
End Class
