Partial Class frmOptions
    Inherits System.Windows.Forms.Form

    'NOTE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.dlgDir = New System.Windows.Forms.FolderBrowserDialog
        Me.diaExe = New System.Windows.Forms.OpenFileDialog
        Me.tabTMUP = New System.Windows.Forms.TabPage
        Me.txtAvatarPath = New System.Windows.Forms.TextBox
        Me.txtCampPath = New System.Windows.Forms.TextBox
        Me.txtRepPath = New System.Windows.Forms.TextBox
        Me.txtMapPath = New System.Windows.Forms.TextBox
        Me.LinkLabel5 = New System.Windows.Forms.LinkLabel
        Me.chkFast = New System.Windows.Forms.CheckBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.optRepGhost = New System.Windows.Forms.RadioButton
        Me.optMapGhost = New System.Windows.Forms.RadioButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.tabProxy = New System.Windows.Forms.TabPage
        Me.txtPort = New System.Windows.Forms.TextBox
        Me.txtProxy = New System.Windows.Forms.TextBox
        Me.LinkLabel4 = New System.Windows.Forms.LinkLabel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.lblPortProxy = New System.Windows.Forms.Label
        Me.lblIPProxy = New System.Windows.Forms.Label
        Me.chkNoProxy = New System.Windows.Forms.CheckBox
        Me.tabLangSkin = New System.Windows.Forms.TabPage
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel
        Me.cmdDelLang = New System.Windows.Forms.Button
        Me.cmdDelSkin = New System.Windows.Forms.Button
        Me.cmdDelSkinDL = New System.Windows.Forms.Button
        Me.lstSkinDL = New System.Windows.Forms.ListBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.lstSkin = New System.Windows.Forms.ListBox
        Me.lblSkin = New System.Windows.Forms.Label
        Me.lstLang = New System.Windows.Forms.ListBox
        Me.lblLang = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.tabPath = New System.Windows.Forms.TabPage
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel
        Me.cmdReset = New System.Windows.Forms.Button
        Me.cmdTMNPath = New System.Windows.Forms.Button
        Me.txtTMNPath = New System.Windows.Forms.TextBox
        Me.lblNations = New System.Windows.Forms.Label
        Me.cmdTMSPath = New System.Windows.Forms.Button
        Me.txtTMSPath = New System.Windows.Forms.TextBox
        Me.lblSunrise = New System.Windows.Forms.Label
        Me.cmdTMOPath = New System.Windows.Forms.Button
        Me.txtTMOPath = New System.Windows.Forms.TextBox
        Me.lblTMO = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.tabAutoUpdate = New System.Windows.Forms.TabPage
        Me.chkAltWin = New System.Windows.Forms.CheckBox
        Me.lnkHelp = New System.Windows.Forms.LinkLabel
        Me.chkMusic = New System.Windows.Forms.CheckBox
        Me.chkModIP = New System.Windows.Forms.CheckBox
        Me.chkSimpleMenu = New System.Windows.Forms.CheckBox
        Me.Panel0 = New System.Windows.Forms.Panel
        Me.chkStartWin = New System.Windows.Forms.CheckBox
        Me.chkSplash = New System.Windows.Forms.CheckBox
        Me.tabOptions = New System.Windows.Forms.TabControl
        Me.tabUnited = New System.Windows.Forms.TabPage
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.chkAutoReg = New System.Windows.Forms.CheckBox
        Me.txtTMULogin = New System.Windows.Forms.TextBox
        Me.txtTMUCCode = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.cmdCheck = New System.Windows.Forms.Button
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.cmdReset2 = New System.Windows.Forms.Button
        Me.cmdTMUPath = New System.Windows.Forms.Button
        Me.txtTMUPath = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.tabCompat = New System.Windows.Forms.TabPage
        Me.LinkLabel10 = New System.Windows.Forms.LinkLabel
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.optCompUnited = New System.Windows.Forms.RadioButton
        Me.optCompLegacy = New System.Windows.Forms.RadioButton
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.tabMenu = New System.Windows.Forms.TabPage
        Me.txtParam = New System.Windows.Forms.TextBox
        Me.txtName = New System.Windows.Forms.TextBox
        Me.txtLocation = New System.Windows.Forms.TextBox
        Me.cboType = New System.Windows.Forms.ComboBox
        Me.LinkLabel8 = New System.Windows.Forms.LinkLabel
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.cmdEdit = New System.Windows.Forms.Button
        Me.cmdDelete = New System.Windows.Forms.Button
        Me.cmdLocation = New System.Windows.Forms.Button
        Me.lstMenu = New System.Windows.Forms.ListView
        Me.colName = New System.Windows.Forms.ColumnHeader
        Me.colType = New System.Windows.Forms.ColumnHeader
        Me.colLoc = New System.Windows.Forms.ColumnHeader
        Me.colTechType = New System.Windows.Forms.ColumnHeader
        Me.colParam = New System.Windows.Forms.ColumnHeader
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.tabSearch = New System.Windows.Forms.TabPage
        Me.txtURLTitle = New System.Windows.Forms.TextBox
        Me.txtURLFull = New System.Windows.Forms.TextBox
        Me.txtSearchEngine = New System.Windows.Forms.TextBox
        Me.LinkLabel9 = New System.Windows.Forms.LinkLabel
        Me.chkAutoTM = New System.Windows.Forms.CheckBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.cmdAdd_Search = New System.Windows.Forms.Button
        Me.cmdEdit_Search = New System.Windows.Forms.Button
        Me.cmdDel_Search = New System.Windows.Forms.Button
        Me.lstSearch = New System.Windows.Forms.ListView
        Me.colSearchName = New System.Windows.Forms.ColumnHeader
        Me.colSearchAuto = New System.Windows.Forms.ColumnHeader
        Me.colSearchTitle = New System.Windows.Forms.ColumnHeader
        Me.colSearchFull = New System.Windows.Forms.ColumnHeader
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.tabFTP = New System.Windows.Forms.TabPage
        Me.LinkLabel6 = New System.Windows.Forms.LinkLabel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtHTTPPath = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.grpUpload = New System.Windows.Forms.GroupBox
        Me.txtFTPPath = New System.Windows.Forms.TextBox
        Me.txtFTPSrv = New System.Windows.Forms.TextBox
        Me.txtFTPPwd = New System.Windows.Forms.TextBox
        Me.txtFTPUser = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.tabTS = New System.Windows.Forms.TabPage
        Me.LinkLabel7 = New System.Windows.Forms.LinkLabel
        Me.cmdGoTS = New System.Windows.Forms.Button
        Me.grpTS = New System.Windows.Forms.GroupBox
        Me.txtTSLogin = New System.Windows.Forms.TextBox
        Me.txtTSPwd = New System.Windows.Forms.TextBox
        Me.txtTSPort = New System.Windows.Forms.TextBox
        Me.txtTSChannel = New System.Windows.Forms.TextBox
        Me.txtTSServer = New System.Windows.Forms.TextBox
        Me.txtTSNick = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.cmdResetTS = New System.Windows.Forms.Button
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.dlgExe = New System.Windows.Forms.OpenFileDialog
        Me.tabTMUP.SuspendLayout()
        Me.tabProxy.SuspendLayout()
        Me.tabLangSkin.SuspendLayout()
        Me.tabPath.SuspendLayout()
        Me.tabAutoUpdate.SuspendLayout()
        Me.tabOptions.SuspendLayout()
        Me.tabUnited.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.tabCompat.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.tabMenu.SuspendLayout()
        Me.tabSearch.SuspendLayout()
        Me.tabFTP.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpUpload.SuspendLayout()
        Me.tabTS.SuspendLayout()
        Me.grpTS.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(238, 329)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(128, 40)
        Me.cmdOK.TabIndex = 200
        Me.cmdOK.Tag = "CMD_OK"
        Me.cmdOK.Text = "? OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(372, 329)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(128, 40)
        Me.cmdCancel.TabIndex = 201
        Me.cmdCancel.Tag = "CMD_CANCEL"
        Me.cmdCancel.Text = "? Cancel"
        '
        'dlgDir
        '
        Me.dlgDir.RootFolder = System.Environment.SpecialFolder.MyComputer
        Me.dlgDir.ShowNewFolderButton = False
        '
        'diaExe
        '
        Me.diaExe.Filter = "Exe files (*.exe)|*.exe|All files (*.*)|*.*"
        '
        'tabTMUP
        '
        Me.tabTMUP.Controls.Add(Me.txtAvatarPath)
        Me.tabTMUP.Controls.Add(Me.txtCampPath)
        Me.tabTMUP.Controls.Add(Me.txtRepPath)
        Me.tabTMUP.Controls.Add(Me.txtMapPath)
        Me.tabTMUP.Controls.Add(Me.LinkLabel5)
        Me.tabTMUP.Controls.Add(Me.chkFast)
        Me.tabTMUP.Controls.Add(Me.Label4)
        Me.tabTMUP.Controls.Add(Me.optRepGhost)
        Me.tabTMUP.Controls.Add(Me.optMapGhost)
        Me.tabTMUP.Controls.Add(Me.Label3)
        Me.tabTMUP.Controls.Add(Me.Label2)
        Me.tabTMUP.Controls.Add(Me.Label1)
        Me.tabTMUP.Controls.Add(Me.Panel4)
        Me.tabTMUP.Location = New System.Drawing.Point(4, 22)
        Me.tabTMUP.Name = "tabTMUP"
        Me.tabTMUP.Size = New System.Drawing.Size(488, 289)
        Me.tabTMUP.TabIndex = 4
        Me.tabTMUP.Tag = "TAB_TMUP"
        Me.tabTMUP.Text = "? TMUP"
        Me.tabTMUP.UseVisualStyleBackColor = True
        '
        'txtAvatarPath
        '
        Me.txtAvatarPath.Location = New System.Drawing.Point(118, 194)
        Me.txtAvatarPath.Name = "txtAvatarPath"
        Me.txtAvatarPath.Size = New System.Drawing.Size(240, 20)
        Me.txtAvatarPath.TabIndex = 54
        Me.txtAvatarPath.Tag = ""
        '
        'txtCampPath
        '
        Me.txtCampPath.Location = New System.Drawing.Point(118, 168)
        Me.txtCampPath.Name = "txtCampPath"
        Me.txtCampPath.Size = New System.Drawing.Size(240, 20)
        Me.txtCampPath.TabIndex = 53
        Me.txtCampPath.Tag = ""
        '
        'txtRepPath
        '
        Me.txtRepPath.Location = New System.Drawing.Point(118, 142)
        Me.txtRepPath.Name = "txtRepPath"
        Me.txtRepPath.Size = New System.Drawing.Size(240, 20)
        Me.txtRepPath.TabIndex = 52
        Me.txtRepPath.Tag = ""
        '
        'txtMapPath
        '
        Me.txtMapPath.Location = New System.Drawing.Point(118, 116)
        Me.txtMapPath.Name = "txtMapPath"
        Me.txtMapPath.Size = New System.Drawing.Size(240, 20)
        Me.txtMapPath.TabIndex = 51
        Me.txtMapPath.Tag = ""
        '
        'LinkLabel5
        '
        Me.LinkLabel5.Location = New System.Drawing.Point(347, 69)
        Me.LinkLabel5.Name = "LinkLabel5"
        Me.LinkLabel5.Size = New System.Drawing.Size(125, 15)
        Me.LinkLabel5.TabIndex = 58
        Me.LinkLabel5.TabStop = True
        Me.LinkLabel5.Text = "LinkLabel5"
        Me.LinkLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkFast
        '
        Me.chkFast.AutoSize = True
        Me.chkFast.Location = New System.Drawing.Point(118, 242)
        Me.chkFast.Name = "chkFast"
        Me.chkFast.Size = New System.Drawing.Size(89, 17)
        Me.chkFast.TabIndex = 57
        Me.chkFast.Tag = "FASTTMUP"
        Me.chkFast.Text = "? Fast TMUP"
        Me.chkFast.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(22, 197)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 16)
        Me.Label4.TabIndex = 25
        Me.Label4.Tag = "LBL_AVATAR"
        Me.Label4.Text = "? IP"
        '
        'optRepGhost
        '
        Me.optRepGhost.Location = New System.Drawing.Point(372, 142)
        Me.optRepGhost.Name = "optRepGhost"
        Me.optRepGhost.Size = New System.Drawing.Size(100, 20)
        Me.optRepGhost.TabIndex = 56
        Me.optRepGhost.Tag = "OPT_REP"
        Me.optRepGhost.Text = "RadioButton2"
        '
        'optMapGhost
        '
        Me.optMapGhost.Location = New System.Drawing.Point(372, 119)
        Me.optMapGhost.Name = "optMapGhost"
        Me.optMapGhost.Size = New System.Drawing.Size(100, 20)
        Me.optMapGhost.TabIndex = 55
        Me.optMapGhost.Tag = "OPT_MAP"
        Me.optMapGhost.Text = "optMapGhost"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(22, 171)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 16)
        Me.Label3.TabIndex = 21
        Me.Label3.Tag = "LBL_CAMP"
        Me.Label3.Text = "? IP"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(22, 145)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 16)
        Me.Label2.TabIndex = 19
        Me.Label2.Tag = "LBL_REP"
        Me.Label2.Text = "? IP"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(22, 119)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 16)
        Me.Label1.TabIndex = 17
        Me.Label1.Tag = "LBL_MAP"
        Me.Label1.Text = "? IP"
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Location = New System.Drawing.Point(16, 16)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(456, 50)
        Me.Panel4.TabIndex = 6
        '
        'tabProxy
        '
        Me.tabProxy.Controls.Add(Me.txtPort)
        Me.tabProxy.Controls.Add(Me.txtProxy)
        Me.tabProxy.Controls.Add(Me.LinkLabel4)
        Me.tabProxy.Controls.Add(Me.Panel3)
        Me.tabProxy.Controls.Add(Me.lblPortProxy)
        Me.tabProxy.Controls.Add(Me.lblIPProxy)
        Me.tabProxy.Controls.Add(Me.chkNoProxy)
        Me.tabProxy.Location = New System.Drawing.Point(4, 22)
        Me.tabProxy.Name = "tabProxy"
        Me.tabProxy.Size = New System.Drawing.Size(488, 289)
        Me.tabProxy.TabIndex = 3
        Me.tabProxy.Tag = "TAB_PROXY"
        Me.tabProxy.Text = "? Proxy"
        Me.tabProxy.UseVisualStyleBackColor = True
        '
        'txtPort
        '
        Me.txtPort.Location = New System.Drawing.Point(216, 184)
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Size = New System.Drawing.Size(64, 20)
        Me.txtPort.TabIndex = 42
        Me.txtPort.Tag = ""
        '
        'txtProxy
        '
        Me.txtProxy.Location = New System.Drawing.Point(216, 150)
        Me.txtProxy.Name = "txtProxy"
        Me.txtProxy.Size = New System.Drawing.Size(144, 20)
        Me.txtProxy.TabIndex = 41
        Me.txtProxy.Tag = ""
        '
        'LinkLabel4
        '
        Me.LinkLabel4.Location = New System.Drawing.Point(347, 69)
        Me.LinkLabel4.Name = "LinkLabel4"
        Me.LinkLabel4.Size = New System.Drawing.Size(125, 15)
        Me.LinkLabel4.TabIndex = 43
        Me.LinkLabel4.TabStop = True
        Me.LinkLabel4.Text = "LinkLabel4"
        Me.LinkLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Location = New System.Drawing.Point(16, 16)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(456, 50)
        Me.Panel3.TabIndex = 5
        '
        'lblPortProxy
        '
        Me.lblPortProxy.Location = New System.Drawing.Point(120, 186)
        Me.lblPortProxy.Name = "lblPortProxy"
        Me.lblPortProxy.Size = New System.Drawing.Size(88, 16)
        Me.lblPortProxy.TabIndex = 4
        Me.lblPortProxy.Tag = "LBL_PORT"
        Me.lblPortProxy.Text = "? Port"
        '
        'lblIPProxy
        '
        Me.lblIPProxy.Location = New System.Drawing.Point(120, 152)
        Me.lblIPProxy.Name = "lblIPProxy"
        Me.lblIPProxy.Size = New System.Drawing.Size(96, 16)
        Me.lblIPProxy.TabIndex = 3
        Me.lblIPProxy.Tag = "LBL_PROXY"
        Me.lblIPProxy.Text = "? IP"
        '
        'chkNoProxy
        '
        Me.chkNoProxy.Location = New System.Drawing.Point(40, 104)
        Me.chkNoProxy.Name = "chkNoProxy"
        Me.chkNoProxy.Size = New System.Drawing.Size(384, 24)
        Me.chkNoProxy.TabIndex = 40
        Me.chkNoProxy.Tag = "CHK_NOPROXY"
        Me.chkNoProxy.Text = "? No Proxy"
        '
        'tabLangSkin
        '
        Me.tabLangSkin.Controls.Add(Me.LinkLabel3)
        Me.tabLangSkin.Controls.Add(Me.cmdDelLang)
        Me.tabLangSkin.Controls.Add(Me.cmdDelSkin)
        Me.tabLangSkin.Controls.Add(Me.cmdDelSkinDL)
        Me.tabLangSkin.Controls.Add(Me.lstSkinDL)
        Me.tabLangSkin.Controls.Add(Me.Label14)
        Me.tabLangSkin.Controls.Add(Me.lstSkin)
        Me.tabLangSkin.Controls.Add(Me.lblSkin)
        Me.tabLangSkin.Controls.Add(Me.lstLang)
        Me.tabLangSkin.Controls.Add(Me.lblLang)
        Me.tabLangSkin.Controls.Add(Me.Panel2)
        Me.tabLangSkin.Location = New System.Drawing.Point(4, 22)
        Me.tabLangSkin.Name = "tabLangSkin"
        Me.tabLangSkin.Size = New System.Drawing.Size(488, 289)
        Me.tabLangSkin.TabIndex = 1
        Me.tabLangSkin.Tag = "TAB_LANG"
        Me.tabLangSkin.Text = "? Lang"
        Me.tabLangSkin.UseVisualStyleBackColor = True
        '
        'LinkLabel3
        '
        Me.LinkLabel3.Location = New System.Drawing.Point(347, 69)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(125, 15)
        Me.LinkLabel3.TabIndex = 36
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Text = "LinkLabel3"
        Me.LinkLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdDelLang
        '
        Me.cmdDelLang.Location = New System.Drawing.Point(40, 232)
        Me.cmdDelLang.Name = "cmdDelLang"
        Me.cmdDelLang.Size = New System.Drawing.Size(84, 24)
        Me.cmdDelLang.TabIndex = 31
        Me.cmdDelLang.Tag = "CMD_DEL"
        Me.cmdDelLang.Text = "? Delete"
        '
        'cmdDelSkin
        '
        Me.cmdDelSkin.Location = New System.Drawing.Point(202, 232)
        Me.cmdDelSkin.Name = "cmdDelSkin"
        Me.cmdDelSkin.Size = New System.Drawing.Size(84, 24)
        Me.cmdDelSkin.TabIndex = 33
        Me.cmdDelSkin.Tag = "CMD_DEL"
        Me.cmdDelSkin.Text = "? Delete"
        '
        'cmdDelSkinDL
        '
        Me.cmdDelSkinDL.Location = New System.Drawing.Point(366, 232)
        Me.cmdDelSkinDL.Name = "cmdDelSkinDL"
        Me.cmdDelSkinDL.Size = New System.Drawing.Size(84, 24)
        Me.cmdDelSkinDL.TabIndex = 35
        Me.cmdDelSkinDL.Tag = "CMD_DEL"
        Me.cmdDelSkinDL.Text = "? Delete"
        '
        'lstSkinDL
        '
        Me.lstSkinDL.Location = New System.Drawing.Point(340, 112)
        Me.lstSkinDL.Name = "lstSkinDL"
        Me.lstSkinDL.Size = New System.Drawing.Size(132, 108)
        Me.lstSkinDL.TabIndex = 34
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(337, 92)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(47, 13)
        Me.Label14.TabIndex = 9
        Me.Label14.Tag = "LBL_SKINDL"
        Me.Label14.Text = "? TMUP"
        '
        'lstSkin
        '
        Me.lstSkin.Location = New System.Drawing.Point(178, 112)
        Me.lstSkin.Name = "lstSkin"
        Me.lstSkin.Size = New System.Drawing.Size(132, 108)
        Me.lstSkin.TabIndex = 32
        '
        'lblSkin
        '
        Me.lblSkin.AutoSize = True
        Me.lblSkin.Location = New System.Drawing.Point(175, 92)
        Me.lblSkin.Name = "lblSkin"
        Me.lblSkin.Size = New System.Drawing.Size(37, 13)
        Me.lblSkin.TabIndex = 7
        Me.lblSkin.Tag = "LBL_SKIN"
        Me.lblSkin.Text = "? Skin"
        '
        'lstLang
        '
        Me.lstLang.Location = New System.Drawing.Point(16, 112)
        Me.lstLang.Name = "lstLang"
        Me.lstLang.Size = New System.Drawing.Size(132, 108)
        Me.lstLang.TabIndex = 30
        '
        'lblLang
        '
        Me.lblLang.AutoSize = True
        Me.lblLang.Location = New System.Drawing.Point(13, 92)
        Me.lblLang.Name = "lblLang"
        Me.lblLang.Size = New System.Drawing.Size(64, 13)
        Me.lblLang.TabIndex = 0
        Me.lblLang.Tag = "LBL_LANG"
        Me.lblLang.Text = "? Language"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Location = New System.Drawing.Point(16, 16)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(456, 50)
        Me.Panel2.TabIndex = 6
        '
        'tabPath
        '
        Me.tabPath.Controls.Add(Me.LinkLabel2)
        Me.tabPath.Controls.Add(Me.cmdReset)
        Me.tabPath.Controls.Add(Me.cmdTMNPath)
        Me.tabPath.Controls.Add(Me.txtTMNPath)
        Me.tabPath.Controls.Add(Me.lblNations)
        Me.tabPath.Controls.Add(Me.cmdTMSPath)
        Me.tabPath.Controls.Add(Me.txtTMSPath)
        Me.tabPath.Controls.Add(Me.lblSunrise)
        Me.tabPath.Controls.Add(Me.cmdTMOPath)
        Me.tabPath.Controls.Add(Me.txtTMOPath)
        Me.tabPath.Controls.Add(Me.lblTMO)
        Me.tabPath.Controls.Add(Me.Panel1)
        Me.tabPath.Location = New System.Drawing.Point(4, 22)
        Me.tabPath.Name = "tabPath"
        Me.tabPath.Size = New System.Drawing.Size(488, 289)
        Me.tabPath.TabIndex = 0
        Me.tabPath.Tag = "TAB_PATH"
        Me.tabPath.Text = "? TM Paths"
        Me.tabPath.UseVisualStyleBackColor = True
        '
        'LinkLabel2
        '
        Me.LinkLabel2.Location = New System.Drawing.Point(347, 69)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(125, 15)
        Me.LinkLabel2.TabIndex = 34
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "LinkLabel2"
        Me.LinkLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdReset
        '
        Me.cmdReset.Location = New System.Drawing.Point(210, 243)
        Me.cmdReset.Name = "cmdReset"
        Me.cmdReset.Size = New System.Drawing.Size(174, 24)
        Me.cmdReset.TabIndex = 27
        Me.cmdReset.Tag = "CMD_RESET"
        Me.cmdReset.Text = "? Reset"
        '
        'cmdTMNPath
        '
        Me.cmdTMNPath.Location = New System.Drawing.Point(388, 101)
        Me.cmdTMNPath.Name = "cmdTMNPath"
        Me.cmdTMNPath.Size = New System.Drawing.Size(84, 24)
        Me.cmdTMNPath.TabIndex = 22
        Me.cmdTMNPath.Tag = "CMD_CHANGE"
        Me.cmdTMNPath.Text = "? OK"
        '
        'txtTMNPath
        '
        Me.txtTMNPath.Location = New System.Drawing.Point(16, 104)
        Me.txtTMNPath.Name = "txtTMNPath"
        Me.txtTMNPath.ReadOnly = True
        Me.txtTMNPath.Size = New System.Drawing.Size(368, 20)
        Me.txtTMNPath.TabIndex = 21
        '
        'lblNations
        '
        Me.lblNations.Location = New System.Drawing.Point(13, 86)
        Me.lblNations.Name = "lblNations"
        Me.lblNations.Size = New System.Drawing.Size(384, 16)
        Me.lblNations.TabIndex = 26
        Me.lblNations.Tag = "LBL_NATIONS"
        Me.lblNations.Text = "?? Nations"
        '
        'cmdTMSPath
        '
        Me.cmdTMSPath.Location = New System.Drawing.Point(388, 155)
        Me.cmdTMSPath.Name = "cmdTMSPath"
        Me.cmdTMSPath.Size = New System.Drawing.Size(84, 24)
        Me.cmdTMSPath.TabIndex = 24
        Me.cmdTMSPath.Tag = "CMD_CHANGE"
        Me.cmdTMSPath.Text = "? OK"
        '
        'txtTMSPath
        '
        Me.txtTMSPath.Location = New System.Drawing.Point(16, 158)
        Me.txtTMSPath.Name = "txtTMSPath"
        Me.txtTMSPath.ReadOnly = True
        Me.txtTMSPath.Size = New System.Drawing.Size(368, 20)
        Me.txtTMSPath.TabIndex = 23
        '
        'lblSunrise
        '
        Me.lblSunrise.Location = New System.Drawing.Point(13, 139)
        Me.lblSunrise.Name = "lblSunrise"
        Me.lblSunrise.Size = New System.Drawing.Size(384, 16)
        Me.lblSunrise.TabIndex = 23
        Me.lblSunrise.Tag = "LBL_SUNRISE"
        Me.lblSunrise.Text = "?? Sunrise"
        '
        'cmdTMOPath
        '
        Me.cmdTMOPath.Location = New System.Drawing.Point(388, 209)
        Me.cmdTMOPath.Name = "cmdTMOPath"
        Me.cmdTMOPath.Size = New System.Drawing.Size(84, 24)
        Me.cmdTMOPath.TabIndex = 26
        Me.cmdTMOPath.Tag = "CMD_CHANGE"
        Me.cmdTMOPath.Text = "? OK"
        '
        'txtTMOPath
        '
        Me.txtTMOPath.Location = New System.Drawing.Point(16, 212)
        Me.txtTMOPath.Name = "txtTMOPath"
        Me.txtTMOPath.ReadOnly = True
        Me.txtTMOPath.Size = New System.Drawing.Size(368, 20)
        Me.txtTMOPath.TabIndex = 25
        '
        'lblTMO
        '
        Me.lblTMO.Location = New System.Drawing.Point(13, 193)
        Me.lblTMO.Name = "lblTMO"
        Me.lblTMO.Size = New System.Drawing.Size(384, 16)
        Me.lblTMO.TabIndex = 20
        Me.lblTMO.Tag = "LBL_TMSU"
        Me.lblTMO.Text = "?? Original"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Location = New System.Drawing.Point(16, 16)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(456, 50)
        Me.Panel1.TabIndex = 6
        '
        'tabAutoUpdate
        '
        Me.tabAutoUpdate.Controls.Add(Me.chkAltWin)
        Me.tabAutoUpdate.Controls.Add(Me.lnkHelp)
        Me.tabAutoUpdate.Controls.Add(Me.chkMusic)
        Me.tabAutoUpdate.Controls.Add(Me.chkModIP)
        Me.tabAutoUpdate.Controls.Add(Me.chkSimpleMenu)
        Me.tabAutoUpdate.Controls.Add(Me.Panel0)
        Me.tabAutoUpdate.Controls.Add(Me.chkStartWin)
        Me.tabAutoUpdate.Controls.Add(Me.chkSplash)
        Me.tabAutoUpdate.Location = New System.Drawing.Point(4, 40)
        Me.tabAutoUpdate.Name = "tabAutoUpdate"
        Me.tabAutoUpdate.Size = New System.Drawing.Size(488, 271)
        Me.tabAutoUpdate.TabIndex = 2
        Me.tabAutoUpdate.Tag = "TAB_GENERAL"
        Me.tabAutoUpdate.Text = "? General"
        Me.tabAutoUpdate.UseVisualStyleBackColor = True
        '
        'chkAltWin
        '
        Me.chkAltWin.AutoSize = True
        Me.chkAltWin.Location = New System.Drawing.Point(78, 166)
        Me.chkAltWin.Name = "chkAltWin"
        Me.chkAltWin.Size = New System.Drawing.Size(89, 17)
        Me.chkAltWin.TabIndex = 34
        Me.chkAltWin.Tag = "ALT_WIN"
        Me.chkAltWin.Text = "? Alt Window"
        Me.chkAltWin.UseVisualStyleBackColor = True
        '
        'lnkHelp
        '
        Me.lnkHelp.Location = New System.Drawing.Point(347, 69)
        Me.lnkHelp.Name = "lnkHelp"
        Me.lnkHelp.Size = New System.Drawing.Size(125, 15)
        Me.lnkHelp.TabIndex = 33
        Me.lnkHelp.TabStop = True
        Me.lnkHelp.Text = "lnkHelp"
        Me.lnkHelp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkMusic
        '
        Me.chkMusic.AutoSize = True
        Me.chkMusic.Location = New System.Drawing.Point(78, 189)
        Me.chkMusic.Name = "chkMusic"
        Me.chkMusic.Size = New System.Drawing.Size(75, 17)
        Me.chkMusic.TabIndex = 5
        Me.chkMusic.Tag = "JUKEBOX"
        Me.chkMusic.Text = "? Jukebox"
        Me.chkMusic.UseVisualStyleBackColor = True
        '
        'chkModIP
        '
        Me.chkModIP.AutoSize = True
        Me.chkModIP.Location = New System.Drawing.Point(78, 212)
        Me.chkModIP.Name = "chkModIP"
        Me.chkModIP.Size = New System.Drawing.Size(63, 17)
        Me.chkModIP.TabIndex = 4
        Me.chkModIP.Tag = "MODIP"
        Me.chkModIP.Text = "? modip"
        Me.chkModIP.UseVisualStyleBackColor = True
        '
        'chkSimpleMenu
        '
        Me.chkSimpleMenu.AutoSize = True
        Me.chkSimpleMenu.Location = New System.Drawing.Point(78, 143)
        Me.chkSimpleMenu.Name = "chkSimpleMenu"
        Me.chkSimpleMenu.Size = New System.Drawing.Size(95, 17)
        Me.chkSimpleMenu.TabIndex = 3
        Me.chkSimpleMenu.Tag = "SIMPLE_MENU"
        Me.chkSimpleMenu.Text = "? Simple menu"
        Me.chkSimpleMenu.UseVisualStyleBackColor = True
        '
        'Panel0
        '
        Me.Panel0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel0.Location = New System.Drawing.Point(16, 16)
        Me.Panel0.Name = "Panel0"
        Me.Panel0.Size = New System.Drawing.Size(456, 50)
        Me.Panel0.TabIndex = 6
        '
        'chkStartWin
        '
        Me.chkStartWin.AutoSize = True
        Me.chkStartWin.Location = New System.Drawing.Point(78, 120)
        Me.chkStartWin.Name = "chkStartWin"
        Me.chkStartWin.Size = New System.Drawing.Size(76, 17)
        Me.chkStartWin.TabIndex = 1
        Me.chkStartWin.Tag = "CHK_STARTWIN"
        Me.chkStartWin.Text = "? StartWin"
        '
        'chkSplash
        '
        Me.chkSplash.AutoSize = True
        Me.chkSplash.Location = New System.Drawing.Point(78, 97)
        Me.chkSplash.Name = "chkSplash"
        Me.chkSplash.Size = New System.Drawing.Size(65, 17)
        Me.chkSplash.TabIndex = 0
        Me.chkSplash.Tag = "CHK_SPLASH"
        Me.chkSplash.Text = "? Spash"
        '
        'tabOptions
        '
        Me.tabOptions.Controls.Add(Me.tabAutoUpdate)
        Me.tabOptions.Controls.Add(Me.tabUnited)
        Me.tabOptions.Controls.Add(Me.tabPath)
        Me.tabOptions.Controls.Add(Me.tabLangSkin)
        Me.tabOptions.Controls.Add(Me.tabProxy)
        Me.tabOptions.Controls.Add(Me.tabTMUP)
        Me.tabOptions.Controls.Add(Me.tabCompat)
        Me.tabOptions.Controls.Add(Me.tabMenu)
        Me.tabOptions.Controls.Add(Me.tabSearch)
        Me.tabOptions.Controls.Add(Me.tabFTP)
        Me.tabOptions.Controls.Add(Me.tabTS)
        Me.tabOptions.ItemSize = New System.Drawing.Size(120, 18)
        Me.tabOptions.Location = New System.Drawing.Point(8, 8)
        Me.tabOptions.Multiline = True
        Me.tabOptions.Name = "tabOptions"
        Me.tabOptions.SelectedIndex = 0
        Me.tabOptions.Size = New System.Drawing.Size(496, 315)
        Me.tabOptions.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.tabOptions.TabIndex = 61
        Me.tabOptions.Tag = ""
        '
        'tabUnited
        '
        Me.tabUnited.Controls.Add(Me.GroupBox4)
        Me.tabUnited.Controls.Add(Me.LinkLabel1)
        Me.tabUnited.Controls.Add(Me.cmdReset2)
        Me.tabUnited.Controls.Add(Me.cmdTMUPath)
        Me.tabUnited.Controls.Add(Me.txtTMUPath)
        Me.tabUnited.Controls.Add(Me.Label15)
        Me.tabUnited.Controls.Add(Me.Panel8)
        Me.tabUnited.Location = New System.Drawing.Point(4, 22)
        Me.tabUnited.Name = "tabUnited"
        Me.tabUnited.Padding = New System.Windows.Forms.Padding(3)
        Me.tabUnited.Size = New System.Drawing.Size(488, 289)
        Me.tabUnited.TabIndex = 8
        Me.tabUnited.Tag = "TAB_UNITED"
        Me.tabUnited.Text = "? TM United"
        Me.tabUnited.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.chkAutoReg)
        Me.GroupBox4.Controls.Add(Me.txtTMULogin)
        Me.GroupBox4.Controls.Add(Me.txtTMUCCode)
        Me.GroupBox4.Controls.Add(Me.Label26)
        Me.GroupBox4.Controls.Add(Me.Label27)
        Me.GroupBox4.Controls.Add(Me.cmdCheck)
        Me.GroupBox4.Location = New System.Drawing.Point(73, 163)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(338, 90)
        Me.GroupBox4.TabIndex = 89
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Tag = "GRP_TMULOGIN"
        Me.GroupBox4.Text = "GroupBox4"
        '
        'chkAutoReg
        '
        Me.chkAutoReg.AutoSize = True
        Me.chkAutoReg.Location = New System.Drawing.Point(44, 68)
        Me.chkAutoReg.Name = "chkAutoReg"
        Me.chkAutoReg.Size = New System.Drawing.Size(124, 17)
        Me.chkAutoReg.TabIndex = 92
        Me.chkAutoReg.Tag = "AUTOREGISTER"
        Me.chkAutoReg.Text = "? Auto register group"
        Me.chkAutoReg.UseVisualStyleBackColor = True
        '
        'txtTMULogin
        '
        Me.txtTMULogin.Location = New System.Drawing.Point(117, 16)
        Me.txtTMULogin.Name = "txtTMULogin"
        Me.txtTMULogin.Size = New System.Drawing.Size(90, 20)
        Me.txtTMULogin.TabIndex = 91
        '
        'txtTMUCCode
        '
        Me.txtTMUCCode.Location = New System.Drawing.Point(117, 42)
        Me.txtTMUCCode.Name = "txtTMUCCode"
        Me.txtTMUCCode.PasswordChar = Global.Microsoft.VisualBasic.ChrW(111)
        Me.txtTMUCCode.Size = New System.Drawing.Size(90, 20)
        Me.txtTMUCCode.TabIndex = 87
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(15, 45)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(59, 13)
        Me.Label26.TabIndex = 90
        Me.Label26.Tag = "LBL_TMUCCODE"
        Me.Label26.Text = "? FTP pwd"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(15, 19)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(61, 13)
        Me.Label27.TabIndex = 89
        Me.Label27.Tag = "LBL_TMULOGIN"
        Me.Label27.Text = "? FTP User"
        '
        'cmdCheck
        '
        Me.cmdCheck.Location = New System.Drawing.Point(232, 25)
        Me.cmdCheck.Name = "cmdCheck"
        Me.cmdCheck.Size = New System.Drawing.Size(84, 24)
        Me.cmdCheck.TabIndex = 88
        Me.cmdCheck.Tag = "CMD_CHECK"
        Me.cmdCheck.Text = "? OK"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Location = New System.Drawing.Point(347, 69)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(125, 15)
        Me.LinkLabel1.TabIndex = 34
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "LinkLabel1"
        Me.LinkLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdReset2
        '
        Me.cmdReset2.Location = New System.Drawing.Point(212, 133)
        Me.cmdReset2.Name = "cmdReset2"
        Me.cmdReset2.Size = New System.Drawing.Size(174, 24)
        Me.cmdReset2.TabIndex = 12
        Me.cmdReset2.Tag = "CMD_RESET"
        Me.cmdReset2.Text = "? Reset"
        '
        'cmdTMUPath
        '
        Me.cmdTMUPath.Location = New System.Drawing.Point(390, 104)
        Me.cmdTMUPath.Name = "cmdTMUPath"
        Me.cmdTMUPath.Size = New System.Drawing.Size(84, 24)
        Me.cmdTMUPath.TabIndex = 11
        Me.cmdTMUPath.Tag = "CMD_CHANGE"
        Me.cmdTMUPath.Text = "? OK"
        '
        'txtTMUPath
        '
        Me.txtTMUPath.Location = New System.Drawing.Point(16, 107)
        Me.txtTMUPath.Name = "txtTMUPath"
        Me.txtTMUPath.ReadOnly = True
        Me.txtTMUPath.Size = New System.Drawing.Size(368, 20)
        Me.txtTMUPath.TabIndex = 10
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(15, 89)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(384, 16)
        Me.Label15.TabIndex = 31
        Me.Label15.Tag = "LBL_UNITED"
        Me.Label15.Text = "?? United"
        '
        'Panel8
        '
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Location = New System.Drawing.Point(16, 16)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(456, 50)
        Me.Panel8.TabIndex = 30
        '
        'tabCompat
        '
        Me.tabCompat.Controls.Add(Me.LinkLabel10)
        Me.tabCompat.Controls.Add(Me.GroupBox3)
        Me.tabCompat.Controls.Add(Me.Panel7)
        Me.tabCompat.Location = New System.Drawing.Point(4, 22)
        Me.tabCompat.Name = "tabCompat"
        Me.tabCompat.Size = New System.Drawing.Size(488, 289)
        Me.tabCompat.TabIndex = 7
        Me.tabCompat.Tag = "TAB_COMP"
        Me.tabCompat.Text = "? Compat"
        Me.tabCompat.UseVisualStyleBackColor = True
        '
        'LinkLabel10
        '
        Me.LinkLabel10.Location = New System.Drawing.Point(347, 69)
        Me.LinkLabel10.Name = "LinkLabel10"
        Me.LinkLabel10.Size = New System.Drawing.Size(125, 15)
        Me.LinkLabel10.TabIndex = 34
        Me.LinkLabel10.TabStop = True
        Me.LinkLabel10.Text = "LinkLabel10"
        Me.LinkLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.optCompUnited)
        Me.GroupBox3.Controls.Add(Me.optCompLegacy)
        Me.GroupBox3.Location = New System.Drawing.Point(16, 109)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(456, 85)
        Me.GroupBox3.TabIndex = 33
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Tag = "COMP_UNITED"
        Me.GroupBox3.Text = "? TrackMania United compatibility"
        '
        'optCompUnited
        '
        Me.optCompUnited.AutoSize = True
        Me.optCompUnited.Location = New System.Drawing.Point(21, 51)
        Me.optCompUnited.Name = "optCompUnited"
        Me.optCompUnited.Size = New System.Drawing.Size(272, 17)
        Me.optCompUnited.TabIndex = 63
        Me.optCompUnited.Tag = "COMP_COPY_UNITED"
        Me.optCompUnited.Text = "? Intall legacy files only in legacy TrackMania United"
        '
        'optCompLegacy
        '
        Me.optCompLegacy.AutoSize = True
        Me.optCompLegacy.Checked = True
        Me.optCompLegacy.Location = New System.Drawing.Point(21, 24)
        Me.optCompLegacy.Name = "optCompLegacy"
        Me.optCompLegacy.Size = New System.Drawing.Size(272, 17)
        Me.optCompLegacy.TabIndex = 23
        Me.optCompLegacy.TabStop = True
        Me.optCompLegacy.Tag = "COMP_COPY_LEGACY"
        Me.optCompLegacy.Text = "? Intall legacy files only in legacy TrackMania games"
        '
        'Panel7
        '
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Location = New System.Drawing.Point(16, 16)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(456, 50)
        Me.Panel7.TabIndex = 28
        '
        'tabMenu
        '
        Me.tabMenu.Controls.Add(Me.txtParam)
        Me.tabMenu.Controls.Add(Me.txtName)
        Me.tabMenu.Controls.Add(Me.txtLocation)
        Me.tabMenu.Controls.Add(Me.cboType)
        Me.tabMenu.Controls.Add(Me.LinkLabel8)
        Me.tabMenu.Controls.Add(Me.Label8)
        Me.tabMenu.Controls.Add(Me.Label7)
        Me.tabMenu.Controls.Add(Me.Label6)
        Me.tabMenu.Controls.Add(Me.Label5)
        Me.tabMenu.Controls.Add(Me.cmdAdd)
        Me.tabMenu.Controls.Add(Me.cmdEdit)
        Me.tabMenu.Controls.Add(Me.cmdDelete)
        Me.tabMenu.Controls.Add(Me.cmdLocation)
        Me.tabMenu.Controls.Add(Me.lstMenu)
        Me.tabMenu.Controls.Add(Me.Panel5)
        Me.tabMenu.Location = New System.Drawing.Point(4, 22)
        Me.tabMenu.Name = "tabMenu"
        Me.tabMenu.Padding = New System.Windows.Forms.Padding(3)
        Me.tabMenu.Size = New System.Drawing.Size(488, 289)
        Me.tabMenu.TabIndex = 5
        Me.tabMenu.Tag = "TAB_MENU"
        Me.tabMenu.Text = "? Menus"
        Me.tabMenu.UseVisualStyleBackColor = True
        '
        'txtParam
        '
        Me.txtParam.Location = New System.Drawing.Point(98, 244)
        Me.txtParam.Name = "txtParam"
        Me.txtParam.Size = New System.Drawing.Size(284, 20)
        Me.txtParam.TabIndex = 78
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(98, 171)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(181, 20)
        Me.txtName.TabIndex = 74
        '
        'txtLocation
        '
        Me.txtLocation.Location = New System.Drawing.Point(98, 220)
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.Size = New System.Drawing.Size(284, 20)
        Me.txtLocation.TabIndex = 76
        '
        'cboType
        '
        Me.cboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboType.FormattingEnabled = True
        Me.cboType.Location = New System.Drawing.Point(98, 195)
        Me.cboType.Name = "cboType"
        Me.cboType.Size = New System.Drawing.Size(181, 21)
        Me.cboType.TabIndex = 75
        '
        'LinkLabel8
        '
        Me.LinkLabel8.Location = New System.Drawing.Point(347, 173)
        Me.LinkLabel8.Name = "LinkLabel8"
        Me.LinkLabel8.Size = New System.Drawing.Size(125, 15)
        Me.LinkLabel8.TabIndex = 79
        Me.LinkLabel8.TabStop = True
        Me.LinkLabel8.Text = "LinkLabel8"
        Me.LinkLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(13, 247)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(79, 16)
        Me.Label8.TabIndex = 37
        Me.Label8.Tag = "LBL_PARAM"
        Me.Label8.Text = "? IP"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(13, 223)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(79, 16)
        Me.Label7.TabIndex = 35
        Me.Label7.Tag = "LBL_LOCATION"
        Me.Label7.Text = "? IP"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(13, 198)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(79, 16)
        Me.Label6.TabIndex = 34
        Me.Label6.Tag = "LBL_TYPE"
        Me.Label6.Text = "? IP"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(13, 174)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(79, 16)
        Me.Label5.TabIndex = 33
        Me.Label5.Tag = "LBL_NAME"
        Me.Label5.Text = "? IP"
        '
        'cmdAdd
        '
        Me.cmdAdd.Location = New System.Drawing.Point(388, 81)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(84, 24)
        Me.cmdAdd.TabIndex = 71
        Me.cmdAdd.Tag = "CMD_ADD"
        Me.cmdAdd.Text = "? OK"
        '
        'cmdEdit
        '
        Me.cmdEdit.Enabled = False
        Me.cmdEdit.Location = New System.Drawing.Point(388, 111)
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.Size = New System.Drawing.Size(84, 24)
        Me.cmdEdit.TabIndex = 72
        Me.cmdEdit.Tag = "CMD_EDIT"
        Me.cmdEdit.Text = "? OK"
        '
        'cmdDelete
        '
        Me.cmdDelete.Enabled = False
        Me.cmdDelete.Location = New System.Drawing.Point(388, 141)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(84, 24)
        Me.cmdDelete.TabIndex = 73
        Me.cmdDelete.Tag = "CMD_DEL"
        Me.cmdDelete.Text = "? OK"
        '
        'cmdLocation
        '
        Me.cmdLocation.Enabled = False
        Me.cmdLocation.Location = New System.Drawing.Point(388, 218)
        Me.cmdLocation.Name = "cmdLocation"
        Me.cmdLocation.Size = New System.Drawing.Size(84, 24)
        Me.cmdLocation.TabIndex = 77
        Me.cmdLocation.Tag = "CMD_CHANGE"
        Me.cmdLocation.Text = "? OK"
        '
        'lstMenu
        '
        Me.lstMenu.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName, Me.colType, Me.colLoc, Me.colTechType, Me.colParam})
        Me.lstMenu.FullRowSelect = True
        Me.lstMenu.HideSelection = False
        Me.lstMenu.Location = New System.Drawing.Point(16, 72)
        Me.lstMenu.Name = "lstMenu"
        Me.lstMenu.Size = New System.Drawing.Size(366, 93)
        Me.lstMenu.TabIndex = 70
        Me.lstMenu.UseCompatibleStateImageBehavior = False
        Me.lstMenu.View = System.Windows.Forms.View.Details
        '
        'colName
        '
        Me.colName.Text = "? Name"
        Me.colName.Width = 220
        '
        'colType
        '
        Me.colType.Text = "? Type"
        Me.colType.Width = 120
        '
        'colLoc
        '
        Me.colLoc.Text = "? Location"
        Me.colLoc.Width = 0
        '
        'colTechType
        '
        Me.colTechType.Text = "? TYpe tec"
        Me.colTechType.Width = 0
        '
        'colParam
        '
        Me.colParam.Width = 0
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Location = New System.Drawing.Point(16, 16)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(456, 50)
        Me.Panel5.TabIndex = 7
        '
        'tabSearch
        '
        Me.tabSearch.Controls.Add(Me.txtURLTitle)
        Me.tabSearch.Controls.Add(Me.txtURLFull)
        Me.tabSearch.Controls.Add(Me.txtSearchEngine)
        Me.tabSearch.Controls.Add(Me.LinkLabel9)
        Me.tabSearch.Controls.Add(Me.chkAutoTM)
        Me.tabSearch.Controls.Add(Me.Label25)
        Me.tabSearch.Controls.Add(Me.Label23)
        Me.tabSearch.Controls.Add(Me.Label24)
        Me.tabSearch.Controls.Add(Me.cmdAdd_Search)
        Me.tabSearch.Controls.Add(Me.cmdEdit_Search)
        Me.tabSearch.Controls.Add(Me.cmdDel_Search)
        Me.tabSearch.Controls.Add(Me.lstSearch)
        Me.tabSearch.Controls.Add(Me.Panel10)
        Me.tabSearch.Location = New System.Drawing.Point(4, 40)
        Me.tabSearch.Name = "tabSearch"
        Me.tabSearch.Size = New System.Drawing.Size(488, 271)
        Me.tabSearch.TabIndex = 10
        Me.tabSearch.Tag = "TAB_SEARCH"
        Me.tabSearch.Text = "? Search"
        Me.tabSearch.UseVisualStyleBackColor = True
        '
        'txtURLTitle
        '
        Me.txtURLTitle.Location = New System.Drawing.Point(126, 197)
        Me.txtURLTitle.Name = "txtURLTitle"
        Me.txtURLTitle.Size = New System.Drawing.Size(346, 20)
        Me.txtURLTitle.TabIndex = 89
        '
        'txtURLFull
        '
        Me.txtURLFull.Location = New System.Drawing.Point(126, 223)
        Me.txtURLFull.Name = "txtURLFull"
        Me.txtURLFull.Size = New System.Drawing.Size(346, 20)
        Me.txtURLFull.TabIndex = 87
        '
        'txtSearchEngine
        '
        Me.txtSearchEngine.Location = New System.Drawing.Point(126, 171)
        Me.txtSearchEngine.Name = "txtSearchEngine"
        Me.txtSearchEngine.Size = New System.Drawing.Size(160, 20)
        Me.txtSearchEngine.TabIndex = 86
        '
        'LinkLabel9
        '
        Me.LinkLabel9.Location = New System.Drawing.Point(347, 173)
        Me.LinkLabel9.Name = "LinkLabel9"
        Me.LinkLabel9.Size = New System.Drawing.Size(125, 15)
        Me.LinkLabel9.TabIndex = 91
        Me.LinkLabel9.TabStop = True
        Me.LinkLabel9.Text = "LinkLabel9"
        Me.LinkLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkAutoTM
        '
        Me.chkAutoTM.Location = New System.Drawing.Point(11, 247)
        Me.chkAutoTM.Name = "chkAutoTM"
        Me.chkAutoTM.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkAutoTM.Size = New System.Drawing.Size(129, 21)
        Me.chkAutoTM.TabIndex = 90
        Me.chkAutoTM.Tag = "CHK_AUTOTM"
        Me.chkAutoTM.Text = "chkAutoTM"
        Me.chkAutoTM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAutoTM.UseVisualStyleBackColor = True
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(12, 200)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(26, 13)
        Me.Label25.TabIndex = 88
        Me.Label25.Tag = "LBL_TITLE"
        Me.Label25.Text = "? IP"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(12, 226)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(26, 13)
        Me.Label23.TabIndex = 81
        Me.Label23.Tag = "LBL_FULLTEXT"
        Me.Label23.Text = "? IP"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(12, 174)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(26, 13)
        Me.Label24.TabIndex = 80
        Me.Label24.Tag = "LBL_ENGINE"
        Me.Label24.Text = "? IP"
        '
        'cmdAdd_Search
        '
        Me.cmdAdd_Search.Location = New System.Drawing.Point(388, 81)
        Me.cmdAdd_Search.Name = "cmdAdd_Search"
        Me.cmdAdd_Search.Size = New System.Drawing.Size(84, 24)
        Me.cmdAdd_Search.TabIndex = 83
        Me.cmdAdd_Search.Tag = "CMD_ADD"
        Me.cmdAdd_Search.Text = "? OK"
        '
        'cmdEdit_Search
        '
        Me.cmdEdit_Search.Enabled = False
        Me.cmdEdit_Search.Location = New System.Drawing.Point(388, 111)
        Me.cmdEdit_Search.Name = "cmdEdit_Search"
        Me.cmdEdit_Search.Size = New System.Drawing.Size(84, 24)
        Me.cmdEdit_Search.TabIndex = 84
        Me.cmdEdit_Search.Tag = "CMD_EDIT"
        Me.cmdEdit_Search.Text = "? OK"
        '
        'cmdDel_Search
        '
        Me.cmdDel_Search.Enabled = False
        Me.cmdDel_Search.Location = New System.Drawing.Point(388, 141)
        Me.cmdDel_Search.Name = "cmdDel_Search"
        Me.cmdDel_Search.Size = New System.Drawing.Size(84, 24)
        Me.cmdDel_Search.TabIndex = 85
        Me.cmdDel_Search.Tag = "CMD_DEL"
        Me.cmdDel_Search.Text = "? OK"
        '
        'lstSearch
        '
        Me.lstSearch.CheckBoxes = True
        Me.lstSearch.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colSearchName, Me.colSearchAuto, Me.colSearchTitle, Me.colSearchFull})
        Me.lstSearch.FullRowSelect = True
        Me.lstSearch.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstSearch.HideSelection = False
        Me.lstSearch.Location = New System.Drawing.Point(16, 72)
        Me.lstSearch.Name = "lstSearch"
        Me.lstSearch.Size = New System.Drawing.Size(366, 93)
        Me.lstSearch.TabIndex = 82
        Me.lstSearch.UseCompatibleStateImageBehavior = False
        Me.lstSearch.View = System.Windows.Forms.View.Details
        '
        'colSearchName
        '
        Me.colSearchName.Text = "? Name"
        Me.colSearchName.Width = 300
        '
        'colSearchAuto
        '
        Me.colSearchAuto.Text = "? Type"
        Me.colSearchAuto.Width = 0
        '
        'colSearchTitle
        '
        Me.colSearchTitle.Text = "? Location"
        Me.colSearchTitle.Width = 0
        '
        'colSearchFull
        '
        Me.colSearchFull.Text = "? TYpe tec"
        Me.colSearchFull.Width = 0
        '
        'Panel10
        '
        Me.Panel10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel10.Location = New System.Drawing.Point(16, 16)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(456, 50)
        Me.Panel10.TabIndex = 79
        '
        'tabFTP
        '
        Me.tabFTP.Controls.Add(Me.LinkLabel6)
        Me.tabFTP.Controls.Add(Me.GroupBox1)
        Me.tabFTP.Controls.Add(Me.grpUpload)
        Me.tabFTP.Controls.Add(Me.Panel6)
        Me.tabFTP.Location = New System.Drawing.Point(4, 40)
        Me.tabFTP.Name = "tabFTP"
        Me.tabFTP.Padding = New System.Windows.Forms.Padding(3)
        Me.tabFTP.Size = New System.Drawing.Size(488, 271)
        Me.tabFTP.TabIndex = 6
        Me.tabFTP.Tag = "TAB_FTP"
        Me.tabFTP.Text = "? FTP"
        Me.tabFTP.UseVisualStyleBackColor = True
        '
        'LinkLabel6
        '
        Me.LinkLabel6.Location = New System.Drawing.Point(347, 69)
        Me.LinkLabel6.Name = "LinkLabel6"
        Me.LinkLabel6.Size = New System.Drawing.Size(125, 15)
        Me.LinkLabel6.TabIndex = 34
        Me.LinkLabel6.TabStop = True
        Me.LinkLabel6.Text = "LinkLabel6"
        Me.LinkLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtHTTPPath)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 195)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(456, 61)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Tag = "GRP_DOWNLOAD"
        Me.GroupBox1.Text = "? Download"
        '
        'txtHTTPPath
        '
        Me.txtHTTPPath.Location = New System.Drawing.Point(97, 25)
        Me.txtHTTPPath.Name = "txtHTTPPath"
        Me.txtHTTPPath.Size = New System.Drawing.Size(353, 20)
        Me.txtHTTPPath.TabIndex = 84
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(6, 28)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(79, 13)
        Me.Label13.TabIndex = 17
        Me.Label13.Tag = "LBL_HTTPPATH"
        Me.Label13.Text = "? HTTP Target"
        '
        'grpUpload
        '
        Me.grpUpload.Controls.Add(Me.txtFTPPath)
        Me.grpUpload.Controls.Add(Me.txtFTPSrv)
        Me.grpUpload.Controls.Add(Me.txtFTPPwd)
        Me.grpUpload.Controls.Add(Me.txtFTPUser)
        Me.grpUpload.Controls.Add(Me.Label12)
        Me.grpUpload.Controls.Add(Me.Label11)
        Me.grpUpload.Controls.Add(Me.Label10)
        Me.grpUpload.Controls.Add(Me.Label9)
        Me.grpUpload.Location = New System.Drawing.Point(16, 82)
        Me.grpUpload.Name = "grpUpload"
        Me.grpUpload.Size = New System.Drawing.Size(456, 98)
        Me.grpUpload.TabIndex = 10
        Me.grpUpload.TabStop = False
        Me.grpUpload.Tag = "GRP_UPLOAD"
        Me.grpUpload.Text = "? Upload"
        '
        'txtFTPPath
        '
        Me.txtFTPPath.Location = New System.Drawing.Point(97, 61)
        Me.txtFTPPath.Name = "txtFTPPath"
        Me.txtFTPPath.Size = New System.Drawing.Size(181, 20)
        Me.txtFTPPath.TabIndex = 82
        '
        'txtFTPSrv
        '
        Me.txtFTPSrv.Location = New System.Drawing.Point(97, 27)
        Me.txtFTPSrv.Name = "txtFTPSrv"
        Me.txtFTPSrv.Size = New System.Drawing.Size(181, 20)
        Me.txtFTPSrv.TabIndex = 80
        '
        'txtFTPPwd
        '
        Me.txtFTPPwd.Location = New System.Drawing.Point(360, 61)
        Me.txtFTPPwd.Name = "txtFTPPwd"
        Me.txtFTPPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(111)
        Me.txtFTPPwd.Size = New System.Drawing.Size(90, 20)
        Me.txtFTPPwd.TabIndex = 83
        '
        'txtFTPUser
        '
        Me.txtFTPUser.Location = New System.Drawing.Point(360, 27)
        Me.txtFTPUser.Name = "txtFTPUser"
        Me.txtFTPUser.Size = New System.Drawing.Size(90, 20)
        Me.txtFTPUser.TabIndex = 81
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(284, 64)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(59, 13)
        Me.Label12.TabIndex = 12
        Me.Label12.Tag = "LBL_FTPPWD"
        Me.Label12.Text = "? FTP pwd"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(284, 30)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(61, 13)
        Me.Label11.TabIndex = 11
        Me.Label11.Tag = "LBL_FTPUSER"
        Me.Label11.Text = "? FTP User"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 64)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(65, 13)
        Me.Label10.TabIndex = 10
        Me.Label10.Tag = "LBL_FTPPATH"
        Me.Label10.Text = "? FTP folder"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 30)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(68, 13)
        Me.Label9.TabIndex = 9
        Me.Label9.Tag = "LBL_FTPSRV"
        Me.Label9.Text = "? FTP server"
        '
        'Panel6
        '
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Location = New System.Drawing.Point(16, 16)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(456, 50)
        Me.Panel6.TabIndex = 8
        '
        'tabTS
        '
        Me.tabTS.Controls.Add(Me.LinkLabel7)
        Me.tabTS.Controls.Add(Me.cmdGoTS)
        Me.tabTS.Controls.Add(Me.grpTS)
        Me.tabTS.Controls.Add(Me.Label16)
        Me.tabTS.Controls.Add(Me.Panel9)
        Me.tabTS.Location = New System.Drawing.Point(4, 40)
        Me.tabTS.Name = "tabTS"
        Me.tabTS.Padding = New System.Windows.Forms.Padding(3)
        Me.tabTS.Size = New System.Drawing.Size(488, 271)
        Me.tabTS.TabIndex = 9
        Me.tabTS.Tag = "TAB_TS"
        Me.tabTS.Text = "? Teamspeak"
        Me.tabTS.UseVisualStyleBackColor = True
        '
        'LinkLabel7
        '
        Me.LinkLabel7.Location = New System.Drawing.Point(347, 68)
        Me.LinkLabel7.Name = "LinkLabel7"
        Me.LinkLabel7.Size = New System.Drawing.Size(125, 15)
        Me.LinkLabel7.TabIndex = 98
        Me.LinkLabel7.TabStop = True
        Me.LinkLabel7.Text = "LinkLabel7"
        Me.LinkLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdGoTS
        '
        Me.cmdGoTS.Location = New System.Drawing.Point(154, 230)
        Me.cmdGoTS.Name = "cmdGoTS"
        Me.cmdGoTS.Size = New System.Drawing.Size(181, 24)
        Me.cmdGoTS.TabIndex = 97
        Me.cmdGoTS.Tag = "CMD_TS"
        Me.cmdGoTS.Text = "? Go to TS"
        '
        'grpTS
        '
        Me.grpTS.Controls.Add(Me.txtTSLogin)
        Me.grpTS.Controls.Add(Me.txtTSPwd)
        Me.grpTS.Controls.Add(Me.txtTSPort)
        Me.grpTS.Controls.Add(Me.txtTSChannel)
        Me.grpTS.Controls.Add(Me.txtTSServer)
        Me.grpTS.Controls.Add(Me.txtTSNick)
        Me.grpTS.Controls.Add(Me.Label21)
        Me.grpTS.Controls.Add(Me.Label22)
        Me.grpTS.Controls.Add(Me.Label20)
        Me.grpTS.Controls.Add(Me.Label17)
        Me.grpTS.Controls.Add(Me.cmdResetTS)
        Me.grpTS.Controls.Add(Me.Label19)
        Me.grpTS.Controls.Add(Me.Label18)
        Me.grpTS.Location = New System.Drawing.Point(16, 86)
        Me.grpTS.Name = "grpTS"
        Me.grpTS.Size = New System.Drawing.Size(456, 138)
        Me.grpTS.TabIndex = 45
        Me.grpTS.TabStop = False
        Me.grpTS.Tag = "GRP_TS"
        Me.grpTS.Text = "? Params"
        '
        'txtTSLogin
        '
        Me.txtTSLogin.Location = New System.Drawing.Point(93, 74)
        Me.txtTSLogin.Name = "txtTSLogin"
        Me.txtTSLogin.Size = New System.Drawing.Size(134, 20)
        Me.txtTSLogin.TabIndex = 94
        '
        'txtTSPwd
        '
        Me.txtTSPwd.Location = New System.Drawing.Point(344, 74)
        Me.txtTSPwd.Name = "txtTSPwd"
        Me.txtTSPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(111)
        Me.txtTSPwd.Size = New System.Drawing.Size(102, 20)
        Me.txtTSPwd.TabIndex = 95
        '
        'txtTSPort
        '
        Me.txtTSPort.Location = New System.Drawing.Point(344, 22)
        Me.txtTSPort.Name = "txtTSPort"
        Me.txtTSPort.Size = New System.Drawing.Size(102, 20)
        Me.txtTSPort.TabIndex = 91
        '
        'txtTSChannel
        '
        Me.txtTSChannel.Location = New System.Drawing.Point(93, 48)
        Me.txtTSChannel.Name = "txtTSChannel"
        Me.txtTSChannel.Size = New System.Drawing.Size(134, 20)
        Me.txtTSChannel.TabIndex = 92
        '
        'txtTSServer
        '
        Me.txtTSServer.Location = New System.Drawing.Point(93, 22)
        Me.txtTSServer.Name = "txtTSServer"
        Me.txtTSServer.Size = New System.Drawing.Size(134, 20)
        Me.txtTSServer.TabIndex = 90
        '
        'txtTSNick
        '
        Me.txtTSNick.Location = New System.Drawing.Point(344, 48)
        Me.txtTSNick.Name = "txtTSNick"
        Me.txtTSNick.Size = New System.Drawing.Size(102, 20)
        Me.txtTSNick.TabIndex = 93
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(242, 77)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(37, 13)
        Me.Label21.TabIndex = 48
        Me.Label21.Tag = "LBL_FTPPWD"
        Me.Label21.Text = "? Pwd"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(6, 77)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(59, 13)
        Me.Label22.TabIndex = 47
        Me.Label22.Tag = "LBL_FTPUSER"
        Me.Label22.Text = "? TS Login"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(242, 25)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(35, 13)
        Me.Label20.TabIndex = 45
        Me.Label20.Tag = "LBL_TSPORT"
        Me.Label20.Text = "? Port"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(242, 51)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(64, 13)
        Me.Label17.TabIndex = 41
        Me.Label17.Tag = "LBL_TSNICK"
        Me.Label17.Text = "? Nickname"
        '
        'cmdResetTS
        '
        Me.cmdResetTS.Location = New System.Drawing.Point(265, 105)
        Me.cmdResetTS.Name = "cmdResetTS"
        Me.cmdResetTS.Size = New System.Drawing.Size(181, 24)
        Me.cmdResetTS.TabIndex = 96
        Me.cmdResetTS.Tag = "CMD_RESET"
        Me.cmdResetTS.Text = "? Reset"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(6, 25)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(62, 13)
        Me.Label19.TabIndex = 39
        Me.Label19.Tag = "LBL_TSSRV"
        Me.Label19.Text = "? TS server"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(6, 51)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(71, 13)
        Me.Label18.TabIndex = 40
        Me.Label18.Tag = "LBL_TSCHAN"
        Me.Label18.Text = "? TS channel"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(40, 94)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(404, 45)
        Me.Label16.TabIndex = 36
        Me.Label16.Tag = "LBL_NOTS"
        Me.Label16.Text = "?? United"
        '
        'Panel9
        '
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel9.Location = New System.Drawing.Point(16, 16)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(456, 50)
        Me.Panel9.TabIndex = 35
        '
        'dlgExe
        '
        Me.dlgExe.DefaultExt = "*.exe"
        Me.dlgExe.Filter = "Exe files (*.exe)|*.exe|All files (*.*)|*.*"
        Me.dlgExe.ReadOnlyChecked = True
        Me.dlgExe.ShowReadOnly = True
        '
        'frmOptions
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(512, 378)
        Me.Controls.Add(Me.tabOptions)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "FRM_OPTIONS"
        Me.Text = "? Options"
        Me.tabTMUP.ResumeLayout(False)
        Me.tabTMUP.PerformLayout()
        Me.tabProxy.ResumeLayout(False)
        Me.tabProxy.PerformLayout()
        Me.tabLangSkin.ResumeLayout(False)
        Me.tabLangSkin.PerformLayout()
        Me.tabPath.ResumeLayout(False)
        Me.tabPath.PerformLayout()
        Me.tabAutoUpdate.ResumeLayout(False)
        Me.tabAutoUpdate.PerformLayout()
        Me.tabOptions.ResumeLayout(False)
        Me.tabUnited.ResumeLayout(False)
        Me.tabUnited.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.tabCompat.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.tabMenu.ResumeLayout(False)
        Me.tabMenu.PerformLayout()
        Me.tabSearch.ResumeLayout(False)
        Me.tabSearch.PerformLayout()
        Me.tabFTP.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grpUpload.ResumeLayout(False)
        Me.grpUpload.PerformLayout()
        Me.tabTS.ResumeLayout(False)
        Me.grpTS.ResumeLayout(False)
        Me.grpTS.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
