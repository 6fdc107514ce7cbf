Imports DRABETRO.Data

''' <summary>
''' The program state that frmMenu.InitAll builds, made once for the tests in their own program
''' folder (the tests' output folder, which holds Interface, Ress and Data like bin/), and the
''' stand-in installs of the editions.
''' </summary>
Friend Module TestProgram
    Public ReadOnly sRoot As String = Path.GetFullPath(Path.Combine(Application.StartupPath, "..", "..", ".."))
    Public ReadOnly sData As String = Path.Combine(Application.StartupPath, "Data")
    Public ReadOnly sGames As String = Path.Combine(Path.GetTempPath(), "EasyTMTests", "Games")
    Private mbStarted As Boolean

    ''' <summary>
    ''' Log, Data folders, parameters, skin, translations and the games, as at start; the editions
    ''' named are laid out as stand-in installs first.
    ''' </summary>
    Public Sub Start(ByVal ParamArray sCodes() As String)
        For Each sCode As String In sCodes
            LayGame(sCode)
        Next
        If mbStarted And sCodes.Length = 0 Then Return
        If Not mbStarted Then
            Log.InitLog(Path.Combine(sData, "EasyTMLog.txt"), True)
            For Each sDir As String In New String() {"Backup", "TMUP", "Temp", "Log", "Video", "Param", "Music"}
                Directory.CreateDirectory(Path.Combine(sData, sDir))
            Next
            AppGlobals.InitParams(Application.StartupPath, sData)
            AppGlobals.InitSkin()
            AppGlobals.goTrad = New Traductor(Path.Combine(Application.StartupPath, "Interface", "Lang_English", "Lang_Global.xml"))
        End If
        For Each sCode As String In sCodes
            AppGlobals.goPar(sCode & "Path") = Path.Combine(sGames, sCode)
        Next
        AppGlobals.InitGames()
        mbStarted = True
    End Sub

    ''' <summary>
    ''' A stand-in install of one edition (stubs/layout-game.sh), made once per run.
    ''' </summary>
    Public Sub LayGame(ByVal sCode As String)
        If Directory.Exists(Path.Combine(sGames, sCode)) Then Return
        Dim oInfo As New ProcessStartInfo("/bin/sh", """" & Path.Combine(sRoot, "stubs", "layout-game.sh") & """ " & sCode & " """ & Path.Combine(sGames, sCode) & """")
        oInfo.UseShellExecute = False
        oInfo.RedirectStandardOutput = True
        Dim oProc As Process = Process.Start(oInfo)
        oProc.StandardOutput.ReadToEnd()
        oProc.WaitForExit()
    End Sub

    Public Function FreePort() As Integer
        Dim oTcp As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        oTcp.Start()
        FreePort = CType(oTcp.LocalEndpoint, Net.IPEndPoint).Port
        oTcp.Stop()
    End Function

    ''' <summary>
    ''' Runs the message loop until fDone, 40 s at most.
    ''' </summary>
    Public Function WaitFor(ByVal fDone As Func(Of Boolean)) As Boolean
        Dim dtEnd As Date = Now.AddSeconds(40)
        Do Until fDone() Or Now > dtEnd
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
        Return fDone()
    End Function

    Public Sub Handler(ByVal oForm As Object, ByVal sName As String, Optional ByVal e As EventArgs = Nothing)
        oForm.GetType.GetMethod(sName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(oForm, New Object() {Nothing, e})
    End Sub

    ''' <summary>
    ''' The web stand-in on a free port, set as the proxy through the ProxyIP/ProxyPort options.
    ''' </summary>
    Public Function StartWeb() As Process
        Start()
        Dim iPort As Integer = FreePort()
        StartWeb = Process.Start(New ProcessStartInfo("mono", String.Format("""{0}"" {1} ""{2}""", Path.Combine(sRoot, "stubs", "WebStub", "bin", "Debug", "WebStub.exe"), iPort, Path.Combine(sRoot, "stubs", "web"))) With {.UseShellExecute = False})
        WaitFor(Function() Listening(iPort))
        AppGlobals.goPar("ProxyIP") = "127.0.0.1"
        AppGlobals.goPar("ProxyPort") = iPort
        AppGlobals.InitProxy()
    End Function

    ''' <summary>
    ''' Runs the message loop as the program does (Application.Run) until fDone or until
    ''' Application.Exit ends it; False when 40 s passed first.
    ''' </summary>
    Public Function RunLoop(ByVal fDone As Func(Of Boolean)) As Boolean
        Dim dtEnd As Date = Now.AddSeconds(40)
        Using oTimer As New Timer With {.Interval = 100, .Enabled = True}
            AddHandler oTimer.Tick, Sub()
                                        If fDone() Or Now > dtEnd Then oTimer.Stop() : Application.ExitThread()
                                    End Sub
            Application.Run()
        End Using
        Return Now <= dtEnd
    End Function

    ''' <summary>
    ''' True when a server answers on the port of 127.0.0.1.
    ''' </summary>
    Public Function Listening(ByVal iPort As Integer) As Boolean
        Try
            Using New Net.Sockets.TcpClient("127.0.0.1", iPort)
            End Using
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Waits up to 10 s for a server just started on the port.
    ''' </summary>
    Public Sub WaitListening(ByVal iPort As Integer)
        For i As Integer = 1 To 100
            If Listening(iPort) Then Exit For
            Threading.Thread.Sleep(100)
        Next
    End Sub
End Module
