''' <summary>
''' What clsListener and clsLink show of the queue run; the display raises StopAll and StopOne.
''' </summary>
Public Interface IDisplayLink
    Event StopAll()
    Event StopOne(ByVal bErr As Boolean)
    Sub InitDisplay()
    Sub StartDisplay()
    Sub StopDisplay()
    Sub SetQueueSize(ByVal iSize As Integer)
    Sub SetStatus(ByVal eStatus As DLStatus)
    Sub SetError(ByVal sCode As String)
    Sub SetData(ByVal sTMUP As String, ByVal sURL As String, ByVal sGame As String, ByVal sEnv As String, ByVal sType As String, ByVal sFile As String)
    Sub SetProgress(ByVal lRead As Long, ByVal lSize As Long)
End Interface

Public Enum DLStatus
    Analyse
    Connecting
    Downloading
    Installing
    Idle
    Cancel
End Enum

''' <summary>
''' The values clsLink.Analyse returns.
''' </summary>
Public Enum ErrorCode
    NoError = 0
    NoGame = 1
    NoURL = 2
End Enum
