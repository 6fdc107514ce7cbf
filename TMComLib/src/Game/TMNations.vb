Imports TMComLib.Types

Namespace Game
''' <summary>
''' Edition coded TMN, the Stadium environment alone.
''' </summary>
Public Class TMNations
    Inherits TMGame

    ''' <summary>
    ''' Passing "" makes CheckGame read InstallLocation from the Uninstall subkey named by
    ''' InstallKey, while a non-empty folder is used as given. Either way CheckGame ends by calling
    ''' InitFileTypes, so each new instance has its type table filled whether or not the game is
    ''' present.
    ''' </summary>
    Public Sub New(ByVal sFolder As String)
        CheckGame(sFolder)
    End Sub

    Protected Overrides ReadOnly Property InstallKey() As String
        Get
            Return "TMNations_is1"
        End Get
    End Property

    Protected Overrides ReadOnly Property WebSite() As String
        Get
            ' TmWebSite fills {0} with "_fr" or "", giving index_fr.php for the French page and
            ' index.php otherwise.
            Return "http://www.trackmanianations.com/index{0}.php"
        End Get
    End Property

    Public Overrides ReadOnly Property NameLong() As String
        Get
            Return "TrackMania Nations"
        End Get
    End Property

    Public Overrides ReadOnly Property NameShort() As String
        Get
            ' GameExe and LauncherExe are built from this value, so Present checks for
            ' TmNations.exe in the folder and StartLauncher runs TmNationsLauncher.exe, and
            ' NameMedium gives "TM Nations".
            Return "Nations"
        End Get
    End Property

    Public Overrides ReadOnly Property NameCode() As String
        Get
            Return "TMN"
        End Get
    End Property

    Protected Overrides Sub InitFileTypes()
        ' The 26 first arguments here are all distinct. Beside the list in TMOriginal, this
        ' edition adds MAP_VID, CLIP, MT_IMG, MT_SND, PANEL, SIGN, SUBOBJECT, INFLATABLE and
        ' AIRSHIP. A type left out of this list makes TypeGet return Nothing for this edition.
        TypeAdd(New FileType("MAP", "Tracks\Challenges", "Challenges", False, True))
        TypeAdd(New FileType("MATCH", "Tracks\MatchSettings", "Match", False, True))
        TypeAdd(New FileType("GHOST", "Tracks\Challenges", "Challenges", False, True))
        TypeAdd(New FileType("MAP_IMG", "Tracks\Challenges", "Challenges", False, True))
        TypeAdd(New FileType("MAP_VID", "Tracks\Challenges", "Challenges", False, True))
        ' MAP_ZIP is the only entry with an empty third argument.
        TypeAdd(New FileType("MAP_ZIP", "Tracks\Challenges", "", False, True))
        TypeAdd(New FileType("REPLAY", "Tracks\Replays", "Challenges", False, True))
        TypeAdd(New FileType("CAMP", "Tracks\Campaigns\Downloaded", "Campaigns", False, True))
        TypeAdd(New FileType("CLIP", "Tracks", "Clips", False, True))
        TypeAdd(New FileType("MT_IMG", "Skins\MediaTracker\Images", "MT_Images", True, False))
        TypeAdd(New FileType("MT_SND", "Skins\MediaTracker\Sounds", "MT_Sounds", True, False))
        TypeAdd(New FileType("MUSIC", "Skins\ChallengeMusics", "Musics", True, False))
        ' The [CARENV] and [ENV] markers stay as literal text in these paths, and nothing in
        ' TMGame replaces them.
        TypeAdd(New FileType("LAYER", "Painter\Layers\[CARENV]", "Layers\[ENV]", False, False))
        TypeAdd(New FileType("STENCIL", "Painter\Stencils", "Stencils", False, False))
        TypeAdd(New FileType("STICKER", "Painter\Stickers", "Stickers", False, False))
        TypeAdd(New FileType("PROFILE", "Profiles", "Profiles", False, False))
        TypeAdd(New FileType("SCORES", "Scores", "Scores", False, False))
        TypeAdd(New FileType("AVATAR", "Skins\Avatars", "Avatars", False, True))
        TypeAdd(New FileType("PANEL", "Skins\Any\Advertisement", "Panels", True, False))
        TypeAdd(New FileType("MOD", "Skins\[ENV]\Mod", "Mods\[ENV]", True, False))
        TypeAdd(New FileType("SIGN", "Skins\[ENV]\Signs", "Signs\[ENV]", True, False))
        TypeAdd(New FileType("SKIN", "Skins\Vehicles\[CARENV]", "Skins\[ENV]", True, False))
        TypeAdd(New FileType("SKIN_3D", "Skins\Vehicles\[CARENV]", "Skins_3D\[ENV]", True, False))
        TypeAdd(New FileType("SUBOBJECT", "Painter\SubObjects\[CARENV]", "SubObjects\[ENV]", False, False))
        TypeAdd(New FileType("INFLATABLE", "Skins\[ENV]\Inflatable", "Inflatable\[ENV]", True, False))
        TypeAdd(New FileType("AIRSHIP", "Skins\[ENV]\AirShip", "AirShip\[ENV]", True, False))
    End Sub
End Class
End Namespace
