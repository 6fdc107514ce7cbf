<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMenu
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMenu))
        Me.SysIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.SysMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuImage = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTMUGame = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTMNGame = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTMSGame = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTMOGame = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuWiki = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWikiHome = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuWikiChkDirect = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWikiChkTitle = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWikiChkFull = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSearchOpt = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSearchHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtToolWiki = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuTMUP = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTMUPUninst = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInstall = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPackInstall = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTMUPPack = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGrabber = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsInt = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMapFilter = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolUpload = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuChecker = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuModer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSwapper = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaver = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolBlock = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolJukeBox = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuComTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuComMC = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuComTS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuComRadio = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuComPuzzle = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuComShoot = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsExt = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsExtOpt = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsExtHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuWebTMSite = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuComWeb = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuComWebOpt = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuComWebHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuComCompet = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuComCompetOpt = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuComCompetHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCredit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuJalvoLin = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAboutCheck = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuChangeLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLogFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpWiki = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVideo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAboutSkin = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAboutTMUP = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAboutHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuQuit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.timRadio = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SysMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'SysIcon
        '
        Me.SysIcon.ContextMenuStrip = Me.SysMenu
        Me.SysIcon.Icon = CType(resources.GetObject("SysIcon.Icon"), System.Drawing.Icon)
        Me.SysIcon.Text = "? Easy TM"
        '
        'SysMenu
        '
        Me.SysMenu.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.SysMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuImage, Me.mnuTMUGame, Me.mnuTMNGame, Me.mnuTMSGame, Me.mnuTMOGame, Me.ToolStripSeparator2, Me.mnuWiki, Me.txtToolWiki, Me.ToolStripSeparator1, Me.mnuTMUP, Me.mnuToolsInt, Me.mnuComTools, Me.mnuToolsExt, Me.ToolStripSeparator4, Me.mnuWebTMSite, Me.mnuComWeb, Me.mnuComCompet, Me.ToolStripSeparator3, Me.mnuAbout, Me.mnuHelp, Me.mnuOptions, Me.mnuQuit})
        Me.SysMenu.Name = "ContextMenuStrip1"
        Me.SysMenu.Size = New System.Drawing.Size(200, 475)
        '
        'mnuImage
        '
        Me.mnuImage.AutoSize = False
        Me.mnuImage.Name = "mnuImage"
        Me.mnuImage.Size = New System.Drawing.Size(1, 50)
        '
        'mnuTMUGame
        '
        Me.mnuTMUGame.Image = My.Resources.ico_TMU
        Me.mnuTMUGame.Name = "mnuTMUGame"
        Me.mnuTMUGame.Size = New System.Drawing.Size(199, 22)
        Me.mnuTMUGame.Tag = "TMU"
        Me.mnuTMUGame.Text = "? Play TM United"
        '
        'mnuTMNGame
        '
        Me.mnuTMNGame.Image = My.Resources.ico_TMN
        Me.mnuTMNGame.Name = "mnuTMNGame"
        Me.mnuTMNGame.Size = New System.Drawing.Size(199, 22)
        Me.mnuTMNGame.Tag = "TMN"
        Me.mnuTMNGame.Text = "? Play TM Nations"
        '
        'mnuTMSGame
        '
        Me.mnuTMSGame.Image = My.Resources.ico_TMS
        Me.mnuTMSGame.Name = "mnuTMSGame"
        Me.mnuTMSGame.Size = New System.Drawing.Size(199, 22)
        Me.mnuTMSGame.Tag = "TMS"
        Me.mnuTMSGame.Text = "? Play TM Sunrise"
        '
        'mnuTMOGame
        '
        Me.mnuTMOGame.Image = My.Resources.ico_TMO
        Me.mnuTMOGame.Name = "mnuTMOGame"
        Me.mnuTMOGame.Size = New System.Drawing.Size(199, 22)
        Me.mnuTMOGame.Tag = "TMO"
        Me.mnuTMOGame.Text = "? Play TM Original"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(196, 6)
        '
        'mnuWiki
        '
        Me.mnuWiki.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuWikiHome, Me.ToolStripMenuItem1, Me.mnuWikiChkDirect, Me.mnuWikiChkTitle, Me.mnuWikiChkFull, Me.ToolStripMenuItem3, Me.mnuSearchOpt, Me.mnuSearchHelp})
        Me.mnuWiki.Image = My.Resources.ico_wiki_cons
        Me.mnuWiki.Name = "mnuWiki"
        Me.mnuWiki.Size = New System.Drawing.Size(199, 22)
        Me.mnuWiki.Text = "TrackMania MetaSearch"
        '
        'mnuWikiHome
        '
        Me.mnuWikiHome.Image = My.Resources.ico_wiki_cons
        Me.mnuWikiHome.Name = "mnuWikiHome"
        Me.mnuWikiHome.Size = New System.Drawing.Size(207, 22)
        Me.mnuWikiHome.Text = "? Wiki Home"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(204, 6)
        '
        'mnuWikiChkDirect
        '
        Me.mnuWikiChkDirect.Name = "mnuWikiChkDirect"
        Me.mnuWikiChkDirect.Size = New System.Drawing.Size(207, 22)
        Me.mnuWikiChkDirect.Text = "? Direct article access"
        '
        'mnuWikiChkTitle
        '
        Me.mnuWikiChkTitle.Name = "mnuWikiChkTitle"
        Me.mnuWikiChkTitle.Size = New System.Drawing.Size(207, 22)
        Me.mnuWikiChkTitle.Text = "? Meta serch on Titles"
        '
        'mnuWikiChkFull
        '
        Me.mnuWikiChkFull.Name = "mnuWikiChkFull"
        Me.mnuWikiChkFull.Size = New System.Drawing.Size(207, 22)
        Me.mnuWikiChkFull.Text = "? Meta search on full text"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(204, 6)
        '
        'mnuSearchOpt
        '
        Me.mnuSearchOpt.Image = My.Resources.ico_gen_options
        Me.mnuSearchOpt.Name = "mnuSearchOpt"
        Me.mnuSearchOpt.Size = New System.Drawing.Size(207, 22)
        Me.mnuSearchOpt.Text = "? options"
        '
        'mnuSearchHelp
        '
        Me.mnuSearchHelp.Image = My.Resources.ico_gen_about
        Me.mnuSearchHelp.Name = "mnuSearchHelp"
        Me.mnuSearchHelp.Size = New System.Drawing.Size(207, 22)
        Me.mnuSearchHelp.Text = "? Help"
        '
        'txtToolWiki
        '
        Me.txtToolWiki.MaxLength = 50
        Me.txtToolWiki.Name = "txtToolWiki"
        Me.txtToolWiki.Size = New System.Drawing.Size(130, 21)
        Me.txtToolWiki.Tag = ""
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(196, 6)
        '
        'mnuTMUP
        '
        Me.mnuTMUP.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTMUPUninst, Me.mnuInstall, Me.mnuPackInstall, Me.mnuTMUPPack, Me.mnuGrabber})
        Me.mnuTMUP.Image = My.Resources.ico_tool_install
        Me.mnuTMUP.Name = "mnuTMUP"
        Me.mnuTMUP.Size = New System.Drawing.Size(199, 22)
        Me.mnuTMUP.Text = "? TMUP"
        '
        'mnuTMUPUninst
        '
        Me.mnuTMUPUninst.Image = CType(resources.GetObject("mnuTMUPUninst.Image"), System.Drawing.Image)
        Me.mnuTMUPUninst.Name = "mnuTMUPUninst"
        Me.mnuTMUPUninst.Size = New System.Drawing.Size(166, 22)
        Me.mnuTMUPUninst.Text = "File Manager"
        '
        'mnuInstall
        '
        Me.mnuInstall.Image = My.Resources.ico_tool_install
        Me.mnuInstall.Name = "mnuInstall"
        Me.mnuInstall.Size = New System.Drawing.Size(166, 22)
        Me.mnuInstall.Text = "File Installer"
        '
        'mnuPackInstall
        '
        Me.mnuPackInstall.Image = My.Resources.ico_tool_packinst
        Me.mnuPackInstall.Name = "mnuPackInstall"
        Me.mnuPackInstall.Size = New System.Drawing.Size(166, 22)
        Me.mnuPackInstall.Text = "Zip Pack Installer"
        '
        'mnuTMUPPack
        '
        Me.mnuTMUPPack.Image = My.Resources.ico_tool_tmuppack
        Me.mnuTMUPPack.Name = "mnuTMUPPack"
        Me.mnuTMUPPack.Size = New System.Drawing.Size(166, 22)
        Me.mnuTMUPPack.Text = "Zip Pack Creator"
        '
        'mnuGrabber
        '
        Me.mnuGrabber.Image = My.Resources.ico_tool_grabber
        Me.mnuGrabber.Name = "mnuGrabber"
        Me.mnuGrabber.Size = New System.Drawing.Size(166, 22)
        Me.mnuGrabber.Text = "Cache Grabber"
        '
        'mnuToolsInt
        '
        Me.mnuToolsInt.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMapFilter, Me.mnuToolUpload, Me.mnuChecker, Me.mnuModer, Me.mnuSwapper, Me.mnuSaver, Me.mnuToolBlock, Me.mnuToolJukeBox})
        Me.mnuToolsInt.Image = My.Resources.ico_tool_conf
        Me.mnuToolsInt.Name = "mnuToolsInt"
        Me.mnuToolsInt.Size = New System.Drawing.Size(199, 22)
        Me.mnuToolsInt.Text = "? Easy TM Tools"
        '
        'mnuMapFilter
        '
        Me.mnuMapFilter.Image = My.Resources.ico_tool_filter
        Me.mnuMapFilter.Name = "mnuMapFilter"
        Me.mnuMapFilter.Size = New System.Drawing.Size(188, 22)
        Me.mnuMapFilter.Text = "Map Filter"
        '
        'mnuToolUpload
        '
        Me.mnuToolUpload.Image = My.Resources.ico_tool_upload
        Me.mnuToolUpload.Name = "mnuToolUpload"
        Me.mnuToolUpload.Size = New System.Drawing.Size(188, 22)
        Me.mnuToolUpload.Text = "Simple Uploader"
        '
        'mnuChecker
        '
        Me.mnuChecker.Image = My.Resources.ico_tool_map
        Me.mnuChecker.Name = "mnuChecker"
        Me.mnuChecker.Size = New System.Drawing.Size(188, 22)
        Me.mnuChecker.Text = "Map'O'Checker"
        '
        'mnuModer
        '
        Me.mnuModer.Image = My.Resources.ico_tool_dms
        Me.mnuModer.Name = "mnuModer"
        Me.mnuModer.Size = New System.Drawing.Size(188, 22)
        Me.mnuModer.Text = "Default Mod Swapper"
        '
        'mnuSwapper
        '
        Me.mnuSwapper.Image = CType(resources.GetObject("mnuSwapper.Image"), System.Drawing.Image)
        Me.mnuSwapper.Name = "mnuSwapper"
        Me.mnuSwapper.Size = New System.Drawing.Size(188, 22)
        Me.mnuSwapper.Text = "Config Swapper"
        '
        'mnuSaver
        '
        Me.mnuSaver.Image = My.Resources.ico_tool_saver
        Me.mnuSaver.Name = "mnuSaver"
        Me.mnuSaver.Size = New System.Drawing.Size(188, 22)
        Me.mnuSaver.Text = "Profile Backup"
        '
        'mnuToolBlock
        '
        Me.mnuToolBlock.Image = My.Resources.ico_tool_block
        Me.mnuToolBlock.Name = "mnuToolBlock"
        Me.mnuToolBlock.Size = New System.Drawing.Size(188, 22)
        Me.mnuToolBlock.Text = "Block Skin Creator"
        Me.mnuToolBlock.Visible = False
        '
        'mnuToolJukeBox
        '
        Me.mnuToolJukeBox.Image = My.Resources.ico_tool_juke
        Me.mnuToolJukeBox.Name = "mnuToolJukeBox"
        Me.mnuToolJukeBox.Size = New System.Drawing.Size(188, 22)
        Me.mnuToolJukeBox.Text = "Nadeo Jukebox"
        '
        'mnuComTools
        '
        Me.mnuComTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuComMC, Me.mnuComTS, Me.mnuComRadio, Me.mnuComPuzzle, Me.mnuComShoot})
        Me.mnuComTools.Image = My.Resources.ico_community
        Me.mnuComTools.Name = "mnuComTools"
        Me.mnuComTools.Size = New System.Drawing.Size(199, 22)
        Me.mnuComTools.Text = "? Community tools"
        '
        'mnuComMC
        '
        Me.mnuComMC.Image = My.Resources.ico_tool_block
        Me.mnuComMC.Name = "mnuComMC"
        Me.mnuComMC.Size = New System.Drawing.Size(222, 22)
        Me.mnuComMC.Text = "ManiaCode Wizard"
        '
        'mnuComTS
        '
        Me.mnuComTS.Image = My.Resources.ico_tool_ts
        Me.mnuComTS.Name = "mnuComTS"
        Me.mnuComTS.Size = New System.Drawing.Size(222, 22)
        Me.mnuComTS.Text = "TrackMania Teamspeak"
        '
        'mnuComRadio
        '
        Me.mnuComRadio.Image = CType(resources.GetObject("mnuComRadio.Image"), System.Drawing.Image)
        Me.mnuComRadio.Name = "mnuComRadio"
        Me.mnuComRadio.Size = New System.Drawing.Size(222, 22)
        Me.mnuComRadio.Text = "NetG Radio Alarm Clock"
        Me.mnuComRadio.Visible = False
        '
        'mnuComPuzzle
        '
        Me.mnuComPuzzle.Image = My.Resources.ico_com_puzzle
        Me.mnuComPuzzle.Name = "mnuComPuzzle"
        Me.mnuComPuzzle.Size = New System.Drawing.Size(222, 22)
        Me.mnuComPuzzle.Text = "TM-Community Puzzle Solver"
        '
        'mnuComShoot
        '
        Me.mnuComShoot.Image = My.Resources.ico_com_shoot
        Me.mnuComShoot.Name = "mnuComShoot"
        Me.mnuComShoot.Size = New System.Drawing.Size(222, 22)
        Me.mnuComShoot.Text = "TM Nations Video Shooter"
        '
        'mnuToolsExt
        '
        Me.mnuToolsExt.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolsExtOpt, Me.mnuToolsExtHelp})
        Me.mnuToolsExt.Image = My.Resources.ico_tool_other
        Me.mnuToolsExt.Name = "mnuToolsExt"
        Me.mnuToolsExt.Size = New System.Drawing.Size(199, 22)
        Me.mnuToolsExt.Text = "? External Tools"
        '
        'mnuToolsExtOpt
        '
        Me.mnuToolsExtOpt.Image = My.Resources.ico_gen_options
        Me.mnuToolsExtOpt.Name = "mnuToolsExtOpt"
        Me.mnuToolsExtOpt.Size = New System.Drawing.Size(130, 22)
        Me.mnuToolsExtOpt.Text = "? Options"
        '
        'mnuToolsExtHelp
        '
        Me.mnuToolsExtHelp.Image = My.Resources.ico_gen_about
        Me.mnuToolsExtHelp.Name = "mnuToolsExtHelp"
        Me.mnuToolsExtHelp.Size = New System.Drawing.Size(130, 22)
        Me.mnuToolsExtHelp.Text = "? Help"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(196, 6)
        '
        'mnuWebTMSite
        '
        Me.mnuWebTMSite.Image = My.Resources.ico_web_tmsite
        Me.mnuWebTMSite.Name = "mnuWebTMSite"
        Me.mnuWebTMSite.Size = New System.Drawing.Size(199, 22)
        Me.mnuWebTMSite.Tag = "http://tm-sites.nighty-hq.com"
        Me.mnuWebTMSite.Text = "TM Sites"
        '
        'mnuComWeb
        '
        Me.mnuComWeb.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuComWebOpt, Me.mnuComWebHelp})
        Me.mnuComWeb.Image = CType(resources.GetObject("mnuComWeb.Image"), System.Drawing.Image)
        Me.mnuComWeb.Name = "mnuComWeb"
        Me.mnuComWeb.Size = New System.Drawing.Size(199, 22)
        Me.mnuComWeb.Text = "? Community websites"
        '
        'mnuComWebOpt
        '
        Me.mnuComWebOpt.Image = My.Resources.ico_gen_options
        Me.mnuComWebOpt.Name = "mnuComWebOpt"
        Me.mnuComWebOpt.Size = New System.Drawing.Size(130, 22)
        Me.mnuComWebOpt.Text = "? Options"
        '
        'mnuComWebHelp
        '
        Me.mnuComWebHelp.Image = My.Resources.ico_gen_about
        Me.mnuComWebHelp.Name = "mnuComWebHelp"
        Me.mnuComWebHelp.Size = New System.Drawing.Size(130, 22)
        Me.mnuComWebHelp.Text = "? Help"
        '
        'mnuComCompet
        '
        Me.mnuComCompet.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuComCompetOpt, Me.mnuComCompetHelp})
        Me.mnuComCompet.Image = My.Resources.ico_web_compet
        Me.mnuComCompet.Name = "mnuComCompet"
        Me.mnuComCompet.Size = New System.Drawing.Size(199, 22)
        Me.mnuComCompet.Text = "? Competition"
        '
        'mnuComCompetOpt
        '
        Me.mnuComCompetOpt.Image = My.Resources.ico_gen_options
        Me.mnuComCompetOpt.Name = "mnuComCompetOpt"
        Me.mnuComCompetOpt.Size = New System.Drawing.Size(130, 22)
        Me.mnuComCompetOpt.Text = "? Options"
        '
        'mnuComCompetHelp
        '
        Me.mnuComCompetHelp.Image = My.Resources.ico_gen_about
        Me.mnuComCompetHelp.Name = "mnuComCompetHelp"
        Me.mnuComCompetHelp.Size = New System.Drawing.Size(130, 22)
        Me.mnuComCompetHelp.Text = "? Help"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(196, 6)
        '
        'mnuAbout
        '
        Me.mnuAbout.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCredit, Me.mnuJalvoLin, Me.mnuAboutCheck, Me.mnuChangeLog, Me.mnuLogFile})
        Me.mnuAbout.Image = My.Resources.ico_aboutcheck
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.Size = New System.Drawing.Size(199, 22)
        Me.mnuAbout.Text = "? About"
        '
        'mnuCredit
        '
        Me.mnuCredit.Image = My.Resources.ico_gen_about
        Me.mnuCredit.Name = "mnuCredit"
        Me.mnuCredit.Size = New System.Drawing.Size(165, 22)
        Me.mnuCredit.Text = "? About Easy TM"
        '
        'mnuJalvoLin
        '
        Me.mnuJalvoLin.Image = My.Resources.ico_gen_jalvolin
        Me.mnuJalvoLin.Name = "mnuJalvoLin"
        Me.mnuJalvoLin.Size = New System.Drawing.Size(165, 22)
        Me.mnuJalvoLin.Text = "? JalvoLin"
        '
        'mnuAboutCheck
        '
        Me.mnuAboutCheck.Image = My.Resources.ico_aboutcheck
        Me.mnuAboutCheck.Name = "mnuAboutCheck"
        Me.mnuAboutCheck.Size = New System.Drawing.Size(165, 22)
        Me.mnuAboutCheck.Text = "? Check Version"
        '
        'mnuChangeLog
        '
        Me.mnuChangeLog.Image = My.Resources.ico_gen_changelog
        Me.mnuChangeLog.Name = "mnuChangeLog"
        Me.mnuChangeLog.Size = New System.Drawing.Size(165, 22)
        Me.mnuChangeLog.Text = "? Changelog"
        '
        'mnuLogFile
        '
        Me.mnuLogFile.Image = My.Resources.ico_logfile
        Me.mnuLogFile.Name = "mnuLogFile"
        Me.mnuLogFile.Size = New System.Drawing.Size(165, 22)
        Me.mnuLogFile.Text = "? LogFile"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpWiki, Me.mnuVideo, Me.mnuAboutSkin, Me.mnuAboutTMUP, Me.mnuAboutHelp})
        Me.mnuHelp.Image = My.Resources.ico_gen_about
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(199, 22)
        Me.mnuHelp.Text = "? Help"
        '
        'mnuHelpWiki
        '
        Me.mnuHelpWiki.Image = My.Resources.ico_gen_about
        Me.mnuHelpWiki.Name = "mnuHelpWiki"
        Me.mnuHelpWiki.Size = New System.Drawing.Size(144, 22)
        Me.mnuHelpWiki.Text = "? WikiHelp"
        '
        'mnuVideo
        '
        Me.mnuVideo.Image = My.Resources.ico_gen_video
        Me.mnuVideo.Name = "mnuVideo"
        Me.mnuVideo.Size = New System.Drawing.Size(144, 22)
        Me.mnuVideo.Text = "? Tuto Video"
        '
        'mnuAboutSkin
        '
        Me.mnuAboutSkin.Image = My.Resources.ico_about_skin
        Me.mnuAboutSkin.Name = "mnuAboutSkin"
        Me.mnuAboutSkin.Size = New System.Drawing.Size(144, 22)
        Me.mnuAboutSkin.Text = "? Skins"
        '
        'mnuAboutTMUP
        '
        Me.mnuAboutTMUP.Image = My.Resources.ico_about_support
        Me.mnuAboutTMUP.Name = "mnuAboutTMUP"
        Me.mnuAboutTMUP.Size = New System.Drawing.Size(144, 22)
        Me.mnuAboutTMUP.Text = "? Supported"
        '
        'mnuAboutHelp
        '
        Me.mnuAboutHelp.Image = My.Resources.ico_about_help
        Me.mnuAboutHelp.Name = "mnuAboutHelp"
        Me.mnuAboutHelp.Size = New System.Drawing.Size(144, 22)
        Me.mnuAboutHelp.Text = "? GetHelp"
        '
        'mnuOptions
        '
        Me.mnuOptions.Image = My.Resources.ico_gen_options
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(199, 22)
        Me.mnuOptions.Text = "? Options"
        '
        'mnuQuit
        '
        Me.mnuQuit.Image = My.Resources.ico_gen_quit
        Me.mnuQuit.Name = "mnuQuit"
        Me.mnuQuit.Size = New System.Drawing.Size(199, 22)
        Me.mnuQuit.Text = "? Quitter"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(181, 22)
        Me.ToolStripMenuItem2.Text = "ToolStripMenuItem2"
        '
        'timRadio
        '
        Me.timRadio.Interval = 10000
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(134, 22)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Please wait ..."
        '
        'frmMenu
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(158, 43)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMenu"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Easy TM"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.SysMenu.ResumeLayout(False)
        Me.SysMenu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents mnuTMNGame As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SysMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SysIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents mnuOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuQuit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTMSGame As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCredit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuComWeb As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTMUP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaver As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuChecker As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGrabber As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSwapper As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuModer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTMOGame As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuToolsExt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTMUPPack As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuChangeLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuJalvoLin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInstall As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuComCompet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsInt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolUpload As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPackInstall As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTMUPUninst As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuComTools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuComPuzzle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuComRadio As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents timRadio As System.Windows.Forms.Timer
    Friend WithEvents mnuAboutCheck As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents mnuComShoot As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMapFilter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolJukeBox As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTMUGame As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolBlock As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtToolWiki As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents mnuWiki As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuComTS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWikiHome As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuWikiChkDirect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWikiChkTitle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWikiChkFull As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsExtOpt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsExtHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSearchOpt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSearchHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuComWebOpt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuComWebHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuComCompetOpt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuComCompetHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpWiki As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVideo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAboutHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAboutSkin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAboutTMUP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuComMC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLogFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWebTMSite As System.Windows.Forms.ToolStripMenuItem
End Class
