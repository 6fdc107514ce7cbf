' Saves and restores each game's config, profile and score files as zip archives in the shared
' folder sBackupDir. PAutoBackup makes at most one archive per game per day and purges the oldest,
' then calls PBackup to write it. PBackup stores the files under Config, Profiles and Scores entry
' folders. PRestore matches those same names to send each file back to the game's config or user
' folder. sBackupDir must be assigned before any call.
Imports DRABETRO.Data
Imports ICSharpCode.SharpZipLib.Zip
Imports TMComLib.Game
Imports ICSharpCode.SharpZipLib.Zip.Compression.Streams

Public Class clsSaver
    ''' <summary>
    ''' Folder for all archives. Both backup methods create it on demand, but PRestore expects it to
    ''' exist.
    ''' </summary>
    Public Shared sBackupDir As String

    ''' <summary>
    ''' Returns 0 when the pass completes, 1 when today's archive already exists, and 2 when
    ''' AutoBackup is not "1". A failure for one game is shown and logged, the loop goes on, and the
    ''' result is still 0.
    ''' </summary>
    Public Shared Function PAutoBackup() As Integer
        Dim oChrono As New Log("clsSaver", "PAutoBackup")
        Dim oGame As TMGame
        Dim sZip As String
        Dim sBackup As String
        Dim sAutoBackup As String
        Dim dtOldest As Date
        Dim iCpt As Integer

        If goPar.Param("AutoBackup") = "1" Then
            If Not IO.Directory.Exists(sBackupDir) Then
                IO.Directory.CreateDirectory(sBackupDir)
            End If

            For Each oGame In goGames.Values
                If oGame.Present Then
                    Try
                        oChrono.Info("Auto backuping {0} conf, profile and scores", oGame.NameMedium)
                        ' The date is formatted as yyyyMMdd, so each game gets a single name per
                        ' day; the existence check below relies on this.
                        sZip = "Auto_" & oGame.NameCode & "_" & Date.Now.ToString("yyyyMMdd") & ".zip"
                        sBackup = IO.Path.Combine(sBackupDir, sZip)

                        'Avoid backuping twice the same day
                        If IO.File.Exists(sBackup) Then
                            oChrono.Cancelled("Auto backup already created today")
                            Return 1
                        End If

                        ' Starting a year ahead makes any existing archive older than the start
                        ' value, so the first file found becomes the oldest candidate.
                        dtOldest = Date.Now.AddYears(1)
                        sAutoBackup = ""
                        iCpt = 0
                        For Each sFile In IO.Directory.GetFiles(sBackupDir, "Auto_" & oGame.NameCode & "_*.zip")
                            iCpt += 1
                            'Find the oldest zip to purge
                            If IO.File.GetCreationTime(sFile) < dtOldest Then
                                sAutoBackup = sFile
                                dtOldest = IO.File.GetCreationTime(sFile)
                            End If
                        Next

                        'Purge oldest zip if needed
                        If iCpt >= 4 Then
                            ' With 4 or more archives present, the oldest is deleted before the
                            ' new one is written, e.g. 4 existing become 3 plus today's.
                            oChrono.Info("Purging oldest auto backup")
                            IO.File.Delete(sAutoBackup)
                        End If

                        oChrono.Info("Running backup")
                        PBackup(oGame, sZip)
                    Catch ex As Exception
                        MsgBox(goTrad.Trad("ERR_NOBACKUP", oGame.NameLong, ex.Message), MsgBoxStyle.Critical)
                        oChrono.Failure(ex)
                    End Try
                End If
            Next
            oChrono.Success()
            Return 0
        Else
            oChrono.Cancelled("Auto backup deactivated in options")
            Return 2
        End If
    End Function
    ''' <summary>
    ''' Writes the archive with maximum compression (level 9). Each file is added under a Config,
    ''' Profiles or Scores entry path, which PRestore later matches.
    ''' </summary>
    Public Shared Sub PBackup(ByVal oGame As TMGame, ByVal sZip As String)
        Dim oChrono As New Log("clsSaver", "PBackup")
        Dim oZipOS As ZipOutputStream
        Dim sFile As String

        oChrono.Info("Creating zip file {0}", sZip)
        If Not IO.Directory.Exists(sBackupDir) Then
            IO.Directory.CreateDirectory(sBackupDir)
        End If

        oZipOS = New ZipOutputStream(IO.File.Create(IO.Path.Combine(sBackupDir, sZip)))
        oZipOS.SetLevel(9)

        oChrono.Info("Backuping Configs")
        Try
            ' A missing folder throws here; the zip is closed and the error goes to the caller.
            For Each sFile In IO.Directory.GetFiles(oGame.PathConf, "*.SystemConfig.Gbx")
                PAddFile(oZipOS, sFile, IO.Path.Combine("Config", IO.Path.GetFileName(sFile)))
            Next

            oChrono.Info("Backuping profiles")
            For Each sFile In IO.Directory.GetFiles(IO.Path.Combine(oGame.PathUser, "Profiles"), "*.Profile.Gbx")
                PAddFile(oZipOS, sFile, IO.Path.Combine("Profiles", IO.Path.GetFileName(sFile)))
            Next

            oChrono.Info("Backuping Scores")
            For Each sFile In IO.Directory.GetFiles(IO.Path.Combine(oGame.PathUser, "Scores"), "*.Scores.Gbx")
                PAddFile(oZipOS, sFile, IO.Path.Combine("Scores", IO.Path.GetFileName(sFile)))
            Next

            oChrono.Info("Closing zip")
            ' Finish writes the archive's closing directory; the Close in Finally releases the
            ' file even when a folder read throws.
            oZipOS.Finish()
        Finally
            oZipOS.Close()
        End Try
        oZipOS = Nothing
        GC.Collect()
        GC.WaitForPendingFinalizers()
        oChrono.Success()
    End Sub
    ''' <summary>
    ''' Walks every entry in the archive. A lowercased Like match makes the test case-insensitive:
    ''' config files are found by their suffix, and profiles and scores by their leading folder
    ''' name. GetFileName drops the entry path, so each file lands directly in the target folder.
    ''' </summary>
    Public Shared Sub PRestore(ByVal sZip As String, ByVal oGame As TMGame)
        Dim oChrono As New Log("clsSaver", "PRestore")
        Dim oZipReader As New ZipFile(IO.Path.Combine(sBackupDir, sZip))
        Dim oEntry As ZipEntry
        Dim iosZip As IO.Stream

        oChrono.Info("Restoring {0} data from zip file : {1}", oGame.NameMedium, sZip)
        Try
            For Each oEntry In oZipReader
                If oEntry.Name.ToLower Like "*.SystemConfig.Gbx".ToLower Then
                    iosZip = oZipReader.GetInputStream(oEntry)
                    PExtract(iosZip, IO.Path.Combine(oGame.PathConf, IO.Path.GetFileName(oEntry.Name)))
                End If

                If oEntry.Name.ToLower Like "Profiles*".ToLower Then
                    iosZip = oZipReader.GetInputStream(oEntry)
                    PExtract(iosZip, IO.Path.Combine(oGame.PathUser, "Profiles\" & IO.Path.GetFileName(oEntry.Name)))
                End If

                If oEntry.Name.ToLower Like "Scores*".ToLower Then
                    iosZip = oZipReader.GetInputStream(oEntry)
                    PExtract(iosZip, IO.Path.Combine(oGame.PathUser, "Scores\" & IO.Path.GetFileName(oEntry.Name)))
                End If
            Next
        Finally
            ' Closing in Finally releases the archive file even if an extraction fails.
            oZipReader.Close()
        End Try
        oZipReader = Nothing
        GC.Collect()
        GC.WaitForPendingFinalizers()
        oChrono.Success()
    End Sub
End Class
