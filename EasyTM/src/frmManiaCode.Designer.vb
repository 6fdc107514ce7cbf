<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmManiaCode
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.tabCtrl = New System.Windows.Forms.TabControl
        Me.tabFile = New System.Windows.Forms.TabPage
        Me.lstFile = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ctrlMCItem = New EasyTM.usrMCItem
        Me.Label1 = New System.Windows.Forms.Label
        Me.tabURL = New System.Windows.Forms.TabPage
        Me.Label2 = New System.Windows.Forms.Label
        Me.tabDetails = New System.Windows.Forms.TabPage
        Me.txtMsgEnd = New System.Windows.Forms.TextBox
        Me.txtMsgStart = New System.Windows.Forms.TextBox
        Me.chkMsgEnd = New System.Windows.Forms.CheckBox
        Me.chkMsgStart = New System.Windows.Forms.CheckBox
        Me.lblMCFileName = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtMCName = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.tabReg = New System.Windows.Forms.TabPage
        Me.chkNoReg = New System.Windows.Forms.CheckBox
        Me.cmdCalc = New System.Windows.Forms.Button
        Me.grpBenef = New System.Windows.Forms.GroupBox
        Me.txtMCIncome = New System.Windows.Forms.TextBox
        Me.txtMCLogin = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.cmdMCAdd = New System.Windows.Forms.Button
        Me.cmdMCDelete = New System.Windows.Forms.Button
        Me.lstBenef = New System.Windows.Forms.ListView
        Me.colLogin = New System.Windows.Forms.ColumnHeader
        Me.colPrice = New System.Windows.Forms.ColumnHeader
        Me.txtPrice = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.tabIndexPage = New System.Windows.Forms.TabPage
        Me.Label5 = New System.Windows.Forms.Label
        Me.tabExec = New System.Windows.Forms.TabPage
        Me.Label12 = New System.Windows.Forms.Label
        Me.lstRes = New System.Windows.Forms.ListBox
        Me.lnkFTP = New System.Windows.Forms.LinkLabel
        Me.lblFTP = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtFTPSub = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.cmdGo = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmdNext = New System.Windows.Forms.Button
        Me.cmdBack = New System.Windows.Forms.Button
        Me.lnkHelp = New System.Windows.Forms.LinkLabel
        Me.lnkLogin = New System.Windows.Forms.LinkLabel
        Me.tabCtrl.SuspendLayout()
        Me.tabFile.SuspendLayout()
        Me.tabURL.SuspendLayout()
        Me.tabDetails.SuspendLayout()
        Me.tabReg.SuspendLayout()
        Me.grpBenef.SuspendLayout()
        Me.tabIndexPage.SuspendLayout()
        Me.tabExec.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Location = New System.Drawing.Point(12, 16)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(580, 50)
        Me.Panel1.TabIndex = 13
        '
        'tabCtrl
        '
        Me.tabCtrl.Controls.Add(Me.tabFile)
        Me.tabCtrl.Controls.Add(Me.tabURL)
        Me.tabCtrl.Controls.Add(Me.tabDetails)
        Me.tabCtrl.Controls.Add(Me.tabReg)
        Me.tabCtrl.Controls.Add(Me.tabIndexPage)
        Me.tabCtrl.Controls.Add(Me.tabExec)
        Me.tabCtrl.Location = New System.Drawing.Point(12, 81)
        Me.tabCtrl.Name = "tabCtrl"
        Me.tabCtrl.SelectedIndex = 0
        Me.tabCtrl.Size = New System.Drawing.Size(580, 320)
        Me.tabCtrl.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tabCtrl.TabIndex = 14
        '
        'tabFile
        '
        Me.tabFile.Controls.Add(Me.lstFile)
        Me.tabFile.Controls.Add(Me.ctrlMCItem)
        Me.tabFile.Controls.Add(Me.Label1)
        Me.tabFile.Location = New System.Drawing.Point(4, 22)
        Me.tabFile.Name = "tabFile"
        Me.tabFile.Padding = New System.Windows.Forms.Padding(3)
        Me.tabFile.Size = New System.Drawing.Size(572, 294)
        Me.tabFile.TabIndex = 0
        Me.tabFile.Tag = "TAB_FILE"
        Me.tabFile.Text = "? File"
        Me.tabFile.UseVisualStyleBackColor = True
        '
        'lstFile
        '
        Me.lstFile.AllowDrop = True
        Me.lstFile.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.lstFile.FullRowSelect = True
        Me.lstFile.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstFile.Location = New System.Drawing.Point(11, 24)
        Me.lstFile.MultiSelect = False
        Me.lstFile.Name = "lstFile"
        Me.lstFile.Size = New System.Drawing.Size(550, 130)
        Me.lstFile.TabIndex = 2
        Me.lstFile.UseCompatibleStateImageBehavior = False
        Me.lstFile.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Width = 480
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Width = 50
        '
        'ctrlMCItem
        '
        Me.ctrlMCItem.Location = New System.Drawing.Point(11, 160)
        Me.ctrlMCItem.MCItem = Nothing
        Me.ctrlMCItem.Name = "ctrlMCItem"
        Me.ctrlMCItem.Size = New System.Drawing.Size(550, 128)
        Me.ctrlMCItem.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Tag = "LBL_FILE"
        Me.Label1.Text = "Label1"
        '
        'tabURL
        '
        Me.tabURL.Controls.Add(Me.Label2)
        Me.tabURL.Location = New System.Drawing.Point(4, 22)
        Me.tabURL.Name = "tabURL"
        Me.tabURL.Padding = New System.Windows.Forms.Padding(3)
        Me.tabURL.Size = New System.Drawing.Size(572, 294)
        Me.tabURL.TabIndex = 1
        Me.tabURL.Tag = "TAB_URL"
        Me.tabURL.Text = "? URL"
        Me.tabURL.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Tag = "LBL_URL"
        Me.Label2.Text = "Label2"
        '
        'tabDetails
        '
        Me.tabDetails.Controls.Add(Me.txtMsgEnd)
        Me.tabDetails.Controls.Add(Me.txtMsgStart)
        Me.tabDetails.Controls.Add(Me.chkMsgEnd)
        Me.tabDetails.Controls.Add(Me.chkMsgStart)
        Me.tabDetails.Controls.Add(Me.lblMCFileName)
        Me.tabDetails.Controls.Add(Me.Label3)
        Me.tabDetails.Controls.Add(Me.txtMCName)
        Me.tabDetails.Controls.Add(Me.Label8)
        Me.tabDetails.Controls.Add(Me.Label7)
        Me.tabDetails.Location = New System.Drawing.Point(4, 22)
        Me.tabDetails.Name = "tabDetails"
        Me.tabDetails.Size = New System.Drawing.Size(572, 294)
        Me.tabDetails.TabIndex = 2
        Me.tabDetails.Tag = "TAB_DETAILS"
        Me.tabDetails.Text = "? Details"
        Me.tabDetails.UseVisualStyleBackColor = True
        '
        'txtMsgEnd
        '
        Me.txtMsgEnd.Location = New System.Drawing.Point(123, 214)
        Me.txtMsgEnd.Multiline = True
        Me.txtMsgEnd.Name = "txtMsgEnd"
        Me.txtMsgEnd.Size = New System.Drawing.Size(334, 46)
        Me.txtMsgEnd.TabIndex = 8
        '
        'txtMsgStart
        '
        Me.txtMsgStart.Location = New System.Drawing.Point(123, 139)
        Me.txtMsgStart.Multiline = True
        Me.txtMsgStart.Name = "txtMsgStart"
        Me.txtMsgStart.Size = New System.Drawing.Size(334, 46)
        Me.txtMsgStart.TabIndex = 7
        '
        'chkMsgEnd
        '
        Me.chkMsgEnd.AutoSize = True
        Me.chkMsgEnd.Location = New System.Drawing.Point(87, 191)
        Me.chkMsgEnd.Name = "chkMsgEnd"
        Me.chkMsgEnd.Size = New System.Drawing.Size(83, 17)
        Me.chkMsgEnd.TabIndex = 6
        Me.chkMsgEnd.Tag = "CHK_MSGEND"
        Me.chkMsgEnd.Text = "chkMsgEnd"
        Me.chkMsgEnd.UseVisualStyleBackColor = True
        '
        'chkMsgStart
        '
        Me.chkMsgStart.AutoSize = True
        Me.chkMsgStart.Location = New System.Drawing.Point(87, 116)
        Me.chkMsgStart.Name = "chkMsgStart"
        Me.chkMsgStart.Size = New System.Drawing.Size(86, 17)
        Me.chkMsgStart.TabIndex = 4
        Me.chkMsgStart.Tag = "CHK_MSGSTART"
        Me.chkMsgStart.Text = "chkMsgStart"
        Me.chkMsgStart.UseVisualStyleBackColor = True
        '
        'lblMCFileName
        '
        Me.lblMCFileName.AutoSize = True
        Me.lblMCFileName.Location = New System.Drawing.Point(201, 76)
        Me.lblMCFileName.Name = "lblMCFileName"
        Me.lblMCFileName.Size = New System.Drawing.Size(39, 13)
        Me.lblMCFileName.TabIndex = 9
        Me.lblMCFileName.Tag = ""
        Me.lblMCFileName.Text = "Label9"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Tag = "LBL_DETAILS"
        Me.Label3.Text = "Label3"
        '
        'txtMCName
        '
        Me.txtMCName.Location = New System.Drawing.Point(204, 49)
        Me.txtMCName.Name = "txtMCName"
        Me.txtMCName.Size = New System.Drawing.Size(161, 20)
        Me.txtMCName.TabIndex = 7
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(86, 76)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(39, 13)
        Me.Label8.TabIndex = 8
        Me.Label8.Tag = "LBL_MCFILENAME"
        Me.Label8.Text = "Label8"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(86, 52)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(39, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Tag = "LBL_MCNAME"
        Me.Label7.Text = "Label7"
        '
        'tabReg
        '
        Me.tabReg.Controls.Add(Me.lnkLogin)
        Me.tabReg.Controls.Add(Me.chkNoReg)
        Me.tabReg.Controls.Add(Me.cmdCalc)
        Me.tabReg.Controls.Add(Me.grpBenef)
        Me.tabReg.Controls.Add(Me.txtPrice)
        Me.tabReg.Controls.Add(Me.Label9)
        Me.tabReg.Controls.Add(Me.Label4)
        Me.tabReg.Location = New System.Drawing.Point(4, 22)
        Me.tabReg.Name = "tabReg"
        Me.tabReg.Size = New System.Drawing.Size(572, 294)
        Me.tabReg.TabIndex = 3
        Me.tabReg.Tag = "TAB_REGISTER"
        Me.tabReg.Text = "? register"
        Me.tabReg.UseVisualStyleBackColor = True
        '
        'chkNoReg
        '
        Me.chkNoReg.AutoSize = True
        Me.chkNoReg.Location = New System.Drawing.Point(117, 39)
        Me.chkNoReg.Name = "chkNoReg"
        Me.chkNoReg.Size = New System.Drawing.Size(74, 17)
        Me.chkNoReg.TabIndex = 78
        Me.chkNoReg.Tag = "CHK_NOREG"
        Me.chkNoReg.Text = "? Register"
        Me.chkNoReg.UseVisualStyleBackColor = True
        '
        'cmdCalc
        '
        Me.cmdCalc.Location = New System.Drawing.Point(340, 88)
        Me.cmdCalc.Name = "cmdCalc"
        Me.cmdCalc.Size = New System.Drawing.Size(84, 20)
        Me.cmdCalc.TabIndex = 77
        Me.cmdCalc.Tag = "CMD_CALC"
        Me.cmdCalc.Text = "? calc"
        '
        'grpBenef
        '
        Me.grpBenef.Controls.Add(Me.txtMCIncome)
        Me.grpBenef.Controls.Add(Me.txtMCLogin)
        Me.grpBenef.Controls.Add(Me.Label11)
        Me.grpBenef.Controls.Add(Me.Label10)
        Me.grpBenef.Controls.Add(Me.cmdMCAdd)
        Me.grpBenef.Controls.Add(Me.cmdMCDelete)
        Me.grpBenef.Controls.Add(Me.lstBenef)
        Me.grpBenef.Location = New System.Drawing.Point(148, 124)
        Me.grpBenef.Name = "grpBenef"
        Me.grpBenef.Size = New System.Drawing.Size(276, 139)
        Me.grpBenef.TabIndex = 12
        Me.grpBenef.TabStop = False
        Me.grpBenef.Tag = "GRP_BENEFICIAL"
        Me.grpBenef.Text = "? Benef"
        '
        'txtMCIncome
        '
        Me.txtMCIncome.Location = New System.Drawing.Point(126, 110)
        Me.txtMCIncome.Name = "txtMCIncome"
        Me.txtMCIncome.Size = New System.Drawing.Size(50, 20)
        Me.txtMCIncome.TabIndex = 80
        Me.txtMCIncome.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtMCLogin
        '
        Me.txtMCLogin.Location = New System.Drawing.Point(15, 110)
        Me.txtMCLogin.Name = "txtMCLogin"
        Me.txtMCLogin.Size = New System.Drawing.Size(101, 20)
        Me.txtMCLogin.TabIndex = 79
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(123, 94)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(45, 13)
        Me.Label11.TabIndex = 78
        Me.Label11.Tag = "LBL_MCINCOME"
        Me.Label11.Text = "Label11"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 94)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(45, 13)
        Me.Label10.TabIndex = 77
        Me.Label10.Tag = "LBL_MCLOGIN"
        Me.Label10.Text = "Label10"
        '
        'cmdMCAdd
        '
        Me.cmdMCAdd.Location = New System.Drawing.Point(181, 110)
        Me.cmdMCAdd.Name = "cmdMCAdd"
        Me.cmdMCAdd.Size = New System.Drawing.Size(84, 20)
        Me.cmdMCAdd.TabIndex = 74
        Me.cmdMCAdd.Tag = "CMD_ADD"
        Me.cmdMCAdd.Text = "? Add"
        '
        'cmdMCDelete
        '
        Me.cmdMCDelete.Enabled = False
        Me.cmdMCDelete.Location = New System.Drawing.Point(181, 71)
        Me.cmdMCDelete.Name = "cmdMCDelete"
        Me.cmdMCDelete.Size = New System.Drawing.Size(84, 20)
        Me.cmdMCDelete.TabIndex = 76
        Me.cmdMCDelete.Tag = "CMD_DEL"
        Me.cmdMCDelete.Text = "? Del"
        '
        'lstBenef
        '
        Me.lstBenef.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colLogin, Me.colPrice})
        Me.lstBenef.FullRowSelect = True
        Me.lstBenef.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstBenef.Location = New System.Drawing.Point(15, 19)
        Me.lstBenef.Name = "lstBenef"
        Me.lstBenef.Size = New System.Drawing.Size(160, 72)
        Me.lstBenef.TabIndex = 0
        Me.lstBenef.UseCompatibleStateImageBehavior = False
        Me.lstBenef.View = System.Windows.Forms.View.Details
        '
        'colLogin
        '
        Me.colLogin.Width = 80
        '
        'colPrice
        '
        Me.colPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colPrice.Width = 50
        '
        'txtPrice
        '
        Me.txtPrice.Location = New System.Drawing.Point(263, 88)
        Me.txtPrice.Name = "txtPrice"
        Me.txtPrice.Size = New System.Drawing.Size(61, 20)
        Me.txtPrice.TabIndex = 11
        Me.txtPrice.Text = "10"
        Me.txtPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(145, 91)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(39, 13)
        Me.Label9.TabIndex = 10
        Me.Label9.Tag = "LBL_MCPRICE"
        Me.Label9.Text = "Label9"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Tag = "LBL_REGISTER"
        Me.Label4.Text = "Label4"
        '
        'tabIndexPage
        '
        Me.tabIndexPage.Controls.Add(Me.Label5)
        Me.tabIndexPage.Location = New System.Drawing.Point(4, 22)
        Me.tabIndexPage.Name = "tabIndexPage"
        Me.tabIndexPage.Size = New System.Drawing.Size(572, 294)
        Me.tabIndexPage.TabIndex = 4
        Me.tabIndexPage.Tag = "TAB_INDEX"
        Me.tabIndexPage.Text = "? Index"
        Me.tabIndexPage.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Tag = "LBL_INDEX"
        Me.Label5.Text = "Label5"
        '
        'tabExec
        '
        Me.tabExec.Controls.Add(Me.Label12)
        Me.tabExec.Controls.Add(Me.lstRes)
        Me.tabExec.Controls.Add(Me.lnkFTP)
        Me.tabExec.Controls.Add(Me.lblFTP)
        Me.tabExec.Controls.Add(Me.Label13)
        Me.tabExec.Controls.Add(Me.txtFTPSub)
        Me.tabExec.Controls.Add(Me.Label14)
        Me.tabExec.Controls.Add(Me.cmdGo)
        Me.tabExec.Controls.Add(Me.Label6)
        Me.tabExec.Location = New System.Drawing.Point(4, 22)
        Me.tabExec.Name = "tabExec"
        Me.tabExec.Size = New System.Drawing.Size(572, 294)
        Me.tabExec.TabIndex = 5
        Me.tabExec.Tag = "TAB_EXEC"
        Me.tabExec.Text = "? Go"
        Me.tabExec.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(315, 69)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(44, 13)
        Me.Label12.TabIndex = 23
        Me.Label12.Tag = "LBL_FTPSUB2"
        Me.Label12.Text = "?ftpSub"
        '
        'lstRes
        '
        Me.lstRes.FormattingEnabled = True
        Me.lstRes.Location = New System.Drawing.Point(177, 203)
        Me.lstRes.Name = "lstRes"
        Me.lstRes.Size = New System.Drawing.Size(218, 82)
        Me.lstRes.TabIndex = 22
        Me.lstRes.Visible = False
        '
        'lnkFTP
        '
        Me.lnkFTP.AutoSize = True
        Me.lnkFTP.Location = New System.Drawing.Point(447, 45)
        Me.lnkFTP.Name = "lnkFTP"
        Me.lnkFTP.Size = New System.Drawing.Size(36, 13)
        Me.lnkFTP.TabIndex = 21
        Me.lnkFTP.TabStop = True
        Me.lnkFTP.Tag = "LNK_FTP"
        Me.lnkFTP.Text = "? FTP"
        '
        'lblFTP
        '
        Me.lblFTP.AutoSize = True
        Me.lblFTP.Location = New System.Drawing.Point(220, 45)
        Me.lblFTP.Name = "lblFTP"
        Me.lblFTP.Size = New System.Drawing.Size(39, 13)
        Me.lblFTP.TabIndex = 20
        Me.lblFTP.Tag = ""
        Me.lblFTP.Text = "Label9"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(72, 69)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(44, 13)
        Me.Label13.TabIndex = 19
        Me.Label13.Tag = "LBL_FTPSUB"
        Me.Label13.Text = "?ftpSub"
        '
        'txtFTPSub
        '
        Me.txtFTPSub.Location = New System.Drawing.Point(223, 66)
        Me.txtFTPSub.Name = "txtFTPSub"
        Me.txtFTPSub.Size = New System.Drawing.Size(82, 20)
        Me.txtFTPSub.TabIndex = 18
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(72, 45)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(28, 13)
        Me.Label14.TabIndex = 17
        Me.Label14.Tag = "LBL_FTP"
        Me.Label14.Text = "? ftp"
        '
        'cmdGo
        '
        Me.cmdGo.Location = New System.Drawing.Point(177, 118)
        Me.cmdGo.Name = "cmdGo"
        Me.cmdGo.Size = New System.Drawing.Size(218, 50)
        Me.cmdGo.TabIndex = 16
        Me.cmdGo.Tag = "CMD_GO"
        Me.cmdGo.Text = "?Go"
        Me.cmdGo.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(39, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Tag = "LBL_EXEC"
        Me.Label6.Text = "Label6"
        '
        'cmdNext
        '
        Me.cmdNext.Location = New System.Drawing.Point(466, 403)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(126, 30)
        Me.cmdNext.TabIndex = 15
        Me.cmdNext.Tag = "CMD_NEXT"
        Me.cmdNext.Text = "? Next"
        Me.cmdNext.UseVisualStyleBackColor = True
        '
        'cmdBack
        '
        Me.cmdBack.Location = New System.Drawing.Point(334, 403)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.Size = New System.Drawing.Size(126, 30)
        Me.cmdBack.TabIndex = 16
        Me.cmdBack.Tag = "CMD_BACK"
        Me.cmdBack.Text = "? Back"
        Me.cmdBack.UseVisualStyleBackColor = True
        '
        'lnkHelp
        '
        Me.lnkHelp.Location = New System.Drawing.Point(12, 411)
        Me.lnkHelp.Name = "lnkHelp"
        Me.lnkHelp.Size = New System.Drawing.Size(172, 15)
        Me.lnkHelp.TabIndex = 35
        Me.lnkHelp.TabStop = True
        Me.lnkHelp.Text = "lnkHelp"
        Me.lnkHelp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lnkLogin
        '
        Me.lnkLogin.AutoSize = True
        Me.lnkLogin.Location = New System.Drawing.Point(145, 59)
        Me.lnkLogin.Name = "lnkLogin"
        Me.lnkLogin.Size = New System.Drawing.Size(38, 13)
        Me.lnkLogin.TabIndex = 79
        Me.lnkLogin.TabStop = True
        Me.lnkLogin.Tag = "LNK_LOGIN"
        Me.lnkLogin.Text = "? login"
        '
        'frmManiaCode
        '
        Me.AllowDrop = True
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(604, 443)
        Me.Controls.Add(Me.lnkHelp)
        Me.Controls.Add(Me.cmdBack)
        Me.Controls.Add(Me.cmdNext)
        Me.Controls.Add(Me.tabCtrl)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmManiaCode"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.Text = "ManiaCode Wizard"
        Me.tabCtrl.ResumeLayout(False)
        Me.tabFile.ResumeLayout(False)
        Me.tabFile.PerformLayout()
        Me.tabURL.ResumeLayout(False)
        Me.tabURL.PerformLayout()
        Me.tabDetails.ResumeLayout(False)
        Me.tabDetails.PerformLayout()
        Me.tabReg.ResumeLayout(False)
        Me.tabReg.PerformLayout()
        Me.grpBenef.ResumeLayout(False)
        Me.grpBenef.PerformLayout()
        Me.tabIndexPage.ResumeLayout(False)
        Me.tabIndexPage.PerformLayout()
        Me.tabExec.ResumeLayout(False)
        Me.tabExec.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents tabCtrl As System.Windows.Forms.TabControl
    Friend WithEvents tabFile As System.Windows.Forms.TabPage
    Friend WithEvents tabURL As System.Windows.Forms.TabPage
    Friend WithEvents tabDetails As System.Windows.Forms.TabPage
    Friend WithEvents tabReg As System.Windows.Forms.TabPage
    Friend WithEvents tabIndexPage As System.Windows.Forms.TabPage
    Friend WithEvents tabExec As System.Windows.Forms.TabPage
    Friend WithEvents cmdNext As System.Windows.Forms.Button
    Friend WithEvents cmdBack As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkMsgStart As System.Windows.Forms.CheckBox
    Friend WithEvents txtMsgEnd As System.Windows.Forms.TextBox
    Friend WithEvents txtMsgStart As System.Windows.Forms.TextBox
    Friend WithEvents chkMsgEnd As System.Windows.Forms.CheckBox
    Friend WithEvents lblMCFileName As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtMCName As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtPrice As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents grpBenef As System.Windows.Forms.GroupBox
    Friend WithEvents lstBenef As System.Windows.Forms.ListView
    Friend WithEvents colLogin As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPrice As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtMCIncome As System.Windows.Forms.TextBox
    Friend WithEvents txtMCLogin As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmdMCAdd As System.Windows.Forms.Button
    Friend WithEvents cmdMCDelete As System.Windows.Forms.Button
    Friend WithEvents lnkHelp As System.Windows.Forms.LinkLabel
    Friend WithEvents cmdCalc As System.Windows.Forms.Button
    Friend WithEvents cmdGo As System.Windows.Forms.Button
    Friend WithEvents lblFTP As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtFTPSub As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lnkFTP As System.Windows.Forms.LinkLabel
    Friend WithEvents ctrlMCItem As EasyTM.usrMCItem
    Friend WithEvents lstFile As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lstRes As System.Windows.Forms.ListBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents chkNoReg As System.Windows.Forms.CheckBox
    Friend WithEvents lnkLogin As System.Windows.Forms.LinkLabel
End Class
