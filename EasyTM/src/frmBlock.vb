' Form for browsing the image blocks of installed games. The constructor loads translations and
' the banner, then lists games flagged Present. Picking a game reloads its blocs into cboBloc.
' Picking a bloc fills lstImg with one row per image: name, width, height, encoding and an X for
' obligatory images.
Option Explicit On 
Imports System.Drawing
Imports DRABETRO.Data
Imports TMComLib.Game

Public Class frmBlock

    Private moTrad As Traductor
    Private moBlocs As ArrayList

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        InitForm()
    End Sub

    Private Sub InitForm()
        Dim oG As TMGame
        ' Must run before the column headers below, which read moTrad.
        InitTrad(moTrad, Me, "Lang_Block.xml")
        Panel1.BackgroundImage = Bitmap.FromFile(CStr(goListImg("BAN_BLOCK")))

        For Each oG In goGames.Values
            If oG.Present Then cboGames.Items.Add(oG)
        Next
        ' Raises cboGames_SelectedIndexChanged, which fills cboBloc and lstImg. With no game
        ' present the lists stay empty.
        If cboGames.Items.Count > 0 Then cboGames.SelectedIndex = 0

        lstImg.Columns(0).Text = moTrad.Trad("COL_NAME")
        lstImg.Columns(1).Text = moTrad.Trad("COL_WIDTH")
        lstImg.Columns(2).Text = moTrad.Trad("COL_HEIGHT")
        lstImg.Columns(3).Text = moTrad.Trad("COL_ENC")
        lstImg.Columns(4).Text = moTrad.Trad("COL_FAC")
    End Sub
    Private Function GetGame() As TMGame
        GetGame = CType(cboGames.SelectedItem, TMGame)
    End Function

    Private Sub cboGames_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboGames.SelectedIndexChanged
        Dim oB As clsBloc
        moBlocs = clsBloc.LoadBlocs(GetGame.NameCode)
        cboBloc.Items.Clear()
        For Each oB In moBlocs
            cboBloc.Items.Add(oB)
        Next
        ' Fires cboBloc_SelectedIndexChanged to fill lstImg; index 0 exists only if at least one
        ' bloc matched the game.
        cboBloc.SelectedIndex = 0
    End Sub

    Private Sub cboBloc_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBloc.SelectedIndexChanged
        Dim oB As clsBloc
        Dim oBlI As clsBlocImage
        Dim oLVI As ListViewItem

        lstImg.Items.Clear()
        oB = CType(cboBloc.SelectedItem, clsBloc)
        For Each oBlI In oB.Items
            oLVI = New ListViewItem(oBlI.Name)
            ' Keeps the image object on the row for code that reads the selection.
            oLVI.Tag = oBlI
            ' Subitems are added in the same order as the columns named in InitForm.
            oLVI.SubItems.Add(CStr(oBlI.Width))
            oLVI.SubItems.Add(CStr(oBlI.Height))
            oLVI.SubItems.Add(oBlI.Enc)
            ' IsOblig returns "True" or "False" text, which is converted to Boolean here because
            ' this file does not use Option Strict.
            oLVI.SubItems.Add(IIf(oBlI.IsOblig, "X", ""))
            lstImg.Items.Add(oLVI)
        Next
    End Sub
End Class
