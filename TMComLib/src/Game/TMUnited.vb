' Describes the United edition to the TMGame base in the same way as TMSunrise, but also moves the
' per-user data. PathUser, PathConf and PathCache are built from a folder name that GetSubFolder
' finds under My Documents and caches in sFoundGameName. PathConf is built on PathUser, so both
' follow whichever folder was found. StartGame turns a configuration name into a file name before
' calling the inherited StartDirect.
Imports System.IO
Imports TMComLib.Types

Namespace Game
Public Class TMUnited
    Inherits TMGame

    Public Sub New(ByVal sFolder As String)
        CheckGame(sFolder)
    End Sub

    Protected Overrides ReadOnly Property InstallKey() As String
        Get
            Return "TMUnited_is1"
        End Get
    End Property

    Protected Overrides ReadOnly Property WebSite() As String
        Get
            Return "https://www.trackmania.com/tmu-playerpage/playerPage.php"
        End Get
    End Property

    Public Overrides ReadOnly Property NameLong() As String
        Get
            Return "TrackMania United"
        End Get
    End Property

    Public Overrides ReadOnly Property NameShort() As String
        Get
            Return "United"
        End Get
    End Property

    Public Overrides ReadOnly Property NameCode() As String
        Get
            Return "TMU"
        End Get
    End Property


    ''' <summary>
    ''' Joins the machine-wide ALLUSERSPROFILE folder with Application Data, the found subfolder and
    ''' Cache. If the variable is unset, GetEnvironmentVariable returns Nothing and Path.Combine
    ''' throws.
    ''' </summary>
    Public Overrides ReadOnly Property PathCache() As String
        Get
            Return Path.Combine(Environment.GetEnvironmentVariable("ALLUSERSPROFILE"), "Application Data\" & GetSubFolder() & "\Cache")
        End Get
    End Property

    ''' <summary>
    ''' When neither candidate folder exists the subfolder is empty, and Path.Combine then returns
    ''' My Documents itself.
    ''' </summary>
    Public Overrides ReadOnly Property PathUser() As String
        Get
            Return System.IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, GetSubFolder)
        End Get
    End Property

    ''' <summary>
    ''' Cache for GetSubFolder. Only a non-empty value sticks: while it is empty, every call tests
    ''' the disk again, so a folder created later is still found.
    ''' </summary>
    Private sFoundGameName As String = ""
    ''' <summary>
    ''' Tries the long folder name first, then the short one, and keeps the first that exists; if
    ''' both exist the long name wins. Path.GetFileName returns the tested literal rather than the
    ''' on-disk spelling, so the result is always one of the two strings or empty.
    ''' </summary>
    Private Function GetSubFolder() As String
        If sFoundGameName = "" Then
            Dim sTestPath As String = Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, "TrackMania United")
            If Directory.Exists(sTestPath) Then
                sFoundGameName = Path.GetFileName(sTestPath)
            End If
        End If
        If sFoundGameName = "" Then
            Dim sTestPath As String = Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, "TmUnited")
            If Directory.Exists(sTestPath) Then
                sFoundGameName = Path.GetFileName(sTestPath)
            End If
        End If
        Return sFoundGameName
    End Function

    ''' <summary>
    ''' Config under PathUser, so it shares the same fallback to My Documents when no subfolder was
    ''' found.
    ''' </summary>
    Public Overrides ReadOnly Property PathConf() As String
        Get
            Return System.IO.Path.Combine(PathUser, "Config")
        End Get
    End Property

    ''' <summary>
    ''' Same scheme as TMSunrise, with these differences. MediaTracker and ChallengeMusics sit at
    ''' the top level rather than under Skins. There are no GHOST or CAMP codes, and SUBOBJECT,
    ''' INFLATABLE and AIRSHIP are added. SKIN_3D points at a fixed CarCommon folder instead of
    ''' [CARENV].
    ''' </summary>
    Protected Overrides Sub InitFileTypes()
        TypeAdd(New FileType("MAP", "Tracks\Challenges", "Challenges", False, True))
        TypeAdd(New FileType("MATCH", "Tracks\MatchSettings", "Match", False, True))
        TypeAdd(New FileType("MAP_IMG", "Tracks\Challenges", "Challenges", False, True))
        TypeAdd(New FileType("MAP_VID", "Tracks\Challenges", "Challenges", False, True))
        TypeAdd(New FileType("MAP_ZIP", "Tracks\Challenges", "", False, True))
        TypeAdd(New FileType("REPLAY", "Tracks\Replays", "Challenges", False, True))
        TypeAdd(New FileType("CLIP", "Tracks", "Clips", False, True))
        TypeAdd(New FileType("MT_IMG", "MediaTracker\Images", "MT_Images", True, False))
        TypeAdd(New FileType("MT_SND", "MediaTracker\Sounds", "MT_Sounds", True, False))
        TypeAdd(New FileType("MUSIC", "ChallengeMusics", "Musics", True, False))
        TypeAdd(New FileType("LAYER", "Painter\Layers\[CARENV]", "Layers\[ENV]", False, False))
        TypeAdd(New FileType("SUBOBJECT", "Painter\SubObjects\[CARENV]", "SubObjects\[ENV]", False, False))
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
        TypeAdd(New FileType("INFLATABLE", "Skins\[ENV]\Inflatable", "Inflatable\[ENV]", True, False))
        TypeAdd(New FileType("AIRSHIP", "Skins\[ENV]\AirShip", "AirShip\[ENV]", True, False))
        TypeAdd(New FileType("SKIN", "Skins\Vehicles\[CARENV]", "Skins\[ENV]", True, False))
        TypeAdd(New FileType("SKIN_3D", "Skins\Vehicles\CarCommon", "Skins_3D\[ENV]", True, False))
    End Sub

    ''' <summary>
    ''' Any casing of "default", or an empty name, becomes an empty string. Other names get the
    ''' .SystemConfig.Gbx suffix, so "Fast" is passed on as "Fast.SystemConfig.Gbx". A Nothing
    ''' argument throws at ToLower before the check.
    ''' </summary>
    Public Overrides Function StartGame(Optional ByVal sConfig As String = "Default") As Boolean
        If sConfig.ToLower = "default" Or sConfig = "" Then
            sConfig = ""
        Else
            sConfig &= ".SystemConfig.Gbx"
        End If
        Return StartDirect(sConfig)
    End Function

End Class
End Namespace
