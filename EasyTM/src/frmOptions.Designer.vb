Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

#Region " Designer"

    ''' <summary>
    ''' Builds the form and its controls. Every WithEvents control field stays Nothing until
    ''' InitializeComponent assigns it, so no code in this constructor may touch a control before
    ''' that call.
    ''' </summary>
    Public Sub New()
        ' Must be the first statement: Visual Basic requires the base constructor call before
        ' anything else, and the base Form has to exist before controls are added to it.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The flag is True only when Dispose is called directly. It is False when called from the
        ' finalizer, and then other managed objects must not be touched because they may already
        ' be finalized.
        If disposing Then
            ' The designer creates this container only when a component needs it, so it can be
            ' Nothing here.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs for both values of the flag and after the components are released, so the base Form
        ' still frees its window handle and child controls.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'Control créé par le Concepteur Windows Form
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    ''' <summary>
    ''' WithEvents means that assigning a new object to one of these fields detaches handlers from
    ''' the old object and attaches every Handles clause to the new one. Renaming a field also
    ''' requires renaming every Handles clause that names it, in any part of this partial class.
    ''' Friend lets other code in the same assembly reach these controls directly.
    ''' </summary>
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents dlgDir As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents diaExe As System.Windows.Forms.OpenFileDialog
    Friend WithEvents tabTMUP As System.Windows.Forms.TabPage
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents tabProxy As System.Windows.Forms.TabPage
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lblPortProxy As System.Windows.Forms.Label
    Friend WithEvents lblIPProxy As System.Windows.Forms.Label
    Friend WithEvents txtPort As System.Windows.Forms.TextBox
    Friend WithEvents txtProxy As System.Windows.Forms.TextBox
    Friend WithEvents chkNoProxy As System.Windows.Forms.CheckBox
    Friend WithEvents tabLangSkin As System.Windows.Forms.TabPage
    Friend WithEvents lstSkin As System.Windows.Forms.ListBox
    Friend WithEvents lblSkin As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lstLang As System.Windows.Forms.ListBox
    Friend WithEvents lblLang As System.Windows.Forms.Label
    Friend WithEvents tabPath As System.Windows.Forms.TabPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents tabAutoUpdate As System.Windows.Forms.TabPage

#End Region

#Region " Declarations "

    ''' <summary>
    ''' This field is not WithEvents, so no Handles clause can bind to its events. It is Nothing
    ''' until something assigns it, and the constructor here does not.
    ''' </summary>
    Private moTrad As DRABETRO.Data.Traductor

#End Region

End Class
