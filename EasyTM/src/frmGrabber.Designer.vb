<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGrabber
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

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmdCopy As System.Windows.Forms.Button
    Friend WithEvents lstCache As EasyTM.usrRess
    Friend WithEvents ctrlGame As EasyTM.usrGameSelector
    Friend WithEvents cmdClearCache As System.Windows.Forms.Button
    Friend WithEvents lnkHelp As System.Windows.Forms.LinkLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cmdCopy = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdClearCache = New System.Windows.Forms.Button
        Me.lnkHelp = New System.Windows.Forms.LinkLabel
        Me.lstCache = New EasyTM.usrRess
        Me.ctrlGame = New EasyTM.usrGameSelector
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
        'cmdCopy
        '
        Me.cmdCopy.Location = New System.Drawing.Point(307, 468)
        Me.cmdCopy.Name = "cmdCopy"
        Me.cmdCopy.Size = New System.Drawing.Size(285, 24)
        Me.cmdCopy.TabIndex = 17
        Me.cmdCopy.Tag = "CMD_COPY"
        Me.cmdCopy.Text = "? Sel"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 76)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 13)
        Me.Label1.TabIndex = 29
        Me.Label1.Tag = "LBL_INFO"
        Me.Label1.Text = "? INfo"
        '
        'cmdClearCache
        '
        Me.cmdClearCache.Location = New System.Drawing.Point(12, 468)
        Me.cmdClearCache.Name = "cmdClearCache"
        Me.cmdClearCache.Size = New System.Drawing.Size(285, 24)
        Me.cmdClearCache.TabIndex = 31
        Me.cmdClearCache.Tag = "CMD_CLEARCACHE"
        Me.cmdClearCache.Text = "? ClearCache"
        '
        'lnkHelp
        '
        Me.lnkHelp.Location = New System.Drawing.Point(467, 95)
        Me.lnkHelp.Name = "lnkHelp"
        Me.lnkHelp.Size = New System.Drawing.Size(125, 15)
        Me.lnkHelp.TabIndex = 32
        Me.lnkHelp.TabStop = True
        Me.lnkHelp.Text = "lnkHelp"
        Me.lnkHelp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lstCache
        '
        Me.lstCache.Location = New System.Drawing.Point(12, 117)
        Me.lstCache.Name = "lstCache"
        Me.lstCache.Size = New System.Drawing.Size(580, 341)
        Me.lstCache.TabIndex = 28
        '
        'ctrlGame
        '
        Me.ctrlGame.Location = New System.Drawing.Point(14, 92)
        Me.ctrlGame.Name = "ctrlGame"
        Me.ctrlGame.Size = New System.Drawing.Size(255, 23)
        Me.ctrlGame.TabIndex = 30
        '
        'frmGrabber
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(608, 504)
        Me.Controls.Add(Me.lnkHelp)
        Me.Controls.Add(Me.cmdClearCache)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lstCache)
        Me.Controls.Add(Me.cmdCopy)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ctrlGame)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmGrabber"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.Text = "Cache Grabber"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
