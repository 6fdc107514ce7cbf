<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrGameSelector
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
        Me.cboGames = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'cboGames
        '
        Me.cboGames.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboGames.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGames.FormattingEnabled = True
        Me.cboGames.Location = New System.Drawing.Point(0, 0)
        Me.cboGames.Name = "cboGames"
        Me.cboGames.Size = New System.Drawing.Size(281, 21)
        Me.cboGames.TabIndex = 14
        '
        'usrGameSelector
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cboGames)
        Me.Name = "usrGameSelector"
        Me.Size = New System.Drawing.Size(293, 24)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboGames As System.Windows.Forms.ComboBox

End Class
