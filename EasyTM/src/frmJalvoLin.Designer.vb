<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmJalvoLin
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lnkOriginal As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkNations As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkSunrise As System.Windows.Forms.LinkLabel
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lnkOriginal = New System.Windows.Forms.LinkLabel()
        Me.lnkNations = New System.Windows.Forms.LinkLabel()
        Me.lnkSunrise = New System.Windows.Forms.LinkLabel()
        Me.lblInfo = New System.Windows.Forms.LinkLabel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'lnkOriginal
        '
        Me.lnkOriginal.AutoSize = True
        Me.lnkOriginal.BackColor = System.Drawing.Color.Transparent
        Me.lnkOriginal.LinkColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lnkOriginal.Location = New System.Drawing.Point(67, 462)
        Me.lnkOriginal.Name = "lnkOriginal"
        Me.lnkOriginal.Size = New System.Drawing.Size(101, 13)
        Me.lnkOriginal.TabIndex = 0
        Me.lnkOriginal.TabStop = True
        Me.lnkOriginal.Tag = ""
        Me.lnkOriginal.Text = "Mania Stars Original"
        Me.lnkOriginal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lnkNations
        '
        Me.lnkNations.AutoSize = True
        Me.lnkNations.BackColor = System.Drawing.Color.Transparent
        Me.lnkNations.LinkColor = System.Drawing.Color.Green
        Me.lnkNations.Location = New System.Drawing.Point(334, 462)
        Me.lnkNations.Name = "lnkNations"
        Me.lnkNations.Size = New System.Drawing.Size(102, 13)
        Me.lnkNations.TabIndex = 1
        Me.lnkNations.TabStop = True
        Me.lnkNations.Tag = ""
        Me.lnkNations.Text = "Mania Stars Nations"
        Me.lnkNations.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lnkSunrise
        '
        Me.lnkSunrise.AutoSize = True
        Me.lnkSunrise.BackColor = System.Drawing.Color.Transparent
        Me.lnkSunrise.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lnkSunrise.Location = New System.Drawing.Point(200, 462)
        Me.lnkSunrise.Name = "lnkSunrise"
        Me.lnkSunrise.Size = New System.Drawing.Size(101, 13)
        Me.lnkSunrise.TabIndex = 2
        Me.lnkSunrise.TabStop = True
        Me.lnkSunrise.Tag = ""
        Me.lnkSunrise.Text = "Mania Stars Sunrise"
        Me.lnkSunrise.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInfo
        '
        Me.lblInfo.AutoSize = True
        Me.lblInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.LinkArea = New System.Windows.Forms.LinkArea(0, 0)
        Me.lblInfo.Location = New System.Drawing.Point(67, 416)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(69, 13)
        Me.lblInfo.TabIndex = 3
        Me.lblInfo.Tag = "BLABLA"
        Me.lblInfo.Text = "? blablabla"
        Me.lblInfo.UseMnemonic = False
        '
        'frmJalvoLin
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(500, 500)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.lnkSunrise)
        Me.Controls.Add(Me.lnkNations)
        Me.Controls.Add(Me.lnkOriginal)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmJalvoLin"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblInfo As System.Windows.Forms.LinkLabel
End Class
