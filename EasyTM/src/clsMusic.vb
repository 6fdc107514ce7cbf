''' <summary>
''' Holds one music track listed in Param\Music.xml together with the audio file it resolves to, and
''' keeps a shared copy tree of those files under MusicPath laid out as game\env\title. LoadMusics
''' builds the list: it prefers the copy in that tree and falls back to the game's own folder when
''' the game is present. CreateBackup copies found game files into the tree and repoints their
''' entries, and PurgeBackup deletes whole per-game folders. MusicPath is shared by all three and
''' has to be set before they run.
''' </summary>
Public Class clsMusic
    Private msTitle As String
    Private msGame As String
    Private msEnv As String
    Private msFolder As String
    ''' <summary>
    ''' Set to True only after File has been checked to exist, and read by CreateBackup to pick
    ''' entries to copy.
    ''' </summary>
    Private IsPresent As Boolean
    Private msFile As String
    Public Shared MusicPath As String

    Public Property Title() As String
        Get
            Return msTitle
        End Get
        Set(ByVal Value As String)
            msTitle = Value
        End Set
    End Property
    Public Property Game() As String
        Get
            Return msGame
        End Get
        Set(ByVal Value As String)
            msGame = Value
        End Set
    End Property
    Public Property Env() As String
        Get
            Return msEnv
        End Get
        Set(ByVal Value As String)
            msEnv = Value
        End Set
    End Property
    Public Property Folder() As String
        Get
            Return msFolder
        End Get
        Set(ByVal Value As String)
            msFolder = Value
        End Set
    End Property
    Public Property File() As String
        Get
            Return msFile
        End Get
        Set(ByVal Value As String)
            msFile = Value
        End Set
    End Property

    Public Shared Function LoadMusics() As ArrayList
        Dim oList As New ArrayList
        Dim oNode As Xml.XmlNode
        Dim oXml As New DRABETRO.Data.XmlDb("music", "item")
        ' The value read here is written back unchanged once the loop ends.
        Dim iMusicCode As Integer = goPar.Param("MusicCode")
        For Each oNode In oXml.ReadAll(IO.Path.Combine(goPar.Param("DataPath"), "Param\Music.xml"))
            ' Each node has its own Try, so a node missing title, game, env or folder is reported
            ' in a message box and skipped while the other nodes still load.
            Try
                Dim oMusic As New clsMusic
                oMusic.Title = oNode.SelectSingleNode("title").InnerText
                oMusic.Game = oNode.SelectSingleNode("game").InnerText
                oMusic.Env = oNode.SelectSingleNode("env").InnerText
                oMusic.Folder = oNode.SelectSingleNode("folder").InnerText
                Dim oGame As TMComLib.Game.TMGame = goGames(oMusic.Game)
                ' For game G, env E and title t.mp3 the copy looked for first is
                ' MusicPath\G\E\t.mp3.
                If IO.File.Exists(IO.Path.Combine(MusicPath, oMusic.Game & "\" & oMusic.Env & "\" & oMusic.Title)) Then
                    oMusic.File = IO.Path.Combine(MusicPath, oMusic.Game & "\" & oMusic.Env & "\" & oMusic.Title)
                    oMusic.IsPresent = True
                Else
                    ' Falls back to the game's install folder plus the folder and title from the
                    ' XML.
                    If oGame.Present Then
                        Dim sFileName As String = IO.Path.Combine(oGame.PathGame, oMusic.Folder)
                        oMusic.File = IO.Path.Combine(sFileName, oMusic.Title)
                        oMusic.IsPresent = True
                    Else
                        oMusic.File = ""
                        oMusic.IsPresent = False
                    End If
                End If
                ' The fallback path is built without checking it, so this final test clears any
                ' entry whose file is not on disk.
                If Not IO.File.Exists(oMusic.File) Then
                    oMusic.File = ""
                    oMusic.IsPresent = False
                End If
                oList.Add(oMusic)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Next
        goPar.Param("MusicCode") = iMusicCode
        Return oList
    End Function
    Public Shared Sub PurgeBackup()
        Dim sDir As String
        Dim oGame As TMComLib.Game.TMGame
        For Each sDir In IO.Directory.GetDirectories(MusicPath)
            ' Folder names are upper-cased to look up the game. Folders of games that are not
            ' present are kept.
            oGame = goGames(IO.Path.GetFileName(sDir).ToUpper())
            If oGame.Present Then
                IO.Directory.Delete(sDir, True)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Copies only entries that are present but not yet in the copy tree. The source path is
    ''' rebuilt from the game folder rather than taken from the entry's current File.
    ''' </summary>
    Public Shared Sub CreateBackup(ByRef oMusicList As ArrayList)
        Dim oMusic As clsMusic
        Dim oGame As TMComLib.Game.TMGame
        For Each oMusic In oMusicList
            If oMusic.IsPresent And Not IO.File.Exists(IO.Path.Combine(MusicPath, oMusic.Game & "\" & oMusic.Env & "\" & oMusic.Title)) Then
                oGame = goGames(oMusic.Game)
                If oGame.Present Then
                    Dim sFileName As String = IO.Path.Combine(oGame.PathGame, oMusic.Folder)
                    oMusic.File = IO.Path.Combine(sFileName, oMusic.Title)
                    oMusic.IsPresent = True
                Else
                    oMusic.File = ""
                    oMusic.IsPresent = False
                End If
                If oMusic.File <> "" Then
                    If Not IO.Directory.Exists(IO.Path.Combine(MusicPath, oMusic.Game & "\" & oMusic.Env)) Then
                        IO.Directory.CreateDirectory(IO.Path.Combine(MusicPath, oMusic.Game & "\" & oMusic.Env))
                    End If
                    ' File.Copy is called without overwrite; the existence test above means the
                    ' target is normally absent. Afterwards File points at the copy, so later
                    ' loads find it first.
                    IO.File.Copy(oMusic.File, IO.Path.Combine(MusicPath, oMusic.Game & "\" & oMusic.Env & "\" & oMusic.Title))
                    oMusic.File = IO.Path.Combine(MusicPath, oMusic.Game & "\" & oMusic.Env & "\" & oMusic.Title)
                End If
            End If
        Next
    End Sub

End Class
