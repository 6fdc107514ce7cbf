Partial Class frmBlock
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cboGames As System.Windows.Forms.ComboBox
    Friend WithEvents cboBloc As System.Windows.Forms.ComboBox
    Friend WithEvents lstImg As System.Windows.Forms.ListView
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colLarge As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdZip As System.Windows.Forms.Button
    Friend WithEvents chkInstall As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpload As System.Windows.Forms.CheckBox
    Friend WithEvents lblDrag As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents colHaut As System.Windows.Forms.ColumnHeader
    Friend WithEvents colEnc As System.Windows.Forms.ColumnHeader
    Friend WithEvents colFac As System.Windows.Forms.ColumnHeader
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cboGames = New System.Windows.Forms.ComboBox
        Me.cboBloc = New System.Windows.Forms.ComboBox
        Me.lstImg = New System.Windows.Forms.ListView
        Me.colName = New System.Windows.Forms.ColumnHeader
        Me.colLarge = New System.Windows.Forms.ColumnHeader
        Me.colHaut = New System.Windows.Forms.ColumnHeader
        Me.colEnc = New System.Windows.Forms.ColumnHeader
        Me.colFac = New System.Windows.Forms.ColumnHeader
        Me.cmdZip = New System.Windows.Forms.Button
        Me.chkInstall = New System.Windows.Forms.CheckBox
        Me.chkUpload = New System.Windows.Forms.CheckBox
        Me.lblDrag = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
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
        'cboGames
        '
        Me.cboGames.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGames.Location = New System.Drawing.Point(124, 81)
        Me.cboGames.Name = "cboGames"
        Me.cboGames.Size = New System.Drawing.Size(202, 21)
        Me.cboGames.TabIndex = 28
        '
        'cboBloc
        '
        Me.cboBloc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBloc.Location = New System.Drawing.Point(124, 108)
        Me.cboBloc.Name = "cboBloc"
        Me.cboBloc.Size = New System.Drawing.Size(202, 21)
        Me.cboBloc.TabIndex = 29
        '
        'lstImg
        '
        Me.lstImg.AutoArrange = False
        Me.lstImg.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName, Me.colLarge, Me.colHaut, Me.colEnc, Me.colFac})
        Me.lstImg.FullRowSelect = True
        Me.lstImg.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstImg.HideSelection = False
        Me.lstImg.Location = New System.Drawing.Point(12, 159)
        Me.lstImg.MultiSelect = False
        Me.lstImg.Name = "lstImg"
        Me.lstImg.Size = New System.Drawing.Size(471, 93)
        Me.lstImg.TabIndex = 30
        Me.lstImg.UseCompatibleStateImageBehavior = False
        Me.lstImg.View = System.Windows.Forms.View.Details
        '
        'colName
        '
        Me.colName.Width = 150
        '
        'colLarge
        '
        Me.colLarge.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'colHaut
        '
        Me.colHaut.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'colEnc
        '
        Me.colEnc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.colEnc.Width = 110
        '
        'colFac
        '
        Me.colFac.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdZip
        '
        Me.cmdZip.Location = New System.Drawing.Point(148, 258)
        Me.cmdZip.Name = "cmdZip"
        Me.cmdZip.Size = New System.Drawing.Size(164, 45)
        Me.cmdZip.TabIndex = 31
        Me.cmdZip.Tag = "CMD_ZIP"
        Me.cmdZip.Text = "? Zip file"
        '
        'chkInstall
        '
        Me.chkInstall.AutoSize = True
        Me.chkInstall.Checked = True
        Me.chkInstall.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkInstall.Location = New System.Drawing.Point(347, 263)
        Me.chkInstall.Name = "chkInstall"
        Me.chkInstall.Size = New System.Drawing.Size(71, 17)
        Me.chkInstall.TabIndex = 32
        Me.chkInstall.Tag = "CHK_INSTALL"
        Me.chkInstall.Text = "? Installer"
        Me.chkInstall.UseVisualStyleBackColor = True
        '
        'chkUpload
        '
        Me.chkUpload.AutoSize = True
        Me.chkUpload.Checked = True
        Me.chkUpload.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUpload.Location = New System.Drawing.Point(347, 286)
        Me.chkUpload.Name = "chkUpload"
        Me.chkUpload.Size = New System.Drawing.Size(69, 17)
        Me.chkUpload.TabIndex = 33
        Me.chkUpload.Tag = "CHK_UPLOAD"
        Me.chkUpload.Text = "? Upload"
        Me.chkUpload.UseVisualStyleBackColor = True
        '
        'lblDrag
        '
        Me.lblDrag.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblDrag.Location = New System.Drawing.Point(12, 140)
        Me.lblDrag.Name = "lblDrag"
        Me.lblDrag.Size = New System.Drawing.Size(580, 16)
        Me.lblDrag.TabIndex = 34
        Me.lblDrag.Tag = "LBL_DRAG"
        Me.lblDrag.Text = "? Drap && &drop"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label1.Location = New System.Drawing.Point(12, 84)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(33, 13)
        Me.Label1.TabIndex = 35
        Me.Label1.Tag = "LBL_GAME"
        Me.Label1.Text = "? Jeu"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label2.Location = New System.Drawing.Point(12, 111)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 13)
        Me.Label2.TabIndex = 36
        Me.Label2.Tag = "LBL_BLOC"
        Me.Label2.Text = "? bloc"
        '
        'frmBlock
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(608, 310)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblDrag)
        Me.Controls.Add(Me.chkUpload)
        Me.Controls.Add(Me.chkInstall)
        Me.Controls.Add(Me.cmdZip)
        Me.Controls.Add(Me.lstImg)
        Me.Controls.Add(Me.cboBloc)
        Me.Controls.Add(Me.cboGames)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmBlock"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.Text = "Bloc Skin Creator"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
