' Writes an append-only text log in which each Log instance stands for one timed action. InitLog
' sets the shared file path and resets the shared counter. Each New takes the next sequence number
' and logs a start line; Info adds detail lines, and Success, Failure or Cancelled close the
' action with its elapsed seconds. Every line goes through LogLine, which reopens the file on each
' write, so InitLog must run before any instance is created.
Imports System.IO

Public Class Log
    Private Shared smsLogFile As String
    Private Shared smiCount As Long

    Private msModule As String
    Private msAction As String
    Private mdtStart As Date
    Private miCount As Long
    Public Shared Sub InitLog(ByVal sFile As String, ByRef bDel As String)
        Try
            ' sFile is a format string whose {0} receives today's date as yyyy-MM-dd, which gives
            ' one file per day; errors while deleting are ignored.
            If bDel Then File.Delete(String.Format(sFile, Date.Today.ToString("yyyy-MM-dd")))
        Catch ex As Exception

        End Try
        smsLogFile = String.Format(sFile, Date.Today.ToString("yyyy-MM-dd"))
        smiCount = 0
        If Not Directory.Exists(Path.GetDirectoryName(sFile)) Then Directory.CreateDirectory(Path.GetDirectoryName(sFile))
        Dim oLog As New Log(My.Application.Info.Title + "Log", "InitLog")
        Try
            oLog.Info(My.Application.Info.Title + " version {0}", My.Application.Info.Version.ToString(3))
            oLog.Info("Run as admin : {0}", My.User.IsInRole(Microsoft.VisualBasic.ApplicationServices.BuiltInRole.Administrator))
            oLog.Info("{0} - {1} - {2}", My.Computer.Info.OSFullName, My.Computer.Info.OSPlatform, My.Computer.Info.OSVersion)
            oLog.Success()
        Catch ex As Exception
            oLog.Failure(ex)
        End Try
    End Sub
    Private Shared Sub LogLine(ByVal iCount As Long, ByVal sMessage As String)
        Dim oStream As New StreamWriter(smsLogFile, True)
        ' A blank line separates consecutive lines from different actions: after a line numbered
        ' 0003, the first line from action 0004 is preceded by an empty line.
        If iLineCount <> iCount Then oStream.WriteLine("")
        oStream.WriteLine(iCount.ToString("0000") + " " + sMessage)
        oStream.Close()
        oStream = Nothing
        iLineCount = iCount
    End Sub
    Private Shared iLineCount As Long

    Public Sub New(ByVal sModule As String, ByVal sAction As String)
        ' The shared counter gives each action a distinct number within the run; InitLog resets
        ' it, so its own action is numbered 0001.
        smiCount += 1
        miCount = smiCount
        msModule = sModule
        msAction = sAction
        mdtStart = Now
        LogLine(miCount, sModule + "/" + sAction + " starts at " + mdtStart.ToString("HH:mm:ss"))
    End Sub
    Public Sub Info(ByVal sInfo As String, ByVal ParamArray Pars() As String)
        LogLine(miCount, " - " + String.Format(sInfo, Pars))
    End Sub
    Public Sub Success()
        ' Elapsed time is measured from construction and printed to the millisecond, so 1.5 s
        ' becomes "1.500s".
        Dim ts As New TimeSpan(Date.Now.Ticks - mdtStart.Ticks)
        LogLine(miCount, " > Action succeded in (" + ts.TotalSeconds.ToString("0.000") + "s)")
    End Sub
    Public Sub Failure(ByRef ex As Exception)
        Dim ts As New TimeSpan(Date.Now.Ticks - mdtStart.Ticks)
        LogLine(miCount, " > Failure : " + ex.Message + " (" + ts.TotalSeconds.ToString("0.000") + "s)")
    End Sub
    Public Sub Failure(ByRef ex As Exception, ByVal sInfo As String, ByVal ParamArray Pars() As String)
        Info(sInfo, Pars)
        Failure(ex)
    End Sub
    Public Sub Cancelled(ByVal sCause As String)
        Dim ts As New TimeSpan(Date.Now.Ticks - mdtStart.Ticks)
        LogLine(miCount, " > Action cancelled : " + sCause + " (" + ts.TotalSeconds.ToString("0.000") + "s)")
    End Sub
End Class
