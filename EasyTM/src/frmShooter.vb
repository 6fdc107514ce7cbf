Imports DRABETRO.Data
Imports System.Timers
Imports System
Imports TMComLib.Game
Imports IO = System.IO
Imports ICSharpCode.SharpZipLib.Zip
Imports VB = Microsoft.VisualBasic

''' <summary>
''' Form that installs a video-shooting executable into the game folder from a downloaded archive,
''' queues replay files dropped onto a list, runs the shooter on the selected replay, and finds the
''' resulting video when the process exits. The constructor that takes a game must run first,
''' because it sets the folder paths that InitForm, the installer, the shoot and the exit handler
''' all use. cmdShoot_Click records the replay name and the start time, and ProcExit reads them to
''' find and name the video. The shoot button stays disabled from the launch until ProcExit runs.
''' </summary>
Public Class frmShooter

    'Chemins vers le jeu
    Dim moTrad As Traductor
    ''' <summary>
    ''' Game install folder. It is the base for the shooter executable, the replay copy, the
    ''' extraction targets and the video search, and it stays empty if only the parameterless
    ''' constructor runs.
    ''' </summary>
    Private msDirGame As String
    ''' <summary>
    ''' Fixed replay path that every shoot overwrites. The shooter's arguments refer to it by file
    ''' name only.
    ''' </summary>
    Private msReplay As String

    'Chemin d'accès à internet
    Private Const csWebURL As String = "http://downloads.example/tm/TmNationsShooter.zip"

    ''' <summary>
    ''' Holds the running shooter. Process.Start replaces it on each shoot, and through WithEvents
    ''' its Exited event reaches ProcExit.
    ''' </summary>
    Private WithEvents oShooter As New Process
    Private msShootName As String
    ''' <summary>
    ''' Start time of the shoot; a video created at or after this time is taken as its output.
    ''' </summary>
    Private mdtShootDate As DateTime


    Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The paths must be set before InitForm, which checks whether the executable exists.
    ''' </summary>
    Sub New(ByRef TMNGame As TMGame)
        Me.New()

        'Paramètres généraux
        msDirGame = TMNGame.PathGame
        msReplay = IO.Path.Combine(msDirGame, "GameData\Tracks\Replays\EasyTM.Replay.Gbx")

        'Gestion des traductions
        AppGlobals.InitTrad(moTrad, Me, "Lang_Shooter.xml")

        InitForm()
    End Sub

#Region "Initialisation"

    ''' <summary>
    ''' Enables the shoot button only when the executable is present. cmdChange_Click calls this
    ''' again after each install attempt, whether it succeeded or not.
    ''' </summary>
    Private Sub InitForm()
        Panel1.BackgroundImage = Image.FromFile(goListImg.Item("BAN_SHOOTER"))
        If IO.File.Exists(IO.Path.Combine(msDirGame, "TmNationsShooter.exe")) Then
            lblShooter.Text = moTrad.Trad("MSG_OKSHOOT")
            cmdShoot.Enabled = True
        Else
            lblShooter.Text = moTrad.Trad("MSG_KOSHOOT")
            cmdShoot.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Downloads the archive to the data Temp folder, extracts every entry into the game folder and
    ''' deletes the archive. Any failure, including a cancelled download, shows the install error.
    ''' </summary>
    Private Sub cmdChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChange.Click
        Dim oEnu As IEnumerator
        Dim oEntry As ZipEntry
        Dim oZip As ZipFile = Nothing
        Try
            Dim sZipFile As String = IO.Path.Combine(goPar.Param("DataPath"), "Temp\TMShooter.zip")
            ' The True arguments show progress UI and overwrite an existing temp file; the timeout
            ' is 1000 ms.
            My.Computer.Network.DownloadFile(csWebURL, sZipFile, _
                                             "", "", True, 1000, True, _
                                             FileIO.UICancelOption.ThrowException)
            oZip = New ZipFile(sZipFile)
            oEnu = oZip.GetEnumerator()
            While oEnu.MoveNext
                oEntry = oEnu.Current
                Dim sTarget As String = IO.Path.Combine(msDirGame, oEntry.Name)
                ' Skips any entry whose resolved path falls outside the game folder, such as a
                ' name containing "..\".
                If Not IsInsideFolder(msDirGame, sTarget) Then Continue While
                Dim stream As IO.Stream = oZip.GetInputStream(oEntry)
                Tools.PExtract(stream, sTarget)
            End While
            oZip.Close()
            GC.Collect()
            GC.WaitForPendingFinalizers()
            IO.File.Delete(IO.Path.Combine(goPar.Param("DataPath"), "Temp\TMShooter.zip"))
        Catch ex As Exception
            If oZip IsNot Nothing Then oZip.Close()
            MsgBox(moTrad.Trad("ERR_INSTALL"), vbCritical)
        End Try

        InitForm()
    End Sub

    ''' <summary>
    ''' Appending a separator stops a sibling folder from matching; for example, base "C:\Game"
    ''' rejects "C:\Game2\x". The comparison ignores case, and an empty base means the current
    ''' directory.
    ''' </summary>
    Private Function IsInsideFolder(ByVal sBase As String, ByVal sPath As String) As Boolean
        Dim sRoot As String = IO.Path.GetFullPath(If(String.IsNullOrEmpty(sBase), ".", sBase))
        If Not sRoot.EndsWith(IO.Path.DirectorySeparatorChar.ToString()) Then sRoot &= IO.Path.DirectorySeparatorChar
        Return IO.Path.GetFullPath(sPath).StartsWith(sRoot, StringComparison.OrdinalIgnoreCase)
    End Function

#End Region

#Region "Gestion des replay"

    Private Sub e_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstRep.DragEnter
        e.Effect = DragDropEffects.Copy
    End Sub

    ''' <summary>
    ''' Keeps only dropped files whose lowercase name matches "*.replay.gbx" and swallows errors
    ''' from reading the drop. It then selects the first item if nothing is selected, so a shoot can
    ''' start.
    ''' </summary>
    Private Sub e_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstRep.DragDrop
        Dim sFile As String
        Try
            For Each sFile In e.Data.GetData(DataFormats.FileDrop)
                If sFile.ToLower Like "*.replay.gbx" Then
                    lstRep.Items.Add(New clsGenItem(sFile, IO.Path.GetFileName(sFile)))
                End If
            Next
        Catch ex As Exception

        End Try
        'Permet l'ajout des tracks à la liste et s'assure qu'il y aura une exécution
        If lstRep.SelectedItems.Count = 0 And lstRep.Items.Count > 0 Then
            lstRep.SelectedItem = lstRep.Items.Item(0)
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking removes the selected replay from the queue.
    ''' </summary>
    Private Sub lstRep_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstRep.DoubleClick
        If lstRep.SelectedItems.Count > 0 Then
            lstRep.Items.Remove(lstRep.SelectedItem)
        End If
    End Sub

#End Region

#Region "Gestion du tournage"

    ''' <summary>
    ''' Runs only when exactly one replay is selected. Removing the item afterwards moves the
    ''' selection to the next queued replay.
    ''' </summary>
    Private Sub cmdShoot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShoot.Click
        If lstRep.SelectedItems.Count = 1 Then
            Dim oShoot As clsGenItem
            Try

                cmdShoot.Enabled = False

                ' Strips two extensions, so "Run1.Replay.Gbx" gives "Run1", which is the name
                ' later given to the video.
                msShootName = IO.Path.GetFileNameWithoutExtension(IO.Path.GetFileNameWithoutExtension(lstRep.SelectedItem.ToString))
                mdtShootDate = Date.Now
                oShoot = CType(lstRep.SelectedItem, clsGenItem)
                IO.File.Copy(oShoot.ID, msReplay, True)

                Dim oProcInfo = New ProcessStartInfo()
                oProcInfo.WorkingDirectory = msDirGame
                oProcInfo.FileName = IO.Path.Combine(msDirGame, "TmNationsShooter.exe")
                oProcInfo.Arguments = "/shootvideo=EasyTM.Replay.Gbx"
                oProcInfo.UseShellExecute = True

                oShooter.EnableRaisingEvents = True
                oShooter = Process.Start(oProcInfo)
                ' ProcExit runs on the form's thread, which its message box and button need.
                oShooter.SynchronizingObject = Me
                oShooter.EnableRaisingEvents = True

                lstRep.Items.Remove(lstRep.SelectedItem)
                If lstRep.SelectedItems.Count = 0 And lstRep.Items.Count > 0 Then lstRep.SelectedIndex = 0


            Catch ex As Exception
                Me.Cursor = Cursors.Default
                cmdShoot.Enabled = True
                MsgBox(moTrad.Trad("ERR_SHOOT"), vbCritical)
            End Try
        End If

    End Sub

#End Region

#Region "Fin de tournage"

    ''' <summary>
    ''' Takes the first "video*" file in the game folder created since the shoot started. When
    ''' rename is checked, it moves that file to the replay name with the video's own extension and
    ''' replaces any file already there.
    ''' </summary>
    Private Sub ProcExit(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles oShooter.Exited
        Dim sFile As String
        Dim sVideo As String = ""


        For Each sFile In IO.Directory.GetFiles(msDirGame, "video*")
            Dim oFile As New IO.FileInfo(sFile)
            If oFile.CreationTime >= mdtShootDate Then
                sVideo = sFile
                Exit For
            End If
        Next

        'Met au bon nom le fichier de vidéo s'il y en a un
        If sVideo <> "" Then
            Dim sDest As String
            If chkRename.Checked Then
                sDest = IO.Path.Combine(msDirGame, msShootName & IO.Path.GetExtension(sVideo))
                If IO.File.Exists(sDest) Then IO.File.Delete(sDest)
                IO.File.Move(sVideo, sDest)
            Else
                sDest = sVideo
            End If
            MsgBox(moTrad.Trad("MSG_SHOOTOK", IO.Path.GetFileName(sDest), msDirGame), MsgBoxStyle.Information)
        Else
            MsgBox(moTrad.Trad("MSG_SHOOTKO"), vbCritical)
        End If
        ' Clears the name and re-enables the button for the next shoot.
        msShootName = ""
        Control.CheckForIllegalCrossThreadCalls = False
        cmdShoot.Enabled = True
        Control.CheckForIllegalCrossThreadCalls = True
    End Sub


#End Region

End Class
