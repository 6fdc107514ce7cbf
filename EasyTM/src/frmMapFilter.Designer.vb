<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMapFilter
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.grpSource = New System.Windows.Forms.GroupBox()
        Me.cmdChangeSource = New System.Windows.Forms.Button()
        Me.txtSource = New System.Windows.Forms.TextBox()
        Me.chkRecurs = New System.Windows.Forms.CheckBox()
        Me.ctrlGame = New EasyTM.usrGameSelector()
        Me.dlgDir = New System.Windows.Forms.FolderBrowserDialog()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkMove = New System.Windows.Forms.CheckBox()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtSub = New System.Windows.Forms.TextBox()
        Me.cboItem = New System.Windows.Forms.ComboBox()
        Me.cmdChangeDest = New System.Windows.Forms.Button()
        Me.txtDest = New System.Windows.Forms.TextBox()
        Me.cmdTri = New System.Windows.Forms.Button()
        Me.lnkHelp = New System.Windows.Forms.LinkLabel()
        Me.grpSource.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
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
        'grpSource
        '
        Me.grpSource.Controls.Add(Me.cmdChangeSource)
        Me.grpSource.Controls.Add(Me.txtSource)
        Me.grpSource.Controls.Add(Me.chkRecurs)
        Me.grpSource.Controls.Add(Me.ctrlGame)
        Me.grpSource.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpSource.Location = New System.Drawing.Point(13, 79)
        Me.grpSource.Name = "grpSource"
        Me.grpSource.Size = New System.Drawing.Size(472, 82)
        Me.grpSource.TabIndex = 10
        Me.grpSource.TabStop = False
        Me.grpSource.Tag = "GRP_SOURCE"
        Me.grpSource.Text = "? Source"
        '
        'cmdChangeSource
        '
        Me.cmdChangeSource.Location = New System.Drawing.Point(430, 43)
        Me.cmdChangeSource.Name = "cmdChangeSource"
        Me.cmdChangeSource.Size = New System.Drawing.Size(30, 24)
        Me.cmdChangeSource.TabIndex = 12
        Me.cmdChangeSource.Tag = ""
        Me.cmdChangeSource.Text = "..."
        '
        'txtSource
        '
        Me.txtSource.Location = New System.Drawing.Point(19, 46)
        Me.txtSource.Name = "txtSource"
        Me.txtSource.ReadOnly = True
        Me.txtSource.Size = New System.Drawing.Size(406, 20)
        Me.txtSource.TabIndex = 11
        '
        'chkRecurs
        '
        Me.chkRecurs.AutoSize = True
        Me.chkRecurs.Checked = True
        Me.chkRecurs.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRecurs.Location = New System.Drawing.Point(320, 21)
        Me.chkRecurs.Name = "chkRecurs"
        Me.chkRecurs.Size = New System.Drawing.Size(83, 17)
        Me.chkRecurs.TabIndex = 10
        Me.chkRecurs.Tag = "CHK_RECURS"
        Me.chkRecurs.Text = "? Recursive"
        '
        'ctrlGame
        '
        Me.ctrlGame.Location = New System.Drawing.Point(19, 19)
        Me.ctrlGame.Name = "ctrlGame"
        Me.ctrlGame.Selected = Nothing
        Me.ctrlGame.Size = New System.Drawing.Size(268, 30)
        Me.ctrlGame.TabIndex = 13
        '
        'dlgDir
        '
        Me.dlgDir.RootFolder = System.Environment.SpecialFolder.MyComputer
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkMove)
        Me.GroupBox1.Controls.Add(Me.cmdAdd)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtSub)
        Me.GroupBox1.Controls.Add(Me.cboItem)
        Me.GroupBox1.Controls.Add(Me.cmdChangeDest)
        Me.GroupBox1.Controls.Add(Me.txtDest)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(13, 179)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(472, 123)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Tag = "GRP_DEST"
        Me.GroupBox1.Text = "? Destination"
        '
        'chkMove
        '
        Me.chkMove.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMove.Checked = True
        Me.chkMove.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMove.Location = New System.Drawing.Point(15, 100)
        Me.chkMove.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.chkMove.Name = "chkMove"
        Me.chkMove.Size = New System.Drawing.Size(104, 17)
        Me.chkMove.TabIndex = 18
        Me.chkMove.Tag = "CHK_MOVE"
        Me.chkMove.Text = "? Recursive"
        '
        'cmdAdd
        '
        Me.cmdAdd.Location = New System.Drawing.Point(313, 70)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(112, 24)
        Me.cmdAdd.TabIndex = 17
        Me.cmdAdd.Tag = "CMD_ADD"
        Me.cmdAdd.Text = "? Ajouter"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 76)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.TabIndex = 16
        Me.Label2.Tag = "LBL_ITEM"
        Me.Label2.Text = "Label2"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 12
        Me.Label1.Tag = "LBL_SUB"
        Me.Label1.Text = "Label1"
        '
        'txtSub
        '
        Me.txtSub.Location = New System.Drawing.Point(104, 47)
        Me.txtSub.Name = "txtSub"
        Me.txtSub.Size = New System.Drawing.Size(321, 20)
        Me.txtSub.TabIndex = 15
        '
        'cboItem
        '
        Me.cboItem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboItem.FormattingEnabled = True
        Me.cboItem.Location = New System.Drawing.Point(104, 73)
        Me.cboItem.Name = "cboItem"
        Me.cboItem.Size = New System.Drawing.Size(203, 21)
        Me.cboItem.TabIndex = 14
        '
        'cmdChangeDest
        '
        Me.cmdChangeDest.Location = New System.Drawing.Point(431, 17)
        Me.cmdChangeDest.Name = "cmdChangeDest"
        Me.cmdChangeDest.Size = New System.Drawing.Size(30, 24)
        Me.cmdChangeDest.TabIndex = 12
        Me.cmdChangeDest.Tag = ""
        Me.cmdChangeDest.Text = "..."
        '
        'txtDest
        '
        Me.txtDest.Location = New System.Drawing.Point(19, 20)
        Me.txtDest.Name = "txtDest"
        Me.txtDest.ReadOnly = True
        Me.txtDest.Size = New System.Drawing.Size(406, 20)
        Me.txtDest.TabIndex = 11
        '
        'cmdTri
        '
        Me.cmdTri.Location = New System.Drawing.Point(159, 319)
        Me.cmdTri.Name = "cmdTri"
        Me.cmdTri.Size = New System.Drawing.Size(178, 32)
        Me.cmdTri.TabIndex = 18
        Me.cmdTri.Tag = "CMD_FILTER"
        Me.cmdTri.Text = "? Trier"
        '
        'lnkHelp
        '
        Me.lnkHelp.Location = New System.Drawing.Point(360, 328)
        Me.lnkHelp.Name = "lnkHelp"
        Me.lnkHelp.Size = New System.Drawing.Size(125, 15)
        Me.lnkHelp.TabIndex = 19
        Me.lnkHelp.TabStop = True
        Me.lnkHelp.Text = "lnkHelp"
        Me.lnkHelp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmMapFilter
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(498, 366)
        Me.Controls.Add(Me.lnkHelp)
        Me.Controls.Add(Me.cmdTri)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.grpSource)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmMapFilter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.Text = "Map Filter"
        Me.grpSource.ResumeLayout(False)
        Me.grpSource.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents grpSource As System.Windows.Forms.GroupBox
    Friend WithEvents dlgDir As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents txtSource As System.Windows.Forms.TextBox
    Friend WithEvents cmdChangeSource As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdChangeDest As System.Windows.Forms.Button
    Friend WithEvents txtDest As System.Windows.Forms.TextBox
    Friend WithEvents txtSub As System.Windows.Forms.TextBox
    Friend WithEvents cboItem As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents chkMove As System.Windows.Forms.CheckBox
    Friend WithEvents cmdTri As System.Windows.Forms.Button
    Friend WithEvents ctrlGame As EasyTM.usrGameSelector
    Friend WithEvents lnkHelp As System.Windows.Forms.LinkLabel
    Friend WithEvents chkRecurs As System.Windows.Forms.CheckBox
End Class
