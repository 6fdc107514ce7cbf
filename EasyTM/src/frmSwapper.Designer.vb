<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSwapper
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
    Friend WithEvents colAction As System.Windows.Forms.ColumnHeader
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmdDup As System.Windows.Forms.Button
    Friend WithEvents cmdSuppr As System.Windows.Forms.Button
    Friend WithEvents cmdRename As System.Windows.Forms.Button
    Friend WithEvents cmdSwap As System.Windows.Forms.Button
    Friend WithEvents cmdPlay As System.Windows.Forms.Button
    Friend WithEvents ctrlGame As EasyTM.usrGameSelector
    Friend WithEvents lnkHelp As System.Windows.Forms.LinkLabel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lstConf = New System.Windows.Forms.ListView
        Me.colAction = New System.Windows.Forms.ColumnHeader
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cmdDup = New System.Windows.Forms.Button
        Me.cmdSuppr = New System.Windows.Forms.Button
        Me.cmdRename = New System.Windows.Forms.Button
        Me.cmdSwap = New System.Windows.Forms.Button
        Me.cmdPlay = New System.Windows.Forms.Button
        Me.lnkHelp = New System.Windows.Forms.LinkLabel
        Me.ctrlGame = New EasyTM.usrGameSelector
        Me.SuspendLayout()
        '
        'lstConf
        '
        Me.lstConf.AutoArrange = False
        Me.lstConf.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colAction})
        Me.lstConf.FullRowSelect = True
        Me.lstConf.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstConf.HideSelection = False
        Me.lstConf.Location = New System.Drawing.Point(12, 110)
        Me.lstConf.MultiSelect = False
        Me.lstConf.Name = "lstConf"
        Me.lstConf.Size = New System.Drawing.Size(291, 104)
        Me.lstConf.TabIndex = 0
        Me.lstConf.UseCompatibleStateImageBehavior = False
        Me.lstConf.View = System.Windows.Forms.View.Details
        '
        'colAction
        '
        Me.colAction.Width = 250
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Location = New System.Drawing.Point(13, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(472, 50)
        Me.Panel1.TabIndex = 1
        '
        'cmdDup
        '
        Me.cmdDup.Location = New System.Drawing.Point(338, 110)
        Me.cmdDup.Name = "cmdDup"
        Me.cmdDup.Size = New System.Drawing.Size(146, 24)
        Me.cmdDup.TabIndex = 2
        Me.cmdDup.Tag = "CMD_DUP"
        Me.cmdDup.Text = "? Dupliquer"
        '
        'cmdSuppr
        '
        Me.cmdSuppr.Location = New System.Drawing.Point(338, 190)
        Me.cmdSuppr.Name = "cmdSuppr"
        Me.cmdSuppr.Size = New System.Drawing.Size(146, 24)
        Me.cmdSuppr.TabIndex = 4
        Me.cmdSuppr.Tag = "CMD_SUP"
        Me.cmdSuppr.Text = "? Supprimer"
        '
        'cmdRename
        '
        Me.cmdRename.Location = New System.Drawing.Point(338, 151)
        Me.cmdRename.Name = "cmdRename"
        Me.cmdRename.Size = New System.Drawing.Size(146, 24)
        Me.cmdRename.TabIndex = 5
        Me.cmdRename.Tag = "CMD_REN"
        Me.cmdRename.Text = "? Renommer"
        '
        'cmdSwap
        '
        Me.cmdSwap.Location = New System.Drawing.Point(253, 229)
        Me.cmdSwap.Name = "cmdSwap"
        Me.cmdSwap.Size = New System.Drawing.Size(232, 24)
        Me.cmdSwap.TabIndex = 7
        Me.cmdSwap.Tag = "CMD_SWAP"
        Me.cmdSwap.Text = "? Use"
        '
        'cmdPlay
        '
        Me.cmdPlay.Location = New System.Drawing.Point(12, 231)
        Me.cmdPlay.Name = "cmdPlay"
        Me.cmdPlay.Size = New System.Drawing.Size(232, 22)
        Me.cmdPlay.TabIndex = 11
        Me.cmdPlay.Tag = "CMD_PLAY"
        Me.cmdPlay.Text = "? Play"
        '
        'lnkHelp
        '
        Me.lnkHelp.Location = New System.Drawing.Point(360, 78)
        Me.lnkHelp.Name = "lnkHelp"
        Me.lnkHelp.Size = New System.Drawing.Size(125, 15)
        Me.lnkHelp.TabIndex = 13
        Me.lnkHelp.TabStop = True
        Me.lnkHelp.Text = "lnkHelp"
        Me.lnkHelp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ctrlGame
        '
        Me.ctrlGame.Location = New System.Drawing.Point(13, 78)
        Me.ctrlGame.Name = "ctrlGame"
        Me.ctrlGame.Size = New System.Drawing.Size(302, 26)
        Me.ctrlGame.TabIndex = 12
        '
        'frmSwapper
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(498, 268)
        Me.Controls.Add(Me.lnkHelp)
        Me.Controls.Add(Me.ctrlGame)
        Me.Controls.Add(Me.cmdPlay)
        Me.Controls.Add(Me.cmdSwap)
        Me.Controls.Add(Me.cmdRename)
        Me.Controls.Add(Me.cmdSuppr)
        Me.Controls.Add(Me.cmdDup)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lstConf)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmSwapper"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.Text = "Config Swapper"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstConf As System.Windows.Forms.ListView
End Class
