Partial Class frmAlarm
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

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.cmdEdit = New System.Windows.Forms.Button
        Me.cmdDelete = New System.Windows.Forms.Button
        Me.txtName = New System.Windows.Forms.TextBox
        Me.txtLocation = New System.Windows.Forms.TextBox
        Me.cboJour = New System.Windows.Forms.ComboBox
        Me.lstMenu = New System.Windows.Forms.ListView
        Me.colName = New System.Windows.Forms.ColumnHeader
        Me.colJour = New System.Windows.Forms.ColumnHeader
        Me.colTime = New System.Windows.Forms.ColumnHeader
        Me.colActive = New System.Windows.Forms.ColumnHeader
        Me.colURL = New System.Windows.Forms.ColumnHeader
        Me.colDay = New System.Windows.Forms.ColumnHeader
        Me.timStart = New System.Windows.Forms.DateTimePicker
        Me.chkActive = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.timUTC = New System.Windows.Forms.DateTimePicker
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdStart = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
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
        'Label8
        '
        Me.Label8.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label8.Location = New System.Drawing.Point(6, 102)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(79, 16)
        Me.Label8.TabIndex = 50
        Me.Label8.Tag = "LBL_TIME"
        Me.Label8.Text = "? Heure"
        '
        'Label7
        '
        Me.Label7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label7.Location = New System.Drawing.Point(6, 48)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(79, 16)
        Me.Label7.TabIndex = 48
        Me.Label7.Tag = "LBL_LOCATION"
        Me.Label7.Text = "? URL"
        '
        'Label6
        '
        Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label6.Location = New System.Drawing.Point(6, 74)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(79, 16)
        Me.Label6.TabIndex = 47
        Me.Label6.Tag = "LBL_DAY"
        Me.Label6.Text = "? Jour"
        '
        'Label5
        '
        Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label5.Location = New System.Drawing.Point(6, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(79, 16)
        Me.Label5.TabIndex = 46
        Me.Label5.Tag = "LBL_NAME"
        Me.Label5.Text = "? Nom"
        '
        'cmdAdd
        '
        Me.cmdAdd.Location = New System.Drawing.Point(401, 91)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(84, 24)
        Me.cmdAdd.TabIndex = 45
        Me.cmdAdd.Tag = "CMD_ADD"
        Me.cmdAdd.Text = "? Ajouter"
        '
        'cmdEdit
        '
        Me.cmdEdit.Enabled = False
        Me.cmdEdit.Location = New System.Drawing.Point(401, 119)
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.Size = New System.Drawing.Size(84, 24)
        Me.cmdEdit.TabIndex = 44
        Me.cmdEdit.Tag = "CMD_EDIT"
        Me.cmdEdit.Text = "? Modif"
        '
        'cmdDelete
        '
        Me.cmdDelete.Enabled = False
        Me.cmdDelete.Location = New System.Drawing.Point(401, 145)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(84, 24)
        Me.cmdDelete.TabIndex = 43
        Me.cmdDelete.Tag = "CMD_DEL"
        Me.cmdDelete.Text = "? Del"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(91, 19)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(171, 20)
        Me.txtName.TabIndex = 41
        '
        'txtLocation
        '
        Me.txtLocation.Location = New System.Drawing.Point(91, 44)
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.Size = New System.Drawing.Size(285, 20)
        Me.txtLocation.TabIndex = 40
        '
        'cboJour
        '
        Me.cboJour.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJour.FormattingEnabled = True
        Me.cboJour.Location = New System.Drawing.Point(91, 71)
        Me.cboJour.Name = "cboJour"
        Me.cboJour.Size = New System.Drawing.Size(110, 21)
        Me.cboJour.TabIndex = 39
        '
        'lstMenu
        '
        Me.lstMenu.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName, Me.colJour, Me.colTime, Me.colActive, Me.colURL, Me.colDay})
        Me.lstMenu.FullRowSelect = True
        Me.lstMenu.HideSelection = False
        Me.lstMenu.Location = New System.Drawing.Point(13, 76)
        Me.lstMenu.Name = "lstMenu"
        Me.lstMenu.Size = New System.Drawing.Size(382, 93)
        Me.lstMenu.TabIndex = 38
        Me.lstMenu.UseCompatibleStateImageBehavior = False
        Me.lstMenu.View = System.Windows.Forms.View.Details
        '
        'colName
        '
        Me.colName.Text = "? Name"
        Me.colName.Width = 135
        '
        'colJour
        '
        Me.colJour.Text = "? Jour"
        Me.colJour.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.colJour.Width = 80
        '
        'colTime
        '
        Me.colTime.Text = "? Time"
        Me.colTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.colTime.Width = 80
        '
        'colActive
        '
        Me.colActive.Text = "? Active"
        Me.colActive.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'colURL
        '
        Me.colURL.Width = 0
        '
        'colDay
        '
        Me.colDay.Width = 0
        '
        'timStart
        '
        Me.timStart.CustomFormat = "HH:mm"
        Me.timStart.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.timStart.Location = New System.Drawing.Point(91, 98)
        Me.timStart.Name = "timStart"
        Me.timStart.ShowUpDown = True
        Me.timStart.Size = New System.Drawing.Size(70, 20)
        Me.timStart.TabIndex = 51
        Me.timStart.Value = New Date(2006, 3, 1, 0, 0, 0, 0)
        '
        'chkActive
        '
        Me.chkActive.AutoSize = True
        Me.chkActive.Location = New System.Drawing.Point(268, 21)
        Me.chkActive.Name = "chkActive"
        Me.chkActive.Size = New System.Drawing.Size(56, 17)
        Me.chkActive.TabIndex = 52
        Me.chkActive.Tag = "LBL_ACTIVE"
        Me.chkActive.Text = "? Actif"
        Me.chkActive.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.timUTC)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtName)
        Me.GroupBox1.Controls.Add(Me.chkActive)
        Me.GroupBox1.Controls.Add(Me.cboJour)
        Me.GroupBox1.Controls.Add(Me.timStart)
        Me.GroupBox1.Controls.Add(Me.txtLocation)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 184)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(382, 128)
        Me.GroupBox1.TabIndex = 53
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Tag = "GRP_ALARM"
        Me.GroupBox1.Text = "? Detail"
        '
        'timUTC
        '
        Me.timUTC.CustomFormat = "HH:mm"
        Me.timUTC.Enabled = False
        Me.timUTC.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.timUTC.Location = New System.Drawing.Point(310, 98)
        Me.timUTC.Name = "timUTC"
        Me.timUTC.ShowUpDown = True
        Me.timUTC.Size = New System.Drawing.Size(66, 20)
        Me.timUTC.TabIndex = 54
        Me.timUTC.Value = New Date(2006, 3, 1, 0, 0, 0, 0)
        '
        'Label1
        '
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label1.Location = New System.Drawing.Point(229, 102)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 16)
        Me.Label1.TabIndex = 53
        Me.Label1.Tag = "LBL_UTC"
        Me.Label1.Text = "? UTC"
        '
        'cmdStart
        '
        Me.cmdStart.Enabled = False
        Me.cmdStart.Location = New System.Drawing.Point(401, 225)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.Size = New System.Drawing.Size(84, 24)
        Me.cmdStart.TabIndex = 54
        Me.cmdStart.Tag = "CMD_START"
        Me.cmdStart.Text = "? Start"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(357, 320)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(128, 40)
        Me.cmdCancel.TabIndex = 56
        Me.cmdCancel.Tag = "CMD_CANCEL"
        Me.cmdCancel.Text = "? Cancel"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(221, 320)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(128, 40)
        Me.cmdOK.TabIndex = 55
        Me.cmdOK.Tag = "CMD_OK"
        Me.cmdOK.Text = "? OK"
        '
        'frmAlarm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(496, 368)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdStart)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.cmdEdit)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.lstMenu)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmAlarm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.Text = "NetG Radio Alarm Clock"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents cmdEdit As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents txtLocation As System.Windows.Forms.TextBox
    Friend WithEvents cboJour As System.Windows.Forms.ComboBox
    Friend WithEvents lstMenu As System.Windows.Forms.ListView
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colJour As System.Windows.Forms.ColumnHeader
    Friend WithEvents colTime As System.Windows.Forms.ColumnHeader
    Friend WithEvents colActive As System.Windows.Forms.ColumnHeader
    Friend WithEvents colURL As System.Windows.Forms.ColumnHeader
    Friend WithEvents timStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkActive As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents colDay As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdStart As System.Windows.Forms.Button
    Friend WithEvents timUTC As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
