''' <summary>
''' Game stand-in: copied under each game, launcher and shooter executable name of the editions
''' (stubs/layout-game.sh), and served as the update setup. Appends its name and command line to
''' started.log in its folder; given /shootvideo=&lt;replay&gt; it writes that replay of
''' GameData\Tracks\Replays as a video*.avi beside it.
''' </summary>
Module GameStub
    Function Main(ByVal args() As String) As Integer
        Dim sExe As String = Reflection.Assembly.GetEntryAssembly().Location
        Dim sDir As String = Path.GetDirectoryName(sExe)
        File.AppendAllText(Path.Combine(sDir, "started.log"), Path.GetFileName(sExe) & " " & String.Join(" ", args) & Environment.NewLine)
        For Each sArg As String In args
            If sArg.ToLower.StartsWith("/shootvideo=") Then
                Dim sReplay As String = Path.Combine(sDir, "GameData", "Tracks", "Replays", sArg.Substring(12))
                If Not File.Exists(sReplay) Then Return 1
                File.WriteAllBytes(Path.Combine(sDir, "video" & Now.ToString("yyyyMMdd-HHmmss") & ".avi"), File.ReadAllBytes(sReplay))
            End If
        Next
        Return 0
    End Function
End Module
