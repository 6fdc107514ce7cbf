<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrMCItem
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboType = New System.Windows.Forms.ComboBox
        Me.cboEnv = New System.Windows.Forms.ComboBox
        Me.txtURL = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.grpMode = New System.Windows.Forms.GroupBox
        Me.optIgnore = New System.Windows.Forms.RadioButton
        Me.optURL = New System.Windows.Forms.RadioButton
        Me.optUpload = New System.Windows.Forms.RadioButton
        Me.optLocator = New System.Windows.Forms.RadioButton
        Me.cmdReset = New System.Windows.Forms.Button
        Me.cmdDL = New System.Windows.Forms.Button
        Me.lblFile = New System.Windows.Forms.Label
        Me.grpMode.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Tag = "LBL_FILE"
        Me.Label1.Text = "? File"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Tag = "LBL_TYPE"
        Me.Label2.Text = "? Type"
        '
        'cboType
        '
        Me.cboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboType.Location = New System.Drawing.Point(98, 24)
        Me.cboType.Name = "cboType"
        Me.cboType.Size = New System.Drawing.Size(120, 21)
        Me.cboType.TabIndex = 4
        '
        'cboEnv
        '
        Me.cboEnv.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEnv.Location = New System.Drawing.Point(224, 24)
        Me.cboEnv.Name = "cboEnv"
        Me.cboEnv.Size = New System.Drawing.Size(120, 21)
        Me.cboEnv.TabIndex = 5
        '
        'txtURL
        '
        Me.txtURL.Location = New System.Drawing.Point(98, 48)
        Me.txtURL.Name = "txtURL"
        Me.txtURL.Size = New System.Drawing.Size(350, 20)
        Me.txtURL.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 51)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(38, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Tag = "LBL_URL"
        Me.Label5.Text = "? URL"
        '
        'grpMode
        '
        Me.grpMode.Controls.Add(Me.optIgnore)
        Me.grpMode.Controls.Add(Me.optURL)
        Me.grpMode.Controls.Add(Me.optUpload)
        Me.grpMode.Controls.Add(Me.optLocator)
        Me.grpMode.Location = New System.Drawing.Point(98, 70)
        Me.grpMode.Name = "grpMode"
        Me.grpMode.Size = New System.Drawing.Size(437, 56)
        Me.grpMode.TabIndex = 10
        Me.grpMode.TabStop = False
        Me.grpMode.Tag = "GRP_MODE"
        Me.grpMode.Text = "? Mde"
        '
        'optIgnore
        '
        Me.optIgnore.AutoSize = True
        Me.optIgnore.Location = New System.Drawing.Point(212, 34)
        Me.optIgnore.Name = "optIgnore"
        Me.optIgnore.Size = New System.Drawing.Size(64, 17)
        Me.optIgnore.TabIndex = 3
        Me.optIgnore.TabStop = True
        Me.optIgnore.Tag = "OPT_IGNORE"
        Me.optIgnore.Text = "? Ignore"
        Me.optIgnore.UseVisualStyleBackColor = True
        '
        'optURL
        '
        Me.optURL.AutoSize = True
        Me.optURL.Location = New System.Drawing.Point(212, 15)
        Me.optURL.Name = "optURL"
        Me.optURL.Size = New System.Drawing.Size(56, 17)
        Me.optURL.TabIndex = 2
        Me.optURL.TabStop = True
        Me.optURL.Tag = "OPT_URL"
        Me.optURL.Text = "? URL"
        Me.optURL.UseVisualStyleBackColor = True
        '
        'optUpload
        '
        Me.optUpload.AutoSize = True
        Me.optUpload.Location = New System.Drawing.Point(13, 34)
        Me.optUpload.Name = "optUpload"
        Me.optUpload.Size = New System.Drawing.Size(68, 17)
        Me.optUpload.TabIndex = 1
        Me.optUpload.TabStop = True
        Me.optUpload.Tag = "OPT_UPLOAD"
        Me.optUpload.Text = "? Upload"
        Me.optUpload.UseVisualStyleBackColor = True
        '
        'optLocator
        '
        Me.optLocator.AutoSize = True
        Me.optLocator.Location = New System.Drawing.Point(13, 15)
        Me.optLocator.Name = "optLocator"
        Me.optLocator.Size = New System.Drawing.Size(70, 17)
        Me.optLocator.TabIndex = 0
        Me.optLocator.TabStop = True
        Me.optLocator.Tag = "OPT_LOC"
        Me.optLocator.Text = "? Locator"
        Me.optLocator.UseVisualStyleBackColor = True
        '
        'cmdReset
        '
        Me.cmdReset.Location = New System.Drawing.Point(453, 24)
        Me.cmdReset.Name = "cmdReset"
        Me.cmdReset.Size = New System.Drawing.Size(82, 21)
        Me.cmdReset.TabIndex = 11
        Me.cmdReset.Tag = "CMD_RESET"
        Me.cmdReset.Text = "? Reset"
        Me.cmdReset.UseVisualStyleBackColor = True
        '
        'cmdDL
        '
        Me.cmdDL.Enabled = False
        Me.cmdDL.Location = New System.Drawing.Point(453, 48)
        Me.cmdDL.Name = "cmdDL"
        Me.cmdDL.Size = New System.Drawing.Size(82, 20)
        Me.cmdDL.TabIndex = 12
        Me.cmdDL.Tag = "CMD_DL"
        Me.cmdDL.Text = "? DL"
        Me.cmdDL.UseVisualStyleBackColor = True
        '
        'lblFile
        '
        Me.lblFile.AutoSize = True
        Me.lblFile.Location = New System.Drawing.Point(97, 3)
        Me.lblFile.Name = "lblFile"
        Me.lblFile.Size = New System.Drawing.Size(32, 13)
        Me.lblFile.TabIndex = 13
        Me.lblFile.Tag = ""
        Me.lblFile.Text = "? File"
        '
        'usrMCItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblFile)
        Me.Controls.Add(Me.cmdDL)
        Me.Controls.Add(Me.cmdReset)
        Me.Controls.Add(Me.grpMode)
        Me.Controls.Add(Me.txtURL)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cboEnv)
        Me.Controls.Add(Me.cboType)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Name = "usrMCItem"
        Me.Size = New System.Drawing.Size(543, 135)
        Me.grpMode.ResumeLayout(False)
        Me.grpMode.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboType As System.Windows.Forms.ComboBox
    Friend WithEvents cboEnv As System.Windows.Forms.ComboBox
    Friend WithEvents txtURL As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents grpMode As System.Windows.Forms.GroupBox
    Friend WithEvents optIgnore As System.Windows.Forms.RadioButton
    Friend WithEvents optURL As System.Windows.Forms.RadioButton
    Friend WithEvents optUpload As System.Windows.Forms.RadioButton
    Friend WithEvents optLocator As System.Windows.Forms.RadioButton
    Friend WithEvents cmdReset As System.Windows.Forms.Button
    Friend WithEvents cmdDL As System.Windows.Forms.Button
    Friend WithEvents lblFile As System.Windows.Forms.Label

End Class
