' Sorts challenge track files from a source folder into destination subfolders built from a path
' template whose placeholders, such as {AUTHOR} or {ENV}, are filled in from each track's parsed
' data. cmdTri_Click resets the counters and starts PSortFolder. PSortFolder walks the folders
' depth-first and hands each track to PSortFile. PSortFile loads the track, builds its target
' folder with CalulatePath, copies or moves the track and its same-named files, and has PCheckLog
' update their log entries. The shared counters miFileOK and miFileKO collect results for the
' final message, and the template is kept in the "MapFilter" parameter between runs.
Imports DRABETRO.Data
Imports TMComLib.Types
Imports System.IO

Public Class frmMapFilter

    ''' <summary>
    ''' Passed to AppGlobals.InitTrad at the start of InitForm, before any Trad call, and then used
    ''' for every label and message.
    ''' </summary>
    Private moTrad As Traductor
    ''' <summary>
    ''' Counts files copied and logged; miFileKO counts failures. cmdTri_Click resets both before a
    ''' run and shows them when it ends.
    ''' </summary>
    Private miFileOK As Int32
    Private miFileKO As Int32

    Public Sub New()
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        InitForm()
    End Sub

#Region "PreInit"

    Private Sub InitForm()
        AppGlobals.InitTrad(moTrad, Me, "Lang_Filter.xml")

        Panel1.BackgroundImage = Image.FromFile(AppGlobals.goListImg.Item("BAN_FILTER"))

        ' Each item pairs the token that cmdAdd_Click inserts with a translated label. The tokens
        ' must match the ones CalulatePath replaces.
        cboItem.Items.Add(New clsGenItem("{AUTHOR}", moTrad.Trad("CBO_AUTH")))
        cboItem.Items.Add(New clsGenItem("{TYPE}", moTrad.Trad("CBO_TYPE")))
        cboItem.Items.Add(New clsGenItem("{ENV}", moTrad.Trad("CBO_ENV")))
        cboItem.Items.Add(New clsGenItem("{MOOD}", moTrad.Trad("CBO_MOOD")))

        cboItem.Items.Add(New clsGenItem("{TIME}", moTrad.Trad("CBO_TIME")))
        cboItem.Items.Add(New clsGenItem("{COST}", moTrad.Trad("CBO_COST")))
        cboItem.Items.Add(New clsGenItem("{MOD}", moTrad.Trad("CBO_MOD")))

        cboItem.Items.Add(New clsGenItem("{DAY}", moTrad.Trad("CBO_DAY")))
        cboItem.Items.Add(New clsGenItem("{MONTH}", moTrad.Trad("CBO_MONTH")))

        ' Restores the template that cmdTri_Click saved last time.
        txtSub.Text = AppGlobals.goPar.Param("MapFilter")

        ' Called with Nothing to fill the folder boxes for the game selected at startup; the
        ' handler never reads its argument.
        ctrlGame_eChangeGame(Nothing)

        clsWiki.SetHelp(lnkHelp, Me.Text)
    End Sub

    Private Sub ctrlGame_eChangeGame(ByRef oGame As TMComLib.Game.TMGame) Handles ctrlGame.eChangeGame
        Dim sPath As String

        Try
            ' Source defaults to the configured FolderMap under the game's Tracks\Challenges
            ' folder, and destination to that Challenges folder itself. Any error, such as no
            ' selected game, is swallowed and leaves the boxes unchanged.
            sPath = Path.Combine("Tracks\Challenges", AppGlobals.goPar.Param("FolderMap"))
            txtSource.Text = Path.Combine(ctrlGame.Selected.PathUser, sPath)
            txtDest.Text = Path.Combine(ctrlGame.Selected.PathUser, "Tracks\Challenges")

        Catch ex As Exception

        End Try

    End Sub
#End Region

#Region "Runtime"
    Private Sub cmdChangeSource_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChangeSource.Click
        dlgDir.ShowNewFolderButton = False
        dlgDir.RootFolder = Environment.SpecialFolder.MyComputer
        dlgDir.SelectedPath = txtSource.Text
        dlgDir.ShowDialog()

        ' The dialog result is not checked; only an empty selected path leaves the box unchanged.
        If dlgDir.SelectedPath = "" Then Exit Sub

        txtSource.Text = dlgDir.SelectedPath
        Me.Refresh()
    End Sub

    Private Sub cmdChangeDest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChangeDest.Click
        dlgDir.ShowNewFolderButton = True
        dlgDir.RootFolder = Environment.SpecialFolder.MyComputer
        dlgDir.SelectedPath = txtDest.Text

        dlgDir.ShowDialog()

        If dlgDir.SelectedPath = "" Then Exit Sub

        txtDest.Text = dlgDir.SelectedPath
        Me.Refresh()
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim sCtrl As String

        Try
            sCtrl = CType(cboItem.SelectedItem, clsGenItem).ID
            ' Path.Combine adds the token as a new folder level, so "{ENV}" followed by "{AUTHOR}"
            ' gives "{ENV}\{AUTHOR}". With nothing selected the cast yields Nothing, .ID throws,
            ' and the catch leaves the text unchanged.
            txtSub.Text = Path.Combine(txtSub.Text, sCtrl)

        Catch ex As Exception

        End Try

    End Sub

    Private Sub cmdTri_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTri.Click
        Me.Cursor = Cursors.WaitCursor
        miFileOK = 0
        miFileKO = 0
        Try
            ' The template is joined to the destination before any token is replaced, so every
            ' file lands in destination\template with that file's values filled in. Errors from
            ' listing folders end the whole run here.
            PSortFolder(txtSource.Text, Path.Combine(txtDest.Text, txtSub.Text), chkRecurs.Checked, chkMove.Checked)
        Catch ex As Exception
            ' A missing or unreadable source folder counts as one failure.
            MsgBox(moTrad.Trad("ERR_FILTER", txtSource.Text), MsgBoxStyle.Critical)
            miFileKO += 1
        End Try

        ' The template is saved even when the run failed.
        AppGlobals.goPar.Param("MapFilter") = txtSub.Text
        AppGlobals.goPar.SaveParams()

        Me.Cursor = Cursors.Default
        MsgBox(moTrad.Trad("MSG_END", miFileOK, miFileKO), IIf(miFileKO = 0, MsgBoxStyle.Information, MsgBoxStyle.Exclamation))
    End Sub

    ''' <summary>
    ''' Works depth-first: subfolders first, then this folder's tracks, then an attempt to delete
    ''' this folder. Directory.Delete without the recursive flag only succeeds on an empty folder,
    ''' so folders emptied by a move disappear, including the source root. Other folders stay, and
    ''' their errors are ignored.
    ''' </summary>
    Private Sub PSortFolder(ByVal sSource As String, ByVal sTarget As String, ByVal bRecurse As Boolean, ByVal bMove As Boolean)
        Dim sFile, sFolder As String
        Dim asFolder(), asFile() As String

        If bRecurse Then
            asFolder = Directory.GetDirectories(sSource)

            For Each sFolder In asFolder
                PSortFolder(sFolder, sTarget, bRecurse, bMove)
            Next
        End If

        asFile = Directory.GetFiles(sSource, "*.Challenge.Gbx")

        For Each sFile In asFile
            PSortFile(sFile, sTarget, bMove)
        Next

        Try
            Directory.Delete(sSource)
        Catch ex As Exception
        End Try

    End Sub

    Private Sub PSortFile(ByVal sFile As String, ByVal sTarget As String, ByVal bMove As Boolean)
        Dim oMap As clsMap
        Dim sNewTarget As String
        Dim oList As ArrayList
        Dim sRes, sName As String

        Try
            oMap = New clsMap(sFile)
        Catch ex As Exception
            MsgBox(moTrad.Trad("ERR_FILTER", Path.GetFileName(sFile)), MsgBoxStyle.Critical)
            miFileKO += 1
            Exit Sub
        End Try

        ' The target path must be computed while the map is loaded, because every placeholder
        ' value comes from it or from its file.
        sNewTarget = CalulatePath(oMap, sTarget)
        oMap = Nothing
        GC.Collect()
        GC.WaitForPendingFinalizers()

        Try
            ' Does nothing if the folder exists. A failure is ignored here, and the copies below
            ' then fail one by one and are counted in miFileKO.
            Directory.CreateDirectory(sNewTarget)
        Catch ex As Exception

        End Try

        Try
            ' Strips both extensions, so "A1.Challenge.Gbx" gives "A1". The search below then
            ' picks up the track and every file named "A1." and an extension, such as replays and
            ' images, but not the files of a track "A10".
            sName = Path.GetFileNameWithoutExtension(Path.GetFileNameWithoutExtension(sFile))
            oList = New ArrayList
            For Each sRes In Directory.GetFiles(Path.GetDirectoryName(sFile), sName & ".*")
                Try
                    ' Existing files of the same name in the target are overwritten. The source is
                    ' deleted only after its copy succeeded. Each matching file counts on its own,
                    ' so a track with one replay adds 2 to miFileOK.
                    File.Copy(sRes, Path.Combine(sNewTarget, Path.GetFileName(sRes)), True)

                    If bMove Then File.Delete(sRes)

                    PCheckLog(sRes, Path.Combine(sNewTarget, Path.GetFileName(sRes)))
                    miFileOK += 1
                Catch ex As Exception
                    MsgBox(moTrad.Trad("ERR_FILTER", sRes), MsgBoxStyle.Critical)
                    miFileKO += 1
                End Try

            Next

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Picks the log by extension: ".challenge.gbx" gives MAP, ".replay.gbx" GHOST, ".bik" MAP_VID,
    ''' anything else MAP_IMG. The first entry whose file equals the old path exactly is deleted and
    ''' re-added under the same key, with its fields copied and the new path. The log is saved even
    ''' if nothing matched. An exception here reaches PSortFile's catch and counts as a failure,
    ''' although the file was already copied.
    ''' </summary>
    Private Sub PCheckLog(ByVal sFile As String, ByVal sNewFile As String)
        Dim oDb As XmlDb
        Dim oNode As Xml.XmlNode
        Dim sType As String

        sType = "MAP_IMG"
        If sFile.ToLower Like "*.challenge.gbx" Then sType = "MAP"
        If sFile.ToLower Like "*.replay.gbx" Then sType = "GHOST"
        If sFile.ToLower Like "*.bik" Then sType = "MAP_VID"

        oDb = New XmlDb("log", "ress")
        ' The log lives in DataPath\Log\<game NameCode>\<type>.xml.
        oDb.InitWrite(Path.Combine(AppGlobals.goPar.Param("DataPath"), "Log\" & ctrlGame.Selected.NameCode & "\" & sType & ".xml"))

        For Each oNode In oDb.ReadAll("")
            If oNode.SelectSingleNode("file").InnerText = sFile Then
                oDb.DelOne(oNode.Attributes(0).InnerText)
                oDb.BuildNode("type", oNode.SelectSingleNode("type").InnerText)
                oDb.BuildNode("env", oNode.SelectSingleNode("env").InnerText)
                oDb.BuildNode("name", oNode.SelectSingleNode("name").InnerText)
                oDb.BuildNode("file", sNewFile)
                oDb.BuildNode("url", oNode.SelectSingleNode("url").InnerText)
                oDb.BuildNode("date", oNode.SelectSingleNode("date").InnerText)
                oDb.AddOne(oNode.Attributes(0).InnerText)
                Exit For
            End If

        Next

        ' The game's log folder is missing until something is installed for it.
        Directory.CreateDirectory(Path.Combine(AppGlobals.goPar.Param("DataPath"), "Log\" & ctrlGame.Selected.NameCode))
        oDb.SaveWrite(Path.Combine(AppGlobals.goPar.Param("DataPath"), "Log\" & ctrlGame.Selected.NameCode & "\" & sType & ".xml"))
        oDb.CloseWrite()

    End Sub

    Private Function CalulatePath(ByRef oMap As clsMap, ByVal sTarget As String) As String

        ' Text values go through RemoveSpecialChar because they become folder names. TIME, COST,
        ' DAY and MONTH come from fixed formats. Every getter runs for every file, even when its
        ' token is not in the template.
        sTarget = sTarget.Replace("{AUTHOR}", RemoveSpecialChar(GetMapAuthor(oMap)))
        sTarget = sTarget.Replace("{TYPE}", RemoveSpecialChar(GetMapType(oMap)))
        sTarget = sTarget.Replace("{ENV}", RemoveSpecialChar(GetMapEnv(oMap)))
        sTarget = sTarget.Replace("{MOOD}", RemoveSpecialChar(GetMapMood(oMap)))

        sTarget = sTarget.Replace("{TIME}", GetMapTime(oMap))
        sTarget = sTarget.Replace("{COST}", GetMapCost(oMap))
        sTarget = sTarget.Replace("{MOD}", RemoveSpecialChar(GetMapMod(oMap)))

        sTarget = sTarget.Replace("{DAY}", GetMapDay(oMap))
        sTarget = sTarget.Replace("{MONTH}", GetMapMonth(oMap))

        Return sTarget
    End Function

    ''' <summary>
    ''' Replaces each character Windows forbids in file names with "_". A value made only of dots
    ''' and spaces, such as "..", trims to "" and becomes "__", so it cannot name the current or
    ''' parent folder. An empty value stays empty.
    ''' </summary>
    Private Function RemoveSpecialChar(ByVal sIn As String) As String

        sIn = sIn.Replace("/", "_")
        sIn = sIn.Replace("\", "_")
        sIn = sIn.Replace(":", "_")
        sIn = sIn.Replace("*", "_")
        sIn = sIn.Replace("?", "_")
        sIn = sIn.Replace("""", "_")
        sIn = sIn.Replace("<", "_")
        sIn = sIn.Replace(">", "_")
        sIn = sIn.Replace("|", "_")

        If sIn <> "" AndAlso sIn.Trim("."c, " "c) = "" Then
            sIn = sIn.Replace(".", "_")
        End If

        Return sIn
    End Function

    Private Function GetMapAuthor(ByRef oMap As clsMap) As String
        If oMap.sAuthor <> "" Then
            Return oMap.sAuthor
        Else
            ' "_Power-Up" is the folder used whenever the field is empty; the type, environment,
            ' mood, cost, time and mod getters use it too.
            Return "_Power-Up"
        End If
    End Function

    Private Function GetMapType(ByRef oMap As clsMap) As String
        If oMap.sType <> "" Then
            Return oMap.sType
        Else
            Return "_Power-Up"
        End If
    End Function

    Private Function GetMapEnv(ByRef oMap As clsMap) As String
        If oMap.sEnv <> "" Then
            Return oMap.sEnv
        Else
            Return "_Power-Up"
        End If
    End Function

    Private Function GetMapMood(ByRef oMap As clsMap) As String
        If oMap.sMood <> "" Then
            Return oMap.sMood
        Else
            Return "_Power-Up"
        End If
    End Function

    Private Function GetMapDay(ByRef oMap As clsMap) As String
        Dim oFi As FileInfo

        oFi = New FileInfo(oMap.sFile)
        ' Day and month come from the file's last write time in local time, formatted as
        ' yyyy-MM-dd and yyyy-MM, not from the track's own data.
        Return oFi.LastWriteTime.ToString("yyyy-MM-dd")
    End Function

    Private Function GetMapMonth(ByRef oMap As clsMap) As String
        Dim oFi As FileInfo

        oFi = New FileInfo(oMap.sFile)
        Return oFi.LastWriteTime.ToString("yyyy-MM")
    End Function

    Private Function GetMapCost(ByRef oMap As clsMap) As String
        ' A cost of zero is False and gives "_Power-Up". Upper bounds are exclusive: 1500 gives
        ' "1000-2000", 4000 gives "4000+", and a negative cost gives "0000-0500".
        If oMap.iCost Then
            If oMap.iCost < 500 Then
                Return "0000-0500"
            ElseIf oMap.iCost < 1000 Then
                Return "0500-1000"
            ElseIf oMap.iCost < 2000 Then
                Return "1000-2000"
            ElseIf oMap.iCost < 3000 Then
                Return "2000-3000"
            ElseIf oMap.iCost < 4000 Then
                Return "3000-4000"
            Else
                Return "4000+"
            End If
        Else
            Return "_Power-Up"
        End If
    End Function

    Private Function GetMapTime(ByRef oMap As clsMap) As String
        ' Whether a band is chosen depends on iCost being nonzero. The bands use the time-of-day
        ' seconds of dtAuthTime with exclusive upper bounds: 75 s gives "-1m30", exactly 60 s also
        ' gives "-1m30", and 120 s gives "+2m".
        If oMap.iCost Then
            If oMap.dtAuthTime.TimeOfDay.TotalSeconds < 20 Then
                Return "-20s"
            ElseIf oMap.dtAuthTime.TimeOfDay.TotalSeconds < 40 Then
                Return "-40s"
            ElseIf oMap.dtAuthTime.TimeOfDay.TotalSeconds < 60 Then
                Return "-60s"
            ElseIf oMap.dtAuthTime.TimeOfDay.TotalSeconds < 90 Then
                Return "-1m30"
            ElseIf oMap.dtAuthTime.TimeOfDay.TotalSeconds < 120 Then
                Return "-2m"
            Else
                Return "+2m"
            End If
        Else
            Return "_Power-Up"
        End If
    End Function

    Private Function GetMapMod(ByRef oMap As clsMap) As String
        ' Returns the name, without its last extension, of the first dependency whose path
        ' contains "\mod\" in any case, so "...\Mod\Snow.zip" gives "Snow". With no such
        ' dependency it returns the fixed "_Nadeo" folder, and an empty author gives "_Power-Up".
        If oMap.sAuthor <> "" Then
            Dim oDep As clsDep

            For Each oDep In oMap.Deps
                If oDep.sFile.ToLower Like "*\mod\*" Then
                    Return Path.GetFileNameWithoutExtension(oDep.sFile)
                End If
            Next

            Return "_Nadeo"
        Else
            Return "_Power-Up"
        End If
    End Function

#End Region
End Class
