Imports System.Runtime.CompilerServices
Partial Class frmChecker
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblDrop As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lstDep As System.Windows.Forms.ListView
    Friend WithEvents colDep As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPresent As System.Windows.Forms.ColumnHeader
    Friend WithEvents colType As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblBronze As System.Windows.Forms.Label
    Friend WithEvents lblSilver As System.Windows.Forms.Label
    Friend WithEvents lblGold As System.Windows.Forms.Label
    Friend WithEvents lblAuthTime As System.Windows.Forms.Label
    Friend WithEvents lblCost As System.Windows.Forms.Label
    Friend WithEvents lblMood As System.Windows.Forms.Label
    Friend WithEvents lblEnvir As System.Windows.Forms.Label
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents lblAuthor As System.Windows.Forms.Label
    Friend WithEvents lblMap As System.Windows.Forms.Label
    Friend WithEvents lnkHelp As System.Windows.Forms.LinkLabel
    Friend WithEvents cmdGrabCache As System.Windows.Forms.Button

    <DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblDrop = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmdGrabCache = New System.Windows.Forms.Button()
        Me.lblBronze = New System.Windows.Forms.Label()
        Me.lblSilver = New System.Windows.Forms.Label()
        Me.lblGold = New System.Windows.Forms.Label()
        Me.lblAuthTime = New System.Windows.Forms.Label()
        Me.lblCost = New System.Windows.Forms.Label()
        Me.lblMood = New System.Windows.Forms.Label()
        Me.lblEnvir = New System.Windows.Forms.Label()
        Me.lblType = New System.Windows.Forms.Label()
        Me.lblAuthor = New System.Windows.Forms.Label()
        Me.lblMap = New System.Windows.Forms.Label()
        Me.lstDep = New System.Windows.Forms.ListView()
        Me.colDep = New System.Windows.Forms.ColumnHeader()
        Me.colPresent = New System.Windows.Forms.ColumnHeader()
        Me.colType = New System.Windows.Forms.ColumnHeader()
        Me.lnkHelp = New System.Windows.Forms.LinkLabel()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblDrop
        '
        Me.lblDrop.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblDrop.Location = New System.Drawing.Point(16, 74)
        Me.lblDrop.Name = "lblDrop"
        Me.lblDrop.Size = New System.Drawing.Size(346, 16)
        Me.lblDrop.TabIndex = 11
        Me.lblDrop.Tag = "LBL_DROP"
        Me.lblDrop.Text = "? Drop"
        Me.lblDrop.UseMnemonic = False
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Location = New System.Drawing.Point(12, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(472, 50)
        Me.Panel1.TabIndex = 12
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdGrabCache)
        Me.GroupBox1.Controls.Add(Me.lblBronze)
        Me.GroupBox1.Controls.Add(Me.lblSilver)
        Me.GroupBox1.Controls.Add(Me.lblGold)
        Me.GroupBox1.Controls.Add(Me.lblAuthTime)
        Me.GroupBox1.Controls.Add(Me.lblCost)
        Me.GroupBox1.Controls.Add(Me.lblMood)
        Me.GroupBox1.Controls.Add(Me.lblEnvir)
        Me.GroupBox1.Controls.Add(Me.lblType)
        Me.GroupBox1.Controls.Add(Me.lblAuthor)
        Me.GroupBox1.Controls.Add(Me.lblMap)
        Me.GroupBox1.Controls.Add(Me.lstDep)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(12, 97)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(472, 312)
        Me.GroupBox1.TabIndex = 13
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Tag = "GRP_MAP"
        Me.GroupBox1.Text = "? Map"
        '
        'cmdGrabCache
        '
        Me.cmdGrabCache.Enabled = False
        Me.cmdGrabCache.Location = New System.Drawing.Point(290, 278)
        Me.cmdGrabCache.Name = "cmdGrabCache"
        Me.cmdGrabCache.Size = New System.Drawing.Size(172, 24)
        Me.cmdGrabCache.TabIndex = 21
        Me.cmdGrabCache.Tag = "CMD_GRAB"
        Me.cmdGrabCache.Text = "? Sel"
        '
        'lblBronze
        '
        Me.lblBronze.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblBronze.Location = New System.Drawing.Point(300, 108)
        Me.lblBronze.Name = "lblBronze"
        Me.lblBronze.Size = New System.Drawing.Size(160, 16)
        Me.lblBronze.TabIndex = 20
        Me.lblBronze.UseMnemonic = False
        '
        'lblSilver
        '
        Me.lblSilver.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblSilver.Location = New System.Drawing.Point(300, 88)
        Me.lblSilver.Name = "lblSilver"
        Me.lblSilver.Size = New System.Drawing.Size(160, 16)
        Me.lblSilver.TabIndex = 19
        Me.lblSilver.UseMnemonic = False
        '
        'lblGold
        '
        Me.lblGold.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblGold.Location = New System.Drawing.Point(300, 68)
        Me.lblGold.Name = "lblGold"
        Me.lblGold.Size = New System.Drawing.Size(160, 16)
        Me.lblGold.TabIndex = 18
        Me.lblGold.UseMnemonic = False
        '
        'lblAuthTime
        '
        Me.lblAuthTime.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblAuthTime.Location = New System.Drawing.Point(300, 48)
        Me.lblAuthTime.Name = "lblAuthTime"
        Me.lblAuthTime.Size = New System.Drawing.Size(160, 16)
        Me.lblAuthTime.TabIndex = 17
        Me.lblAuthTime.UseMnemonic = False
        '
        'lblCost
        '
        Me.lblCost.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblCost.Location = New System.Drawing.Point(12, 108)
        Me.lblCost.Name = "lblCost"
        Me.lblCost.Size = New System.Drawing.Size(276, 16)
        Me.lblCost.TabIndex = 16
        Me.lblCost.UseMnemonic = False
        '
        'lblMood
        '
        Me.lblMood.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblMood.Location = New System.Drawing.Point(12, 88)
        Me.lblMood.Name = "lblMood"
        Me.lblMood.Size = New System.Drawing.Size(276, 16)
        Me.lblMood.TabIndex = 15
        Me.lblMood.UseMnemonic = False
        '
        'lblEnvir
        '
        Me.lblEnvir.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblEnvir.Location = New System.Drawing.Point(12, 68)
        Me.lblEnvir.Name = "lblEnvir"
        Me.lblEnvir.Size = New System.Drawing.Size(276, 16)
        Me.lblEnvir.TabIndex = 14
        Me.lblEnvir.UseMnemonic = False
        '
        'lblType
        '
        Me.lblType.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblType.Location = New System.Drawing.Point(12, 48)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(276, 16)
        Me.lblType.TabIndex = 13
        Me.lblType.UseMnemonic = False
        '
        'lblAuthor
        '
        Me.lblAuthor.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblAuthor.Location = New System.Drawing.Point(300, 28)
        Me.lblAuthor.Name = "lblAuthor"
        Me.lblAuthor.Size = New System.Drawing.Size(160, 16)
        Me.lblAuthor.TabIndex = 12
        Me.lblAuthor.UseMnemonic = False
        '
        'lblMap
        '
        Me.lblMap.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblMap.Location = New System.Drawing.Point(12, 28)
        Me.lblMap.Name = "lblMap"
        Me.lblMap.Size = New System.Drawing.Size(276, 16)
        Me.lblMap.TabIndex = 11
        Me.lblMap.UseMnemonic = False
        '
        'lstDep
        '
        Me.lstDep.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colDep, Me.colPresent, Me.colType})
        Me.lstDep.FullRowSelect = True
        Me.lstDep.HideSelection = False
        Me.lstDep.Location = New System.Drawing.Point(10, 133)
        Me.lstDep.Name = "lstDep"
        Me.lstDep.Size = New System.Drawing.Size(452, 138)
        Me.lstDep.TabIndex = 1
        Me.lstDep.UseCompatibleStateImageBehavior = False
        Me.lstDep.View = System.Windows.Forms.View.Details
        '
        'colDep
        '
        Me.colDep.Text = "? Dep"
        Me.colDep.Width = 240
        '
        'colPresent
        '
        Me.colPresent.Text = "? Present"
        Me.colPresent.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'colType
        '
        Me.colType.Text = "? Type"
        Me.colType.Width = 120
        '
        'lnkHelp
        '
        Me.lnkHelp.Location = New System.Drawing.Point(359, 73)
        Me.lnkHelp.Name = "lnkHelp"
        Me.lnkHelp.Size = New System.Drawing.Size(125, 15)
        Me.lnkHelp.TabIndex = 34
        Me.lnkHelp.TabStop = True
        Me.lnkHelp.Text = "lnkHelp"
        Me.lnkHelp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmChecker
        '
        Me.AllowDrop = True
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(498, 424)
        Me.Controls.Add(Me.lnkHelp)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblDrop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmChecker"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.Text = "Map'O'Checker"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
