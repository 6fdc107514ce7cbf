' Holds the application-wide state (settings in goPar, the game editions in goGames, the
' translator and the skin image map) and the start-up steps that fill it. InitParams has to run
' before the others, because every later step reads its paths, skin, language, proxy and login
' values from goPar. InitDataDir builds the data folder layout that the settings file, backups,
' TMUP drops and temporary downloads use. The other Init steps set up skin images, backups, the
' proxy, the game editions, the update check and URL protocol registration, and each one logs
' through its own DRABETRO.Data.Log. The remaining helpers encode URLs, write them out as .tmup
' files, translate forms and call the remote scripts that check codes and join or leave the user
' group.
Imports DRABETRO.Data
Imports System.Net
Imports System.IO
Imports System.Text
Imports System.Web
Imports System.Xml

Public Module AppGlobals

#Region "Initialisations"
    Public Const csFormatDate As String = "yyyy-MM-dd"
    ''' <summary>
    ''' Keyed by each edition's NameCode and filled by InitGames.
    ''' </summary>
    Public goGames As Hashtable
    Public goPar As Parameters
    Public goTrad As Traductor
    ''' <summary>
    ''' Maps each skin element name to the full path of its image file; InitSkin rebuilds it.
    ''' </summary>
    Public goListImg As Hashtable
    ''' <summary>
    ''' Every setting is declared with its default first, and only then are Param.xml and the data
    ''' folder read, so each setting exists before the saved values are applied.
    ''' </summary>
    Public Sub InitParams(ByVal sAppPath As String, ByVal sDataPath As String)
        Dim oLog As New DRABETRO.Data.Log("Initialization", "InitParams")
        oLog.Info("Param declaration")
        goPar = New Parameters
        ' Strips the build output folder so that a debug or release run resolves Interface and
        ' Ress against the project folder, e.g. C:\Proj\bin\Debug becomes C:\Proj\.
        Dim sAppPathTmp As String = Application.StartupPath.Replace("bin\Debug", "").Replace("bin\Release", "")
        goPar.AddParam("AppPath", sAppPathTmp, False)
        goPar.AddParam("DataPath", sDataPath, False)
        goPar.AddParam("Skin", "Default", True)
        goPar.AddParam("SkinDL", "Default", True)
        goPar.AddParam("Lang", "English", True)
        goPar.AddParam("StartWin", "1", False)
        goPar.AddParam("Splash", "1", True)
        goPar.AddParam("UseTMUP", 1, True)
        goPar.AddParam("UseTMP", 1, True)
        goPar.AddParam("SimpleMenu", "0", True)
        goPar.AddParam("AltWindow", "0", True)
        goPar.AddParam("ModIP", "0", True)
        goPar.AddParam("Fast", "300", True)
        goPar.AddParam("ProxyIP", "", True)
        goPar.AddParam("ProxyPort", "", True)
        goPar.AddParam("AutoBackup", "1", True)
        ' Derived from DataPath, which is why DataPath is added just above; a DataPath of D:\Data
        ' gives D:\Data\Backup.
        goPar.AddParam("BackupPath", Path.Combine(goPar.Param("DataPath"), "Backup"), True)
        goPar.AddParam("TMUPath", "", True)
        goPar.AddParam("TMNPath", "", True)
        goPar.AddParam("TMSPath", "", True)
        goPar.AddParam("TMOPath", "", True)
        goPar.AddParam("FolderMap", "EasyTM", True)
        goPar.AddParam("FolderRep", "EasyTM", True)
        goPar.AddParam("FolderCamp", "EasyTM", True)
        goPar.AddParam("FolderMapGhost", "1", True)
        goPar.AddParam("FolderAvatar", "EasyTM", True)
        goPar.AddParam("FTPSrv", "ftp://", True)
        goPar.AddParam("FTPPath", "", True)
        goPar.AddParam("FTPUser", "", True)
        goPar.AddParam("FTPPwd", "", True)
        goPar.AddParam("HTTPPath", "http://", True)
        goPar.AddParam("MapFilter", "", True)
        goPar.AddParam("MusicCode", "1023", True)
        goPar.AddParam("MusicStart", "0", True)
        goPar.AddParam("DispMode", "0", True)
        goPar.AddParam("CompLegUnited", "0", True)
        goPar.AddParam("CompLegLeg", "1", True)
        goPar.AddParam("TSServer", "ts.example", True)
        goPar.AddParam("TSPort", "8767", True)
        goPar.AddParam("TSChannel", "Trackmania", True)
        goPar.AddParam("TSNick", "EasyTM", True)
        goPar.AddParam("TSLogin", "", True)
        goPar.AddParam("TSPwd", "", True)
        goPar.AddParam("WikiSearch", "1", True)
        goPar.AddParam("TMULogin", "", True)
        goPar.AddParam("TMUCCode", "", True)
        goPar.AddParam("RegisterGroup", "1", True)
        oLog.Info("Loading parameters from XML file")
        ' Must follow all the declarations above, and needs DataPath already set, since the file
        ' sits in its Param subfolder.
        goPar.LoadParams(Path.Combine(goPar.Param("DataPath"), "Param\Param.xml"))
        goPar.ParseFolder(goPar.Param("DataPath"))
        oLog.Info("Setting skins and language")
        ' These checks run after loading, so a saved language or skin whose folder under Interface
        ' no longer exists falls back to English or Default.
        If Not Directory.Exists(Path.Combine(goPar.Param("AppPath"), "Interface\Lang_" & goPar.Param("Lang"))) Then
            MsgBox("Missing " & goPar.Param("Lang") & " langage folder" & vbCrLf & "Langage is set to English", MsgBoxStyle.Critical)
            goPar.Param("Lang") = "English"
        End If
        If Not Directory.Exists(Path.Combine(goPar.Param("AppPath"), "Interface\Skin_" & goPar.Param("Skin"))) Then
            MsgBox("Missing " & goPar.Param("Skin") & " skin folder" & vbCrLf & "Skin is set to Default", MsgBoxStyle.Critical)
            goPar.Param("Skin") = "Default"
        End If
        If Not Directory.Exists(Path.Combine(goPar.Param("AppPath"), "Interface\SkinDL_" & goPar.Param("SkinDL"))) Then
            MsgBox("Missing " & goPar.Param("SkinDL") & " skin DL folder" & vbCrLf & "Skin DL is set to Default", MsgBoxStyle.Critical)
            goPar.Param("SkinDL") = "Default"
        End If
        oLog.Info("Getting autostart with Windows")
        Try
            ' OpenSubKey returns Nothing when the Run key is missing and throws when write access
            ' is refused; both cases end in the Catch and report no autostart. StartWin therefore
            ' always reflects the registry rather than the saved value.
            If Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True).GetValue("Easy TM") Is Nothing Then
                goPar.Param("StartWin") = "0"
            Else
                goPar.Param("StartWin") = "1"
            End If
        Catch ex As Exception
            goPar.Param("StartWin") = "0"
        End Try
        oLog.Success()
    End Sub
    ''' <summary>
    ''' Creates the root and its seven subfolders only when the root is absent; an existing root is
    ''' left as it is, even if some subfolders are missing.
    ''' </summary>
    Public Sub InitDataDir(ByVal sDataDir As String)
        Dim oLog As New DRABETRO.Data.Log("Initialization", "InitDataDir")
        If Not Directory.Exists(sDataDir) Then
            Directory.CreateDirectory(sDataDir)
            Directory.CreateDirectory(Path.Combine(sDataDir, "Backup"))
            Directory.CreateDirectory(Path.Combine(sDataDir, "TMUP"))
            Directory.CreateDirectory(Path.Combine(sDataDir, "Temp"))
            Directory.CreateDirectory(Path.Combine(sDataDir, "Log"))
            Directory.CreateDirectory(Path.Combine(sDataDir, "Video"))
            Directory.CreateDirectory(Path.Combine(sDataDir, "Param"))
            Directory.CreateDirectory(Path.Combine(sDataDir, "Music"))
            oLog.Success()
        Else
            oLog.Cancelled("Directory already exists")
        End If
    End Sub
    Public Sub InitSplash(ByVal bCredit As Boolean)
        Dim oLog As New DRABETRO.Data.Log("Initialization", "InitSplash")
        ' Shown when the Splash setting equals 1, or whenever credits are asked for regardless of
        ' the setting; the dialog is modal, so start-up waits until it closes.
        If goPar.Param("Splash") = 1 Or bCredit Then
            Dim SplashScreen As New frmSplash(bCredit)
            SplashScreen.ShowDialog()
            SplashScreen.Dispose()
            SplashScreen = Nothing
            oLog.Success()
        Else
            oLog.Cancelled("Splashscreen deactivated in options")
        End If
    End Sub
    Public Sub InitSkin()
        '1- Init log
        Dim oLog As New DRABETRO.Data.Log("Initialization", "InitSkin")
        '2- Get the controls skin & link them to their respective image
        Dim oXmlDb As New DRABETRO.Data.XmlDb("dialog", "control")
        Dim oNode As XmlNode

        ' Replaced on every call, so a failed load leaves only the entries added before the error.
        goListImg = New Hashtable
        Try
            oXmlDb.InitWrite(Path.Combine(goPar.Param("AppPath"), "Interface\Skin_" & goPar.Param("Skin") & "\Skin_Main.xml"))
            ' Each child of the IMG_TREE element maps its element name to an image path relative
            ' to the skin folder; Hashtable.Add throws on a repeated name, which ends the loop in
            ' the Catch.
            For Each oNode In oXmlDb.ReadOne("", "IMG_TREE").ChildNodes
                goListImg.Add(oNode.Name, Path.Combine(goPar.Param("AppPath"), "Interface\Skin_" & goPar.Param("Skin") & "\" & oNode.InnerText).Replace("\"c, Path.DirectorySeparatorChar))
            Next
            oXmlDb.CloseWrite()
            oLog.Success()
        Catch ex As Exception
            oLog.Failure(ex)
        End Try
        oXmlDb = Nothing
    End Sub
    ''' <summary>
    ''' The backup folder has to be set on clsSaver before PAutoBackup runs; its result is passed
    ''' back unchanged.
    ''' </summary>
    Public Function InitBackup() As Integer
        clsSaver.sBackupDir = goPar.Param("BackupPath")
        Return clsSaver.PAutoBackup
    End Function
    Public Sub InitProxy()
        Dim oLog As New DRABETRO.Data.Log("Initialization", "InitProxy")
        ' Cleared first so that no system proxy is used unless one is configured here.
        WebRequest.DefaultWebProxy = Nothing
        If goPar.Param("ProxyIP") <> "" Then
            Dim sProxy As String = "http://" & goPar.Param("ProxyIP")
            If IsNumeric(goPar.Param("ProxyPort")) Then sProxy &= ":" & goPar.Param("ProxyPort")
            sProxy &= "/"
            oLog.Info("Proxy : {0}", sProxy)
            ' The True argument makes local addresses bypass the proxy.
            WebRequest.DefaultWebProxy = New WebProxy(sProxy, True)
            oLog.Success()
        Else
            oLog.Cancelled("No Proxy set in options")
        End If
    End Sub
    ''' <summary>
    ''' Fills goGames with the four editions and their TMUP types (frmMenu.InitGames, TMUPClient).
    ''' </summary>
    Public Sub InitGames()
        Dim oLog As New Log("Initialization", "InitGames")
        Dim oGame As TMGame

        ' Rebuilt on each call; two editions with the same NameCode would make Add throw.
        goGames = New Hashtable

        'TMUnited
        oLog.Info("Searching for TM United")
        oGame = New TMUnited(goPar.Param("TMUPath"))
        goGames.Add(oGame.NameCode, oGame)
        ' Every edition gets the two TMUP file types and loses LAYER, STENCIL and STICKER; only
        ' United and Nations also lose SUBOBJECT.
        oGame.TypeAdd(New FileType("TMUP_LIST", "", "", False))
        oGame.TypeAdd(New FileType("TMUP_PACK", "", "", False))
        oGame.TypeRemove("LAYER")
        oGame.TypeRemove("STENCIL")
        oGame.TypeRemove("STICKER")
        oGame.TypeRemove("SUBOBJECT")

        'TMNation

        oLog.Info("Searching for TM Nations")
        oGame = New TMNations(goPar.Param("TMNPath"))
        goGames.Add(oGame.NameCode, oGame)
        oGame.TypeAdd(New FileType("TMUP_LIST", "", "", False))
        oGame.TypeAdd(New FileType("TMUP_PACK", "", "", False))
        oGame.TypeRemove("LAYER")
        oGame.TypeRemove("STENCIL")
        oGame.TypeRemove("STICKER")
        oGame.TypeRemove("SUBOBJECT")

        'TMSunrise
        oLog.Info("Searching for TM Sunrise")
        oGame = New TMSunrise(goPar.Param("TMSPath"))
        goGames.Add(oGame.NameCode, oGame)
        oGame.TypeAdd(New FileType("TMUP_LIST", "", "", False))
        oGame.TypeAdd(New FileType("TMUP_PACK", "", "", False))
        oGame.TypeRemove("LAYER")
        oGame.TypeRemove("STENCIL")
        oGame.TypeRemove("STICKER")

        'TMOriginal
        oLog.Info("Searching for TM Original")
        oGame = New TMOriginal(goPar.Param("TMOPath"))
        goGames.Add(oGame.NameCode, oGame)
        oGame.TypeAdd(New FileType("TMUP_LIST", "", "", False))
        oGame.TypeAdd(New FileType("TMUP_PACK", "", "", False))
        oGame.TypeRemove("LAYER")
        oGame.TypeRemove("STENCIL")
        oGame.TypeRemove("STICKER")

        ' Enabled only by the exact string 1.
        TMComLib.TMUP.Tools.UnitedSupport = (goPar.Param("CompLegUnited") = "1")

        oLog.Success()
    End Sub
    ''' <summary>
    ''' Returns 0 when up to date, 1 once the new installer has been downloaded to
    ''' DataPath\Temp\Install_EasyTM.exe, and 2 on any exception. A refused registry write also
    ''' returns 2, and in that case the version check never runs.
    ''' </summary>
    Public Function InitUpdate() As Integer
        Dim oLog As New DRABETRO.Data.Log("Initialization", "InitUpdate")
        Try
            oLog.Info("Setting version in Registry")
            Dim rKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\Nadeo\TmTools\EasyTM")
            ' Stores three parts of the assembly version: major, minor and build.
            rKey.SetValue("Version", My.Application.Info.Version.ToString(3))
            rKey.Close()
            oLog.Info("Loading EasyUpdate module (by Cysania)")
            Dim oUpdate As New EasyUpdateDll.EasyUpdate
            oLog.Info("Checking version on Cysania website")
            If Not oUpdate.ToDate("EasyTM") Then
                oLog.Info("New version available")
                MessageBox.Show("English : " & "A new version of Easy TM is available !" & vbCrLf & vbCrLf & _
                                "Français : " & "Une nouvelle version d'Easy TM est disponible !", My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Runs only after the user closes the message box, and the 1 returned below
                ' follows the download.
                oUpdate.DownloadNewVersion("EasyTM", Path.Combine(goPar.Param("DataPath"), "Temp\" & "Install_EasyTM.exe"))
                oLog.Cancelled("New version avoided by user")
                Return 1
            Else
                oLog.Info("Version up to date")
                oLog.Success()
                Return 0
            End If
        Catch ex As Exception
            oLog.Failure(ex)
            Return 2
        End Try
    End Function
    Public Function InitTMUP() As Boolean
        Dim oLog As New DRABETRO.Data.Log("Initialization", "InitTMUP")
        ' Both flags are turned on before registration starts, so they stay on even if a later
        ' step fails.
        goPar.Param("UseTMUP") = 1 : goPar.Param("UseTMP") = 1 'If tmup is being registered, user wants to use it
        Try
            'TMUP
            oLog.Info("Unregister TMUP")
            ' Each scheme is unregistered and then registered to TMUPClient.exe, which replaces
            ' any earlier handler; the order is tmup, tmo, tms, tmn, tmu.
            Dim oProt As New TMComLib.Protocol("tmup")
            oProt.UnRegister()
            oLog.Info("Register TMUP")
            oProt.Register("", "TMUPClient.exe")
            'TMP Original
            oLog.Info("Unregister TMP Original")
            oProt = New TMComLib.Protocol("tmo")
            oProt.UnRegister()
            oLog.Info("Register TMP Original")
            oProt.Register("", "TMUPClient.exe")
            'TMP Sunrise
            oLog.Info("Unregister TMP Sunrise")
            oProt = New TMComLib.Protocol("tms")
            oProt.UnRegister()
            oLog.Info("Register TMP Sunrise")
            oProt.Register("", "TMUPClient.exe")
            'TMP Nations
            oLog.Info("Unregister TMP Nations")
            oProt = New TMComLib.Protocol("tmn")
            oProt.UnRegister()
            oLog.Info("Register TMP Nations")
            oProt.Register("", "TMUPClient.exe")
            'TMP United
            oLog.Info("Unregister TMP United")
            oProt = New TMComLib.Protocol("tmu")
            oProt.UnRegister()
            oLog.Info("Register TMP United")
            oProt.Register("", "TMUPClient.exe")
            oLog.Success()
            Return True
        Catch ex As Exception
            ' Schemes after the failing one stay unregistered, and the function ends without a
            ' Return, so it yields False.
            oLog.Failure(ex)
        End Try
    End Function
#End Region

#Region "Methods"
    Public Function PURLEncode(ByVal sURL As String) As String
        'Used to encode URLs
        sURL = HttpUtility.UrlEncode(sURL)
        sURL = sURL.Replace("!", "%21")
        sURL = sURL.Replace("'", "%27")
        Return sURL
    End Function
    Public Sub PWriteURLtoFile(ByVal sURL As String)
        'Write the url to a file (using TMUP)
        Dim oLog As New DRABETRO.Data.Log("Global", "WriteURLtoFile")
        Try
            Dim sDir As String = Path.Combine(goPar.Param("DataPath"), "TMUP")
            ' The file name is day, hour, minute, second and millisecond, e.g. the 14th at
            ' 09:05:03.127 gives 14090503127.tmup; a second call within the same millisecond
            ' overwrites it.
            Dim oFile As New StreamWriter(Path.Combine(sDir, DateTime.Now.ToString("ddHHmmssfff") & ".tmup"), False, Encoding.ASCII)
            ' # is turned into | before encoding, so it reaches the file as %7c rather than %23.
            oFile.Write(PURLEncode((sURL.Replace("#", "|"))))
            oFile.Close()
            oFile = Nothing
            oLog.Success()
        Catch ex As Exception
            oLog.Failure(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Replaces the caller's translator with one built from sFile in the current language folder
    ''' and translates oForm at once; goPar must already hold AppPath and Lang.
    ''' </summary>
    Public Sub InitTrad(ByRef oTrad As Traductor, ByRef oForm As Control, ByRef sFile As String)
        Dim oLog As New DRABETRO.Data.Log("Global", "InitTrad")
        oLog.Info("Form : {0}, Lang : {1}", oForm.Name, goPar.Param("Lang"))
        oTrad = New Traductor(Path.Combine(goPar.Param("AppPath"), "Interface\Lang_" & goPar.Param("Lang") & "\" & sFile))
        oTrad.TradForm(oForm)
        oLog.Success()
    End Sub
    ''' <summary>
    ''' Returns the response body as text, or an empty string on any error, including the two-second
    ''' timeout; callers split the result on semicolons, so an error reads as one empty field.
    ''' </summary>
    Public Function RunNadeoScript(ByVal sURL As String) As String
        Dim oLog As New DRABETRO.Data.Log("Global", "RunNadeoScript")
        sURL = "http://scripts.trackmaniaunited.com/" & sURL
        Dim oResponse As HttpWebResponse = Nothing
        Try
            ' Only the part before ? is logged, which keeps the query values such as login and
            ' codes out of the log.
            oLog.Info("URL = {0}", sURL.Split("?"c)(0))
            Dim oRequest As HttpWebRequest = WebRequest.Create(sURL)
            oRequest.KeepAlive = False
            oRequest.Timeout = 2000
            oLog.Info("Setting temporary credentials to Nadeo scripts", sURL)
            Dim oCredential As New NetworkCredential("SCRIPT_USER", "SCRIPT_PASSWORD")
            oRequest.Credentials = oCredential
            oResponse = oRequest.GetResponse
            Dim oReader As New StreamReader(oResponse.GetResponseStream)
            Dim strSource As String = oReader.ReadToEnd
            oResponse.Close()
            oLog.Success()
            Return strSource
        Catch ex As Exception
            ' The response is closed on both the success and the error path.
            If oResponse IsNot Nothing Then oResponse.Close()
            oLog.Failure(ex)
            Return ""
        End Try
    End Function
    Public Function RegisterEasyTMGroup(ByVal bJoin As Boolean) As Boolean
        Dim oLog As New DRABETRO.Data.Log("Initialization", "RegisterEasyTMGroup")

        'If no TMU Login is set, don't do anything
        If goPar.Param("TMULogin") = "" Then
            oLog.Cancelled("No TMU Login set")
            Return False
        End If

        'Format URL depending on action asked
        Dim sURL As String
        If bJoin Then
            oLog.Info("Subscribing to Easy TM user group")
            sURL = "joinGroup.php?login={0}&ccode={1}&grouplogin=EasyTM&grouppass=GROUP_PASSWORD"
        Else
            oLog.Info("Unsubscribing to Easy TM user group")
            sURL = "quitGroup.php?login={0}&ccode={1}&grouplogin=EasyTM"
        End If

        'Call Nadeo script
        Dim sResult() As String = RunNadeoScript(String.Format(sURL, goPar.Param("TMULogin"), goPar.Param("TMUCCode"))).Split(";"c)
        Try
            ' A first field of 0 means success; the empty reply from a failed request goes to the
            ' Cancelled branch.
            If sResult(0) = "0" Then
                oLog.Success()
                Return True
            Else
                oLog.Cancelled("Invalide response from Nadeo - " & sResult(0))
                Return False
            End If
        Catch ex As Exception
            oLog.Failure(ex)
            Return False
        End Try
    End Function

#End Region

End Module
