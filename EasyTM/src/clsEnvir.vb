' Swaps texture mod archives in and out of one environment folder under a game directory. PMod
' first restores the original files. It then takes a one-time backup of the live image, sound and
' four mood folders into a per-environment backup folder, extracts the chosen zip over the live
' folders, and records the zip name in a marker file, ActiveMod.txt. GetModName reads that marker,
' PRestore acts only when it exists and deletes it at the end, and PPurge restores and then
' removes the backup tree. Each stage is announced through eMsg with a message key, the
' environment name and, for installs, the zip name.
Imports ICSharpCode.SharpZipLib.Zip
Imports System.IO
''' <summary>
''' Each instance is bound to the environment name and game root given at construction, and every
''' folder path is rebuilt from those two fields on each access.
''' </summary>
Public Class clsEnvir
    Private msName As String
    Private msRootDir As String
    ''' <summary>
    ''' Raised before a stage starts with one of the keys MSG_BACKUP, MSG_INSTALL, MSG_RETORE or
    ''' MSG_REMOVE; the zip argument is filled only for MSG_INSTALL and is an empty string
    ''' otherwise.
    ''' </summary>
    Public Event eMsg(ByVal sMsg As String, ByVal sEnv As String, ByVal sZip As String)

    ''' <summary>
    ''' Nothing is checked or created here; folders are only touched when one of the methods runs.
    ''' </summary>
    Public Sub New(ByVal sGameDir As String, ByVal sName As String)
        msName = sName
        msRootDir = sGameDir
    End Sub

    Public ReadOnly Property sName() As String
        Get
            Return msName
        End Get
    End Property
    Private ReadOnly Property sDirEnvImage() As String
        Get
            ' With root C:\Game and name Env1 this gives
            ' C:\Game\GameData\Env1\Media\Texture\Image.
            Return Path.Combine(Path.Combine(msRootDir, "GameData"), Path.Combine(msName, "Media\Texture\Image"))
        End Get
    End Property
    ''' <summary>
    ''' The mood name is spliced in as given, so callers pass Sunrise, Day, Sunset or Night with a
    ''' capital letter. PExtract matches the lower-case form in archive paths but still builds its
    ''' target from the capitalised name.
    ''' </summary>
    Private ReadOnly Property sDirEnvMoods(ByVal sMood As String) As String
        Get
            Return Path.Combine(Path.Combine(msRootDir, "GameData"), Path.Combine(msName, "Media\Moods\" & sMood))
        End Get
    End Property
    Private ReadOnly Property sDirEnvAudio() As String
        Get
            Return Path.Combine(Path.Combine(msRootDir, "GameData"), Path.Combine(msName, "Media\Audio\Sound\wav"))
        End Get
    End Property

    Private ReadOnly Property sDirBackup() As String
        Get
            ' Lies outside GameData, in a shared DMS_Backup folder with one subfolder per
            ' environment; PPurge tries to remove DMS_Backup once it is empty.
            Return Path.Combine(msRootDir, Path.Combine("DMS_Backup", msName))
        End Get
    End Property
    Private ReadOnly Property sDirMod() As String
        Get
            ' PMod joins the zip name it receives onto this folder.
            Return Path.Combine(Path.Combine(msRootDir, "GameData\Skins"), Path.Combine(msName, "Mod"))
        End Get
    End Property
    Public Function ListMods() As String()
        ' Creating the folder on first use makes the listing return an empty array, where GetFiles
        ' would throw on a missing folder.
        If Not Directory.Exists(sDirMod) Then Directory.CreateDirectory(sDirMod)
        ' Returns full paths. PMod still accepts them, because Path.Combine returns a rooted
        ' second argument unchanged.
        Return Directory.GetFiles(sDirMod, "*.zip")
    End Function
    Public Function GetModName() As String
        Dim sOutput As String = ""
        ' An empty result means no mod is active. Only the first line is read, which is the zip
        ' name PMod wrote.
        If File.Exists(Path.Combine(sDirBackup, "ActiveMod.txt")) Then
            Dim MyFile As StreamReader = New StreamReader(Path.Combine(sDirBackup, "ActiveMod.txt"))
            sOutput = MyFile.ReadLine
            MyFile.Close()
        End If
        Return sOutput
    End Function
    ''' <summary>
    ''' The restore comes first so the new mod lands on original files and not on top of the
    ''' previous mod. The marker is written even when PExtract stops part way, so that PRestore
    ''' can still put back the live files it already overwrote.
    ''' </summary>
    Public Sub PMod(ByVal sZip As String)
        PRestore()
        ' PBackup copies only while the backup folder does not exist, so the snapshot is taken
        ' before the first mod and is never replaced by modded files from later installs.
        PBackup()
        RaiseEvent eMsg("MSG_INSTALL", msName, sZip)
        Try
            PExtract(Path.Combine(sDirMod, sZip))
        Finally
            Dim MyFile As StreamWriter = New StreamWriter(Path.Combine(sDirBackup, "ActiveMod.txt"))
            MyFile.WriteLine(sZip)
            MyFile.Close()
        End Try
    End Sub
    Public Sub PRestore()
        Dim sFile As String

        ' Without the marker nothing is restored, so an existing backup with no active mod is left
        ' alone.
        If File.Exists(Path.Combine(sDirBackup, "ActiveMod.txt")) Then
            RaiseEvent eMsg("MSG_RETORE", msName, "")

            ' Every live file is deleted before the backup is copied back, so files a mod added
            ' with no original counterpart disappear too. Read-only is cleared first because
            ' File.Delete fails on read-only files.
            For Each sFile In Directory.GetFiles(sDirEnvImage)
                File.SetAttributes(sFile, FileAttributes.Normal)
                File.Delete(Path.Combine(sDirEnvImage, Path.GetFileName(sFile)))
            Next
            For Each sFile In Directory.GetFiles(Path.Combine(sDirBackup, "image"))
                File.Copy(Path.Combine(sDirBackup, "image\" & Path.GetFileName(sFile)), Path.Combine(sDirEnvImage, Path.GetFileName(sFile)), True)
            Next
            For Each sFile In Directory.GetFiles(sDirEnvAudio)
                File.SetAttributes(sFile, FileAttributes.Normal)
                File.Delete(Path.Combine(sDirEnvAudio, Path.GetFileName(sFile)))
            Next
            For Each sFile In Directory.GetFiles(Path.Combine(sDirBackup, "sound"))
                File.Copy(Path.Combine(sDirBackup, "sound\" & Path.GetFileName(sFile)), Path.Combine(sDirEnvAudio, Path.GetFileName(sFile)), True)
            Next
            ' Each mood has its own Try because PBackup deletes a mood's backup folder when the
            ' live one could not be read, and GetFiles on a missing folder throws. Swallowing the
            ' error lets the remaining moods and the marker removal still run.
            Try
                For Each sFile In Directory.GetFiles(sDirEnvMoods("Sunrise"))
                    File.SetAttributes(sFile, FileAttributes.Normal)
                    File.Delete(Path.Combine(sDirEnvMoods("Sunrise"), Path.GetFileName(sFile)))
                Next
                For Each sFile In Directory.GetFiles(Path.Combine(sDirBackup, "moods\Sunrise"))
                    File.Copy(Path.Combine(sDirBackup, "moods\Sunrise\" & Path.GetFileName(sFile)), Path.Combine(sDirEnvMoods("Sunrise"), Path.GetFileName(sFile)), True)
                Next
            Catch ex As Exception
            End Try
            Try
                For Each sFile In Directory.GetFiles(sDirEnvMoods("Day"))
                    File.SetAttributes(sFile, FileAttributes.Normal)
                    File.Delete(Path.Combine(sDirEnvMoods("Day"), Path.GetFileName(sFile)))
                Next
                For Each sFile In Directory.GetFiles(Path.Combine(sDirBackup, "moods\Day"))
                    File.Copy(Path.Combine(sDirBackup, "moods\Day\" & Path.GetFileName(sFile)), Path.Combine(sDirEnvMoods("Day"), Path.GetFileName(sFile)), True)
                Next
            Catch ex As Exception
            End Try
            Try
                For Each sFile In Directory.GetFiles(sDirEnvMoods("Sunset"))
                    File.SetAttributes(sFile, FileAttributes.Normal)
                    File.Delete(Path.Combine(sDirEnvMoods("Sunset"), Path.GetFileName(sFile)))
                Next
                For Each sFile In Directory.GetFiles(Path.Combine(sDirBackup, "moods\Sunset"))
                    File.Copy(Path.Combine(sDirBackup, "moods\Sunset\" & Path.GetFileName(sFile)), Path.Combine(sDirEnvMoods("Sunset"), Path.GetFileName(sFile)), True)
                Next
            Catch ex As Exception
            End Try
            Try
                For Each sFile In Directory.GetFiles(sDirEnvMoods("Night"))
                    File.SetAttributes(sFile, FileAttributes.Normal)
                    File.Delete(Path.Combine(sDirEnvMoods("Night"), Path.GetFileName(sFile)))
                Next
                For Each sFile In Directory.GetFiles(Path.Combine(sDirBackup, "moods\Night"))
                    File.Copy(Path.Combine(sDirBackup, "moods\Night\" & Path.GetFileName(sFile)), Path.Combine(sDirEnvMoods("Night"), Path.GetFileName(sFile)), True)
                Next
            Catch ex As Exception
            End Try
            ' The marker is deleted last, so an exception in the image or sound steps leaves it in
            ' place and a later call tries the restore again.
            File.Delete(Path.Combine(sDirBackup, "ActiveMod.txt"))
        End If

    End Sub
    Public Sub PPurge()
        ' Restoring first puts the originals back before the backup they come from is deleted.
        PRestore()
        If Directory.Exists(sDirBackup) Then
            RaiseEvent eMsg("MSG_REMOVE", msName, "")
            Directory.Delete(sDirBackup, True)
        End If
        Try
            ' This delete is not recursive, so it succeeds only when no other environment still
            ' has a backup inside DMS_Backup; otherwise the exception is ignored.
            Directory.Delete(Path.Combine(msRootDir, "DMS_Backup"))
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Streams the archive one entry at a time and routes each file by the folder names in its
    ''' path. Each file is flattened into the matching live folder under its bare file name, and
    ''' entries matching no route are dropped.
    ''' </summary>
    Private Sub PExtract(ByVal sFile As String)

        Dim oZipInputStream As New ZipInputStream(File.OpenRead(sFile))
        Dim oZipEntry As ZipEntry
        Try
            oZipEntry = oZipInputStream.GetNextEntry()
            While Not (oZipEntry Is Nothing)
                ' Lower-casing makes the patterns below match Image/ or MOODS/Day/ in any case;
                ' CleanName normalises separators to forward slashes, so the patterns only need /.
                Dim sCleanFileName As String = LCase(ZipEntry.CleanName(oZipEntry.ToString))
                Dim sName As String = Path.GetFileName(oZipEntry.ToString())
                ' Ignore directories
                If sName <> String.Empty Then
                    ' Directory entries end in a separator, so GetFileName gives an empty name for
                    ' them.
                    Dim oFileStream As FileStream = Nothing
                    ' Image directory
                    If sCleanFileName Like "*image/*" Then
                        oFileStream = File.Create(Path.Combine(sDirEnvImage, sName)) : GoTo Copie
                    End If
                    If sCleanFileName Like "*moods/sunrise/*" Then
                        oFileStream = File.Create(Path.Combine(sDirEnvMoods("Sunrise"), sName)) : GoTo Copie
                    End If
                    If sCleanFileName Like "*moods/day/*" Then
                        oFileStream = File.Create(Path.Combine(sDirEnvMoods("Day"), sName)) : GoTo Copie
                    End If
                    If sCleanFileName Like "*moods/sunset/*" Then
                        oFileStream = File.Create(Path.Combine(sDirEnvMoods("Sunset"), sName)) : GoTo Copie
                    End If
                    If sCleanFileName Like "*moods/night/*" Then
                        oFileStream = File.Create(Path.Combine(sDirEnvMoods("Night"), sName)) : GoTo Copie
                    End If
                    If sCleanFileName Like "*sound/*" Then
                        oFileStream = File.Create(Path.Combine(sDirEnvAudio, sName)) : GoTo Copie
                    End If

Copie:
                    ' No file is created for unmatched entries; the next GetNextEntry call moves
                    ' past their unread data.
                    If oFileStream IsNot Nothing Then
                        Dim oByte As Byte()
                        ' Read fills up to 2048 bytes per pass and returns 0 at the end of the
                        ' current entry, which ends the loop.
                        Dim iLen As Int16 = 2048
                        ReDim oByte(iLen - 1)
                        Try
                            Do
                                iLen = oZipInputStream.Read(oByte, 0, oByte.Length)
                                If iLen > 0 Then oFileStream.Write(oByte, 0, iLen)
                            Loop Until iLen <= 0
                        Finally
                            ' Closing in Finally releases the target file even when reading the
                            ' entry fails.
                            oFileStream.Close()
                        End Try
                        oFileStream = Nothing
                    End If
                End If
                oZipEntry = oZipInputStream.GetNextEntry()
            End While
        Finally
            ' The archive is closed on both success and failure.
            oZipInputStream.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Takes a snapshot only when the backup folder is absent; an existing folder is reused as it
    ''' is, even if earlier copying stopped part way.
    ''' </summary>
    Private Sub PBackup()
        Dim sFile As String

        If Not Directory.Exists(sDirBackup) Then
            RaiseEvent eMsg("MSG_BACKUP", msName, "")
            Directory.CreateDirectory(sDirBackup)
            Directory.CreateDirectory(Path.Combine(sDirBackup, "image"))
            Directory.CreateDirectory(Path.Combine(sDirBackup, "moods\Sunrise"))
            Directory.CreateDirectory(Path.Combine(sDirBackup, "moods\Day"))
            Directory.CreateDirectory(Path.Combine(sDirBackup, "moods\Sunset"))
            Directory.CreateDirectory(Path.Combine(sDirBackup, "moods\Night"))
            Directory.CreateDirectory(Path.Combine(sDirBackup, "sound"))
            For Each sFile In Directory.GetFiles(sDirEnvImage)
                ' Clearing read-only on the live file lets a later extract overwrite it and
                ' PRestore delete it.
                File.SetAttributes(sFile, FileAttributes.Normal)
                File.Copy(Path.Combine(sDirEnvImage, Path.GetFileName(sFile)), Path.Combine(sDirBackup, "image\" & Path.GetFileName(sFile)), True)
            Next
            ' A live mood folder that is missing or unreadable is tolerated. Its empty backup
            ' folder is removed instead, and PRestore's Try around that mood then absorbs the
            ' missing folder. Image and sound have no such guard, so an error there leaves the
            ' method.
            Try
                For Each sFile In Directory.GetFiles(sDirEnvMoods("Sunrise"))
                    File.SetAttributes(sFile, FileAttributes.Normal)
                    File.Copy(Path.Combine(sDirEnvMoods("Sunrise"), Path.GetFileName(sFile)), Path.Combine(sDirBackup, "moods\Sunrise\" & Path.GetFileName(sFile)), True)
                Next
            Catch ex As Exception
                Directory.Delete(Path.Combine(sDirBackup, "moods\Sunrise"))
            End Try
            Try
                For Each sFile In Directory.GetFiles(sDirEnvMoods("Day"))
                    File.SetAttributes(sFile, FileAttributes.Normal)
                    File.Copy(Path.Combine(sDirEnvMoods("Day"), Path.GetFileName(sFile)), Path.Combine(sDirBackup, "moods\Day\" & Path.GetFileName(sFile)), True)
                Next
            Catch ex As Exception
                Directory.Delete(Path.Combine(sDirBackup, "moods\Day"))
            End Try
            Try
                For Each sFile In Directory.GetFiles(sDirEnvMoods("Sunset"))
                    File.SetAttributes(sFile, FileAttributes.Normal)
                    File.Copy(Path.Combine(sDirEnvMoods("Sunset"), Path.GetFileName(sFile)), Path.Combine(sDirBackup, "moods\Sunset\" & Path.GetFileName(sFile)), True)
                Next
            Catch ex As Exception
                Directory.Delete(Path.Combine(sDirBackup, "moods\Sunset"))
            End Try
            Try
                For Each sFile In Directory.GetFiles(sDirEnvMoods("Night"))
                    File.SetAttributes(sFile, FileAttributes.Normal)
                    File.Copy(Path.Combine(sDirEnvMoods("Night"), Path.GetFileName(sFile)), Path.Combine(sDirBackup, "moods\Night\" & Path.GetFileName(sFile)), True)
                Next
            Catch ex As Exception
                Directory.Delete(Path.Combine(sDirBackup, "moods\Night"))
            End Try
            For Each sFile In Directory.GetFiles(sDirEnvAudio)
                File.SetAttributes(sFile, FileAttributes.Normal)
                File.Copy(Path.Combine(sDirEnvAudio, Path.GetFileName(sFile)), Path.Combine(sDirBackup, "sound\" & Path.GetFileName(sFile)), True)
            Next

        End If
    End Sub

End Class
