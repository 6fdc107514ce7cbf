<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrRess
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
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
        Me.components = New System.ComponentModel.Container
        Me.lstRess = New System.Windows.Forms.ListView
        Me.colID = New System.Windows.Forms.ColumnHeader
        Me.colFile = New System.Windows.Forms.ColumnHeader
        Me.colType = New System.Windows.Forms.ColumnHeader
        Me.colEnv = New System.Windows.Forms.ColumnHeader
        Me.colLoc = New System.Windows.Forms.ColumnHeader
        Me.colShortType = New System.Windows.Forms.ColumnHeader
        Me.colShortEnv = New System.Windows.Forms.ColumnHeader
        Me.mnuShortList = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SuspendLayout()
        '
        'lstRess
        '
        Me.lstRess.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colID, Me.colFile, Me.colType, Me.colEnv, Me.colLoc, Me.colShortType, Me.colShortEnv})
        Me.lstRess.ContextMenuStrip = Me.mnuShortList
        Me.lstRess.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstRess.FullRowSelect = True
        Me.lstRess.HideSelection = False
        Me.lstRess.Location = New System.Drawing.Point(0, 0)
        Me.lstRess.Name = "lstRess"
        Me.lstRess.Size = New System.Drawing.Size(392, 324)
        Me.lstRess.TabIndex = 0
        Me.lstRess.UseCompatibleStateImageBehavior = False
        Me.lstRess.View = System.Windows.Forms.View.Details
        '
        'colID
        '
        Me.colID.Width = 0
        '
        'colFile
        '
        Me.colFile.Text = "? File"
        Me.colFile.Width = 150
        '
        'colType
        '
        Me.colType.Text = "? Type"
        Me.colType.Width = 80
        '
        'colEnv
        '
        Me.colEnv.Text = "? Env / Game"
        Me.colEnv.Width = 80
        '
        'colLoc
        '
        Me.colLoc.Text = "? Locator"
        Me.colLoc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'colShortType
        '
        Me.colShortType.Width = 0
        '
        'colShortEnv
        '
        Me.colShortEnv.Width = 0
        '
        'mnuShortList
        '
        Me.mnuShortList.Name = "mnuShortList"
        Me.mnuShortList.Size = New System.Drawing.Size(61, 4)
        '
        'usrRess
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lstRess)
        Me.Name = "usrRess"
        Me.Size = New System.Drawing.Size(392, 324)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstRess As System.Windows.Forms.ListView
    Friend WithEvents colID As System.Windows.Forms.ColumnHeader
    Friend WithEvents colFile As System.Windows.Forms.ColumnHeader
    Friend WithEvents colType As System.Windows.Forms.ColumnHeader
    Friend WithEvents colEnv As System.Windows.Forms.ColumnHeader
    Friend WithEvents colLoc As System.Windows.Forms.ColumnHeader
    Friend WithEvents mnuShortList As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents colShortType As System.Windows.Forms.ColumnHeader
    Friend WithEvents colShortEnv As System.Windows.Forms.ColumnHeader

End Class
