Option Strict On
Option Explicit On 
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmModer
#Region "Windows Form Designer generated code "
	Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    Overloads Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmdRestore As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboEnvir As System.Windows.Forms.ComboBox
    Friend WithEvents cmdRemove As System.Windows.Forms.Button
    Friend WithEvents cmdInstall As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtMod As System.Windows.Forms.TextBox
    Friend WithEvents lstZips As System.Windows.Forms.ListBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ctrlGame As EasyTM.usrGameSelector
    Friend WithEvents lnkHelp As System.Windows.Forms.LinkLabel
    Friend WithEvents lblInfo As System.Windows.Forms.Label
	 'NOTE: The following procedure is required by the Windows Form Designer
	 'It can be modified using the Windows Form Designer.
	 'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmdRestore = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboEnvir = New System.Windows.Forms.ComboBox()
        Me.cmdRemove = New System.Windows.Forms.Button()
        Me.cmdInstall = New System.Windows.Forms.Button()
        Me.txtMod = New System.Windows.Forms.TextBox()
        Me.lstZips = New System.Windows.Forms.ListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ctrlGame = New EasyTM.usrGameSelector()
        Me.lnkHelp = New System.Windows.Forms.LinkLabel()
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
        'cmdRestore
        '
        Me.cmdRestore.Location = New System.Drawing.Point(348, 105)
        Me.cmdRestore.Name = "cmdRestore"
        Me.cmdRestore.Size = New System.Drawing.Size(136, 24)
        Me.cmdRestore.TabIndex = 14
        Me.cmdRestore.Tag = "CMD_RESTORE"
        Me.cmdRestore.Text = "? Restore all"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(20, 111)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(138, 16)
        Me.Label1.TabIndex = 18
        Me.Label1.Tag = "LAB_ENVIR"
        Me.Label1.Text = "? Env"
        '
        'cboEnvir
        '
        Me.cboEnvir.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEnvir.Location = New System.Drawing.Point(164, 108)
        Me.cboEnvir.Name = "cboEnvir"
        Me.cboEnvir.Size = New System.Drawing.Size(172, 21)
        Me.cboEnvir.TabIndex = 17
        '
        'cmdRemove
        '
        Me.cmdRemove.Location = New System.Drawing.Point(348, 146)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(136, 24)
        Me.cmdRemove.TabIndex = 20
        Me.cmdRemove.Tag = "CMD_REMOVE"
        Me.cmdRemove.Text = "? Remove"
        '
        'cmdInstall
        '
        Me.cmdInstall.Location = New System.Drawing.Point(348, 174)
        Me.cmdInstall.Name = "cmdInstall"
        Me.cmdInstall.Size = New System.Drawing.Size(136, 24)
        Me.cmdInstall.TabIndex = 19
        Me.cmdInstall.Tag = "CMD_INSTALL"
        Me.cmdInstall.Text = "? Install"
        '
        'txtMod
        '
        Me.txtMod.Location = New System.Drawing.Point(164, 148)
        Me.txtMod.Name = "txtMod"
        Me.txtMod.ReadOnly = True
        Me.txtMod.Size = New System.Drawing.Size(172, 20)
        Me.txtMod.TabIndex = 21
        '
        'lstZips
        '
        Me.lstZips.Location = New System.Drawing.Point(164, 174)
        Me.lstZips.Name = "lstZips"
        Me.lstZips.Size = New System.Drawing.Size(172, 147)
        Me.lstZips.TabIndex = 22
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(20, 152)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(138, 16)
        Me.Label2.TabIndex = 23
        Me.Label2.Tag = "LAB_CURRENT"
        Me.Label2.Text = "? Current"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(20, 176)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(138, 16)
        Me.Label3.TabIndex = 24
        Me.Label3.Tag = "LAB_AVAIL"
        Me.Label3.Text = "? Available"
        '
        'lblInfo
        '
        Me.lblInfo.Location = New System.Drawing.Point(20, 324)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(452, 16)
        Me.lblInfo.TabIndex = 25
        Me.lblInfo.Tag = ""
        Me.lblInfo.Text = "? Msg"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(20, 84)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(138, 16)
        Me.Label4.TabIndex = 27
        Me.Label4.Tag = "LAB_GAME"
        Me.Label4.Text = "? game"
        '
        'ctrlGame
        '
        Me.ctrlGame.Location = New System.Drawing.Point(164, 79)
        Me.ctrlGame.Name = "ctrlGame"
        Me.ctrlGame.Size = New System.Drawing.Size(184, 21)
        Me.ctrlGame.TabIndex = 28
        '
        'lnkHelp
        '
        Me.lnkHelp.Location = New System.Drawing.Point(359, 83)
        Me.lnkHelp.Name = "lnkHelp"
        Me.lnkHelp.Size = New System.Drawing.Size(125, 15)
        Me.lnkHelp.TabIndex = 35
        Me.lnkHelp.TabStop = True
        Me.lnkHelp.Text = "lnkHelp"
        Me.lnkHelp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmModer
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(498, 346)
        Me.Controls.Add(Me.lnkHelp)
        Me.Controls.Add(Me.ctrlGame)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lstZips)
        Me.Controls.Add(Me.txtMod)
        Me.Controls.Add(Me.cmdRemove)
        Me.Controls.Add(Me.cmdInstall)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboEnvir)
        Me.Controls.Add(Me.cmdRestore)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmModer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.Text = "Default Mod Swapper"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region
End Class
