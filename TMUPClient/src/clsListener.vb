Imports System.IO
Imports System.Threading
Imports System.Web

Friend Class clsListener
    ''' <summary>
    ''' Flags shared between the display's event handlers and the queue loop. bStop makes NewLink
    ''' delete the remaining queued files unprocessed. bNext skips the rest of the current file's
    ''' steps. NewLink clears bNext after each file and bStop once the folder is empty.
    ''' </summary>
    Private bStop, bNext As Boolean

    Friend WithEvents oDisplay As IDisplayLink

    Friend Event StopDL()
    Private mbAutoEnd As Boolean
    Private sTMUPPath As String
    ''' <summary>
    ''' The constructor processes the whole queue synchronously through NewLink before it returns.
    ''' </summary>
    Public Sub New(ByRef oDisp As IDisplayLink, ByVal bAutoEnd As Boolean)
        bStop = False
        bNext = False
        mbAutoEnd = bAutoEnd
        sTMUPPath = Path.Combine(AppGlobals.goPar.Param("DataPath"), "TMUP")
        oDisplay = oDisp
        oDisplay.InitDisplay()
        NewLink()
    End Sub

    Private Sub NewLink()
        oDisplay.StartDisplay()
        Application.DoEvents()
        ' The queue is the set of files in the TMUP folder under DataPath. Each pass takes the
        ' first file from GetFiles and removes it, either by deleting it or through ExecOneLink,
        ' so the loop ends when the folder is empty.
        Do Until (Directory.GetFiles(sTMUPPath).Length = 0)
            oDisplay.SetQueueSize(Directory.GetFiles(sTMUPPath).Length)
            If bStop Then
                File.Delete(Directory.GetFiles(sTMUPPath)(0))
            Else
                ExecOneLink(Directory.GetFiles(sTMUPPath)(0))
                bNext = False
            End If
        Loop
        bStop = False
        oDisplay.StopDisplay()
    End Sub

    Private Sub ExecOneLink(ByRef sFile As String)
        Dim hLink As clsLink
        Dim srData As StreamReader
        Try
            ' If the file cannot be opened, it is retried once after one second. A second failure
            ' propagates to the caller.
            srData = New StreamReader(sFile)
        Catch e As Exception
            Thread.Sleep(1000)
            srData = New StreamReader(sFile)
        End Try
        ' Only the first line of the file is read. It is URL-decoded and handed to clsLink.
        hLink = New clsLink(HttpUtility.UrlDecode(srData.ReadLine), Me)
        srData.Close()
        srData = Nothing
        ' NoGame and NoURL go through NextInQueue, which sets bNext, so the download below is
        ' skipped.
        Select Case hLink.Analyse
            Case ErrorCode.NoError
                oDisplay.SetQueueSize(Directory.GetFiles(sTMUPPath).Length)
                Thread.Sleep(CType(AppGlobals.goPar.Param("Fast"), Integer))
            Case ErrorCode.NoGame
                oDisplay.SetError("MSG_NOGAME")
                NextInQueue(True)
            Case ErrorCode.NoURL
                oDisplay.SetError("MSG_NOURL")
                NextInQueue(True)
        End Select
        ' The empty Then branch means download continues only when neither flag is set.
        If (bNext) Or (bStop) Then
        Else
            oDisplay.SetStatus(DLStatus.Connecting)
            Thread.Sleep(CType(AppGlobals.goPar.Param("Fast"), Integer))
            If (Not hLink.Download()) Then
                oDisplay.SetError("MSG_NODL")
                NextInQueue(True)
                hLink.Clear()
            Else
                oDisplay.SetQueueSize(Directory.GetFiles(sTMUPPath).Length)
                Thread.Sleep(CType(AppGlobals.goPar.Param("Fast"), Integer))
                ' The flags are checked again because the StopOne and StopAll handlers can set
                ' them during the waits above.
                If (Not bStop) And (Not bNext) Then
                    oDisplay.SetStatus(DLStatus.Installing)
                    If (hLink.Install()) Then
                        hLink.Log()
                        oDisplay.SetQueueSize(Directory.GetFiles(sTMUPPath).Length)
                        Thread.Sleep(CType(AppGlobals.goPar.Param("Fast"), Integer))
                    Else
                        oDisplay.SetStatus(DLStatus.Cancel)
                        oDisplay.SetError("MSG_NOINST")
                        NextInQueue(True)
                    End If
                End If
                hLink.Clear()
                oDisplay.SetQueueSize(Directory.GetFiles(sTMUPPath).Length)
                If (bNext) Or (bStop) Then
                Else
                    oDisplay.SetStatus(DLStatus.Idle)
                    ' The idle pause is twice Fast; for example, Fast = 500 gives a 1000 ms pause.
                    Thread.Sleep(CType(AppGlobals.goPar.Param("Fast"), Integer) * 2)
                End If
            End If
        End If
        GC.Collect()
        GC.WaitForPendingFinalizers()
        ' The file is deleted in every outcome, so it always leaves the queue. Deletion is retried
        ' once after one second.
        Try
            System.IO.File.Delete(sFile)
        Catch e As Exception
            Thread.Sleep(1000)
            System.IO.File.Delete(sFile)
        End Try
    End Sub

    ''' <summary>
    ''' Handles StopAll. It raises StopDL, waits two seconds, then sets bStop, which makes NewLink
    ''' delete every remaining file.
    ''' </summary>
    Public Sub StopPurgeQueue() Handles oDisplay.StopAll
        oDisplay.SetStatus(DLStatus.Cancel)
        RaiseEvent StopDL()
        System.Threading.Thread.Sleep(2000)
        bStop = True
    End Sub

    Public Sub NextInQueue(ByVal bErr As Boolean) Handles oDisplay.StopOne
        oDisplay.SetStatus(DLStatus.Cancel)
        RaiseEvent StopDL()
        ' The wait is 3000 ms for an error and 1000 ms for a user skip. bNext is only set after
        ' the wait.
        Thread.Sleep(IIf(bErr, 3000, 1000))
        bNext = True
    End Sub

End Class
