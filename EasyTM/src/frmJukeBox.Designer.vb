<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmJukeBox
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents dlgDir As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents chkTMOSpeed As System.Windows.Forms.CheckBox
    Friend WithEvents chkTMOAlpine As System.Windows.Forms.CheckBox
    Friend WithEvents chkTMORally As System.Windows.Forms.CheckBox
    Friend WithEvents chkTMOMenu As System.Windows.Forms.CheckBox
    Friend WithEvents grpTMO As System.Windows.Forms.GroupBox
    Friend WithEvents grpTMS As System.Windows.Forms.GroupBox
    Friend WithEvents chkTMSIsland As System.Windows.Forms.CheckBox
    Friend WithEvents chkTMSMenu As System.Windows.Forms.CheckBox
    Friend WithEvents chkTMSCoast As System.Windows.Forms.CheckBox
    Friend WithEvents chkTMSBay As System.Windows.Forms.CheckBox
    Friend WithEvents grpTMN As System.Windows.Forms.GroupBox
    Friend WithEvents chkTMNStadium As System.Windows.Forms.CheckBox
    Friend WithEvents grpTele As System.Windows.Forms.GroupBox
    Friend WithEvents cmdPlay As System.Windows.Forms.Button
    Friend WithEvents cmdStop As System.Windows.Forms.Button
    Friend WithEvents cmdNext As System.Windows.Forms.Button
    Friend WithEvents traVol As System.Windows.Forms.TrackBar
    Friend WithEvents lblMusic As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents grpTMU As System.Windows.Forms.GroupBox
    Friend WithEvents chkTMUStadium As System.Windows.Forms.CheckBox
    Friend WithEvents chkTMUIsland As System.Windows.Forms.CheckBox
    Friend WithEvents chkTMUCoast As System.Windows.Forms.CheckBox
    Friend WithEvents chkTMUBay As System.Windows.Forms.CheckBox
    Friend WithEvents chkTMUSpeed As System.Windows.Forms.CheckBox
    Friend WithEvents chkTMUMenu As System.Windows.Forms.CheckBox
    Friend WithEvents chkTMUAlpine As System.Windows.Forms.CheckBox
    Friend WithEvents chkTMURally As System.Windows.Forms.CheckBox
    Friend WithEvents lnkHelp As System.Windows.Forms.LinkLabel
    Friend WithEvents chkTMNMenu As System.Windows.Forms.CheckBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.dlgDir = New System.Windows.Forms.FolderBrowserDialog
        Me.chkTMOSpeed = New System.Windows.Forms.CheckBox
        Me.chkTMOAlpine = New System.Windows.Forms.CheckBox
        Me.chkTMORally = New System.Windows.Forms.CheckBox
        Me.chkTMOMenu = New System.Windows.Forms.CheckBox
        Me.grpTMO = New System.Windows.Forms.GroupBox
        Me.grpTMS = New System.Windows.Forms.GroupBox
        Me.chkTMSIsland = New System.Windows.Forms.CheckBox
        Me.chkTMSMenu = New System.Windows.Forms.CheckBox
        Me.chkTMSCoast = New System.Windows.Forms.CheckBox
        Me.chkTMSBay = New System.Windows.Forms.CheckBox
        Me.grpTMN = New System.Windows.Forms.GroupBox
        Me.chkTMNStadium = New System.Windows.Forms.CheckBox
        Me.chkTMNMenu = New System.Windows.Forms.CheckBox
        Me.grpTele = New System.Windows.Forms.GroupBox
        Me.lnkHelp = New System.Windows.Forms.LinkLabel
        Me.traVol = New System.Windows.Forms.TrackBar
        Me.cmdNext = New System.Windows.Forms.Button
        Me.cmdPlay = New System.Windows.Forms.Button
        Me.cmdStop = New System.Windows.Forms.Button
        Me.lblMusic = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.grpTMU = New System.Windows.Forms.GroupBox
        Me.chkTMUStadium = New System.Windows.Forms.CheckBox
        Me.chkTMUIsland = New System.Windows.Forms.CheckBox
        Me.chkTMUCoast = New System.Windows.Forms.CheckBox
        Me.chkTMUBay = New System.Windows.Forms.CheckBox
        Me.chkTMUSpeed = New System.Windows.Forms.CheckBox
        Me.chkTMUMenu = New System.Windows.Forms.CheckBox
        Me.chkTMUAlpine = New System.Windows.Forms.CheckBox
        Me.chkTMURally = New System.Windows.Forms.CheckBox
        Me.grpTMO.SuspendLayout()
        Me.grpTMS.SuspendLayout()
        Me.grpTMN.SuspendLayout()
        Me.grpTele.SuspendLayout()
        CType(Me.traVol, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.grpTMU.SuspendLayout()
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
        'dlgDir
        '
        Me.dlgDir.RootFolder = System.Environment.SpecialFolder.MyComputer
        '
        'chkTMOSpeed
        '
        Me.chkTMOSpeed.AutoSize = True
        Me.chkTMOSpeed.Checked = True
        Me.chkTMOSpeed.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTMOSpeed.Location = New System.Drawing.Point(42, 19)
        Me.chkTMOSpeed.Name = "chkTMOSpeed"
        Me.chkTMOSpeed.Size = New System.Drawing.Size(57, 17)
        Me.chkTMOSpeed.TabIndex = 13
        Me.chkTMOSpeed.Tag = ""
        Me.chkTMOSpeed.Text = "Speed"
        Me.chkTMOSpeed.UseVisualStyleBackColor = True
        '
        'chkTMOAlpine
        '
        Me.chkTMOAlpine.AutoSize = True
        Me.chkTMOAlpine.Checked = True
        Me.chkTMOAlpine.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTMOAlpine.Location = New System.Drawing.Point(42, 42)
        Me.chkTMOAlpine.Name = "chkTMOAlpine"
        Me.chkTMOAlpine.Size = New System.Drawing.Size(55, 17)
        Me.chkTMOAlpine.TabIndex = 15
        Me.chkTMOAlpine.Tag = ""
        Me.chkTMOAlpine.Text = "Alpine"
        Me.chkTMOAlpine.UseVisualStyleBackColor = True
        '
        'chkTMORally
        '
        Me.chkTMORally.AutoSize = True
        Me.chkTMORally.Checked = True
        Me.chkTMORally.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTMORally.Location = New System.Drawing.Point(144, 19)
        Me.chkTMORally.Name = "chkTMORally"
        Me.chkTMORally.Size = New System.Drawing.Size(49, 17)
        Me.chkTMORally.TabIndex = 16
        Me.chkTMORally.Tag = ""
        Me.chkTMORally.Text = "Rally"
        Me.chkTMORally.UseVisualStyleBackColor = True
        '
        'chkTMOMenu
        '
        Me.chkTMOMenu.AutoSize = True
        Me.chkTMOMenu.Checked = True
        Me.chkTMOMenu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTMOMenu.Location = New System.Drawing.Point(144, 42)
        Me.chkTMOMenu.Name = "chkTMOMenu"
        Me.chkTMOMenu.Size = New System.Drawing.Size(62, 17)
        Me.chkTMOMenu.TabIndex = 17
        Me.chkTMOMenu.Tag = "CHK_MENU"
        Me.chkTMOMenu.Text = "? Menu"
        Me.chkTMOMenu.UseVisualStyleBackColor = True
        '
        'grpTMO
        '
        Me.grpTMO.Controls.Add(Me.chkTMOSpeed)
        Me.grpTMO.Controls.Add(Me.chkTMOMenu)
        Me.grpTMO.Controls.Add(Me.chkTMOAlpine)
        Me.grpTMO.Controls.Add(Me.chkTMORally)
        Me.grpTMO.Location = New System.Drawing.Point(12, 319)
        Me.grpTMO.Name = "grpTMO"
        Me.grpTMO.Size = New System.Drawing.Size(252, 65)
        Me.grpTMO.TabIndex = 18
        Me.grpTMO.TabStop = False
        Me.grpTMO.Text = "TrackMania Original"
        '
        'grpTMS
        '
        Me.grpTMS.Controls.Add(Me.chkTMSIsland)
        Me.grpTMS.Controls.Add(Me.chkTMSMenu)
        Me.grpTMS.Controls.Add(Me.chkTMSCoast)
        Me.grpTMS.Controls.Add(Me.chkTMSBay)
        Me.grpTMS.Location = New System.Drawing.Point(13, 248)
        Me.grpTMS.Name = "grpTMS"
        Me.grpTMS.Size = New System.Drawing.Size(252, 65)
        Me.grpTMS.TabIndex = 19
        Me.grpTMS.TabStop = False
        Me.grpTMS.Text = "TrackMania Sunrise eXtreme"
        '
        'chkTMSIsland
        '
        Me.chkTMSIsland.AutoSize = True
        Me.chkTMSIsland.Checked = True
        Me.chkTMSIsland.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTMSIsland.Location = New System.Drawing.Point(42, 19)
        Me.chkTMSIsland.Name = "chkTMSIsland"
        Me.chkTMSIsland.Size = New System.Drawing.Size(54, 17)
        Me.chkTMSIsland.TabIndex = 13
        Me.chkTMSIsland.Tag = ""
        Me.chkTMSIsland.Text = "Island"
        Me.chkTMSIsland.UseVisualStyleBackColor = True
        '
        'chkTMSMenu
        '
        Me.chkTMSMenu.AutoSize = True
        Me.chkTMSMenu.Checked = True
        Me.chkTMSMenu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTMSMenu.Location = New System.Drawing.Point(144, 42)
        Me.chkTMSMenu.Name = "chkTMSMenu"
        Me.chkTMSMenu.Size = New System.Drawing.Size(62, 17)
        Me.chkTMSMenu.TabIndex = 17
        Me.chkTMSMenu.Tag = "CHK_MENU"
        Me.chkTMSMenu.Text = "? Menu"
        Me.chkTMSMenu.UseVisualStyleBackColor = True
        '
        'chkTMSCoast
        '
        Me.chkTMSCoast.AutoSize = True
        Me.chkTMSCoast.Checked = True
        Me.chkTMSCoast.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTMSCoast.Location = New System.Drawing.Point(42, 42)
        Me.chkTMSCoast.Name = "chkTMSCoast"
        Me.chkTMSCoast.Size = New System.Drawing.Size(53, 17)
        Me.chkTMSCoast.TabIndex = 15
        Me.chkTMSCoast.Tag = ""
        Me.chkTMSCoast.Text = "Coast"
        Me.chkTMSCoast.UseVisualStyleBackColor = True
        '
        'chkTMSBay
        '
        Me.chkTMSBay.AutoSize = True
        Me.chkTMSBay.Checked = True
        Me.chkTMSBay.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTMSBay.Location = New System.Drawing.Point(144, 19)
        Me.chkTMSBay.Name = "chkTMSBay"
        Me.chkTMSBay.Size = New System.Drawing.Size(44, 17)
        Me.chkTMSBay.TabIndex = 16
        Me.chkTMSBay.Tag = ""
        Me.chkTMSBay.Text = "Bay"
        Me.chkTMSBay.UseVisualStyleBackColor = True
        '
        'grpTMN
        '
        Me.grpTMN.Controls.Add(Me.chkTMNStadium)
        Me.grpTMN.Controls.Add(Me.chkTMNMenu)
        Me.grpTMN.Location = New System.Drawing.Point(13, 200)
        Me.grpTMN.Name = "grpTMN"
        Me.grpTMN.Size = New System.Drawing.Size(252, 42)
        Me.grpTMN.TabIndex = 20
        Me.grpTMN.TabStop = False
        Me.grpTMN.Text = "TrackMania Nations ESWC"
        '
        'chkTMNStadium
        '
        Me.chkTMNStadium.AutoSize = True
        Me.chkTMNStadium.Checked = True
        Me.chkTMNStadium.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTMNStadium.Location = New System.Drawing.Point(41, 19)
        Me.chkTMNStadium.Name = "chkTMNStadium"
        Me.chkTMNStadium.Size = New System.Drawing.Size(64, 17)
        Me.chkTMNStadium.TabIndex = 13
        Me.chkTMNStadium.Tag = ""
        Me.chkTMNStadium.Text = "Stadium"
        Me.chkTMNStadium.UseVisualStyleBackColor = True
        '
        'chkTMNMenu
        '
        Me.chkTMNMenu.AutoSize = True
        Me.chkTMNMenu.Checked = True
        Me.chkTMNMenu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTMNMenu.Location = New System.Drawing.Point(143, 19)
        Me.chkTMNMenu.Name = "chkTMNMenu"
        Me.chkTMNMenu.Size = New System.Drawing.Size(62, 17)
        Me.chkTMNMenu.TabIndex = 17
        Me.chkTMNMenu.Tag = "CHK_MENU"
        Me.chkTMNMenu.Text = "? Menu"
        Me.chkTMNMenu.UseVisualStyleBackColor = True
        '
        'grpTele
        '
        Me.grpTele.Controls.Add(Me.lnkHelp)
        Me.grpTele.Controls.Add(Me.traVol)
        Me.grpTele.Controls.Add(Me.cmdNext)
        Me.grpTele.Controls.Add(Me.cmdPlay)
        Me.grpTele.Controls.Add(Me.cmdStop)
        Me.grpTele.Location = New System.Drawing.Point(281, 81)
        Me.grpTele.Name = "grpTele"
        Me.grpTele.Size = New System.Drawing.Size(204, 215)
        Me.grpTele.TabIndex = 21
        Me.grpTele.TabStop = False
        Me.grpTele.Tag = "GRP_TELE"
        Me.grpTele.Text = "? Télécommande"
        '
        'lnkHelp
        '
        Me.lnkHelp.Location = New System.Drawing.Point(19, 193)
        Me.lnkHelp.Name = "lnkHelp"
        Me.lnkHelp.Size = New System.Drawing.Size(169, 15)
        Me.lnkHelp.TabIndex = 37
        Me.lnkHelp.TabStop = True
        Me.lnkHelp.Text = "lnkHelp"
        Me.lnkHelp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'traVol
        '
        Me.traVol.LargeChange = 20
        Me.traVol.Location = New System.Drawing.Point(148, 19)
        Me.traVol.Maximum = 100
        Me.traVol.Name = "traVol"
        Me.traVol.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.traVol.Size = New System.Drawing.Size(40, 174)
        Me.traVol.SmallChange = 5
        Me.traVol.TabIndex = 17
        Me.traVol.TickFrequency = 10
        Me.traVol.TickStyle = System.Windows.Forms.TickStyle.Both
        '
        'cmdNext
        '
        Me.cmdNext.Font = New System.Drawing.Font("Webdings", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.cmdNext.Location = New System.Drawing.Point(19, 83)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(109, 43)
        Me.cmdNext.TabIndex = 16
        Me.cmdNext.Tag = ""
        Me.cmdNext.Text = ChrW(&HF03A)
        '
        'cmdPlay
        '
        Me.cmdPlay.Font = New System.Drawing.Font("Webdings", 27.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.cmdPlay.Location = New System.Drawing.Point(19, 27)
        Me.cmdPlay.Name = "cmdPlay"
        Me.cmdPlay.Size = New System.Drawing.Size(109, 44)
        Me.cmdPlay.TabIndex = 15
        Me.cmdPlay.Tag = ""
        Me.cmdPlay.Text = ChrW(&HF034)
        '
        'cmdStop
        '
        Me.cmdStop.Font = New System.Drawing.Font("Webdings", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.cmdStop.Location = New System.Drawing.Point(19, 138)
        Me.cmdStop.Name = "cmdStop"
        Me.cmdStop.Size = New System.Drawing.Size(109, 43)
        Me.cmdStop.TabIndex = 14
        Me.cmdStop.Tag = ""
        Me.cmdStop.Text = ChrW(&HF03C)
        '
        'lblMusic
        '
        Me.lblMusic.Location = New System.Drawing.Point(6, 27)
        Me.lblMusic.Name = "lblMusic"
        Me.lblMusic.Size = New System.Drawing.Size(192, 49)
        Me.lblMusic.TabIndex = 22
        Me.lblMusic.Text = "Label1"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblMusic)
        Me.GroupBox1.Location = New System.Drawing.Point(281, 302)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(204, 82)
        Me.GroupBox1.TabIndex = 23
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Tag = "GRP_PLAY"
        Me.GroupBox1.Text = "GRP_PLAY"
        '
        'grpTMU
        '
        Me.grpTMU.Controls.Add(Me.chkTMUStadium)
        Me.grpTMU.Controls.Add(Me.chkTMUIsland)
        Me.grpTMU.Controls.Add(Me.chkTMUCoast)
        Me.grpTMU.Controls.Add(Me.chkTMUBay)
        Me.grpTMU.Controls.Add(Me.chkTMUSpeed)
        Me.grpTMU.Controls.Add(Me.chkTMUMenu)
        Me.grpTMU.Controls.Add(Me.chkTMUAlpine)
        Me.grpTMU.Controls.Add(Me.chkTMURally)
        Me.grpTMU.Location = New System.Drawing.Point(12, 81)
        Me.grpTMU.Name = "grpTMU"
        Me.grpTMU.Size = New System.Drawing.Size(252, 113)
        Me.grpTMU.TabIndex = 24
        Me.grpTMU.TabStop = False
        Me.grpTMU.Text = "TrackMania United"
        '
        'chkTMUStadium
        '
        Me.chkTMUStadium.AutoSize = True
        Me.chkTMUStadium.Checked = True
        Me.chkTMUStadium.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTMUStadium.Location = New System.Drawing.Point(42, 88)
        Me.chkTMUStadium.Name = "chkTMUStadium"
        Me.chkTMUStadium.Size = New System.Drawing.Size(64, 17)
        Me.chkTMUStadium.TabIndex = 21
        Me.chkTMUStadium.Tag = ""
        Me.chkTMUStadium.Text = "Stadium"
        Me.chkTMUStadium.UseVisualStyleBackColor = True
        '
        'chkTMUIsland
        '
        Me.chkTMUIsland.AutoSize = True
        Me.chkTMUIsland.Checked = True
        Me.chkTMUIsland.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTMUIsland.Location = New System.Drawing.Point(42, 65)
        Me.chkTMUIsland.Name = "chkTMUIsland"
        Me.chkTMUIsland.Size = New System.Drawing.Size(54, 17)
        Me.chkTMUIsland.TabIndex = 18
        Me.chkTMUIsland.Tag = ""
        Me.chkTMUIsland.Text = "Island"
        Me.chkTMUIsland.UseVisualStyleBackColor = True
        '
        'chkTMUCoast
        '
        Me.chkTMUCoast.AutoSize = True
        Me.chkTMUCoast.Checked = True
        Me.chkTMUCoast.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTMUCoast.Location = New System.Drawing.Point(144, 42)
        Me.chkTMUCoast.Name = "chkTMUCoast"
        Me.chkTMUCoast.Size = New System.Drawing.Size(53, 17)
        Me.chkTMUCoast.TabIndex = 19
        Me.chkTMUCoast.Tag = ""
        Me.chkTMUCoast.Text = "Coast"
        Me.chkTMUCoast.UseVisualStyleBackColor = True
        '
        'chkTMUBay
        '
        Me.chkTMUBay.AutoSize = True
        Me.chkTMUBay.Checked = True
        Me.chkTMUBay.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTMUBay.Location = New System.Drawing.Point(144, 65)
        Me.chkTMUBay.Name = "chkTMUBay"
        Me.chkTMUBay.Size = New System.Drawing.Size(44, 17)
        Me.chkTMUBay.TabIndex = 20
        Me.chkTMUBay.Tag = ""
        Me.chkTMUBay.Text = "Bay"
        Me.chkTMUBay.UseVisualStyleBackColor = True
        '
        'chkTMUSpeed
        '
        Me.chkTMUSpeed.AutoSize = True
        Me.chkTMUSpeed.Checked = True
        Me.chkTMUSpeed.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTMUSpeed.Location = New System.Drawing.Point(42, 19)
        Me.chkTMUSpeed.Name = "chkTMUSpeed"
        Me.chkTMUSpeed.Size = New System.Drawing.Size(57, 17)
        Me.chkTMUSpeed.TabIndex = 13
        Me.chkTMUSpeed.Tag = ""
        Me.chkTMUSpeed.Text = "Speed"
        Me.chkTMUSpeed.UseVisualStyleBackColor = True
        '
        'chkTMUMenu
        '
        Me.chkTMUMenu.AutoSize = True
        Me.chkTMUMenu.Checked = True
        Me.chkTMUMenu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTMUMenu.Location = New System.Drawing.Point(144, 88)
        Me.chkTMUMenu.Name = "chkTMUMenu"
        Me.chkTMUMenu.Size = New System.Drawing.Size(62, 17)
        Me.chkTMUMenu.TabIndex = 17
        Me.chkTMUMenu.Tag = "CHK_MENU"
        Me.chkTMUMenu.Text = "? Menu"
        Me.chkTMUMenu.UseVisualStyleBackColor = True
        '
        'chkTMUAlpine
        '
        Me.chkTMUAlpine.AutoSize = True
        Me.chkTMUAlpine.Checked = True
        Me.chkTMUAlpine.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTMUAlpine.Location = New System.Drawing.Point(42, 42)
        Me.chkTMUAlpine.Name = "chkTMUAlpine"
        Me.chkTMUAlpine.Size = New System.Drawing.Size(55, 17)
        Me.chkTMUAlpine.TabIndex = 15
        Me.chkTMUAlpine.Tag = ""
        Me.chkTMUAlpine.Text = "Alpine"
        Me.chkTMUAlpine.UseVisualStyleBackColor = True
        '
        'chkTMURally
        '
        Me.chkTMURally.AutoSize = True
        Me.chkTMURally.Checked = True
        Me.chkTMURally.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTMURally.Location = New System.Drawing.Point(144, 19)
        Me.chkTMURally.Name = "chkTMURally"
        Me.chkTMURally.Size = New System.Drawing.Size(49, 17)
        Me.chkTMURally.TabIndex = 16
        Me.chkTMURally.Tag = ""
        Me.chkTMURally.Text = "Rally"
        Me.chkTMURally.UseVisualStyleBackColor = True
        '
        'frmJukeBox
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(498, 398)
        Me.Controls.Add(Me.grpTMU)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.grpTMN)
        Me.Controls.Add(Me.grpTMS)
        Me.Controls.Add(Me.grpTele)
        Me.Controls.Add(Me.grpTMO)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmJukeBox"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.Text = "Nadeo Jukebox"
        Me.grpTMO.ResumeLayout(False)
        Me.grpTMO.PerformLayout()
        Me.grpTMS.ResumeLayout(False)
        Me.grpTMS.PerformLayout()
        Me.grpTMN.ResumeLayout(False)
        Me.grpTMN.PerformLayout()
        Me.grpTele.ResumeLayout(False)
        Me.grpTele.PerformLayout()
        CType(Me.traVol, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.grpTMU.ResumeLayout(False)
        Me.grpTMU.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
