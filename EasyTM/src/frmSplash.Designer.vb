Partial Class frmSplash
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

    Friend WithEvents lblVer As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkDL As System.Windows.Forms.LinkLabel
    Friend WithEvents timEnd As System.Windows.Forms.Timer
    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.timEnd = New System.Windows.Forms.Timer(Me.components)
        Me.lblVer = New System.Windows.Forms.LinkLabel
        Me.lnkDL = New System.Windows.Forms.LinkLabel
        Me.SuspendLayout()
        '
        'timEnd
        '
        Me.timEnd.Interval = 6000
        '
        'lblVer
        '
        Me.lblVer.AutoSize = True
        Me.lblVer.BackColor = System.Drawing.Color.Transparent
        Me.lblVer.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVer.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblVer.LinkArea = New System.Windows.Forms.LinkArea(0, 0)
        Me.lblVer.Location = New System.Drawing.Point(12, 474)
        Me.lblVer.Name = "lblVer"
        Me.lblVer.Size = New System.Drawing.Size(35, 19)
        Me.lblVer.TabIndex = 1
        Me.lblVer.Text = "Ver"
        '
        'lnkDL
        '
        Me.lnkDL.BackColor = System.Drawing.Color.Transparent
        Me.lnkDL.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkDL.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lnkDL.LinkArea = New System.Windows.Forms.LinkArea(0, 0)
        Me.lnkDL.Location = New System.Drawing.Point(171, 474)
        Me.lnkDL.Name = "lnkDL"
        Me.lnkDL.Size = New System.Drawing.Size(123, 19)
        Me.lnkDL.TabIndex = 2
        Me.lnkDL.Text = "DL"
        Me.lnkDL.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'frmSplash
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(500, 500)
        Me.ControlBox = False
        Me.Controls.Add(Me.lnkDL)
        Me.Controls.Add(Me.lblVer)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSplash"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
