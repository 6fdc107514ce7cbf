Imports ICSharpCode.SharpZipLib.Zip
Imports TMComLib.Game
Imports TMComLib.Types
Imports TMComLib.TMUP

''' <summary>
''' TMComLib: link parsing, file analysis, map headers, dependencies and the editions.
''' </summary>
Public Class ComLibTests
    ''' <summary>
    ''' Each instance gets a new GUID-named folder under the temp path, and xUnit builds a new
    ''' instance for every test, so tests never share files.
    ''' </summary>
    Private ReadOnly msDir As String = Path.Combine(Path.GetTempPath(), "EasyTMTests", Guid.NewGuid.ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(msDir)
        ' The constructor resets this shared switch, so a test that turns it on, as
        ' LinkParsingAndGameFromEnv does, does not carry it into the next test.
        Tools.UnitedSupport = False
    End Sub

    Private Function WriteMap(ByVal sName As String, ByVal sExeVer As String) As String
        Dim sFile As String = Path.Combine(msDir, sName)
        ' A minimal map: the GBX mark, a Chr(6) byte, an XML header, and a Chr(0) that ends the
        ' header before other bytes. Only exever changes between callers: MapHeaderIsRead passes
        ' "2.11.11" and then expects bIsTMU.
        File.WriteAllText(sFile, "GBX" & Chr(6) & "<header type=""challenge"" version=""5"" exever=""" & sExeVer & """>" &
            "<ident uid=""u1"" name=""My%20Map"" author=""bob""/><desc envir=""Bay"" mood=""Day"" type=""Race"" nlaps=""0"" price=""1234""/>" &
            "<times bronze=""60000"" silver=""50000"" gold=""45000"" authortime=""40120"" authorscore=""40120""/>" &
            "<deps><dep file=""Skins\Any\sky.dds""/><dep file=""Skins\Dynamic Ad\a.dds""/></deps></header>" & Chr(0) & "rest")
        Return sFile
    End Function

    Private Function MakeGame(ByVal sFolder As String) As TMSunrise
        ' The folder holds nothing but an empty TmSunrise.exe, and GameDetectionTypesAndConfigs
        ' expects that to make it a present Sunrise game but not a Nations one.
        Directory.CreateDirectory(sFolder)
        File.WriteAllText(Path.Combine(sFolder, "TmSunrise.exe"), "")
        Return New TMSunrise(sFolder)
    End Function

    <Fact>
    Public Sub LinkParsingAndGameFromEnv()
        Dim sLink As String = "tmup://host.example/maps/a.Challenge.Gbx#map#bay"
        ' The tmup scheme becomes http and the "#map#bay" tail is cut off; the same tail gives
        ' type MAP and environment BAY, and BAY gives game TMS.
        Assert.Equal("http://host.example/maps/a.Challenge.Gbx", Tools.GetHTTPUrl(sLink))
        Assert.Equal("MAP", Tools.GetFileType(sLink))
        Assert.Equal("BAY", Tools.GetEnv(sLink))
        Assert.Equal("TMS", Tools.GetGame(sLink))
        Assert.Equal("", Tools.GetHTTPUrl("http://host.example/a.gbx"))
        Assert.Equal("", Tools.GetFileType("tmup://host.example/a.gbx"))
        Assert.Equal("TMO", Tools.GetGameFromEnv("ALPINE"))
        Assert.Equal("TMN", Tools.GetGameFromEnv("STADIUM"))
        Assert.Equal("", Tools.GetGameFromEnv("MOON"))
        ' BAY maps to TMU here only with the second argument 1, and SPEED maps to TMU once
        ' UnitedSupport is on; an unknown environment such as MOON gives an empty string.
        Assert.Equal("TMU", Tools.GetGameFromEnv("BAY", 1))
        Tools.UnitedSupport = True
        Assert.Equal("TMU", Tools.GetGameFromEnv("SPEED"))
    End Sub

    <Fact>
    Public Sub MapHeaderIsRead()
        Dim oMap As New clsMap(WriteMap("m.Challenge.Gbx", "2.11.11"))
        Assert.Equal(TypeChallenge.ciMap, oMap.sTypeFile)
        ' The name is stored URL-escaped as "My%20Map" and is expected back decoded.
        Assert.Equal("My Map", oMap.sName)
        Assert.Equal("bob", oMap.sAuthor)
        Assert.Equal("Bay", oMap.sEnv)
        Assert.Equal(1234, oMap.iCost)
        ' The author time of 40120 ms comes back as a date of 0 minutes, 40 seconds and 120 ms, so
        ' 0 × 60000 + 40 × 1000 + 120 = 40120. Hours are not added, so this only holds for times
        ' under an hour.
        Assert.Equal(40120, oMap.dtAuthTime.Minute * 60000 + oMap.dtAuthTime.Second * 1000 + oMap.dtAuthTime.Millisecond)
        Assert.True(oMap.bIsTMU)
        Assert.Equal(2, oMap.Deps.Count)
        Assert.Null(oMap("none"))
    End Sub

    <Fact>
    Public Sub DependencyPresenceInFolderGameAndCache()
        Dim oGame As TMSunrise = MakeGame(Path.Combine(msDir, "TMS"))
        Dim oMap As New clsMap(WriteMap("old.Challenge.Gbx", "1.8.0"))
        Dim oDep As clsDep = oMap("Skins\Any\sky.dds")
        ' The cache folder exists but is empty, so sky.dds starts as absent, while the file under
        ' Skins\Dynamic Ad counts as part of the game.
        Directory.CreateDirectory(oGame.PathCache)
        Assert.Equal(DepPresence.ciNoPresent, oDep.Presence(oGame))
        Assert.Equal(DepPresence.ciGame, oMap("Skins\Dynamic Ad\a.dds").Presence(oGame))
        ' A cache file is named "123_" followed by the URL-encoded dependency path, here
        ' "123_Skins%5cAny%5csky.dds", since HttpUtility writes the backslash as %5c.
        File.WriteAllText(Path.Combine(oGame.PathCache, "123_" & Web.HttpUtility.UrlEncode(oDep.sFile)), "x")
        Assert.Equal(DepPresence.ciCache, oDep.Presence(oGame))
        Dim sSkin As String = Path.Combine(Path.Combine(oGame.PathUser, "Skins"), oDep.sFile)
        Directory.CreateDirectory(Path.GetDirectoryName(sSkin))
        File.WriteAllText(sSkin, "x")
        ' The cache file is still there, so a copy under PathUser\Skins is expected to take
        ' precedence over the cache.
        Assert.Equal(DepPresence.ciFolder, oDep.Presence(oGame))
        Assert.Equal(DepPresence.ciNoPresent, oDep.Presence(New TMSunrise(Path.Combine(msDir, "none"))))
    End Sub

    <Fact>
    Public Sub RessourceAnalysesTypeAndEnvFromPathAndContent()
        Dim oGames As New Hashtable
        Dim sMap As String = WriteMap("Challenges_x.Challenge.Gbx", "2.11.11")
        Dim sIn As String = Path.Combine(msDir, "Challenges", "x.Challenge.Gbx")
        Directory.CreateDirectory(Path.GetDirectoryName(sIn))
        ' Analyse(False) is expected to find the type MAP but leave four environments open.
        ' Analyse(True) then settles on BAY, which only the header's envir attribute holds.
        File.Copy(sMap, sIn)
        Dim oRes As New clsRessource(sIn)
        oRes.CheckGames(oGames)
        Assert.True(oRes.Analyse(False))
        Assert.True(oRes.FoundType)
        Assert.Equal("MAP", oRes.TypeShortList(0))
        Assert.False(oRes.FoundEnv)
        Assert.Equal(4, oRes.EnvShortList.Count)
        oRes.Analyse(True)
        Assert.True(oRes.FoundEnv)
        Assert.Equal("BAY", oRes.EnvShortList(0))

        ' pic.jpg is never written, so no type is found and five candidate types remain.
        Dim oPic As New clsRessource(Path.Combine(msDir, "pic.jpg"))
        oPic.CheckGames(oGames)
        oPic.Analyse(False)
        Assert.False(oPic.FoundType)
        Assert.Equal(5, oPic.TypeShortList.Count)

        Dim oGiven As New clsRessource(Path.Combine(msDir, "pic.jpg"))
        oGiven.CheckGames(oGames)
        oGiven.Analyse(False, "SIGN", "COAST")
        Assert.True(oGiven.FoundType And oGiven.FoundEnv)
    End Sub

    <Fact>
    Public Sub RessourceAnalysesZips()
        Dim sZip As String = Path.Combine(msDir, "skin.zip")
        Using oZip As New ZipOutputStream(File.Create(sZip))
            ' The zip holds only a Diffuse.dds entry; placed under Vehicles\BayCar, it is expected
            ' to be a SKIN for BAY.
            oZip.PutNextEntry(New ZipEntry("Diffuse.dds"))
            oZip.Write(New Byte() {1, 2}, 0, 2)
        End Using
        Dim sIn As String = Path.Combine(msDir, "Vehicles", "BayCar", "skin.zip")
        Directory.CreateDirectory(Path.GetDirectoryName(sIn))
        File.Copy(sZip, sIn)
        Dim oRes As New clsRessource(sIn)
        oRes.CheckGames(New Hashtable)
        oRes.Analyse(True)
        Assert.True(oRes.FoundType)
        Assert.Equal("SKIN", oRes.TypeShortList(0))
        Assert.Equal("BAY", oRes.EnvShortList(0))

        ' An archive entry extracted under the temp folder is analysed on its path in the archive.
        Dim sTemp As String = Path.Combine(msDir, "Temp")
        Dim sEntry As String = Path.Combine(sTemp, "Tracks", "Replays", "r.Replay.Gbx")
        Directory.CreateDirectory(Path.GetDirectoryName(sEntry))
        File.WriteAllText(sEntry, "x")
        ' The second argument is the temp folder with a trailing separator. The entry's path below
        ' it, Tracks\Replays\r.Replay.Gbx, gives REPLAY even though the file holds only "x".
        Dim oEntry As New clsRessource(sEntry, sTemp & Path.DirectorySeparatorChar)
        oEntry.CheckGames(New Hashtable)
        oEntry.Analyse(False)
        Assert.True(oEntry.FoundType)
        Assert.Equal("REPLAY", oEntry.TypeShortList(0))
    End Sub

    <Fact>
    Public Sub ProtocolRegisteredWithDefaultsIsFound()
        ' A random eight-character suffix keeps the scheme name apart from any registered one, and
        ' Finally unregisters it even when an assertion fails.
        Dim oProt As New TMComLib.Protocol("tmtest" & Guid.NewGuid.ToString("N").Substring(0, 8))
        Assert.False(oProt.IsRegistered)
        Try
            oProt.Register()
            Assert.True(oProt.IsRegistered)
        Finally
            oProt.UnRegister()
        End Try
        Assert.False(oProt.IsRegistered)
    End Sub

    <Fact>
    Public Sub FileTypePaths()
        Dim oSkin As New FileType("SKIN", "Skins\Vehicles\[CARENV]", "Skins\[ENV]", True, False)
        ' For STADIUM, [CARENV] becomes StadiumCar, while ZipPath fills [ENV] with the name as
        ' given. "Mine" is missing from the skin path but becomes the last folder of the map path;
        ' the two types are built with opposite flags.
        Assert.Equal(Path.Combine("Skins\Vehicles\StadiumCar", "a.zip"), oSkin.Path("STADIUM", "Mine", "a.zip"))
        Assert.Equal(Path.Combine("Skins\STADIUM", "a.zip"), oSkin.ZipPath("STADIUM", "a.zip"))
        Dim oMap As New FileType("MAP", "Tracks\Challenges", "Challenges", False, True)
        Assert.Equal(Path.Combine("Tracks\Challenges", "Mine"), oMap.Path("BAY", "Mine"))
        Dim oGame As TMSunrise = MakeGame(Path.Combine(msDir, "G"))
        Assert.Equal(Path.Combine(oGame.PathUser, "Tracks\Challenges"), oMap.Path(oGame, "BAY"))
    End Sub

    <Fact>
    Public Sub GameDetectionTypesAndConfigs()
        Dim sFolder As String = Path.Combine(msDir, "Reg")
        Dim oGame As TMSunrise = MakeGame(sFolder)
        ' The key is removed right after the constructor and before any assertion. This way a
        ' failing test leaves no key behind, and PathGame must already have been read from the
        ' key.
        Using oKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\TMSunrise_is1")
            oKey.SetValue("InstallLocation", sFolder)
        End Using
        Dim oFound As New TMSunrise("")
        Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\TMSunrise_is1")
        Assert.True(oFound.Present)
        Assert.Equal(sFolder, oFound.PathGame)
        Assert.False(New TMNations(sFolder).Present)
        Assert.Equal(Path.Combine(sFolder, "GameData"), oGame.PathUser)
        Assert.Equal(sFolder, oGame.PathConf)
        Assert.Equal("TrackMania Sunrise", oGame.ToString)
        Assert.Equal("http://www.trackmaniasunrise.com/index_fr.php", oGame.TmWebSite(True))

        Assert.Null(oGame.TypeGet("SUBOBJECT"))
        oGame.TypeAdd(New FileType("MAP", "Other", "", False))
        Assert.Equal("Other", oGame.TypeGet("MAP").Path)
        oGame.TypeRemove("MAP")
        Assert.Null(oGame.TypeGet("MAP"))

        File.WriteAllText(Path.Combine(sFolder, "Default.SystemConfig.Gbx"), "")
        File.WriteAllText(Path.Combine(sFolder, "Fast.SystemConfig.Gbx"), "")
        ' Of the two configs, only Fast is listed, without its .SystemConfig.Gbx ending; Default
        ' is left out.
        Assert.Equal(New String() {"Fast"}, oGame.ListConfig().ToArray(GetType(String)))
        ' Both starts are expected to fail: MakeGame put only TmSunrise.exe in the first folder,
        ' and the second folder does not exist.
        Assert.False(oGame.StartLauncher("Fast"))
        Assert.False(New TMOriginal(Path.Combine(msDir, "none")).StartGame())
    End Sub
End Class
