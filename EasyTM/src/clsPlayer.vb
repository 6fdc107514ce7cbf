' Plays music files through the FMOD library and rotates randomly through a catalogue of tracks
' chosen by a bit mask parameter. One FMOD system is shared by every instance and is created
' lazily by the first Play; each Play opens the file as a stream on a fresh channel, and Stop
' releases that sound and channel again. InitMusic must run first, because it loads the track list
' that PlayNextMusic filters. After PlayRandom enables the timer, each tick polls isFinished, and
' once the current track has ended it stops it and starts a new random pick. NextMusic and Stopped
' let the owner follow these changes.
Imports DRABETRO.Data

Public Class clsPlayer
    Public Event NextMusic()
    Public Event Stopped()

    ' FMOD PLAYER
    Private Shared moSystem As FMOD.System
    Private moSound As FMOD.Sound
    Private moChannel As FMOD.Channel
    Private moMusics As ArrayList
    Private moMusic As clsMusic
    ''' <summary>
    ''' Volume as a percentage, so 100 means full volume. It is kept even when no channel exists, so
    ''' the next Play applies it.
    ''' </summary>
    Private miVol As Integer = 100

    ''' <summary>
    ''' Errors go through PCheck, which only shows a message, so a failing step does not stop the
    ''' steps after it. The file is opened as a stream, so it is read while playing rather than
    ''' loaded whole.
    ''' </summary>
    Public Sub Play(ByVal sFile As String)
        Dim vrVolume As Single
        Dim vrRest As FMOD.RESULT

        If moSystem Is Nothing Then
            'create a System object and initialize
            vrRest = FMOD.Factory.System_Create(moSystem)
            PCheck(vrRest)
            vrRest = moSystem.setSpeakerMode(FMOD.SPEAKERMODE.STEREO)
            PCheck(vrRest)
            ' 32 is the number of channels FMOD may mix at once; the speaker mode is set before
            ' init.
            vrRest = moSystem.init(32, FMOD.INITFLAG.NORMAL, Nothing)
            PCheck(vrRest)
        End If

        'create the Sound we want to play
        vrRest = moSystem.createSound(sFile, FMOD.MODE._2D Or FMOD.MODE.SOFTWARE Or FMOD.MODE.CREATESTREAM, moSound)
        PCheck(vrRest)

        'Open mode
        vrRest = moSound.setMode(FMOD.MODE.LOOP_OFF)
        PCheck(vrRest)

        'play the Sound
        vrRest = moSystem.playSound(FMOD.CHANNELINDEX.FREE, moSound, True, moChannel)
        PCheck(vrRest)

        'Set the volume
        vrVolume = CSng(miVol / 100)
        vrRest = moChannel.setVolume(vrVolume)
        PCheck(vrRest)

        vrRest = moChannel.setPaused(False)
        PCheck(vrRest)
    End Sub
    ''' <summary>
    ''' Clears the track, sound and channel, so afterwards isFinished returns True and Duration
    ''' returns 0. Stopped is raised even when nothing was playing.
    ''' </summary>
    Public Sub [Stop]()
        Dim vrRest As FMOD.RESULT

        'release the Sound
        If moChannel IsNot Nothing Then
            vrRest = moChannel.stop()
            PCheck(vrRest)
        End If
        If moSound IsNot Nothing Then
            vrRest = moSound.release()
            PCheck(vrRest)
        End If
        moMusic = Nothing
        moSound = Nothing
        moChannel = Nothing

        RaiseEvent Stopped()
    End Sub
    Public Sub Quit()
        [Stop]()
        timMusic.Enabled = False
    End Sub
    Public Property Volume() As Integer
        Get
            Return miVol
        End Get
        Set(ByVal value As Integer)
            Dim vrVolume As Single
            Dim vrRest As FMOD.RESULT

            ' The new value is stored first and applied live only while a channel exists;
            ' otherwise the next Play uses it.
            miVol = value
            If moChannel IsNot Nothing Then
                vrVolume = CSng(value / 100)
                vrRest = moChannel.setVolume(vrVolume)
                PCheck(vrRest)
            End If
        End Set
    End Property
    ''' <summary>
    ''' A missing channel counts as finished, which lets the first timer tick start music. A channel
    ''' that is still playing is never finished. Otherwise the position is compared with the length
    ''' in milliseconds.
    ''' </summary>
    Private Function isFinished() As Boolean
        Dim vrPos As UInteger
        Dim vrTot As UInteger
        Dim vrRet As Boolean

        'Fist call to constructor as no 'Play' at startup
        If moChannel IsNot Nothing Then
            moChannel.isPlaying(vrRet)
            If vrRet Then
                Return False
            End If

            moChannel.getPosition(vrPos, FMOD.TIMEUNIT.MS)
            moSound.getLength(vrTot, FMOD.TIMEUNIT.MS)

            Return CInt(vrPos) >= CInt(vrTot)
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Length of the loaded sound in milliseconds, or 0 when nothing is loaded, for example after
    ''' Stop.
    ''' </summary>
    Public Function Duration() As Integer
        Dim vrTot As UInteger

        If moSound IsNot Nothing Then
            moSound.getLength(vrTot, FMOD.TIMEUNIT.MS)
            Return CInt(vrTot)
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Shows FMOD's error text with the numeric code and does not throw, so callers carry on after
    ''' a failure.
    ''' </summary>
    Private Shared Sub PCheck(ByRef oRest As FMOD.RESULT)
        If oRest <> FMOD.RESULT.OK Then
            MessageBox.Show(FMOD.Error.String(oRest) & " (" & CStr(CInt(oRest)) & ")", "FMOD Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    'EasyTM PLAYER
    Public Sub InitMusic()
        ' The music path is set from the DataPath parameter before LoadMusics runs. Backup(False)
        ' then saves the loaded list without purging, and the timer stays off until PlayRandom.
        clsMusic.MusicPath = IO.Path.Combine(goPar.Param("DataPath"), "Music")
        moMusics = clsMusic.LoadMusics()
        Backup(False)
        timMusic.Enabled = False
    End Sub
    Public Sub PlayRandom()
        ' Only enables the timer; the track is chosen on the next tick, because isFinished reports
        ' True while no channel exists.
        timMusic.Enabled = True
    End Sub
    ''' <summary>
    ''' Builds the candidate list from the MusicCode bit mask, one bit per game and environment,
    ''' e.g. 6 = 2 + 4 selects TMO ALPINE and TMO RALLY tracks.
    ''' </summary>
    Private Sub PlayNextMusic()
        Dim vlCode As Long = CLng(goPar.Param("MusicCode"))
        Dim aoMusics As New ArrayList()

        [Stop]()

        For Each oMusic As clsMusic In moMusics
            'TMO
            If vlCode And 1 And oMusic.File <> "" And oMusic.Game = "TMO" And oMusic.Env = "SPEED" Then
                aoMusics.Add(oMusic)
            End If

            If vlCode And 2 And oMusic.File <> "" And oMusic.Game = "TMO" And oMusic.Env = "ALPINE" Then
                aoMusics.Add(oMusic)
            End If

            If vlCode And 4 And oMusic.File <> "" And oMusic.Game = "TMO" And oMusic.Env = "RALLY" Then
                aoMusics.Add(oMusic)
            End If

            If vlCode And 8 And oMusic.File <> "" And oMusic.Game = "TMO" And oMusic.Env = "MENU" Then
                aoMusics.Add(oMusic)
            End If

            'TMS
            If vlCode And 16 And oMusic.File <> "" And oMusic.Game = "TMS" And oMusic.Env = "ISLAND" Then
                aoMusics.Add(oMusic)
            End If

            If vlCode And 32 And oMusic.File <> "" And oMusic.Game = "TMS" And oMusic.Env = "COAST" Then
                aoMusics.Add(oMusic)
            End If

            If vlCode And 64 And oMusic.File <> "" And oMusic.Game = "TMS" And oMusic.Env = "BAY" Then
                aoMusics.Add(oMusic)
            End If

            If vlCode And 128 And oMusic.File <> "" And oMusic.Game = "TMS" And oMusic.Env = "MENU" Then
                aoMusics.Add(oMusic)
            End If

            'TMN
            If vlCode And 256 And oMusic.File <> "" And oMusic.Game = "TMN" And oMusic.Env = "STADIUM" Then
                aoMusics.Add(oMusic)
            End If

            If vlCode And 512 And oMusic.File <> "" And oMusic.Game = "TMN" And oMusic.Env = "MENU" Then
                aoMusics.Add(oMusic)
            End If

            'TMU
            If vlCode And 1024 And oMusic.File <> "" And oMusic.Game = "TMU" And oMusic.Env = "SPEED" Then
                aoMusics.Add(oMusic)
            End If

            If vlCode And 2048 And oMusic.File <> "" And oMusic.Game = "TMU" And oMusic.Env = "ALPINE" Then
                aoMusics.Add(oMusic)
            End If

            If vlCode And 4096 And oMusic.File <> "" And oMusic.Game = "TMU" And oMusic.Env = "RALLY" Then
                aoMusics.Add(oMusic)
            End If

            If vlCode And 8192 And oMusic.File <> "" And oMusic.Game = "TMU" And oMusic.Env = "ISLAND" Then
                aoMusics.Add(oMusic)
            End If

            If vlCode And 16384 And oMusic.File <> "" And oMusic.Game = "TMU" And oMusic.Env = "COAST" Then
                aoMusics.Add(oMusic)
            End If

            If vlCode And 32768 And oMusic.File <> "" And oMusic.Game = "TMU" And oMusic.Env = "BAY" Then
                aoMusics.Add(oMusic)
            End If

            If vlCode And 65536 And oMusic.File <> "" And oMusic.Game = "TMU" And oMusic.Env = "STADIUM" Then
                aoMusics.Add(oMusic)
            End If

            If vlCode And 131072 And oMusic.File <> "" And oMusic.Game = "TMU" And oMusic.Env = "MENU" Then
                aoMusics.Add(oMusic)
            End If
        Next

        ' A mask of 0 turns music off. Rnd returns a value from 0 up to but not including 1, so
        ' the index runs from 0 to Count - 1; with 3 candidates, 0.7 gives Floor(2.1) = 2.
        If vlCode > 0 Then
            moMusic = aoMusics(CInt(Math.Floor(Rnd() * aoMusics.Count)))
            ' Raised before Play, so handlers already see the new track through Music.
            RaiseEvent NextMusic()
            Try
                Play(moMusic.File)
            Catch ex As Exception
                ' A failed Play turns the rotation off instead of retrying on every tick.
                timMusic.Enabled = False
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Polls playback: when a track has ended, it stops and releases it and picks the next one. Any
    ''' exception disables the timer.
    ''' </summary>
    Private Sub timMusic_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timMusic.Tick
        If timMusic.Enabled Then
            If isFinished() Then
                Try
                    [Stop]()
                    PlayNextMusic()
                Catch ex As Exception
                    timMusic.Enabled = False
                End Try
            End If
        Else
            ' Quit stops again and keeps the timer off.
            [Stop]()
            Quit()
        End If
    End Sub
    Public ReadOnly Property Music() As clsMusic
        Get
            Return moMusic
        End Get
    End Property
    ''' <summary>
    ''' With bPurge True, existing backups are purged before a new one is created from the loaded
    ''' list.
    ''' </summary>
    Public Sub Backup(ByVal bPurge As Boolean)
        If bPurge Then
            clsMusic.PurgeBackup()
        End If
        clsMusic.CreateBackup(moMusics)
    End Sub

End Class
