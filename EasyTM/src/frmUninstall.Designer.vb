<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUninstall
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

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUninstall))
        Me.mnuRessUninst = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRessUpdate = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRessCheck = New System.Windows.Forms.ToolStripMenuItem
        Me.panLeft = New System.Windows.Forms.Panel
        Me.ctrlGame = New EasyTM.usrGameSelector
        Me.tvwTypes = New System.Windows.Forms.TreeView
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.panRight = New System.Windows.Forms.Panel
        Me.lblLoc = New System.Windows.Forms.Label
        Me.lblFile = New System.Windows.Forms.Label
        Me.lblSource = New System.Windows.Forms.Label
        Me.lstRess = New System.Windows.Forms.ListView
        Me.colType = New System.Windows.Forms.ColumnHeader
        Me.colEnv = New System.Windows.Forms.ColumnHeader
        Me.colName = New System.Windows.Forms.ColumnHeader
        Me.colDate = New System.Windows.Forms.ColumnHeader
        Me.colWebsite = New System.Windows.Forms.ColumnHeader
        Me.colFile = New System.Windows.Forms.ColumnHeader
        Me.colURL = New System.Windows.Forms.ColumnHeader
        Me.colRealType = New System.Windows.Forms.ColumnHeader
        Me.colLocator = New System.Windows.Forms.ColumnHeader
        Me.mnuList = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lnkHelp = New System.Windows.Forms.LinkLabel
        Me.panLeft.SuspendLayout()
        Me.panRight.SuspendLayout()
        Me.mnuList.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuRessUninst
        '
        Me.mnuRessUninst.Name = "mnuRessUninst"
        Me.mnuRessUninst.Size = New System.Drawing.Size(156, 22)
        Me.mnuRessUninst.Text = "? Désinstaller"
        '
        'mnuRessUpdate
        '
        Me.mnuRessUpdate.Name = "mnuRessUpdate"
        Me.mnuRessUpdate.Size = New System.Drawing.Size(156, 22)
        Me.mnuRessUpdate.Text = "? Mettre à jour"
        '
        'mnuRessCheck
        '
        Me.mnuRessCheck.Name = "mnuRessCheck"
        Me.mnuRessCheck.Size = New System.Drawing.Size(156, 22)
        Me.mnuRessCheck.Text = "? Check"
        '
        'panLeft
        '
        Me.panLeft.Controls.Add(Me.lnkHelp)
        Me.panLeft.Controls.Add(Me.ctrlGame)
        Me.panLeft.Controls.Add(Me.tvwTypes)
        Me.panLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.panLeft.Location = New System.Drawing.Point(0, 50)
        Me.panLeft.Name = "panLeft"
        Me.panLeft.Size = New System.Drawing.Size(182, 449)
        Me.panLeft.TabIndex = 4
        '
        'ctrlGame
        '
        Me.ctrlGame.Location = New System.Drawing.Point(0, 6)
        Me.ctrlGame.Name = "ctrlGame"
        Me.ctrlGame.Size = New System.Drawing.Size(194, 24)
        Me.ctrlGame.TabIndex = 14
        '
        'tvwTypes
        '
        Me.tvwTypes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tvwTypes.HideSelection = False
        Me.tvwTypes.Indent = 15
        Me.tvwTypes.Location = New System.Drawing.Point(0, 30)
        Me.tvwTypes.Name = "tvwTypes"
        Me.tvwTypes.ShowRootLines = False
        Me.tvwTypes.Size = New System.Drawing.Size(182, 402)
        Me.tvwTypes.TabIndex = 2
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(182, 50)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(4, 449)
        Me.Splitter1.TabIndex = 5
        Me.Splitter1.TabStop = False
        '
        'panRight
        '
        Me.panRight.Controls.Add(Me.lblLoc)
        Me.panRight.Controls.Add(Me.lblFile)
        Me.panRight.Controls.Add(Me.lblSource)
        Me.panRight.Controls.Add(Me.lstRess)
        Me.panRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panRight.Location = New System.Drawing.Point(186, 50)
        Me.panRight.Name = "panRight"
        Me.panRight.Size = New System.Drawing.Size(668, 449)
        Me.panRight.TabIndex = 6
        '
        'lblLoc
        '
        Me.lblLoc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLoc.AutoEllipsis = True
        Me.lblLoc.Location = New System.Drawing.Point(2, 432)
        Me.lblLoc.Name = "lblLoc"
        Me.lblLoc.Size = New System.Drawing.Size(666, 16)
        Me.lblLoc.TabIndex = 3
        Me.lblLoc.Text = "Locator"
        Me.lblLoc.UseMnemonic = False
        '
        'lblFile
        '
        Me.lblFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFile.AutoEllipsis = True
        Me.lblFile.Location = New System.Drawing.Point(2, 400)
        Me.lblFile.Name = "lblFile"
        Me.lblFile.Size = New System.Drawing.Size(666, 16)
        Me.lblFile.TabIndex = 2
        Me.lblFile.Text = "Fichier"
        Me.lblFile.UseMnemonic = False
        '
        'lblSource
        '
        Me.lblSource.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSource.AutoEllipsis = True
        Me.lblSource.Location = New System.Drawing.Point(2, 416)
        Me.lblSource.Name = "lblSource"
        Me.lblSource.Size = New System.Drawing.Size(666, 16)
        Me.lblSource.TabIndex = 1
        Me.lblSource.Text = "Source"
        Me.lblSource.UseMnemonic = False
        '
        'lstRess
        '
        Me.lstRess.AllowColumnReorder = True
        Me.lstRess.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lstRess.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colType, Me.colEnv, Me.colName, Me.colDate, Me.colWebsite, Me.colFile, Me.colURL, Me.colRealType, Me.colLocator})
        Me.lstRess.ContextMenuStrip = Me.mnuList
        Me.lstRess.FullRowSelect = True
        Me.lstRess.HideSelection = False
        Me.lstRess.Location = New System.Drawing.Point(0, 3)
        Me.lstRess.Name = "lstRess"
        Me.lstRess.Size = New System.Drawing.Size(668, 394)
        Me.lstRess.TabIndex = 0
        Me.lstRess.UseCompatibleStateImageBehavior = False
        Me.lstRess.View = System.Windows.Forms.View.Details
        '
        'colType
        '
        Me.colType.Text = "? Type"
        Me.colType.Width = 0
        '
        'colEnv
        '
        Me.colEnv.Text = "? Env"
        Me.colEnv.Width = 80
        '
        'colName
        '
        Me.colName.Text = "? Fichier"
        Me.colName.Width = 230
        '
        'colDate
        '
        Me.colDate.Text = "Date"
        Me.colDate.Width = 70
        '
        'colWebsite
        '
        Me.colWebsite.Text = "? Site"
        Me.colWebsite.Width = 210
        '
        'colFile
        '
        Me.colFile.Text = "- Fichier"
        Me.colFile.Width = 0
        '
        'colURL
        '
        Me.colURL.Text = "- URL"
        Me.colURL.Width = 0
        '
        'colRealType
        '
        Me.colRealType.Width = 0
        '
        'colLocator
        '
        Me.colLocator.Text = "? Locator"
        Me.colLocator.Width = 50
        '
        'mnuList
        '
        Me.mnuList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRessUninst, Me.mnuRessUpdate, Me.mnuRessCheck})
        Me.mnuList.Name = "mnuList"
        Me.mnuList.Size = New System.Drawing.Size(157, 70)
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(854, 50)
        Me.Panel1.TabIndex = 13
        '
        'lnkHelp
        '
        Me.lnkHelp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkHelp.Location = New System.Drawing.Point(3, 433)
        Me.lnkHelp.Name = "lnkHelp"
        Me.lnkHelp.Size = New System.Drawing.Size(173, 15)
        Me.lnkHelp.TabIndex = 15
        Me.lnkHelp.TabStop = True
        Me.lnkHelp.Text = "lnkHelp"
        Me.lnkHelp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmUninstall
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(854, 499)
        Me.Controls.Add(Me.panRight)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.panLeft)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(400, 250)
        Me.Name = "frmUninstall"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.Text = "File Manager"
        Me.panLeft.ResumeLayout(False)
        Me.panRight.ResumeLayout(False)
        Me.mnuList.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents mnuRessUninst As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRessUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRessCheck As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents panLeft As System.Windows.Forms.Panel
    Friend WithEvents panRight As System.Windows.Forms.Panel
    Friend WithEvents lstRess As System.Windows.Forms.ListView
    Friend WithEvents colType As System.Windows.Forms.ColumnHeader
    Friend WithEvents colEnv As System.Windows.Forms.ColumnHeader
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents colWebsite As System.Windows.Forms.ColumnHeader
    Friend WithEvents colFile As System.Windows.Forms.ColumnHeader
    Friend WithEvents colURL As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblSource As System.Windows.Forms.Label
    Friend WithEvents lblFile As System.Windows.Forms.Label
    Friend WithEvents colRealType As System.Windows.Forms.ColumnHeader
    Friend WithEvents mnuList As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents colLocator As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblLoc As System.Windows.Forms.Label
    Friend WithEvents ctrlGame As EasyTM.usrGameSelector
    Friend WithEvents lnkHelp As LinkLabel
    Friend WithEvents tvwTypes As TreeView
End Class
