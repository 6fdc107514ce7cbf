' Describes one edition of the game to the shared TMGame base. The constructor passes the install
' folder to the inherited CheckGame. The read-only overrides return fixed identifiers: the install
' key, a web page template and the long, short and code names. InitFileTypes fills the file-type
' table through the inherited TypeAdd. The class keeps no state of its own, and every value is a
' literal returned on each call.
Imports TMComLib.Types

Namespace Game
Public Class TMSunrise
    Inherits TMGame

    ''' <summary>
    ''' Hands the folder straight to the inherited CheckGame; nothing else is set here, since every
    ''' other value comes from the read-only overrides below.
    ''' </summary>
    Public Sub New(ByVal sFolder As String)
        CheckGame(sFolder)
    End Sub

    Protected Overrides ReadOnly Property InstallKey() As String
        Get
            Return "TMSunrise_is1"
        End Get
    End Property

    ''' <summary>
    ''' The {0} slot is left in the returned text; nothing in this class fills it.
    ''' </summary>
    Protected Overrides ReadOnly Property WebSite() As String
        Get
            Return "http://www.trackmaniasunrise.com/index{0}.php"
        End Get
    End Property

    Public Overrides ReadOnly Property NameLong() As String
        Get
            Return "TrackMania Sunrise"
        End Get
    End Property

    Public Overrides ReadOnly Property NameShort() As String
        Get
            Return "Sunrise"
        End Get
    End Property

    ''' <summary>
    ''' "TMS" matches the code that Tools.GetGameFromEnv returns for the BAY, COAST and ISLAND
    ''' environments.
    ''' </summary>
    Public Overrides ReadOnly Property NameCode() As String
        Get
            Return "TMS"
        End Get
    End Property

    ''' <summary>
    ''' Registers one FileType per code, in this order, each with a relative path, a second folder
    ''' name and two flags. No entry sets both flags. Media, music, panel and environment skin
    ''' entries are True/False, painter, profile and score entries are False/False, and track
    ''' entries and AVATAR are False/True. Five codes share Tracks\Challenges, so the folder alone
    ''' does not tell MAP, GHOST, MAP_IMG, MAP_VID and MAP_ZIP apart.
    ''' </summary>
    Protected Overrides Sub InitFileTypes()
        TypeAdd(New FileType("MAP", "Tracks\Challenges", "Challenges", False, True))
        TypeAdd(New FileType("MATCH", "Tracks\MatchSettings", "Match", False, True))
        TypeAdd(New FileType("GHOST", "Tracks\Challenges", "Challenges", False, True))
        TypeAdd(New FileType("MAP_IMG", "Tracks\Challenges", "Challenges", False, True))
        TypeAdd(New FileType("MAP_VID", "Tracks\Challenges", "Challenges", False, True))
        ' MAP_ZIP is the only entry whose second folder name is empty.
        TypeAdd(New FileType("MAP_ZIP", "Tracks\Challenges", "", False, True))
        TypeAdd(New FileType("REPLAY", "Tracks\Replays", "Challenges", False, True))
        TypeAdd(New FileType("CAMP", "Tracks\Campaigns\Downloaded", "Campaigns", False, True))
        TypeAdd(New FileType("CLIP", "Tracks", "Clips", False, True))
        TypeAdd(New FileType("MT_IMG", "Skins\MediaTracker\Images", "MT_Images", True, False))
        TypeAdd(New FileType("MT_SND", "Skins\MediaTracker\Sounds", "MT_Sounds", True, False))
        TypeAdd(New FileType("MUSIC", "Skins\ChallengeMusics", "Musics", True, False))
        ' The [CARENV] and [ENV] markers are kept as literal text here; nothing in this class
        ' replaces them.
        TypeAdd(New FileType("LAYER", "Painter\Layers\[CARENV]", "Layers\[ENV]", False, False))
        TypeAdd(New FileType("STENCIL", "Painter\Stencils", "Stencils", False, False))
        TypeAdd(New FileType("STICKER", "Painter\Stickers", "Stickers", False, False))
        TypeAdd(New FileType("PROFILE", "Profiles", "Profiles", False, False))
        TypeAdd(New FileType("SCORES", "Scores", "Scores", False, False))
        TypeAdd(New FileType("AVATAR", "Skins\Avatars", "Avatars", False, True))
        TypeAdd(New FileType("PANEL", "Skins\Any\Advertisement", "Panels", True, False))
        TypeAdd(New FileType("MOD", "Skins\[ENV]\Mod", "Mods\[ENV]", True, False))
        TypeAdd(New FileType("SIGN", "Skins\[ENV]\Signs", "Signs\[ENV]", True, False))
        TypeAdd(New FileType("BUILD", "Skins\[ENV]\Buildings", "Buildings\[ENV]", True, False))
        TypeAdd(New FileType("FLAT", "Skins\[ENV]\Flats", "Flats\[ENV]", True, False))
        TypeAdd(New FileType("SHOP", "Skins\[ENV]\Shops", "Shops\[ENV]", True, False))
        TypeAdd(New FileType("CARGO", "Skins\[ENV]\Cargo", "Cargo\[ENV]", True, False))
        TypeAdd(New FileType("YACHT", "Skins\[ENV]\Yacht", "Yacht\[ENV]", True, False))
        TypeAdd(New FileType("SKIN", "Skins\Vehicles\[CARENV]", "Skins\[ENV]", True, False))
        TypeAdd(New FileType("SKIN_3D", "Skins\Vehicles\[CARENV]", "Skins_3D\[ENV]", True, False))
    End Sub


End Class
End Namespace
