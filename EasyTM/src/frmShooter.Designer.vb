<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShooter
    Inherits System.Windows.Forms.Form

    'Form réécrit la méthode Dispose pour nettoyer la liste des composants.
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

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdShoot As System.Windows.Forms.Button
    Friend WithEvents dlgDir As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents lblShooter As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents grpShoot As System.Windows.Forms.GroupBox
    Friend WithEvents lstRep As System.Windows.Forms.ListBox
    Friend WithEvents chkRename As System.Windows.Forms.CheckBox
    Friend WithEvents cmdChange As System.Windows.Forms.Button
    'REMARQUE : la procédure suivante est requise par le concepteur Windows Form
    'Elle peut être modifiée à l'aide du concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cmdShoot = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblShooter = New System.Windows.Forms.Label
        Me.cmdChange = New System.Windows.Forms.Button
        Me.dlgDir = New System.Windows.Forms.FolderBrowserDialog
        Me.lblInfo = New System.Windows.Forms.Label
        Me.grpShoot = New System.Windows.Forms.GroupBox
        Me.lstRep = New System.Windows.Forms.ListBox
        Me.chkRename = New System.Windows.Forms.CheckBox
        Me.GroupBox1.SuspendLayout()
        Me.grpShoot.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Location = New System.Drawing.Point(13, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(472, 50)
        Me.Panel1.TabIndex = 1
        '
        'cmdShoot
        '
        Me.cmdShoot.Location = New System.Drawing.Point(273, 143)
        Me.cmdShoot.Name = "cmdShoot"
        Me.cmdShoot.Size = New System.Drawing.Size(178, 48)
        Me.cmdShoot.TabIndex = 2
        Me.cmdShoot.Tag = "CMD_SHOOT"
        Me.cmdShoot.Text = "? Shoot"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblShooter)
        Me.GroupBox1.Controls.Add(Me.cmdChange)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(12, 79)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(472, 66)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Tag = "GRP_SOFT"
        Me.GroupBox1.Text = "? Shooter"
        '
        'lblShooter
        '
        Me.lblShooter.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblShooter.Location = New System.Drawing.Point(16, 29)
        Me.lblShooter.Name = "lblShooter"
        Me.lblShooter.Size = New System.Drawing.Size(314, 16)
        Me.lblShooter.TabIndex = 14
        Me.lblShooter.Tag = ""
        Me.lblShooter.Text = "lblShooter"
        '
        'cmdChange
        '
        Me.cmdChange.Location = New System.Drawing.Point(336, 23)
        Me.cmdChange.Name = "cmdChange"
        Me.cmdChange.Size = New System.Drawing.Size(128, 24)
        Me.cmdChange.TabIndex = 12
        Me.cmdChange.Tag = "CMD_INSTALL"
        Me.cmdChange.Text = "? Install"
        '
        'dlgDir
        '
        Me.dlgDir.RootFolder = System.Environment.SpecialFolder.MyComputer
        '
        'lblInfo
        '
        Me.lblInfo.Location = New System.Drawing.Point(270, 31)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(181, 83)
        Me.lblInfo.TabIndex = 11
        Me.lblInfo.Tag = "LBL_INFO"
        Me.lblInfo.Text = "Label1"
        '
        'grpShoot
        '
        Me.grpShoot.Controls.Add(Me.chkRename)
        Me.grpShoot.Controls.Add(Me.lstRep)
        Me.grpShoot.Controls.Add(Me.cmdShoot)
        Me.grpShoot.Controls.Add(Me.lblInfo)
        Me.grpShoot.Location = New System.Drawing.Point(13, 162)
        Me.grpShoot.Name = "grpShoot"
        Me.grpShoot.Size = New System.Drawing.Size(471, 214)
        Me.grpShoot.TabIndex = 12
        Me.grpShoot.TabStop = False
        Me.grpShoot.Tag = "GRP_SHOOT"
        Me.grpShoot.Text = "? Shoot"
        '
        'lstRep
        '
        Me.lstRep.AllowDrop = True
        Me.lstRep.FormattingEnabled = True
        Me.lstRep.Location = New System.Drawing.Point(18, 31)
        Me.lstRep.Name = "lstRep"
        Me.lstRep.Size = New System.Drawing.Size(235, 160)
        Me.lstRep.TabIndex = 12
        '
        'chkRename
        '
        Me.chkRename.AutoSize = True
        Me.chkRename.Checked = True
        Me.chkRename.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRename.Location = New System.Drawing.Point(273, 120)
        Me.chkRename.Name = "chkRename"
        Me.chkRename.Size = New System.Drawing.Size(75, 17)
        Me.chkRename.TabIndex = 13
        Me.chkRename.Tag = "CHK_RENAME"
        Me.chkRename.Text = "? Rename"
        Me.chkRename.UseVisualStyleBackColor = True
        '
        'frmShooter
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(498, 388)
        Me.Controls.Add(Me.grpShoot)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmShooter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.Text = "TM Nations Video Shooter"
        Me.GroupBox1.ResumeLayout(False)
        Me.grpShoot.ResumeLayout(False)
        Me.grpShoot.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
