Imports System.IO
Imports Microsoft.Win32
Imports TMComLib.Types

Namespace Game
''' <summary>
''' One edition of the game: where it is installed, where its user data, cache and configs are,
''' the file types it takes and how it is started. The game executable is "Tm" + NameShort +
''' ".exe" and its launcher "Tm" + NameShort + "Launcher.exe" in PathGame.
''' </summary>
Public MustInherit Class TMGame
    Private msPathGame As String = ""
    Private mbPresent As Boolean = False
    Private moTypes As New Hashtable

    Protected MustOverride ReadOnly Property InstallKey() As String
    Protected MustOverride ReadOnly Property WebSite() As String
    Protected MustOverride Sub InitFileTypes()
    Public MustOverride ReadOnly Property NameLong() As String
    Public MustOverride ReadOnly Property NameShort() As String
    Public MustOverride ReadOnly Property NameCode() As String

    ''' <summary>
    ''' The folder given, else the install folder that the edition's setup recorded under the
    ''' Uninstall key. The game is present when that folder holds its executable.
    ''' </summary>
    Protected Sub CheckGame(ByVal sFolder As String)
        If sFolder = "" Then
            Try
                Dim oKey As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\" & InstallKey, False)
                If Not oKey Is Nothing Then sFolder = CStr(oKey.GetValue("InstallLocation", ""))
            Catch ex As Exception
                sFolder = ""
            End Try
        End If
        msPathGame = sFolder
        mbPresent = sFolder <> "" AndAlso File.Exists(Path.Combine(sFolder, GameExe))
        InitFileTypes()
    End Sub

    Public ReadOnly Property NameMedium() As String
        Get
            Return "TM " & NameShort
        End Get
    End Property
    Public ReadOnly Property Present() As Boolean
        Get
            Return mbPresent
        End Get
    End Property
    Public ReadOnly Property PathGame() As String
        Get
            Return msPathGame
        End Get
    End Property
    Public Overridable ReadOnly Property PathUser() As String
        Get
            Return Path.Combine(msPathGame, "GameData")
        End Get
    End Property
    Public Overridable ReadOnly Property PathCache() As String
        Get
            Return Path.Combine(PathUser, "Cache")
        End Get
    End Property
    Public Overridable ReadOnly Property PathConf() As String
        Get
            Return msPathGame
        End Get
    End Property
    Private ReadOnly Property GameExe() As String
        Get
            Return "Tm" & NameShort & ".exe"
        End Get
    End Property
    Private ReadOnly Property LauncherExe() As String
        Get
            Return "Tm" & NameShort & "Launcher.exe"
        End Get
    End Property

    ''' <summary>
    ''' Adding a type that is already there replaces it.
    ''' </summary>
    Public Sub TypeAdd(ByVal oType As FileType)
        moTypes(oType.Type) = oType
    End Sub
    Public Sub TypeRemove(ByVal sType As String)
        moTypes.Remove(sType)
    End Sub
    ''' <summary>
    ''' Nothing for a type this edition does not take.
    ''' </summary>
    Public Function TypeGet(ByVal sType As String) As FileType
        Return CType(moTypes(sType), FileType)
    End Function

    ''' <summary>
    ''' The names of the configs in PathConf, without Default, which the callers add first.
    ''' </summary>
    Public Function ListConfig() As ArrayList
        Dim oList As New ArrayList
        If Directory.Exists(PathConf) Then
            For Each sFile As String In Directory.GetFiles(PathConf, "*.SystemConfig.Gbx")
                Dim sName As String = Path.GetFileName(sFile)
                sName = sName.Substring(0, sName.Length - ".SystemConfig.Gbx".Length)
                If sName.ToLower <> "default" Then oList.Add(sName)
            Next
        End If
        Return oList
    End Function

    Public Overridable Function StartGame(Optional ByVal sConfig As String = "Default") As Boolean
        Return StartDirect(ConfigFile(sConfig))
    End Function
    Public Function StartLauncher(ByVal sConfig As String) As Boolean
        Return StartExe(LauncherExe, ConfigFile(sConfig))
    End Function
    ''' <summary>
    ''' Starts the game with a config file name, "" for none; False when it does not start.
    ''' </summary>
    Protected Function StartDirect(ByVal sConfigFile As String) As Boolean
        Return StartExe(GameExe, sConfigFile)
    End Function
    Private Function ConfigFile(ByVal sConfig As String) As String
        If sConfig Is Nothing OrElse sConfig = "" OrElse sConfig.ToLower = "default" Then Return ""
        Return sConfig & ".SystemConfig.Gbx"
    End Function
    Private Function StartExe(ByVal sExe As String, ByVal sConfigFile As String) As Boolean
        Dim sFile As String = Path.Combine(msPathGame, sExe)
        If msPathGame = "" OrElse Not File.Exists(sFile) Then Return False
        Try
            Dim oInfo As New ProcessStartInfo(sFile)
            oInfo.WorkingDirectory = msPathGame
            If sConfigFile <> "" Then oInfo.Arguments = "/config=""" & sConfigFile & """"
            Return Not Process.Start(oInfo) Is Nothing
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The edition's site, its French page when bFrench.
    ''' </summary>
    Public Function TmWebSite(ByVal bFrench As Boolean) As String
        Return String.Format(WebSite, IIf(bFrench, "_fr", ""))
    End Function

    Public Overrides Function ToString() As String
        Return NameLong
    End Function
End Class
End Namespace
