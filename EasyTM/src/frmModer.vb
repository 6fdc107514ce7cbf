' Lets the user choose an environment of the selected game, see which mod it has installed,
' install a listed zip, restore the current mod or purge every environment. Changing the game
' rebuilds the environment array and combo. Changing the combo points moEnvir at the chosen entry
' and refreshes the display through InitEnvir. Each action calls into moEnvir and then refreshes,
' while its messages are translated into lblInfo.
Option Explicit On 

Imports DRABETRO.Data
Imports TMComLib

Public Class frmModer
    Private moTrad As DRABETRO.Data.Traductor
    ''' <summary>
    ''' Up to three environments per game. Unused slots stay Nothing, as for TMN, which has only
    ''' one.
    ''' </summary>
    Private moEnvirs(2) As clsEnvir
    ''' <summary>
    ''' Declared WithEvents so that whichever environment is assigned here sends its eMsg events to
    ''' the handler below.
    ''' </summary>
    Private WithEvents moEnvir As clsEnvir

    Public Sub New()
        MyBase.New()
        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

        'Ajoutez une initialisation quelconque après l'appel InitializeComponent()
        InitForm()
    End Sub

    Private Sub InitForm()
        ctrlGame.HideGame("TMU")

        AppGlobals.InitTrad(moTrad, Me, "Lang_Moder.xml")

        Panel1.BackgroundImage = Image.FromFile(CStr(goListImg("BAN_MODER")))

        InitConf()

        clsWiki.SetHelp(lnkHelp, Me.Text)
    End Sub

    Private Sub InitConf()
        Select Case ctrlGame.Selected.NameCode
            Case "TMO"
                moEnvirs(0) = New clsEnvir(ctrlGame.Selected.PathGame, "Speed")
                moEnvirs(1) = New clsEnvir(ctrlGame.Selected.PathGame, "Alpine")
                moEnvirs(2) = New clsEnvir(ctrlGame.Selected.PathGame, "Rally")
            Case "TMS"
                moEnvirs(0) = New clsEnvir(ctrlGame.Selected.PathGame, "Island")
                moEnvirs(1) = New clsEnvir(ctrlGame.Selected.PathGame, "Coast")
                moEnvirs(2) = New clsEnvir(ctrlGame.Selected.PathGame, "Bay")
            Case "TMN"
                moEnvirs(0) = New clsEnvir(ctrlGame.Selected.PathGame, "Stadium")
                moEnvirs(1) = Nothing
                moEnvirs(2) = Nothing
            ' For TMU the method returns before touching the array or combo, so the previous
            ' game's environments stay loaded.
            Case "TMU"
                Exit Sub
        End Select
        cboEnvir.Items.Clear()
        For Each oEnvir As clsEnvir In moEnvirs
            If Not (oEnvir Is Nothing) Then
                cboEnvir.Items.Add(oEnvir.sName)
            End If
        Next
        ' After Clear the index is -1, so setting 0 raises SelectedIndexChanged, which assigns
        ' moEnvir and fills the mod list.
        cboEnvir.SelectedIndex = 0
    End Sub


    Private Sub ctrlGame_eChangeGame(ByRef oGame As TMComLib.Game.TMGame) Handles ctrlGame.eChangeGame
        InitConf()
    End Sub

    Private Sub cboEnvir_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboEnvir.SelectedIndexChanged
        moEnvir = moEnvirs(cboEnvir.SelectedIndex)
        InitEnvir()
    End Sub

    'Install a Mod
    Private Sub cmdInstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInstall.Click
        Me.Cursor = Cursors.WaitCursor
        If (lstZips.SelectedItems.Count > 0) Then
            ' The list shows names without extension, so ".zip" is appended to rebuild the file
            ' name.
            moEnvir.PMod(lstZips.Text & ".zip")
            InitEnvir()
        End If
        Me.Cursor = Cursors.Default
    End Sub
    'Uninstall a Mod
    Private Sub cmdUninstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        Me.Cursor = Cursors.WaitCursor
        moEnvir.PRestore()
        InitEnvir()
        Me.Cursor = Cursors.Default
    End Sub
    'Uninstall all
    Private Sub cmdPurgeAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRestore.Click
        Me.Cursor = Cursors.WaitCursor
        For Each oEnvir As clsEnvir In moEnvirs
            If Not (oEnvir Is Nothing) Then
                ' Each environment becomes moEnvir before purging so its progress messages reach
                ' lblInfo.
                Me.moEnvir = oEnvir
                moEnvir.PPurge()
            End If
        Next
        ' Calling the handler directly resets moEnvir to the environment shown in the combo and
        ' refreshes the display.
        cboEnvir_SelectedIndexChanged(Nothing, Nothing)
        Me.Cursor = Cursors.Default
        lblInfo.Text = ""
    End Sub
    Private Sub eMsg(ByVal sMsg As String, ByVal sEnv As String, ByVal sZip As String) Handles moEnvir.eMsg
        lblInfo.Text = moTrad.Trad(sMsg, New String() {sEnv, sZip})
        Me.Refresh()
    End Sub

    Private Sub InitEnvir()
        Dim sDef As String
        lblInfo.Text = ""
        sDef = moEnvir.GetModName()
        ' An empty name means no mod is installed, so the default label is shown and removal is
        ' disabled.
        If sDef = "" Then
            txtMod.Text = "Nadeo default"
            cmdRemove.Enabled = False
        Else
            txtMod.Text = System.IO.Path.GetFileNameWithoutExtension(sDef)
            cmdRemove.Enabled = True
        End If
        lstZips.Items.Clear()
        Dim lst() As String
        lst = moEnvir.ListMods
        For Each sFile As String In lst
            lstZips.Items.Add(System.IO.Path.GetFileNameWithoutExtension(sFile))
        Next
        ' Install is enabled only when at least one zip is listed.
        cmdInstall.Enabled = (lstZips.Items.Count > 0)
    End Sub
End Class
