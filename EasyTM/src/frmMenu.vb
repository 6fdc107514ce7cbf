' Runs the program as a tray menu: the form stays off screen and the context menu of its tray icon
' is the whole interface. The constructor calls InitAll, which sets up logging, data, parameters,
' window, skin, translations, menus, applications and the alarm timer in a fixed order, then shows
' the icon and a summary balloon. Menus are built from goGames, goPar and the Menu.xml and
' Alarm.xml files. Each generated item carries its target (URL, config, game code, app name, video
' number) in Tag, and a shared handler reads that Tag to act. The Options dialog reruns most Init*
' methods so that parameter changes rebuild the menus, and timRadio polls the time computed by
' InitRadio.
Imports TMComLib.Game
Imports TMComLib.Types
Imports DRABETRO.Data

''' <summary>
''' Only the tray icon and its SysMenu are meant to be used; InitWin keeps the form itself invisible
''' or off screen.
''' </summary>
Public Class frmMenu
#Region "Variables and constants"
    ''' <summary>
    ''' Menu-specific translations, loaded by InitTrad from Lang_Menu.xml and replaced on each call;
    ''' any method that calls moTrad.Trad must run after InitTrad.
    ''' </summary>
    Private moTrad As Traductor
    ''' <summary>
    ''' Every external program shown under mnuToolsExt, rebuilt by InitApplis. StartAppMenu finds an
    ''' entry by comparing its Name with the clicked item's Tag, so with duplicate names the first
    ''' entry in the list wins.
    ''' </summary>
    Private moApplis As ArrayList

    ''' <summary>
    ''' Time of the next radio alarm, recomputed by InitRadio; ten years ahead means no active
    ''' alarm, so CheckForRadio never fires.
    ''' </summary>
    Private mdtNextRadioDt As DateTime
    ''' <summary>
    ''' Name of the alarm at mdtNextRadioDt, handed to frmAlarm when it fires; empty when no alarm
    ''' is active.
    ''' </summary>
    Private msNextRadioName As String

    ''' <summary>
    ''' One player for the whole program: InitAll starts it, and frmJukeBox receives this same
    ''' instance.
    ''' </summary>
    Private moAudio As New clsPlayer
#End Region

#Region "Initialization functions"
    Public Sub New()
        MyBase.New()

        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()
        ' Under Mono a click into the box is raised by its text box only, and Return typed in it goes
        ' first to the menu, then to the text box, which both take it as a click of the box.
        AddHandler txtToolWiki.TextBox.Click, AddressOf txtToolWiki_Click
        AddHandler txtToolWiki.TextBox.PreviewKeyDown, AddressOf SysMenu_PreviewKeyDown
        ' Mono's NotifyIcon(container) and ContextMenuStrip(container) do not join the container, so
        ' the form's Dispose would leave them to their finalizers, which fail at the program's end.
        components.Add(SysIcon)
        components.Add(SysMenu)

        'Ajoutez une initialisation quelconque après l'appel InitializeComponent()
        InitAll()

    End Sub

   ''' <summary>
   ''' The call order matters: logging comes before any Log object, parameters come before anything
   ''' that reads goPar, and InitTrad comes before the builders that call moTrad.Trad. The codes
   ''' returned by InitUpdate and InitBackup, and the flag from InitTMUP, are kept only to build the
   ''' startup balloon.
   ''' </summary>
   Public Sub InitAll()
      Dim sBase, sData, sLog As String
        Dim oLog As Log

        'Init Logging
        sBase = Application.StartupPath.Replace("bin\Debug", "").Replace("bin\Release", "")
        ' sBase is the startup path with bin\Debug or bin\Release removed, so a build run from the
        ' project tree uses the project's Data folder; for example C:\P\bin\Debug becomes C:\P\.
        sData = IO.Path.Combine(sBase, "Data")
        sLog = IO.Path.Combine(sData, "EasyTMLog.txt")
        ' Logging is set up before the first Log object below, and every later Init* method writes
        ' through it.
        Log.InitLog(sLog, True)

        ' This log entry only records success after every step has run; a step that throws leaves
        ' it unfinished.
        oLog = New Log("Initialization", "Init ALL")

        ' Seeds VB's Rnd generator once for the process.
        Randomize()

        'Init Data
        InitDataDir(sData)

        'Init parameters
        InitParams(sBase, sData)

        'Init Window
        InitWin()

        'Init Skin
        InitSplash(False)

        'Update
      Dim iUpdate As Integer = InitUpdate()
        ' InitSkin runs after InitSplash(False) and InitUpdate; the update result iUpdate is only
        ' reported later in the balloon.
        InitSkin()

        'Trad
        InitTrad()

        'Main menu
        InitMenu()
        ' InitGames enables and titles the four game menus from goGames before InitGameMenu fills
        ' their dropdowns; both are rerun, in this order, after the Options dialog.
        InitGames()
        InitGameMenu()
        ' InitWeb uses moTrad for the video item texts, so it also has to follow InitTrad.
        InitWeb()

        'Init Proxy
        InitProxy()

        'Search
        clsWiki.LoadSearch()

        'Backup
      Dim iBackup As Integer = InitBackup()

        'Init program objects
        InitApplis()

        'Radio alarms
        InitRadio(True)

        'Display
        SysIcon.Visible = True

        'First start
        InitFirstStart()

        'TMUP
      Dim bTMUP As Boolean = InitTMUP()

        'Bulle
        InitBalloon(iBackup, iUpdate, bTMUP)

        'Register
        RegisterEasyTMGroup(goPar.Param("RegisterGroup") = "1")

        'Audio
        moAudio.InitMusic()
        ' Music starts playing at launch only when the MusicStart parameter is "1"; InitMusic runs
        ' either way, so the jukebox can use the player later.
        If (goPar.Param("MusicStart") = "1") Then moAudio.PlayRandom()

        oLog.Success()
    End Sub

    ''' <summary>
    ''' The form is never meant to be seen. AltWindow "1" makes it fully transparent, and in every
    ''' mode Top is pushed 100 pixels past the screen height; on a screen 1080 pixels high, Top
    ''' becomes 1180. The method reruns after the Options dialog.
    ''' </summary>
    Private Sub InitWin()
        Dim oLog As New Log("Initialization", "InitWin")

        'Window transparency
        If (goPar.Param("AltWindow") = "1") Then
            Opacity = 0
            oLog.Info("Transparent mode")
        Else
            Opacity = 1
            oLog.Info("Non transparent mode")
        End If

        'Hide
        Top = My.Computer.Screen.Bounds.Height + 100

        oLog.Success()

    End Sub

    ''' <summary>
    ''' Switches the tray menu between the system renderer (no banner image) and the professional
    ''' renderer with the BAN_MENU banner. It also checks the current search mode and hides
    ''' game-specific items according to DispMode. The Options handler reruns it.
    ''' </summary>
    Private Sub InitMenu()
        Dim oLog As New Log("Initialization", "InitMenu")
        Dim oColor As Color

        'Simple menu is the easiest to read, with some imageless menu-items, and without icons on the subs
        If (goPar.Param("SimpleMenu") = "1") Then
            oLog.Info("Simple menu mode")
            mnuImage.Visible = False
            SysMenu.RenderMode = ToolStripRenderMode.System
            SysMenu.BackColor = oColor
            SysMenu.ForeColor = oColor
            SysMenu.BackgroundImage = Nothing
        Else
            oLog.Info("Classic menu mode")
            mnuImage.Visible = True
            SysMenu.RenderMode = ToolStripRenderMode.Professional
            SysMenu.BackColor = Color.White
            SysMenu.ForeColor = Color.Black
            ' Image.FromFile keeps the file open for as long as the image lives, so the image of
            ' the previous call is disposed first.
            If SysMenu.BackgroundImage IsNot Nothing Then SysMenu.BackgroundImage.Dispose()
            ' The banner path comes from goListImg under the key BAN_MENU, and CStr converts the
            ' stored value to a string.
            SysMenu.BackgroundImage = Image.FromFile(CStr(goListImg.Item("BAN_MENU")))
        End If

        'Search engine
        Select Case goPar.Param("WikiSearch")
            Case "0" : mnuWikiChkDirect.Checked = True
            Case "1" : mnuWikiChkTitle.Checked = True
            Case "2" : mnuWikiChkFull.Checked = True
        End Select

        'Shows and hides depending on TMx Visibility
        Select Case goPar.Param("DispMode")
            Case "0"
                oLog.Info("Displays all games")
            Case "1"
                oLog.Info("Displays only TMO, TMS and TMN")
                mnuTMUGame.Visible = False
                mnuComMC.Visible = False
                mnuComMC.Visible = False
            Case "2"
                oLog.Info("Displays only TM United")
                mnuTMOGame.Visible = False
                mnuTMSGame.Visible = False
                mnuTMNGame.Visible = False
                mnuComPuzzle.Visible = False
                mnuComShoot.Visible = False
        End Select

        oLog.Success()

    End Sub

  ''' <summary>
  ''' Builds the startup summary from the installed games, the skin, and the backup, update and TMUP
  ''' results, then shows it from the tray icon. Any exception is only logged, so a failure here
  ''' never stops startup.
  ''' </summary>
  Private Sub InitBalloon(ByVal iBackup As Integer, ByVal iUpdate As Integer, ByVal btmup As Boolean)
        Dim oLog As New Log("Initialization", "InitBalloon")

        Try
            'Games
            Dim oGame As TMGame
            Dim sGame As String = ""
            For Each oGame In goGames.Values
                ' Each present game adds a line break and then " - name", so the list begins on a
                ' new line under the template's own text.
                If oGame.Present Then sGame &= vbCrLf & " - " & oGame.NameLong
            Next

            'Backup
            Dim sBackup As String = ""
            ' Backup codes: 0 done, 1 skipped, 2 not set. Any other value leaves the text empty.
            If iBackup = 0 Then sBackup = moTrad.Trad("DONE")
            If iBackup = 1 Then sBackup = moTrad.Trad("SKIP")
            If iBackup = 2 Then sBackup = moTrad.Trad("NOTSET")

            'Update
            Dim sUpdate As String = ""
            ' Update codes: 0 up to date, 1 update available, 2 check failed. Any other value
            ' leaves the text empty.
            If iUpdate = 0 Then sUpdate = moTrad.Trad("UPTODATE")
            If iUpdate = 1 Then sUpdate = moTrad.Trad("UPDATE")
            If iUpdate = 2 Then sUpdate = moTrad.Trad("FAIL")

            'Final balloon
            SysIcon.BalloonTipTitle = My.Application.Info.ProductName & " " & My.Application.Info.Version.ToString(3)
            ' The BALLOON template gets, in order: the games list, the skin, the backup and update
            ' texts, the TMUP state and SkinDL. IIf evaluates both Trad calls before it picks one.
            SysIcon.BalloonTipText = moTrad.Trad("BALLOON", sGame, goPar.Param("Skin"), sBackup, sUpdate, _
                                                 IIf(btmup, moTrad.Trad("ACTIVE"), moTrad.Trad("NONE")), goPar.Param("SkinDL"))

            'Change icon
            SysIcon.BalloonTipIcon = IIf(iUpdate > 0 Or iBackup = 2 Or Not btmup, ToolTipIcon.Warning, ToolTipIcon.Info)

            'Show balloon 
            SysIcon.ShowBalloonTip(10)

            oLog.Success()
        Catch ex As Exception
            oLog.Failure(ex)
        End Try

    End Sub

    ''' <summary>
    ''' A FirstStart.txt file in DataPath marks a first run. The user may open the Options dialog,
    ''' then the change log always opens, and the marker is deleted so the whole sequence runs only
    ''' once.
    ''' </summary>
    Public Sub InitFirstStart()
        Dim oLog As New Log("Initialization", "InitFirstStart")
        Dim sFile As String

        sFile = IO.Path.Combine(goPar.Param("DataPath"), "FirstStart.txt")

        If IO.File.Exists(sFile) Then
            If DialogResult.OK = MessageBox.Show(moTrad.Trad("FIRSTSTART"), My.Application.Info.ProductName, _
                                                 MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) Then
                ' Nothing as the sender opens frmOptions on its first page. Closing it runs
                ' every Init* again.
                mnuOptions_Click(Nothing, Nothing)
            End If

            ' mnuChangeLog is passed as the sender because mnuChangeLog_Click chooses its page by
            ' comparing the sender with each menu item.
            mnuChangeLog_Click(mnuChangeLog, Nothing)

            ' The marker is deleted only after both dialogs have been handled.
            IO.File.Delete(sFile)
            oLog.Success()
        Else
            oLog.Cancelled("First start already checked")
        End If
        
    End Sub

    Public Sub InitGames()
        Dim oLog As New Log("Initialization", "InitGames")
        Dim oDte As Date
        Dim iDay As Integer
        Dim oGame As TMGame
        Dim bActive As Boolean

        ' The TMU, TMN, TMS and TMO entries of goGames are read below by key, so these four keys
        ' must exist after this call.
        AppGlobals.InitGames()

        oGame = goGames("TMU")
        'Test compatibility Legacy United
        oDte = New Date(2006, 11, 17)
        iDay = oDte.DayOfYear - Today.DayOfYear

        ' An absent game keeps its menu visible but disabled, with the game's long name as its
        ' text.
        mnuTMUGame.Enabled = oGame.Present
        mnuTMUGame.Text = oGame.NameLong
        oLog.Info("Game " & IIf(oGame.Present, "", "not") & " present")

        oGame = goGames("TMN")
        mnuTMNGame.Enabled = oGame.Present
        mnuTMNGame.Text = oGame.NameLong
        oLog.Info("Game " & IIf(oGame.Present, "", "not") & " present")

        oGame = goGames("TMS")
        mnuTMSGame.Enabled = oGame.Present
        mnuTMSGame.Text = oGame.NameLong
        oLog.Info("Game " & IIf(oGame.Present, "", "not") & " present")

        oGame = goGames("TMO")
        mnuTMOGame.Enabled = oGame.Present
        mnuTMOGame.Text = oGame.NameLong
        oLog.Info("Game {0}present", IIf(oGame.Present, "", "not "))

        'Outils
        bActive = False
        ' bActive becomes True as soon as any game in goGames is present, and the generic tools
        ' below are enabled only then.
        For Each oGame In goGames.Values
            If oGame.Present Then bActive = True
        Next
        oLog.Info("Final menu enableing")

        mnuTMUPUninst.Enabled = bActive
        mnuInstall.Enabled = bActive
        mnuPackInstall.Enabled = bActive

        ' The grabber and moder tools need at least one of the three older games; United alone
        ' does not enable them.
        mnuGrabber.Enabled = CType(goGames.Item("TMO"), TMGame).Present Or _
                  CType(goGames.Item("TMS"), TMGame).Present Or _
                  CType(goGames.Item("TMN"), TMGame).Present

        mnuModer.Enabled = CType(goGames.Item("TMO"), TMGame).Present Or _
                        CType(goGames.Item("TMS"), TMGame).Present Or _
                        CType(goGames.Item("TMN"), TMGame).Present

        mnuSaver.Enabled = bActive
        mnuSwapper.Enabled = bActive
        ' These tools are tied to one game each: the puzzle solver to TMS, the shooter to TMN and
        ' ManiaCode to TMU.
        mnuComPuzzle.Enabled = CType(goGames.Item("TMS"), TMGame).Present
        mnuComShoot.Enabled = CType(goGames.Item("TMN"), TMGame).Present
        mnuComMC.Enabled = CType(goGames.Item("TMU"), TMGame).Present

        oLog.Success()

    End Sub

    ''' <summary>
    ''' Rebuilds the dropdown of each game menu from scratch; Clear runs first, so repeated calls
    ''' (from Options and after the swapper) never duplicate items. For a present game with configs
    ''' "Race" and "Lan" the order is: Play Default, Play Race, Play Lan, separator, the three
    ''' Launcher items, separator, Swapper, homepage, ManiaZones for United only, and game data. An
    ''' absent game keeps an empty dropdown.
    ''' </summary>
    Public Sub InitGameMenu()
        Dim oLog As New Log("Initialization", "InitGamesMenu")
        Dim oMenu As ToolStripMenuItem = Nothing
        Dim oItem As ToolStripItem
        Dim sConfig As String
        Dim sHomePage As String
        Dim oGame As TMGame

        Try
            For Each oGame In goGames.Values

                'Find parent menu
                Select Case oGame.NameCode
                    Case "TMO" : oMenu = mnuTMOGame
                    Case "TMS" : oMenu = mnuTMSGame
                    Case "TMN" : oMenu = mnuTMNGame
                    Case "TMU" : oMenu = mnuTMUGame
                End Select
                oMenu.DropDownItems.Clear()

                If oGame.Present Then

                    oLog.Info("Setting game menu for {0}", oGame.NameMedium)

                    'Play
                    oItem = New ToolStripMenuItem(moTrad.Trad("MNU_PLAY", "Default"), oMenu.Image, AddressOf mnuTMGame_Click)
                    oItem.Tag = ""
                    oMenu.DropDownItems.Add(oItem)
                    For Each sConfig In oGame.ListConfig()
                        oItem = New ToolStripMenuItem(moTrad.Trad("MNU_PLAY", sConfig), oMenu.Image, AddressOf mnuTMGame_Click)
                        oItem.Tag = sConfig
                        oMenu.DropDownItems.Add(oItem)
                    Next
                    oItem = New ToolStripSeparator
                    oMenu.DropDownItems.Add(oItem)

                    'Launcher
                    oItem = New ToolStripMenuItem(moTrad.Trad("MNU_LAUNCHER", "Default"), oMenu.Image, AddressOf mnuTMLauncher_Click)
                    oItem.Tag = ""
                    oMenu.DropDownItems.Add(oItem)
                    For Each sConfig In oGame.ListConfig()
                        oItem = New ToolStripMenuItem(moTrad.Trad("MNU_LAUNCHER", sConfig), oMenu.Image, AddressOf mnuTMLauncher_Click)
                        oItem.Tag = sConfig
                        oMenu.DropDownItems.Add(oItem)
                    Next
                    oItem = New ToolStripSeparator
                    oMenu.DropDownItems.Add(oItem)

                    'Config Swapper
                    oItem = New ToolStripMenuItem(mnuSwapper.Text, mnuSwapper.Image, AddressOf mnuSwapper_Click)
                    oItem.ToolTipText = moTrad.Trad("TIP_SWAPPER")
                    oItem.Tag = oGame.NameCode
                    oMenu.DropDownItems.Add(oItem)

                    'Website access
                    Try
                        ' TmWebSite receives True when the interface language is French. If it
                        ' throws, the homepage item is still added, with an empty URL.
                        sHomePage = oGame.TmWebSite(goPar.Param("Lang") = "Français")
                    Catch ex As Exception
                        sHomePage = ""
                    End Try
                    AddURL(moTrad.Trad("MNU_HOMEPAGE"), sHomePage, oMenu, My.Resources.ico_web_Nadeo)

                    If TypeOf oGame Is TMUnited Then
                        AddURL("ManiaZones", "http://www.maniazones.com", oMenu, My.Resources.ico_web_Nadeo)
                    End If

                    'Game Data access
                    oItem = New ToolStripMenuItem(moTrad.Trad("MNU_GAMEDATA"), oMenu.Image, AddressOf mnuGameData_Click)
                    oItem.Tag = oGame.NameCode
                    oMenu.DropDownItems.Add(oItem)

                End If
            Next

            oLog.Success()

        Catch ex As Exception
            ' On any failure the menu being filled is logged and disabled. Games after it in the
            ' loop are not processed in this call.
            oLog.Failure(ex, "Error while filling up game menu {0}", oMenu.Name)
            oMenu.Enabled = False
        End Try
    End Sub

    ''' <summary>
    ''' Fills the community, competition and video submenus. Each starts from an empty list, gets
    ''' fixed entries, then custom Menu.xml entries (type 2 for web, 3 for competitions), and ends
    ''' with the Options and Help items. A custom group gets a separator only before its first
    ''' entry.
    ''' </summary>
    Public Sub InitWeb()
        Dim oLog As New Log("Initialization", "InitWeb")
        Dim oWeb As Xml.XmlNode
        Dim bWeb As Boolean
        Dim bComp As Boolean
        Dim oDb As New XmlDb("menu", "item")

        mnuComWeb.DropDownItems.Clear()
        mnuComCompet.DropDownItems.Clear()
        ' Clear also removes the Options and Help items of each submenu; they are added back at
        ' the end of this method.
        mnuVideo.DropDownItems.Clear()

        'Default community sites
        oLog.Info("Adding community Websites")
        AddURL("TMUP Links", "http://www.tmup-links.org", mnuComWeb, My.Resources.ico_web_com)
        AddURL("TM Exchange", "http://www.tm-exchange.com/", mnuComWeb, My.Resources.ico_web_com)
        AddURL("Skin Center", "http://skincenter.tm-community.com", mnuComWeb, My.Resources.ico_web_com)
        AddURL("Car Park", "http://www.trackmania-carpark.com", mnuComWeb, My.Resources.ico_web_com)
        AddURL("TM Mods", "http://cysania.free.fr/dlMod", mnuComWeb, My.Resources.ico_web_com)
        AddURL("BlockTuner", "http://blocktuner.tm-community.com/", mnuComWeb, My.Resources.ico_web_com)
        AddURL("Movies Life", "http://movies-life.tm-community.com", mnuComWeb, My.Resources.ico_web_com)
        AddURL("TM Recruit", "http://www.tmrecruit.de.vu", mnuComWeb, My.Resources.ico_web_com)
        AddURL("TM Shop", "http://www.trackmania-shop.com", mnuComWeb, My.Resources.ico_web_com)
        AddURL("TM Community", "http://www.tm-community.com", mnuComWeb, My.Resources.ico_web_com)
        AddURL("TM Forum", "http://www.tm-forum.com", mnuComWeb, My.Resources.ico_web_com)

        'Default competitions sites
        oLog.Info("Adding competition Websites")
        AddURL("Electronic Tournaments", "http://electronictournaments.com", mnuComCompet, My.Resources.ico_web_compet)
        AddURL("TrackMania-Ligue", "http://www.trackmania-ligue.com", mnuComCompet, My.Resources.ico_web_compet)
        AddURL("Overdose Cup", "http://www.overdosecup.com", mnuComCompet, My.Resources.ico_web_compet)
        AddURL("GP Coast F1", "http://kheops.unice.fr/slig/tm/gpf1", mnuComCompet, My.Resources.ico_web_compet)
        AddURL("Freestyle Cup", "http://freestyle-cup.example/freestyle", mnuComCompet, My.Resources.ico_web_compet)
        AddURL("Endless Summer Cup ", "http://site.voila.fr/afg/index.html", mnuComCompet, My.Resources.ico_web_compet)
        AddURL("Master Leagues", "http://ml.dndnetworks.com", mnuComCompet, My.Resources.ico_web_compet)
        AddURL("TM Base", "http://www.tmbase.de", mnuComCompet, My.Resources.ico_web_compet)
        ' "&&" is shown as a single ampersand, since a lone & in ToolStrip text marks the
        ' mnemonic.
        AddURL("TM Server && Onyx", "http://tmserver.dndnetworks.com", mnuComCompet, My.Resources.ico_web_compet)
        AddURL("FAST Server", "http://kheops.unice.fr/slig/FAST3", mnuComCompet, My.Resources.ico_web_compet)
        AddURL("Dedimania Server list", "http://dedimania.com/SITE/index2.php", mnuComCompet, My.Resources.ico_web_compet)

        'Default videos
        oLog.Info("Adding videos Websites")
        ' Each call adds an item whose Tag is the video number; StartVideoMenu turns that number
        ' into a file name.
        AddVideo("1", mnuVideo, My.Resources.ico_gen_video)
        AddVideo("2", mnuVideo, My.Resources.ico_gen_video)
        AddVideo("3", mnuVideo, My.Resources.ico_gen_video)
        AddVideo("4", mnuVideo, My.Resources.ico_gen_video)
        AddVideo("5", mnuVideo, My.Resources.ico_gen_video)
        AddVideo("6", mnuVideo, My.Resources.ico_gen_video)
        AddVideo("7", mnuVideo, My.Resources.ico_gen_video)

        'Custom websites
        bComp = False
        bWeb = False
        oLog.Info("Adding custom menu websites")
        ' InitApplis reads the same Menu.xml and takes only type 1 entries. The type text is
        ' compared with a number here, so VB converts it before comparing.
        For Each oWeb In oDb.ReadAll(IO.Path.Combine(goPar.Param("DataPath"), "Param\Menu.xml"))
            If oWeb.SelectSingleNode("type").InnerText = 2 Then
                If Not bWeb Then
                    bWeb = True
                    mnuComWeb.DropDownItems.Add(New ToolStripSeparator)
                End If

                AddURL(oWeb.SelectSingleNode("name").InnerText, oWeb.SelectSingleNode("location").InnerText, mnuComWeb, My.Resources.ico_web_perso)
            End If

            If oWeb.SelectSingleNode("type").InnerText = 3 Then
                If Not bComp Then
                    bComp = True
                    mnuComCompet.DropDownItems.Add(New ToolStripSeparator)
                End If

                AddURL(oWeb.SelectSingleNode("name").InnerText, oWeb.SelectSingleNode("location").InnerText, mnuComCompet, My.Resources.ico_web_perso)
            End If
        Next

        'Config menu
        oLog.Info("Adding quick config menu")
        ' The designer-made Options and Help items go back at the bottom, after a separator.
        mnuComWeb.DropDownItems.Add(New ToolStripSeparator)
        mnuComWeb.DropDownItems.Add(mnuComWebOpt)
        mnuComWeb.DropDownItems.Add(mnuComWebHelp)

        mnuComCompet.DropDownItems.Add(New ToolStripSeparator)
        mnuComCompet.DropDownItems.Add(mnuComCompetOpt)
        mnuComCompet.DropDownItems.Add(mnuComCompetHelp)

        'Close
        oLog.Success()

    End Sub

    ''' <summary>
    ''' Recreates moApplis and the external tools menu. The fixed entries are located through a
    ''' registry code, key, value name and executable name, or through a path under AppPath\Tools.
    ''' Custom type 1 entries from Menu.xml follow with their name, location and param. Each item is
    ''' enabled only when IsPresent is true, and its Tag is the app name that StartAppMenu looks up.
    ''' </summary>
    Public Sub InitApplis()
        Dim oLog As New Log("Initialization", "InitApplis")
        Dim oApp As clsAppli
        Dim oDb As New XmlDb("menu", "item")
        Dim oItem As Xml.XmlNode
        Dim bOK As Boolean
        Dim oMenu As ToolStripMenuItem

        mnuToolsExt.DropDownItems.Clear()

        'Default programs
        oLog.Info("Adding static apps")
        ' A new list on each call replaces the entries of the previous call, so reruns from
        ' Options leave no duplicates.
        moApplis = New ArrayList
        moApplis.Add(New clsAppli("Easy Updater (Cysania)", "LM", "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\EUT", "UninstallString", "eut.exe"))
        moApplis.Add(New clsAppli("Easy Locator (Cysania)", "LM", "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\ELOC", "UninstallString", "eloc.exe"))
        moApplis.Add(New clsAppli("Easy Mod Downloader (Cysania)", "LM", "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\EMD", "UninstallString", "EMD.exe"))
        moApplis.Add(New clsAppli("Easy Mod Creator (Cysania)", "LM", "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\EMC", "UninstallString", "EMC.exe"))
        moApplis.Add(New clsAppli("ServerMania (Kestrelion)", "LM", "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\ServerMania_is1", "Inno Setup: App Path", "ServerMania.exe"))
        moApplis.Add(New clsAppli("TM Live 2 (Nightjarro)", "CR", "tmlive\shell\open\command", "", "TmLive2.exe"))
        moApplis.Add(New clsAppli("TriManiak (Bramblefox)", "LM", "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\TriManiak_is1", "Inno Setup: App Path", "TriManiak.exe"))
        moApplis.Add(New clsAppli("GMS (Bramblefox)", "LM", "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\GMS_is1", "Inno Setup: App Path", "GMS.exe"))
        moApplis.Add(New clsAppli("GS_V (Bramblefox)", "LM", "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\GS_V_is1", "Inno Setup: App Path", "GS_V.exe"))
        moApplis.Add(New clsAppli("TMUP Generator (Stonefinch)", "LM", "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\TMUP Generator", "UninstallString", "TMUPGenerator.exe"))
        moApplis.Add(New clsAppli("TM ShootBox (Wrenly)", "LM", "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\TMShootBox", "UninstallString", "TM ShootBox.exe"))
        moApplis.Add(New clsAppli("Funny Nick (Pikeroll)", IO.Path.Combine(goPar.Param("AppPath"), "Tools\FunnyNick\funnynick.exe")))
        moApplis.Add(New clsAppli("TM-Rx (Quillander)", IO.Path.Combine(goPar.Param("AppPath"), "Tools\TM-Rx\TMRx.exe")))

        'Parent menu
        AddURL(moTrad.Trad("MNU_TOOLSINFO"), IO.Path.Combine(goPar.Param("AppPath"), "Ress\App.html"), mnuToolsExt, My.Resources.ico_web_com)

        'Filling in
        oLog.Info("Filling up menu")
        For Each oApp In moApplis
            oMenu = New ToolStripMenuItem(oApp.Name, My.Resources.ico_tool_other, AddressOf StartAppMenu)
            oMenu.Tag = oApp.Name
            oMenu.Enabled = oApp.IsPresent
            mnuToolsExt.DropDownItems.Add(oMenu)
        Next

        'Add custom apps
        oLog.Info("Adding custom apps")
        bOK = False
        For Each oItem In oDb.ReadAll(IO.Path.Combine(goPar.Param("DataPath"), "Param\Menu.xml"))
            If oItem.SelectSingleNode("type").InnerText = 1 Then
                oApp = New clsAppli(oItem.SelectSingleNode("name").InnerText, _
                                    oItem.SelectSingleNode("location").InnerText, _
                                    oItem.SelectSingleNode("param").InnerText)
                ' The separator before custom apps is added once, and only when at least one type
                ' 1 entry exists.
                If Not bOK Then
                    bOK = True
                    mnuToolsExt.DropDownItems.Add(New ToolStripSeparator)
                End If
                ' Custom apps are also added to moApplis, because StartAppMenu finds what to start
                ' only in that list.
                moApplis.Add(oApp)
                oMenu = New ToolStripMenuItem(oApp.Name, My.Resources.ico_tool_perso, AddressOf StartAppMenu)
                oMenu.Tag = oApp.Name
                oMenu.Enabled = oApp.IsPresent
                mnuToolsExt.DropDownItems.Add(oMenu)
            End If
        Next

        'Config menu
        oLog.Info("Adding quick config menu")
        mnuToolsExt.DropDownItems.Add(New ToolStripSeparator)
        mnuToolsExt.DropDownItems.Add(mnuToolsExtOpt)
        mnuToolsExt.DropDownItems.Add(mnuToolsExtHelp)

        'End
        oLog.Success()

    End Sub

    ''' <summary>
    ''' Adds a clickable item whose Tag holds the target. StartWebMenu hands it to Process.Start, so
    ''' the target can be a URL or a local file such as App.html.
    ''' </summary>
    Public Sub AddURL(ByVal sText As String, ByVal sURL As String, ByRef oParent As ToolStripMenuItem, ByRef oImage As Image)

        Dim oMenu As New ToolStripMenuItem(sText, oImage, AddressOf StartWebMenu)
        oMenu.Tag = sURL
        oParent.DropDownItems.Add(oMenu)

    End Sub

    ''' <summary>
    ''' The text key is MNU_VIDEO_ followed by the number (for example MNU_VIDEO_3), and the Tag
    ''' keeps the number for StartVideoMenu.
    ''' </summary>
    Public Sub AddVideo(ByVal sNum As String, ByRef oParent As ToolStripMenuItem, ByRef oImage As Image)
        Dim oMenu As New ToolStripMenuItem(moTrad.Trad("MNU_VIDEO_" & sNum), oImage, AddressOf StartVideoMenu)
        oMenu.Tag = sNum
        oParent.DropDownItems.Add(oMenu)
    End Sub

    Public Sub InitTrad()
        Dim oLog As New Log("Initialization", "InitTrad")
        ' Both files come from Interface\Lang_<Lang>. goTrad holds texts shared by the program
        ' such as HELP, and moTrad holds menu texts. Both are replaced on each call, so a language
        ' change made in Options takes effect when the Options handler reruns this method.
        goTrad = New Traductor(IO.Path.Combine(goPar.Param("AppPath"), "Interface\Lang_" & goPar.Param("Lang") & "\Lang_Global.xml"))
        moTrad = New Traductor(IO.Path.Combine(goPar.Param("AppPath"), "Interface\Lang_" & goPar.Param("Lang") & "\Lang_Menu.xml"))

        oLog.Info("Main Window text, menus and tooltips")

        SysIcon.Text = My.Application.Info.ProductName & " " & My.Application.Info.Version.ToString(3)
        Me.Text = My.Application.Info.ProductName & " " & My.Application.Info.Version.ToString(3)

        mnuTMUPUninst.ToolTipText = moTrad.Trad("TIP_TMUPUNINST")
        mnuTMUP.Text = moTrad.Trad("MNU_TMUP")
        mnuTMUP.ToolTipText = moTrad.Trad("TIP_TMUP")
        mnuInstall.ToolTipText = moTrad.Trad("TIP_INSTALL")
        mnuPackInstall.ToolTipText = moTrad.Trad("TIP_PACKINSTALL")
        mnuTMUPPack.ToolTipText = moTrad.Trad("TIP_TMUPPACK")
        mnuGrabber.ToolTipText = moTrad.Trad("TIP_GRABBER")
        mnuToolsInt.Text = moTrad.Trad("MNU_EASYTM")
        mnuToolsInt.ToolTipText = moTrad.Trad("TIP_EASYTM")
        mnuToolUpload.ToolTipText = moTrad.Trad("TIP_UPLOAD")
        mnuChecker.ToolTipText = moTrad.Trad("TIP_CHECKER")
        mnuModer.ToolTipText = moTrad.Trad("TIP_MODER")
        mnuSwapper.ToolTipText = moTrad.Trad("TIP_SWAPPER")
        mnuSaver.ToolTipText = moTrad.Trad("TIP_SAVER")
        mnuToolJukeBox.ToolTipText = moTrad.Trad("TIP_JUKEBOX")
        mnuMapFilter.ToolTipText = moTrad.Trad("TIP_FILTER")

        ' The box shows a prompt text; txtToolWiki_Click clears it on click, and a search or the
        ' wiki home item puts it back.
        txtToolWiki.Text = moTrad.Trad("TXT_WIKI")
        txtToolWiki.ToolTipText = moTrad.Trad("TIP_WIKI2")
        mnuWiki.ToolTipText = moTrad.Trad("TIP_WIKI")
        mnuWikiHome.Text = moTrad.Trad("MNU_WIKIHOME")
        mnuWikiChkDirect.Text = moTrad.Trad("MNU_WIKIDIRECT")
        mnuWikiChkTitle.Text = moTrad.Trad("MNU_WIKITITLE")
        mnuWikiChkFull.Text = moTrad.Trad("MNU_WIKIFULL")
        mnuSearchOpt.Text = moTrad.Trad("MNU_OPTIONS")
        mnuSearchHelp.Text = goTrad.Trad("HELP")

        mnuComTools.Text = moTrad.Trad("MNU_COMTOOLS")
        mnuComTools.ToolTipText = moTrad.Trad("TIP_COMTOOLS")
        mnuComPuzzle.ToolTipText = moTrad.Trad("TIP_COMPUZZLE")
        mnuComRadio.ToolTipText = moTrad.Trad("TIP_COMRADIO")
        mnuComShoot.ToolTipText = moTrad.Trad("TIP_COMSHOOTER")

        mnuToolsExt.Text = moTrad.Trad("MNU_TOOLS")
        mnuToolsExt.ToolTipText = moTrad.Trad("TIP_TOOLS")
        mnuToolsExtOpt.Text = moTrad.Trad("MNU_OPTIONS")
        mnuToolsExtHelp.Text = goTrad.Trad("HELP")

        mnuComWeb.Text = moTrad.Trad("MNU_COMWEB")
        mnuComWebOpt.Text = moTrad.Trad("MNU_OPTIONS")
        mnuComWebHelp.Text = goTrad.Trad("HELP")
        mnuComCompet.Text = moTrad.Trad("MNU_COMPET")
        mnuComCompetOpt.Text = moTrad.Trad("MNU_OPTIONS")
        mnuComCompetHelp.Text = goTrad.Trad("HELP")

        mnuHelpWiki.Text = goTrad.Trad("HELP")
        mnuChangeLog.Text = moTrad.Trad("MNU_CHANGE", My.Application.Info.Version.ToString(3))
        mnuCredit.Text = moTrad.Trad("MNU_CREDIT")
        mnuLogFile.Text = moTrad.Trad("MNU_LOGFILE")
        mnuJalvoLin.Text = moTrad.Trad("MNU_JALVOLIN")
        mnuAboutCheck.Text = moTrad.Trad("MNU_CHECK")
        mnuAboutTMUP.Text = moTrad.Trad("MNU_TMUPSUPPORT")
        mnuAboutSkin.Text = moTrad.Trad("MNU_SKIN")
        mnuAboutHelp.Text = moTrad.Trad("MNU_FORUM")

        mnuAbout.Text = moTrad.Trad("MNU_ABOUT")
        mnuHelp.Text = moTrad.Trad("MNU_HELP")
        mnuVideo.Text = moTrad.Trad("MNU_VIDEO")
        mnuOptions.Text = moTrad.Trad("MNU_OPTIONS")
        mnuQuit.Text = moTrad.Trad("MNU_QUIT")

        oLog.Success()

    End Sub

    ''' <summary>
    ''' Finds the earliest active alarm ("X") of the coming week that is still in the future. Days
    ''' count Monday = 1 to Sunday = 7. For example, at 14:00 on a Tuesday, Tuesday alarms at 08:00
    ''' and 18:30 pick 18:30; without the 18:30 one, a Wednesday alarm comes before next Tuesday's
    ''' 08:00.
    ''' </summary>
    Public Sub InitRadio(ByVal bStart As Boolean)
        Dim oLog As New Log("Initialization", "InitRadio")
        Dim oXml As Xml.XmlNode
        Dim oDb As New XmlDb("alarm", "item")
        Dim dtRadio As DateTime

        ' The ten-year sentinel stands for "no alarm"; any active entry is earlier and replaces
        ' it.
        mdtNextRadioDt = Now.AddYears(10)
        msNextRadioName = ""
        oLog.Info("Checking for next Alarm in XML file")
        For Each oXml In oDb.ReadAll(IO.Path.Combine(goPar.Param("DataPath"), "Param\Alarm.xml"))
            ' Only entries whose active field is "X" are considered; any other value skips the
            ' entry.
            If oXml.SelectSingleNode("active").InnerText = "X" Then
                ' The time text is UTC, as frmAlarm stores it; its local time is placed on the
                ' alarm's next day, a week later when that day is today and the time has passed.
                dtRadio = Today.AddDays((CDbl(oXml.SelectSingleNode("day").InnerText) - Weekday(Now, FirstDayOfWeek.Monday) + 7) Mod 7) _
                          .Add(Date.Parse(oXml.SelectSingleNode("time").InnerText).ToLocalTime.TimeOfDay)
                ' The day offset is (alarm day − today + 7) Mod 7. On a Friday (5) an alarm for
                ' day 2 is 4 days ahead, and an alarm for today is 0 days ahead, so a time already
                ' passed today moves a week on.
                If DateTime.Compare(DateTime.Now, dtRadio) >= 0 Then dtRadio = dtRadio.AddDays(7)

                ' A strict comparison keeps the first entry read among alarms set for the same
                ' time.
                If DateTime.Compare(dtRadio, mdtNextRadioDt) < 0 Then
                    mdtNextRadioDt = dtRadio
                    msNextRadioName = oXml.SelectSingleNode("name").InnerText
                End If

            End If
        Next

        ' Only the call from InitAll starts the timer; CheckForRadio calls with False because the
        ' timer is already running.
        If bStart Then
            oLog.Info("Activating Alarm Clock (10s)")
            timRadio.Enabled = True
            timRadio.Interval = 10000
        End If

        oLog.Success()
    End Sub
#End Region

#Region "Start functions"
    ''' <summary>
    ''' The clicked item's Tag is the config ("" for default), and its owner menu's Tag is the
    ''' goGames key of the game. If StartGame returns False, the user sees ERR_NOSTART.
    ''' </summary>
    Private Sub mnuTMGame_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim oParent As TMGame = CType(goGames.Item(DirectCast(sender, ToolStripMenuItem).OwnerItem.Tag), TMGame)
        Dim sConfig As String = DirectCast(sender, ToolStripMenuItem).Tag

        SetIP(oParent)

        If Not oParent.StartGame(sConfig) Then MsgBox(moTrad.Trad("ERR_NOSTART"), MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' Same lookup as mnuTMGame_Click, but it starts the game's launcher with the chosen config.
    ''' </summary>
    Private Sub mnuTMLauncher_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim oParent As TMGame = CType(goGames.Item(DirectCast(sender, ToolStripMenuItem).OwnerItem.Tag), TMGame)
        Dim sConfig As String = DirectCast(sender, ToolStripMenuItem).Tag

        SetIP(oParent)
        If Not oParent.StartLauncher(sConfig) Then MsgBox(moTrad.Trad("ERR_NOSTART"), MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' Shared by every item made with AddURL and by the designer item mnuWebTMSite, which therefore
    ''' must carry its target in Tag. Any failure of Process.Start shows ERR_NOWEB.
    ''' </summary>
    Private Sub StartWebMenu(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWebTMSite.Click
        Try
            Process.Start(DirectCast(sender, ToolStripMenuItem).Tag)
        Catch ex As Exception
            MsgBox(moTrad.Trad("ERR_NOWEB"), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' The video file is DataPath\Video\VideoTuto&lt;n&gt;FR.wmv, so Tag "3" gives
    ''' VideoTuto3FR.wmv. When the file is missing, it is downloaded under the same file name and
    ''' kept for later clicks, and the shell then opens it with the associated player.
    ''' </summary>
    Private Sub StartVideoMenu(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim sVideo As String = "FR"
        Dim sFile As String = "Video\VideoTuto" & CStr(DirectCast(sender, ToolStripMenuItem).Tag) & sVideo & ".wmv"
        Dim sURL As String

        sFile = IO.Path.Combine(goPar.Param("DataPath"), sFile)

        If Not IO.File.Exists(sFile) Then
            Try
                sURL = "http://www.tmup-links.org/download/video/" & IO.Path.GetFileName(sFile)
                My.Computer.Network.DownloadFile(sURL, sFile)
            Catch ex As Exception
                ' A failed download may leave a partial file, so it is deleted; the next click
                ' then tries the download again instead of opening a broken file.
                MsgBox(moTrad.Trad("ERR_NODL", ex.Message), MsgBoxStyle.Critical)
                Try
                    IO.File.Delete(sFile)
                Catch eex As Exception
                    'Do nothing
                End Try
                Exit Sub
            End Try
        End If

        Try
            Process.Start(sFile)
        Catch ex As Exception
            MsgBox(moTrad.Trad("ERR_NOVIDEO"), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Linear search of moApplis by name: the first match is started, and a click that matches
    ''' nothing does nothing. Any exception while starting shows the ERR_NOWEB text.
    ''' </summary>
    Private Sub StartAppMenu(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim oApp As clsAppli

        Try
            For Each oApp In moApplis
                If oApp.Name = DirectCast(sender, ToolStripMenuItem).Tag Then
                    oApp.Start()
                    Return
                End If
            Next
        Catch ex As Exception
            MsgBox(moTrad.Trad("ERR_NOWEB"), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' One handler for most tool items: the sender picks the form to create, and the form is shown
    ''' modeless with this form as owner. A sender not listed leaves oForm as Nothing and nothing
    ''' opens. The puzzle and shooter forms receive the TMS and TMN game objects, and the alarm form
    ''' gets an empty name.
    ''' </summary>
    Private Sub StartOutils(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        mnuSaver.Click, mnuChecker.Click, mnuGrabber.Click, mnuModer.Click, mnuTMUPPack.Click, mnuInstall.Click, _
        mnuToolUpload.Click, mnuPackInstall.Click, mnuTMUPUninst.Click, mnuComPuzzle.Click, mnuComRadio.Click, _
        mnuComShoot.Click, mnuMapFilter.Click, mnuToolJukeBox.Click, mnuToolBlock.Click, mnuComMC.Click
        Dim oForm As Form = Nothing

        If sender Is mnuTMUPUninst Then oForm = New frmUninstall
        If sender Is mnuInstall Then oForm = New frmInstaller("INSTALL")
        If sender Is mnuPackInstall Then oForm = New frmInstaller("PACKINSTALL")
        If sender Is mnuTMUPPack Then oForm = New frmInstaller("PACK")
        If sender Is mnuGrabber Then oForm = New frmGrabber()
        If sender Is mnuToolUpload Then oForm = New frmUploader()
        If sender Is mnuChecker Then oForm = New frmChecker()
        If sender Is mnuModer Then oForm = New frmModer()
        If sender Is mnuSwapper Then oForm = New frmSwapper()
        If sender Is mnuSaver Then oForm = New frmSaver()
        If sender Is mnuMapFilter Then oForm = New frmMapFilter()
        If sender Is mnuToolJukeBox Then oForm = New frmJukeBox(moAudio)
        If sender Is mnuToolBlock Then oForm = New frmBlock()
        If sender Is mnuComPuzzle Then oForm = New frmSolver(goGames.Item("TMS"))
        If sender Is mnuComRadio Then oForm = New frmAlarm(Me, "")
        If sender Is mnuComShoot Then oForm = New frmShooter(goGames.Item("TMN"))
        If sender Is mnuComMC Then oForm = New frmManiaCode()

        If oForm IsNot Nothing Then oForm.Show(Me)

    End Sub
#End Region

#Region "Other functions and menu actions"
    ''' <summary>
    ''' Opens the swapper modally for the game code in Tag, disposes it, then rebuilds the game
    ''' menus so that they list the configs as they are now.
    ''' </summary>
    Private Sub mnuSwapper_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSwapper.Click
        Dim oSwapper As frmSwapper = New frmSwapper(DirectCast(sender, ToolStripMenuItem).Tag)
        oSwapper.ShowDialog()
        oSwapper.Dispose()
        oSwapper = Nothing
        InitGameMenu()
    End Sub

    ''' <summary>
    ''' Tag is the goGames key, and the shell opens the game's PathUser folder.
    ''' </summary>
    Private Sub mnuGameData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim oGame As TMGame = CType(goGames.Item(DirectCast(sender, ToolStripMenuItem).Tag), TMGame)
        Process.Start(oGame.PathUser)
    End Sub

    ''' <summary>
    ''' The argument string is server:port followed by ?nickname=, ?loginname=, ?password= and
    ''' ?channel= values from goPar, for example
    ''' "srv:1234?nickname=n?loginname=l?password=p?channel=c". When the client is not found, an
    ''' error is shown and the browser opens the download site.
    ''' </summary>
    Private Sub StartTS(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuComTS.Click
        Dim oApp As clsAppli = New clsAppli("Teamspeak", "LM", "SOFTWARE\Classes\teamspeak\DefaultIcon", "", "TeamSpeak.exe", goPar.Param("TSServer") & ":" & goPar.Param("TSPort") & _
                       "?nickname=" & goPar.Param("TSNick") & "?loginname=" & goPar.Param("TSLogin") & _
                       "?password=" & goPar.Param("TSPwd") & "?channel=" & goPar.Param("TSChannel"))

        If oApp.IsPresent Then
            oApp.Start()
        Else
            MsgBox(moTrad.Trad("ERR_NOTS"), MsgBoxStyle.Critical)
            Try
                Process.Start("http://www.goteamspeak.com")
            Catch ex As Exception
                MsgBox(goTrad.Trad("ERR_NOWEB"), MsgBoxStyle.Critical)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The sender selects the first page of the Options dialog: 0 for the main item, 8 for search,
    ''' 7 for the tools, web and competition options. A Nothing sender (from InitFirstStart) also
    ''' opens page 0. After the modal dialog closes, the Init* methods that depend on parameters
    ''' rerun, with InitTrad before the menu builders. Radio alarms, backup, update and the balloon
    ''' are not refreshed here.
    ''' </summary>
    Private Sub mnuOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        mnuOptions.Click, mnuToolsExtOpt.Click, mnuSearchOpt.Click, mnuComWebOpt.Click, mnuComCompetOpt.Click
        Dim oOptions As Form = Nothing

        If sender Is mnuOptions Then oOptions = New frmOptions(0)
        If sender Is mnuSearchOpt Then oOptions = New frmOptions(8)
        If sender Is mnuToolsExtOpt Then oOptions = New frmOptions(7)
        If sender Is mnuComCompetOpt Then oOptions = New frmOptions(7)
        If sender Is mnuComWebOpt Then oOptions = New frmOptions(7)
        If sender Is Nothing Then oOptions = New frmOptions(0)

        oOptions.ShowDialog()
        oOptions.Dispose()
        oOptions = Nothing

        InitWin()
        InitSkin()
        InitTrad()
        InitMenu()
        InitGames()
        InitGameMenu()
        InitProxy()
        InitTMUP()
        InitApplis()
        InitWeb()
        RegisterEasyTMGroup(goPar.Param("RegisterGroup") = "1")

    End Sub

    ''' <summary>
    ''' Local pages under AppPath\Ress, the log file and a language-dependent forum page open
    ''' through the shell. Any failure shows ERR_NOWEB.
    ''' </summary>
    Private Sub mnuChangeLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        mnuChangeLog.Click, mnuAboutHelp.Click, mnuAboutSkin.Click, mnuAboutTMUP.Click, mnuLogFile.Click
        Try
            If sender Is mnuChangeLog Then Process.Start(IO.Path.Combine(goPar.Param("AppPath"), "Ress\ChangeLog.html"))
            If sender Is mnuLogFile Then Process.Start(IO.Path.Combine(goPar.Param("AppPath"), "Data\EasyTMLog.txt"))
            If sender Is mnuAboutHelp Then
                If goPar.Param("Lang") = "Français" Then
                    Process.Start("http://www.trackmania-lejeu.com/forum/viewtopic.php?t=12015")
                Else
                    Process.Start("http://www.tm-forum.com/viewtopic.php?t=1235")
                End If
            End If
            If sender Is mnuAboutTMUP Then Process.Start(IO.Path.Combine(goPar.Param("AppPath"), "Ress\supported.html"))
            If sender Is mnuAboutSkin Then Process.Start(IO.Path.Combine(goPar.Param("AppPath"), "Ress\HowToSkin.html"))
        Catch ex As Exception
            MsgBox(moTrad.Trad("ERR_NOWEB"), MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Shows the splash screen with True; startup calls InitSplash with False.
    ''' </summary>
    Private Sub mnuCredit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCredit.Click
        InitSplash(True)

    End Sub

    ''' <summary>
    ''' Opened modally and disposed as soon as it closes.
    ''' </summary>
    Private Sub mnuJalvoLin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuJalvoLin.Click
        Dim oJalvoLin As Form = New frmJalvoLin(True)
        oJalvoLin.ShowDialog()
        oJalvoLin.Dispose()
        oJalvoLin = Nothing
    End Sub

    ''' <summary>
    ''' A failed check shows the FAIL text, as the balloon of the check at start does.
    ''' </summary>
    Private Sub mnuAboutCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAboutCheck.Click
        Dim oUpd As EasyUpdateDll.EasyUpdate
        Try
            oUpd = New EasyUpdateDll.EasyUpdate
            ' An outdated version warns and then downloads. An up-to-date version asks first, and
            ' downloads only on Yes.
            If Not oUpd.ToDate("EasyTM") Then
                MessageBox.Show(moTrad.Trad("MSG_NEEDUPD"), My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                oUpd.DownloadNewVersion("EasyTM")
            Else
                If MessageBox.Show(moTrad.Trad("MSG_NOUPD"), My.Application.Info.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then oUpd.DownloadNewVersion("EasyTM")
            End If
        Catch ex As Exception
            MessageBox.Show(moTrad.Trad("FAIL"), My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    ''' <summary>
    ''' Parameters are saved first, including the search mode set through mnuWikiChk. The icon is
    ''' hidden before End because End stops the process without normal form cleanup, which can leave
    ''' a dead icon in the tray. The form is disposed with its menu, whose search box would otherwise
    ''' be finalized by End and fail.
    ''' </summary>
    Private Sub mnuQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQuit.Click
        goPar.SaveParams()
        SysIcon.Visible = False
        Me.Close()
        Me.Dispose()
        End
    End Sub

    ''' <summary>
    ''' Shows again the balloon that InitBalloon built at startup, with the text it had then.
    ''' </summary>
    Private Sub SysIcon_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SysIcon.MouseDoubleClick
        SysIcon.ShowBalloonTip(30)
    End Sub

    ''' <summary>
    ''' Ticks every 10 s. Once the alarm time has passed, the interval becomes 120000 ms (2
    ''' minutes), frmAlarm opens with the alarm name, and InitRadio(False) computes the next alarm.
    ''' Example: an 18:30 alarm fires on the first tick after 18:30, and the recomputation moves
    ''' that alarm to a week later because its time today has passed. The next tick with nothing due
    ''' sets 10 s again.
    ''' </summary>
    Private Sub CheckForRadio(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timRadio.Tick
        Dim frmRadio As frmAlarm

        If DateTime.Compare(mdtNextRadioDt, DateTime.Now) < 0 Then
            Try
                timRadio.Interval = 120000

                frmRadio = New frmAlarm(Me, msNextRadioName)
                frmRadio.Show(Me)

                'Set next
                InitRadio(False)
            Catch ex As Exception
                MsgBox(moTrad.Trad("ERR_NOWEB"), MsgBoxStyle.Critical)
            End Try
        Else
            timRadio.Interval = 10000
        End If

    End Sub

    Private Sub txtToolWiki_Type(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtToolWiki.KeyPress
        If e.KeyChar = ChrW(Keys.Return) Then
            ' WikiSearch is compared numerically: 0 jumps straight to the page, 1 runs a title
            ' search and 2 a full-text search.
            If goPar.Param("WikiSearch") = 0 Then clsWiki.Go(txtToolWiki.Text)
            If goPar.Param("WikiSearch") = 1 Then clsWiki.MetaSearch(txtToolWiki.Text, False)
            If goPar.Param("WikiSearch") = 2 Then clsWiki.MetaSearch(txtToolWiki.Text, True)
            ' Setting KeyChar to Keys.None swallows the Return, so it is not typed into the box.
            e.KeyChar = ChrW(Keys.None)
            txtToolWiki.Text = moTrad.Trad("TXT_WIKI")
        End If
    End Sub

    Private Sub SysMenu_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles SysMenu.PreviewKeyDown
        ' Return typed in the box goes to the box (txtToolWiki_Type), not to the menu as a click.
        If e.KeyCode = Keys.Return And txtToolWiki.Focused Then e.IsInputKey = True
    End Sub

    Private Sub txtToolWiki_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtToolWiki.Click
        ' Clears the prompt text so the user types into an empty box.
        txtToolWiki.Text = ""
    End Sub

    ''' <summary>
    ''' Opens the wiki home page and restores the prompt text in the search box.
    ''' </summary>
    Private Sub mnuWiki_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWikiHome.Click
        clsWiki.Home()
        txtToolWiki.Text = moTrad.Trad("TXT_WIKI")
    End Sub

    ''' <summary>
    ''' Makes the three items act as radio buttons and stores the chosen mode in goPar, where
    ''' txtToolWiki_Type reads it on the next search.
    ''' </summary>
    Private Sub mnuWikiChk(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWikiChkDirect.Click, mnuWikiChkTitle.Click, mnuWikiChkFull.Click
        mnuWikiChkDirect.Checked = False
        mnuWikiChkTitle.Checked = False
        mnuWikiChkFull.Checked = False

        DirectCast(sender, ToolStripMenuItem).Checked = True

        If sender Is mnuWikiChkDirect Then goPar.Param("WikiSearch") = 0
        If sender Is mnuWikiChkTitle Then goPar.Param("WikiSearch") = 1
        If sender Is mnuWikiChkFull Then goPar.Param("WikiSearch") = 2

    End Sub

    ''' <summary>
    ''' Each help item opens its own wiki help topic; the general help item passes an empty topic.
    ''' </summary>
    Private Sub mnuRunHelpFromMenu(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuComCompetHelp.Click, mnuComWebHelp.Click, mnuToolsExtHelp.Click, mnuSearchHelp.Click, mnuHelpWiki.Click
        If sender Is mnuSearchHelp Then clsWiki.GoHelp("TrackMania MetaSearch")
        If sender Is mnuToolsExtHelp Then clsWiki.GoHelp("External tools")
        If sender Is mnuComWebHelp Then clsWiki.GoHelp("Community websites")
        If sender Is mnuComCompetHelp Then clsWiki.GoHelp("Competitions")
        If sender Is mnuHelpWiki Then clsWiki.GoHelp("")
    End Sub

#End Region

End Class
