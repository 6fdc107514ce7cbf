' Lets the user choose which games' and environments' music the shared player may draw from, and
' controls that player. The choice is held as one bitmask parameter, MusicCode. The constructor
' reads the mask, InitForm turns each bit into a checkbox, and the Disposed handler rebuilds the
' mask from the checkboxes and saves it. Play and Next call that handler first so the saved mask
' matches the boxes before the player acts.
#Region "Imports"
Imports DRABETRO.Data
Imports TMComLib.Game
Imports System.IO
#End Region

Public Class frmJukeBox

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region "Declaration des variables et des objets"
    Private moTrad As Traductor
    ''' <summary>
    ''' Bitmask with one bit per checkbox, from 1 for TMO speed up to 131072 for TMU menu; it is
    ''' only read here, and the value saved comes from the checkboxes.
    ''' </summary>
    Private miCode As Long
    Private WithEvents moPlay As clsPlayer
#End Region

#Region "Constructeurs/Destructeur"

    Public Sub New(ByRef oPlay As clsPlayer)
        Me.New()
        miCode = goPar.Param("MusicCode")
        ' moPlay must be set before InitForm reads its volume, and the translator must be loaded
        ' before PDisplay uses it.
        moPlay = oPlay
        InitTrad(moTrad, Me, "Lang_Jukebox.xml")
        InitForm()
        PDisplay()
    End Sub
#End Region

#Region "Initialisation"

    ' Charger valeurs par default
    Private Sub InitForm()
        Panel1.BackgroundImage = Image.FromFile(goListImg("BAN_JUKEBOX"))
        Dim oDir As String
        oDir = System.IO.Path.Combine(goPar.Param("DataPath"), "Music")
        ' A group is usable if the game is present or its folder exists under DataPath\Music;
        ' otherwise the group is disabled and its checkboxes are not loaded from the mask.
        If CType(goGames("TMO"), TMGame).Present Or Directory.Exists(System.IO.Path.Combine(oDir, "TMO")) Then
            ' A nonzero And result converts to True, so with miCode = 5 Speed (1) and Rally (4)
            ' are checked and Alpine and Menu are not.
            chkTMOSpeed.Checked = miCode And 1
            chkTMOAlpine.Checked = miCode And 2
            chkTMORally.Checked = miCode And 4
            chkTMOMenu.Checked = miCode And 8
        Else
            grpTMO.Enabled = False
        End If
        If CType(goGames("TMS"), TMGame).Present Or Directory.Exists(System.IO.Path.Combine(oDir, "TMS")) Then
            chkTMSIsland.Checked = (miCode And 16)
            chkTMSCoast.Checked = (miCode And 32)
            chkTMSBay.Checked = (miCode And 64)
            chkTMSMenu.Checked = (miCode And 128)
        Else
            grpTMS.Enabled = False
        End If

        If CType(goGames("TMN"), TMGame).Present Or Directory.Exists(System.IO.Path.Combine(oDir, "TMN")) Then
            chkTMNStadium.Checked = (miCode And 256)
            chkTMNMenu.Checked = (miCode And 512)
        Else
            grpTMN.Enabled = False
        End If

        If CType(goGames("TMU"), TMGame).Present Or Directory.Exists(System.IO.Path.Combine(oDir, "TMU")) Then
            chkTMUSpeed.Checked = (miCode And 1024)
            chkTMUAlpine.Checked = (miCode And 2048)
            chkTMURally.Checked = (miCode And 4096)
            chkTMUIsland.Checked = (miCode And 8192)
            chkTMUCoast.Checked = (miCode And 16384)
            chkTMUBay.Checked = (miCode And 32768)
            chkTMUStadium.Checked = (miCode And 65536)
            chkTMUMenu.Checked = (miCode And 131072)
        Else
            grpTMU.Enabled = False
        End If

        traVol.Value = moPlay.Volume
        clsWiki.SetHelp(lnkHelp, Me.Text)
    End Sub
#End Region

#Region "Proprietes"
#End Region

#Region "Methodes"
    ''' <summary>
    ''' Adds each checked box's bit and saves the parameters, so the boxes checked for code 5 add
    ''' back up to 5. Boxes in a disabled group add whatever their current state is, not the bits
    ''' that were loaded.
    ''' </summary>
    Private Sub frmJukeBox_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        Dim lCode As Long
        If chkTMOSpeed.Checked Then lCode += 1
        If chkTMOAlpine.Checked Then lCode += 2
        If chkTMORally.Checked Then lCode += 4
        If chkTMOMenu.Checked Then lCode += 8

        If chkTMSIsland.Checked Then lCode += 16
        If chkTMSCoast.Checked Then lCode += 32
        If chkTMSBay.Checked Then lCode += 64
        If chkTMSMenu.Checked Then lCode += 128


        If chkTMNStadium.Checked Then lCode += 256
        If chkTMNMenu.Checked Then lCode += 512
        If chkTMUSpeed.Checked Then lCode += 1024
        If chkTMUAlpine.Checked Then lCode += 2048
        If chkTMURally.Checked Then lCode += 4096
        If chkTMUIsland.Checked Then lCode += 8192
        If chkTMUCoast.Checked Then lCode += 16384
        If chkTMUBay.Checked Then lCode += 32768
        If chkTMUStadium.Checked Then lCode += 65536
        If chkTMUMenu.Checked Then lCode += 131072

        goPar.Param("MusicCode") = lCode
        goPar.SaveParams()
    End Sub

    ''' <summary>
    ''' The player is shared with the tray and outlives the form, so its events are let go here.
    ''' </summary>
    Private Sub frmJukeBox_ReleasePlayer(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        moPlay = Nothing
    End Sub


#End Region

#Region "Evenements"

    Private Sub Jouer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPlay.Click
        frmJukeBox_Disposed(Nothing, Nothing)
        moPlay.PlayRandom()
    End Sub

    Private Sub Stop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStop.Click
        moPlay.Quit()
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        ' Saves the current selection, then stops the current track.
        frmJukeBox_Disposed(Nothing, Nothing)
        moPlay.Stop()
    End Sub

    Private Sub traVol_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles traVol.Scroll
        ' The new volume goes to the player on each scroll, not only when the form closes.
        moPlay.Volume = traVol.Value

    End Sub

    ''' <summary>
    ''' A MENU track is labelled with this form's own text, and other environments use the global
    ''' ENV_ key; with no current track the label is cleared.
    ''' </summary>
    Private Sub PDisplay() Handles moPlay.Stopped, moPlay.NextMusic
        If Not (moPlay.Music Is Nothing) Then
            Dim oEnv As String
            oEnv = IIf(moPlay.Music.Env = "MENU", moTrad.Trad("CHK_MENU"), goTrad.Trad("ENV_" & moPlay.Music.Env))
            Dim oGame As String = CType(goGames(moPlay.Music.Game), TMGame).NameLong
            lblMusic.Text = moTrad.Trad("LBL_PLAYING", moPlay.Music.Title, oGame, oEnv)

        Else
            lblMusic.Text = ""

        End If
    End Sub

#End Region

End Class
