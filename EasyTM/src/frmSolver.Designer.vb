Partial Class frmSolver
    Inherits System.Windows.Forms.Form

#Region "Code genere via le Concepteur du desseinateur."

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdBackup As System.Windows.Forms.Button
    Friend WithEvents cboProfile As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tvwPuzzle As System.Windows.Forms.TreeView
    Friend WithEvents cmdTMC As System.Windows.Forms.Button
    Friend WithEvents cmdDL As System.Windows.Forms.Button
    Friend WithEvents lblInfo As System.Windows.Forms.Label

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboProfile = New System.Windows.Forms.ComboBox()
        Me.cmdBackup = New System.Windows.Forms.Button()
        Me.cmdDL = New System.Windows.Forms.Button()
        Me.cmdTMC = New System.Windows.Forms.Button()
        Me.tvwPuzzle = New System.Windows.Forms.TreeView()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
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
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.cboProfile)
        Me.GroupBox1.Controls.Add(Me.cmdBackup)
        Me.GroupBox1.Controls.Add(Me.cmdDL)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(264, 196)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(196, 136)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Tag = "GRP_REPLAY"
        Me.GroupBox1.Text = "? Replay"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 16)
        Me.Label1.TabIndex = 16
        Me.Label1.Tag = "LAB_PROFILE"
        Me.Label1.Text = "? Profile"
        '
        'cboProfile
        '
        Me.cboProfile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProfile.Location = New System.Drawing.Point(76, 24)
        Me.cboProfile.Name = "cboProfile"
        Me.cboProfile.Size = New System.Drawing.Size(108, 21)
        Me.cboProfile.TabIndex = 15
        '
        'cmdBackup
        '
        Me.cmdBackup.Location = New System.Drawing.Point(12, 96)
        Me.cmdBackup.Name = "cmdBackup"
        Me.cmdBackup.Size = New System.Drawing.Size(172, 24)
        Me.cmdBackup.TabIndex = 14
        Me.cmdBackup.Tag = "CMD_RESTORE"
        Me.cmdBackup.Text = "? Backup"
        '
        'cmdDL
        '
        Me.cmdDL.Location = New System.Drawing.Point(12, 60)
        Me.cmdDL.Name = "cmdDL"
        Me.cmdDL.Size = New System.Drawing.Size(172, 24)
        Me.cmdDL.TabIndex = 13
        Me.cmdDL.Tag = ""
        Me.cmdDL.Text = "? Ouvrir"
        '
        'cmdTMC
        '
        Me.cmdTMC.Location = New System.Drawing.Point(276, 132)
        Me.cmdTMC.Name = "cmdTMC"
        Me.cmdTMC.Size = New System.Drawing.Size(172, 40)
        Me.cmdTMC.TabIndex = 14
        Me.cmdTMC.Tag = "CMD_OPEN"
        Me.cmdTMC.Text = "? Ouvrir"
        '
        'tvwPuzzle
        '
        Me.tvwPuzzle.HideSelection = False
        Me.tvwPuzzle.Indent = 25
        Me.tvwPuzzle.Location = New System.Drawing.Point(44, 128)
        Me.tvwPuzzle.Name = "tvwPuzzle"
        Me.tvwPuzzle.ShowRootLines = False
        Me.tvwPuzzle.Size = New System.Drawing.Size(184, 204)
        Me.tvwPuzzle.TabIndex = 15
        '
        'lblInfo
        '
        Me.lblInfo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblInfo.Location = New System.Drawing.Point(48, 72)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(400, 52)
        Me.lblInfo.TabIndex = 16
        Me.lblInfo.Tag = "LAB_INFO"
        Me.lblInfo.Text = "? Info"
        '
        'frmSolver
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(498, 352)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.tvwPuzzle)
        Me.Controls.Add(Me.cmdTMC)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSolver"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.Text = "TM-Community Puzzle Solver"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
