' Stand-in for the FMOD sound library (native, not on this machine): only the members clsPlayer
' calls. It plays no sound: a sound's length is read from its file, a channel's position is the
' time played, so a track ends when its length has passed.
Namespace Global.FMOD

    Public Enum RESULT
        OK
        ERR_FILE_NOTFOUND
        ERR_INVALID_HANDLE
    End Enum

    <Global.System.Flags()> Public Enum MODE As UInteger
        LOOP_OFF = &H1
        _2D = &H8
        SOFTWARE = &H40
        CREATESTREAM = &H80
    End Enum

    Public Enum SPEAKERMODE
        STEREO = 3
    End Enum

    Public Enum INITFLAG
        NORMAL = 0
    End Enum

    Public Enum CHANNELINDEX
        FREE = -1
    End Enum

    Public Enum TIMEUNIT
        MS = 1
    End Enum

    Public Class Factory
        Public Shared Function System_Create(ByRef oSystem As System) As RESULT
            oSystem = New System()
            Return RESULT.OK
        End Function
    End Class

    Public Class [Error]
        Public Shared Function [String](ByVal eRes As RESULT) As String
            Select Case eRes
                Case RESULT.OK : Return "No errors."
                Case RESULT.ERR_FILE_NOTFOUND : Return "File not found."
                Case Else : Return "An invalid object handle was used."
            End Select
        End Function
    End Class

    Public Class System
        Public Function setSpeakerMode(ByVal eMode As SPEAKERMODE) As RESULT
            Return RESULT.OK
        End Function

        ''' <summary>
        ''' The channel count, flags and extra pointer are ignored and nothing is set up, whereas
        ''' FMOD's init starts its output and mixer with them.
        ''' </summary>
        Public Function init(ByVal iChannels As Integer, ByVal eFlags As INITFLAG, ByVal oExtra As Global.System.IntPtr) As RESULT
            Return RESULT.OK
        End Function

        Public Function createSound(ByVal sFile As String, ByVal eMode As MODE, ByRef oSound As Sound) As RESULT
            If Not Global.System.IO.File.Exists(sFile) Then
                oSound = Nothing
                Return RESULT.ERR_FILE_NOTFOUND
            End If
            oSound = New Sound(Global.System.IO.File.ReadAllBytes(sFile))
            Return RESULT.OK
        End Function

        Public Function playSound(ByVal eIndex As CHANNELINDEX, ByVal oSound As Sound, ByVal bPaused As Boolean, ByRef oChannel As Channel) As RESULT
            If oSound Is Nothing Then Return RESULT.ERR_INVALID_HANDLE
            oChannel = New Channel(oSound)
            Return oChannel.setPaused(bPaused)
        End Function
    End Class

    Public Class Sound
        Private miLength As UInteger

        Friend Sub New(ByVal abData() As Byte)
            miLength = CUInt(Global.System.Math.Min(PLength(abData), UInteger.MaxValue))
        End Sub

        Public Function setMode(ByVal eMode As MODE) As RESULT
            Return RESULT.OK
        End Function

        ''' <summary>
        ''' Frees nothing, and the sound stays usable; in FMOD, release frees the sound and its
        ''' handle is invalid afterwards.
        ''' </summary>
        Public Function release() As RESULT
            Return RESULT.OK
        End Function

        ''' <summary>
        ''' eUnit is ignored and the length is always in milliseconds, whereas FMOD gives it in the
        ''' unit asked for.
        ''' </summary>
        Public Function getLength(ByRef iLength As UInteger, ByVal eUnit As TIMEUNIT) As RESULT
            iLength = miLength
            Return RESULT.OK
        End Function

        ' Milliseconds: WAV from its byte rate, Ogg from its last granule and sample rate,
        ' MP3 from its first frame's bit rate; any other data is taken as 128 kbit/s.
        Private Shared Function PLength(ByVal ab() As Byte) As Double
            Dim iSkip As Integer = 0
            Dim iKbps As Integer = 128
            Dim sHead As String = Global.System.Text.Encoding.ASCII.GetString(ab, 0, Global.System.Math.Min(ab.Length, 4))

            If sHead = "RIFF" AndAlso ab.Length >= 44 AndAlso Global.System.BitConverter.ToInt32(ab, 28) > 0 Then
                Return (ab.Length - 44) * 1000.0 / Global.System.BitConverter.ToInt32(ab, 28)
            End If
            If sHead = "OggS" Then
                Dim iVorbis As Integer = PFind(ab, "vorbis", 0, 1)
                Dim iLast As Integer = PFind(ab, "OggS", ab.Length - 4, -1)
                If iVorbis > 0 AndAlso iLast + 14 <= ab.Length AndAlso Global.System.BitConverter.ToInt32(ab, iVorbis + 11) > 0 Then
                    Return Global.System.BitConverter.ToInt64(ab, iLast + 6) * 1000.0 / Global.System.BitConverter.ToInt32(ab, iVorbis + 11)
                End If
            End If
            If sHead.StartsWith("ID3") AndAlso ab.Length >= 10 Then
                iSkip = 10 + ((ab(6) And &H7F) << 21 Or (ab(7) And &H7F) << 14 Or (ab(8) And &H7F) << 7 Or (ab(9) And &H7F))
            End If
            If iSkip + 3 < ab.Length AndAlso ab(iSkip) = &HFF AndAlso (ab(iSkip + 1) And &HFE) = &HFA Then
                Dim aiRates() As Integer = {0, 32, 40, 48, 56, 64, 80, 96, 112, 128, 160, 192, 224, 256, 320, 0}
                If aiRates(ab(iSkip + 2) >> 4) > 0 Then iKbps = aiRates(ab(iSkip + 2) >> 4)
            End If
            Return Global.System.Math.Max(ab.Length - iSkip, 0) * 8.0 / iKbps
        End Function

        Private Shared Function PFind(ByVal ab() As Byte, ByVal sText As String, ByVal iFrom As Integer, ByVal iStep As Integer) As Integer
            Dim abText() As Byte = Global.System.Text.Encoding.ASCII.GetBytes(sText)
            Dim i As Integer = iFrom
            While i >= 0 AndAlso i + abText.Length <= ab.Length
                Dim j As Integer = 0
                While j < abText.Length AndAlso ab(i + j) = abText(j)
                    j += 1
                End While
                If j = abText.Length Then Return i
                i += iStep
            End While
            Return -1
        End Function
    End Class

    Public Class Channel
        Private moSound As Sound
        Private moPlayed As New Global.System.Diagnostics.Stopwatch()
        Private mbStopped As Boolean = False

        Friend Sub New(ByVal oSound As Sound)
            moSound = oSound
        End Sub

        ''' <summary>
        ''' The volume is dropped, whereas FMOD sets the channel's volume with it.
        ''' </summary>
        Public Function setVolume(ByVal rVolume As Single) As RESULT
            Return RESULT.OK
        End Function

        Public Function setPaused(ByVal bPaused As Boolean) As RESULT
            If bPaused Then moPlayed.Stop() Else moPlayed.Start()
            Return RESULT.OK
        End Function

        Public Function [stop]() As RESULT
            moPlayed.Stop()
            mbStopped = True
            Return RESULT.OK
        End Function

        Public Function isPlaying(ByRef bPlaying As Boolean) As RESULT
            Dim iPos, iLength As UInteger
            getPosition(iPos, TIMEUNIT.MS)
            moSound.getLength(iLength, TIMEUNIT.MS)
            bPlaying = Not mbStopped AndAlso iPos < iLength
            Return RESULT.OK
        End Function

        ''' <summary>
        ''' eUnit is ignored here too: the position is always the stopwatch's milliseconds, whereas
        ''' FMOD converts it to the unit asked for.
        ''' </summary>
        Public Function getPosition(ByRef iPosition As UInteger, ByVal eUnit As TIMEUNIT) As RESULT
            iPosition = CUInt(Global.System.Math.Min(moPlayed.ElapsedMilliseconds, UInteger.MaxValue))
            Return RESULT.OK
        End Function
    End Class

End Namespace
