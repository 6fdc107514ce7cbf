Partial Class frmUploader
    Inherits System.Windows.Forms.Form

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
    Friend WithEvents cmdUpload As System.Windows.Forms.Button
    Friend WithEvents lblDrop As System.Windows.Forms.Label
    Friend WithEvents lstRess As usrRess
    Friend WithEvents grpUpload As System.Windows.Forms.GroupBox
    Friend WithEvents chkLoc As System.Windows.Forms.CheckBox
    Friend WithEvents chkAuto As System.Windows.Forms.CheckBox
    Friend WithEvents grpLink As System.Windows.Forms.GroupBox
    Friend WithEvents cmdCopy As System.Windows.Forms.Button
    Friend WithEvents cboFormat As System.Windows.Forms.ComboBox
    Friend WithEvents txtLink As System.Windows.Forms.TextBox
    Friend WithEvents lnkHelp As System.Windows.Forms.LinkLabel
    Friend WithEvents Label2 As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cmdUpload = New System.Windows.Forms.Button
        Me.lblDrop = New System.Windows.Forms.Label
        Me.grpUpload = New System.Windows.Forms.GroupBox
        Me.chkAuto = New System.Windows.Forms.CheckBox
        Me.chkLoc = New System.Windows.Forms.CheckBox
        Me.grpLink = New System.Windows.Forms.GroupBox
        Me.txtLink = New System.Windows.Forms.TextBox
        Me.cmdCopy = New System.Windows.Forms.Button
        Me.cboFormat = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.lstRess = New usrRess
        Me.lnkHelp = New System.Windows.Forms.LinkLabel
        Me.grpUpload.SuspendLayout()
        Me.grpLink.SuspendLayout()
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
        'cmdUpload
        '
        Me.cmdUpload.Location = New System.Drawing.Point(335, 14)
        Me.cmdUpload.Name = "cmdUpload"
        Me.cmdUpload.Size = New System.Drawing.Size(129, 38)
        Me.cmdUpload.TabIndex = 14
        Me.cmdUpload.Tag = "CMD_UPLOAD"
        Me.cmdUpload.Text = "? Start "
        '
        'lblDrop
        '
        Me.lblDrop.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblDrop.Location = New System.Drawing.Point(16, 73)
        Me.lblDrop.Name = "lblDrop"
        Me.lblDrop.Size = New System.Drawing.Size(339, 16)
        Me.lblDrop.TabIndex = 29
        Me.lblDrop.Tag = "LBL_DROP"
        Me.lblDrop.Text = "? Drop"
        Me.lblDrop.UseMnemonic = False
        '
        'grpUpload
        '
        Me.grpUpload.Controls.Add(Me.chkAuto)
        Me.grpUpload.Controls.Add(Me.chkLoc)
        Me.grpUpload.Controls.Add(Me.cmdUpload)
        Me.grpUpload.Location = New System.Drawing.Point(13, 186)
        Me.grpUpload.Name = "grpUpload"
        Me.grpUpload.Size = New System.Drawing.Size(471, 58)
        Me.grpUpload.TabIndex = 31
        Me.grpUpload.TabStop = False
        Me.grpUpload.Tag = "GRP_UPLOAD"
        Me.grpUpload.Text = "? Upload"
        '
        'chkAuto
        '
        Me.chkAuto.AutoSize = True
        Me.chkAuto.Checked = True
        Me.chkAuto.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAuto.Location = New System.Drawing.Point(18, 35)
        Me.chkAuto.Name = "chkAuto"
        Me.chkAuto.Size = New System.Drawing.Size(79, 17)
        Me.chkAuto.TabIndex = 16
        Me.chkAuto.Tag = "CHK_AUTO"
        Me.chkAuto.Text = "? AutoStart"
        Me.chkAuto.UseVisualStyleBackColor = True
        '
        'chkLoc
        '
        Me.chkLoc.AutoSize = True
        Me.chkLoc.Checked = True
        Me.chkLoc.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLoc.Location = New System.Drawing.Point(18, 14)
        Me.chkLoc.Name = "chkLoc"
        Me.chkLoc.Size = New System.Drawing.Size(71, 17)
        Me.chkLoc.TabIndex = 15
        Me.chkLoc.Tag = "CHK_LOC"
        Me.chkLoc.Text = "? Locator"
        Me.chkLoc.UseVisualStyleBackColor = True
        '
        'grpLink
        '
        Me.grpLink.Controls.Add(Me.txtLink)
        Me.grpLink.Controls.Add(Me.cmdCopy)
        Me.grpLink.Controls.Add(Me.cboFormat)
        Me.grpLink.Controls.Add(Me.Label2)
        Me.grpLink.Location = New System.Drawing.Point(13, 265)
        Me.grpLink.Name = "grpLink"
        Me.grpLink.Size = New System.Drawing.Size(471, 103)
        Me.grpLink.TabIndex = 32
        Me.grpLink.TabStop = False
        Me.grpLink.Tag = "GRP_LINK"
        Me.grpLink.Text = "? TMUP Link"
        '
        'txtLink
        '
        Me.txtLink.Location = New System.Drawing.Point(6, 46)
        Me.txtLink.Multiline = True
        Me.txtLink.Name = "txtLink"
        Me.txtLink.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtLink.Size = New System.Drawing.Size(458, 50)
        Me.txtLink.TabIndex = 27
        '
        'cmdCopy
        '
        Me.cmdCopy.Location = New System.Drawing.Point(335, 14)
        Me.cmdCopy.Name = "cmdCopy"
        Me.cmdCopy.Size = New System.Drawing.Size(129, 24)
        Me.cmdCopy.TabIndex = 26
        Me.cmdCopy.Tag = "CMD_COPY"
        Me.cmdCopy.Text = "? Copy"
        '
        'cboFormat
        '
        Me.cboFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFormat.FormattingEnabled = True
        Me.cboFormat.Location = New System.Drawing.Point(113, 17)
        Me.cboFormat.Name = "cboFormat"
        Me.cboFormat.Size = New System.Drawing.Size(184, 21)
        Me.cboFormat.TabIndex = 25
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 16)
        Me.Label2.TabIndex = 24
        Me.Label2.Tag = "LAB_FORMAT"
        Me.Label2.Text = "? Format"
        '
        'lstRess
        '
        Me.lstRess.Location = New System.Drawing.Point(13, 96)
        Me.lstRess.Name = "lstRess"
        Me.lstRess.Size = New System.Drawing.Size(471, 75)
        Me.lstRess.TabIndex = 30
        '
        'lnkHelp
        '
        Me.lnkHelp.Location = New System.Drawing.Point(359, 72)
        Me.lnkHelp.Name = "lnkHelp"
        Me.lnkHelp.Size = New System.Drawing.Size(125, 15)
        Me.lnkHelp.TabIndex = 33
        Me.lnkHelp.TabStop = True
        Me.lnkHelp.Text = "lnkHelp"
        Me.lnkHelp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmUploader
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(498, 380)
        Me.Controls.Add(Me.lnkHelp)
        Me.Controls.Add(Me.grpLink)
        Me.Controls.Add(Me.grpUpload)
        Me.Controls.Add(Me.lstRess)
        Me.Controls.Add(Me.lblDrop)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmUploader"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.Text = "Simple Uploader"
        Me.grpUpload.ResumeLayout(False)
        Me.grpUpload.PerformLayout()
        Me.grpLink.ResumeLayout(False)
        Me.grpLink.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
