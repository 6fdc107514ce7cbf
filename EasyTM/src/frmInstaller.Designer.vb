<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInstaller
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lstRess As EasyTM.usrRess
    Friend WithEvents cmdTrtFull As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dlgZip As System.Windows.Forms.SaveFileDialog
    Friend WithEvents cmdTrtSel As System.Windows.Forms.Button
    Friend WithEvents chkTMU As System.Windows.Forms.CheckBox
    Friend WithEvents lnkHelp As System.Windows.Forms.LinkLabel
    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cmdTrtFull = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.dlgZip = New System.Windows.Forms.SaveFileDialog
        Me.cmdTrtSel = New System.Windows.Forms.Button
        Me.chkTMU = New System.Windows.Forms.CheckBox
        Me.lstRess = New EasyTM.usrRess
        Me.lnkHelp = New System.Windows.Forms.LinkLabel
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
        'cmdTrtFull
        '
        Me.cmdTrtFull.Location = New System.Drawing.Point(308, 468)
        Me.cmdTrtFull.Name = "cmdTrtFull"
        Me.cmdTrtFull.Size = New System.Drawing.Size(284, 24)
        Me.cmdTrtFull.TabIndex = 30
        Me.cmdTrtFull.Tag = ""
        Me.cmdTrtFull.Text = "? Full"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 78)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(580, 32)
        Me.Label2.TabIndex = 32
        Me.Label2.Tag = "LBL_HOWTO"
        Me.Label2.Text = "? INfo"
        '
        'dlgZip
        '
        Me.dlgZip.DefaultExt = "*.zip"
        Me.dlgZip.Filter = "Zip files (*.zip)|*.zip"
        '
        'cmdTrtSel
        '
        Me.cmdTrtSel.Location = New System.Drawing.Point(12, 468)
        Me.cmdTrtSel.Name = "cmdTrtSel"
        Me.cmdTrtSel.Size = New System.Drawing.Size(284, 24)
        Me.cmdTrtSel.TabIndex = 33
        Me.cmdTrtSel.Tag = ""
        Me.cmdTrtSel.Text = "? Sel"
        '
        'chkTMU
        '
        Me.chkTMU.AutoSize = True
        Me.chkTMU.Location = New System.Drawing.Point(15, 113)
        Me.chkTMU.Name = "chkTMU"
        Me.chkTMU.Size = New System.Drawing.Size(89, 17)
        Me.chkTMU.TabIndex = 34
        Me.chkTMU.Tag = "CHK_TMU"
        Me.chkTMU.Text = "? Using TMU"
        Me.chkTMU.UseVisualStyleBackColor = True
        '
        'lstRess
        '
        Me.lstRess.Location = New System.Drawing.Point(12, 131)
        Me.lstRess.Name = "lstRess"
        Me.lstRess.Size = New System.Drawing.Size(580, 325)
        Me.lstRess.TabIndex = 14
        '
        'lnkHelp
        '
        Me.lnkHelp.Location = New System.Drawing.Point(467, 113)
        Me.lnkHelp.Name = "lnkHelp"
        Me.lnkHelp.Size = New System.Drawing.Size(125, 15)
        Me.lnkHelp.TabIndex = 35
        Me.lnkHelp.TabStop = True
        Me.lnkHelp.Text = "lnkHelp"
        Me.lnkHelp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmInstaller
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(608, 504)
        Me.Controls.Add(Me.lnkHelp)
        Me.Controls.Add(Me.chkTMU)
        Me.Controls.Add(Me.cmdTrtSel)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmdTrtFull)
        Me.Controls.Add(Me.lstRess)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmInstaller"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.Text = "... Generic Installer"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
