Imports System.IO
Imports DRABETRO.Data

''' <summary>
''' TMUPClient.exe [link]: the link is queued into Data\TMUP, then the whole queue is handled.
''' </summary>
Module modMain
    Public Sub Main(ByVal tsArgs() As String)
        Dim sBase, sData As String
        sBase = Application.StartupPath.Replace("bin\Debug", "").Replace("bin\Release", "")
        sData = Path.Combine(sBase, "Data")
        Log.InitLog(Path.Combine(sData, "TMUPClientLog.txt"), True)
        Dim oLog As New Log("Initialization", "TMUPClient")
        AppGlobals.InitParams(sBase, sData)
        AppGlobals.InitProxy()
        AppGlobals.InitGames()
        If tsArgs.Length > 0 Then AppGlobals.PWriteURLtoFile(tsArgs(0))
        Dim oListener As New clsListener(New frmDL, True)
        oLog.Success()
    End Sub
End Module
