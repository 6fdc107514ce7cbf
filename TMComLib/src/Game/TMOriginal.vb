Imports TMComLib.Types

Namespace Game
''' <summary>
''' Edition coded TMO, environments Speed, Alpine and Rally.
''' </summary>
Public Class TMOriginal
    Inherits TMGame

    ''' <summary>
    ''' As in TMNations, "" lets CheckGame look under the Uninstall key, here TMOriginal_is1, and
    ''' InitFileTypes runs inside CheckGame during construction.
    ''' </summary>
    Public Sub New(ByVal sFolder As String)
        CheckGame(sFolder)
    End Sub

    Protected Overrides ReadOnly Property InstallKey() As String
        Get
            Return "TMOriginal_is1"
        End Get
    End Property

    Protected Overrides ReadOnly Property WebSite() As String
        Get
            ' This uses the same {0} pattern as TMNations, so TmWebSite(True) gives index_fr.php
            ' on this host.
            Return "http://www.trackmania.com/index{0}.php"
        End Get
    End Property

    Public Overrides ReadOnly Property NameLong() As String
        Get
            Return "TrackMania Original"
        End Get
    End Property

    Public Overrides ReadOnly Property NameShort() As String
        Get
            ' This value makes GameExe TmOriginal.exe and LauncherExe TmOriginalLauncher.exe, the
            ' files StartGame and StartLauncher look for in PathGame.
            Return "Original"
        End Get
    End Property

    Public Overrides ReadOnly Property NameCode() As String
        Get
            Return "TMO"
        End Get
    End Property

    Protected Overrides Sub InitFileTypes()
        ' Seventeen types are added, all with distinct first arguments, and TMNations adds each of
        ' them with the same paths and flags. Only TMNations adds MAP_VID, CLIP and the
        ' MediaTracker, panel, sign, subobject, inflatable and airship types, so TypeGet returns
        ' Nothing for those here.
        TypeAdd(New FileType("MAP", "Tracks\Challenges", "Challenges", False, True))
        TypeAdd(New FileType("MATCH", "Tracks\MatchSettings", "Match", False, True))
        TypeAdd(New FileType("GHOST", "Tracks\Challenges", "Challenges", False, True))
        TypeAdd(New FileType("MAP_IMG", "Tracks\Challenges", "Challenges", False, True))
        TypeAdd(New FileType("MAP_ZIP", "Tracks\Challenges", "", False, True))
        TypeAdd(New FileType("REPLAY", "Tracks\Replays", "Challenges", False, True))
        TypeAdd(New FileType("CAMP", "Tracks\Campaigns\Downloaded", "Campaigns", False, True))
        TypeAdd(New FileType("MUSIC", "Skins\ChallengeMusics", "Musics", True, False))
        TypeAdd(New FileType("LAYER", "Painter\Layers\[CARENV]", "Layers\[ENV]", False, False))
        TypeAdd(New FileType("STENCIL", "Painter\Stencils", "Stencils", False, False))
        TypeAdd(New FileType("STICKER", "Painter\Stickers", "Stickers", False, False))
        TypeAdd(New FileType("PROFILE", "Profiles", "Profiles", False, False))
        TypeAdd(New FileType("SCORES", "Scores", "Scores", False, False))
        TypeAdd(New FileType("AVATAR", "Skins\Avatars", "Avatars", False, True))
        ' MOD and the skin types keep the [ENV] and [CARENV] markers literally, and no code in
        ' TMGame fills them.
        TypeAdd(New FileType("MOD", "Skins\[ENV]\Mod", "Mods\[ENV]", True, False))
        TypeAdd(New FileType("SKIN", "Skins\Vehicles\[CARENV]", "Skins\[ENV]", True, False))
        TypeAdd(New FileType("SKIN_3D", "Skins\Vehicles\[CARENV]", "Skins_3D\[ENV]", True, False))
    End Sub
End Class
End Namespace
