<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSaver
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents colAction As System.Windows.Forms.ColumnHeader
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmdSuppr As System.Windows.Forms.Button

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lstConf = New System.Windows.Forms.ListView
        Me.colAction = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cmdBackup = New System.Windows.Forms.Button
        Me.cmdSuppr = New System.Windows.Forms.Button
        Me.cmdRestore = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblPath = New System.Windows.Forms.Label
        Me.cmdChange = New System.Windows.Forms.Button
        Me.txtBackup = New System.Windows.Forms.TextBox
        Me.chkBackup = New System.Windows.Forms.CheckBox
        Me.lblInfo = New System.Windows.Forms.Label
        Me.cmdOpen = New System.Windows.Forms.Button
        Me.dlgDir = New System.Windows.Forms.FolderBrowserDialog
        Me.ctrlGame = New EasyTM.usrGameSelector
        Me.lnkHelp = New System.Windows.Forms.LinkLabel
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstConf
        '
        Me.lstConf.AutoArrange = False
        Me.lstConf.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colAction})
        Me.lstConf.FullRowSelect = True
        Me.lstConf.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstConf.HideSelection = False
        Me.lstConf.Location = New System.Drawing.Point(13, 138)
        Me.lstConf.MultiSelect = False
        Me.lstConf.Name = "lstConf"
        Me.lstConf.Size = New System.Drawing.Size(268, 128)
        Me.lstConf.TabIndex = 0
        Me.lstConf.UseCompatibleStateImageBehavior = False
        Me.lstConf.View = System.Windows.Forms.View.Details
        '
        'colAction
        '
        Me.colAction.Width = 230
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Location = New System.Drawing.Point(13, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(472, 50)
        Me.Panel1.TabIndex = 1
        '
        'cmdBackup
        '
        Me.cmdBackup.Location = New System.Drawing.Point(309, 142)
        Me.cmdBackup.Name = "cmdBackup"
        Me.cmdBackup.Size = New System.Drawing.Size(172, 24)
        Me.cmdBackup.TabIndex = 2
        Me.cmdBackup.Tag = "CMD_BACK"
        Me.cmdBackup.Text = "? Backup"
        '
        'cmdSuppr
        '
        Me.cmdSuppr.Location = New System.Drawing.Point(309, 198)
        Me.cmdSuppr.Name = "cmdSuppr"
        Me.cmdSuppr.Size = New System.Drawing.Size(172, 24)
        Me.cmdSuppr.TabIndex = 4
        Me.cmdSuppr.Tag = "CMD_SUP"
        Me.cmdSuppr.Text = "? Supprimer"
        '
        'cmdRestore
        '
        Me.cmdRestore.Location = New System.Drawing.Point(309, 242)
        Me.cmdRestore.Name = "cmdRestore"
        Me.cmdRestore.Size = New System.Drawing.Size(172, 24)
        Me.cmdRestore.TabIndex = 7
        Me.cmdRestore.Tag = "CMD_RESTORE"
        Me.cmdRestore.Text = "? Restaurer"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblPath)
        Me.GroupBox1.Controls.Add(Me.cmdChange)
        Me.GroupBox1.Controls.Add(Me.txtBackup)
        Me.GroupBox1.Controls.Add(Me.chkBackup)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(13, 270)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(472, 104)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Tag = "GRP_AUTO"
        Me.GroupBox1.Text = "? Auto"
        '
        'lblPath
        '
        Me.lblPath.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblPath.Location = New System.Drawing.Point(12, 52)
        Me.lblPath.Name = "lblPath"
        Me.lblPath.Size = New System.Drawing.Size(76, 16)
        Me.lblPath.TabIndex = 14
        Me.lblPath.Tag = "LAB_FOLDER"
        Me.lblPath.Text = "Label1"
        '
        'cmdChange
        '
        Me.cmdChange.Location = New System.Drawing.Point(332, 72)
        Me.cmdChange.Name = "cmdChange"
        Me.cmdChange.Size = New System.Drawing.Size(128, 24)
        Me.cmdChange.TabIndex = 12
        Me.cmdChange.Tag = "CMD_CHANGE"
        Me.cmdChange.Text = "? OK"
        '
        'txtBackup
        '
        Me.txtBackup.Location = New System.Drawing.Point(88, 48)
        Me.txtBackup.Name = "txtBackup"
        Me.txtBackup.ReadOnly = True
        Me.txtBackup.Size = New System.Drawing.Size(372, 20)
        Me.txtBackup.TabIndex = 11
        '
        'chkBackup
        '
        Me.chkBackup.AutoSize = True
        Me.chkBackup.Location = New System.Drawing.Point(12, 20)
        Me.chkBackup.Name = "chkBackup"
        Me.chkBackup.Size = New System.Drawing.Size(83, 17)
        Me.chkBackup.TabIndex = 10
        Me.chkBackup.Tag = "CHK_BACKUP"
        Me.chkBackup.Text = "? Conserver"
        '
        'lblInfo
        '
        Me.lblInfo.Location = New System.Drawing.Point(13, 72)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(468, 36)
        Me.lblInfo.TabIndex = 11
        Me.lblInfo.Tag = "LBL_INFO"
        Me.lblInfo.Text = "Label1"
        '
        'cmdOpen
        '
        Me.cmdOpen.Location = New System.Drawing.Point(309, 170)
        Me.cmdOpen.Name = "cmdOpen"
        Me.cmdOpen.Size = New System.Drawing.Size(172, 24)
        Me.cmdOpen.TabIndex = 12
        Me.cmdOpen.Tag = "CMD_OPEN"
        Me.cmdOpen.Text = "? Ouvrir"
        '
        'dlgDir
        '
        Me.dlgDir.RootFolder = System.Environment.SpecialFolder.MyComputer
        '
        'ctrlGame
        '
        Me.ctrlGame.Location = New System.Drawing.Point(16, 111)
        Me.ctrlGame.Name = "ctrlGame"
        Me.ctrlGame.Size = New System.Drawing.Size(276, 29)
        Me.ctrlGame.TabIndex = 14
        '
        'lnkHelp
        '
        Me.lnkHelp.Location = New System.Drawing.Point(355, 115)
        Me.lnkHelp.Name = "lnkHelp"
        Me.lnkHelp.Size = New System.Drawing.Size(125, 15)
        Me.lnkHelp.TabIndex = 36
        Me.lnkHelp.TabStop = True
        Me.lnkHelp.Text = "lnkHelp"
        Me.lnkHelp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmSaver
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(498, 388)
        Me.Controls.Add(Me.lnkHelp)
        Me.Controls.Add(Me.cmdOpen)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdRestore)
        Me.Controls.Add(Me.cmdSuppr)
        Me.Controls.Add(Me.cmdBackup)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lstConf)
        Me.Controls.Add(Me.ctrlGame)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmSaver"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.Text = "Profile Backup"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstConf As System.Windows.Forms.ListView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkBackup As System.Windows.Forms.CheckBox
    Friend WithEvents cmdBackup As System.Windows.Forms.Button
    Friend WithEvents cmdRestore As System.Windows.Forms.Button
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents dlgDir As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents txtBackup As System.Windows.Forms.TextBox
    Friend WithEvents lblPath As System.Windows.Forms.Label
    Friend WithEvents cmdChange As System.Windows.Forms.Button
    Friend WithEvents ctrlGame As EasyTM.usrGameSelector
    Friend WithEvents lnkHelp As System.Windows.Forms.LinkLabel
    Friend WithEvents cmdOpen As System.Windows.Forms.Button
End Class
