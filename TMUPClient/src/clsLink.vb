' Handles one TMUP link from start to finish: it parses the link, downloads the file it points to
' into a temp folder, installs that file into the game's folders and logs what was installed. The
' steps rely on running in the order Analyse, Download, Install, then Log and Clear. Analyse sets
' the game, type, environment and base target that the later steps read, and Download sets the
' temp file path that Install and Clear use. Install copies one file, unpacks a zip and sorts each
' entry by folder or extension, or passes each line of a link list to PWriteURLtoFile. Status and
' progress go to the listener's display, and the listener's StopDL event sets a flag that the
' download loop checks between chunks.
Imports System.IO
Imports System.Text
Imports TMComLib.TMUP
Imports TMComLib.Game
Imports TMComLib.Types
Imports Zip = ICSharpCode.SharpZipLib.Zip
Imports DRABETRO.Data

Friend Class clsLink
    ''' <summary>
    ''' Raw TMUP link as given to the constructor; Tools derives the URL, type, environment and game
    ''' from it.
    ''' </summary>
    Private msTMUP As String
    Private msURL As String
    Private msGame As String
    Private msEnv As String
    Private msType As String
    ''' <summary>
    ''' Game looked up in goGames by Analyse; oType, Install and InstallZip all dereference it, so
    ''' they need Analyse to have run first.
    ''' </summary>
    Private moGame As TMGame
    ''' <summary>
    ''' Set by Download; stays Nothing if Download fails before choosing a name, in which case
    ''' Clear's delete fails silently.
    ''' </summary>
    Private msTempFile As String
    ''' <summary>
    ''' Holds the base folder for the type after Analyse, then the full destination file path once
    ''' Install has handled a single-file type.
    ''' </summary>
    Private msTarget As String
    ''' <summary>
    ''' Declared WithEvents so that StopDL below can handle the listener's StopDL event.
    ''' </summary>
    Friend WithEvents moListener As clsListener
    ''' <summary>
    ''' Reset at the start of each Download and checked after every chunk; only StopDL sets it.
    ''' </summary>
    Private bCancel As Boolean

    ' --------------------------------------------------------------------------------
    ' Constructeur
    ' --------------------------------------------------------------------------------
    Public Sub New(ByVal sTMUPURL As String, ByRef oListener As clsListener)
        moListener = oListener
        bCancel = False
        msTMUP = sTMUPURL
    End Sub
    Public ReadOnly Property oType() As FileType
        Get
            ' Throws if Analyse has not yet set moGame.
            Return moGame.TypeGet(msType)
        End Get
    End Property
    Public ReadOnly Property sEnv() As String
        Get
            Return msEnv
        End Get
    End Property
    Public ReadOnly Property sGame() As String
        Get
            Return msGame
        End Get
    End Property
    Public ReadOnly Property sURL() As String
        Get
            Return msURL
        End Get
    End Property
    ' --------------------------------------------------------------------------------
    Public Function Analyse() As Integer
        Try
            moListener.oDisplay.SetStatus(DLStatus.Analyse)
            moListener.oDisplay.SetError("")
            ' Four parsers read the same link; a failure in any of them jumps to the Catch and
            ' yields NoURL.
            msURL = Tools.GetHTTPUrl(msTMUP)
            msType = Tools.GetFileType(msTMUP)
            msEnv = Tools.GetEnv(msTMUP)
            msGame = Tools.GetGame(msTMUP)

            ' A list of links needs no install folder, so it skips the Present check and defaults
            ' a missing game and environment to "TMN".
            If msType = "TMUP_LIST" Then

                If msEnv = "" Then msEnv = "TMN"
                If msGame = "" Then msGame = "TMN"
                moGame = goGames(msGame)

                moListener.oDisplay.SetData(msTMUP, msURL, msGame, msEnv, msType, "")
                msTarget = ""
                System.Windows.Forms.Application.DoEvents()
                Return ErrorCode.NoError
            End If


            moGame = goGames(msGame)
            If moGame.Present Then
                moListener.oDisplay.SetData(msTMUP, msURL, msGame, msEnv, msType, "")
                ' Empty user folder and file name give the base folder for this type; Install
                ' later appends the user subfolder and file name.
                msTarget = moGame.TypeGet(msType).Path(moGame, msEnv, "", "")
                System.Windows.Forms.Application.DoEvents()
                Return ErrorCode.NoError
            Else

                moListener.oDisplay.SetData(msTMUP, msURL, msGame, msEnv, msType, "")
                System.Windows.Forms.Application.DoEvents()
                Return ErrorCode.NoGame
            End If

        Catch ex As Exception
            ' Shows whatever fields were parsed before the failure; later fields keep their values
            ' from any earlier call.
            moListener.oDisplay.SetData(msTMUP, msURL, msGame, msEnv, msType, "")
            System.Windows.Forms.Application.DoEvents()
            Return ErrorCode.NoURL
        End Try
    End Function
    ' --------------------------------------------------------------------------------
    Public Function Download() As Boolean
        Dim Bytes() As Byte = New [Byte](999) {}
        Dim NbB As Integer
        Dim oFS As FileStream = Nothing
        Dim lSize As Long
        Dim lRead As Long
        Dim oRq As Net.HttpWebRequest = Nothing
        Dim oRs As Net.HttpWebResponse = Nothing
        Dim oStr As Stream

        ' Cancel
        bCancel = False

        Try


            ' weird cache bug...
            Try
                ' If the first request or its response throws, the Catch builds a second request
                ' from the first request's address and tries once more; a second failure reaches
                ' the outer Catch.
                oRq = CType(Net.WebRequest.Create(Me.sURL), Net.HttpWebRequest)
                oRs = CType(oRq.GetResponse, Net.HttpWebResponse)
            Catch ex As Exception
                oRq = CType(Net.WebRequest.Create(oRq.Address.AbsoluteUri), Net.HttpWebRequest)
                oRs = CType(oRq.GetResponse, Net.HttpWebResponse)
            End Try

            ' The temp name comes from the server response, so two downloads with the same name
            ' overwrite each other in DataPath\Temp.
            msTempFile = IO.Path.Combine(goPar.Param("DataPath"), "Temp\" & IO.Path.GetFileName(Tools.GetFileName(oRs)))

            moListener.oDisplay.SetData(msTMUP, msURL, msGame, msEnv, msType, Path.GetFileName(msTempFile))
            oStr = oRq.GetResponse.GetResponseStream


            ' ContentLength is -1 when the server does not send a length; the clamp below then
            ' pins the displayed progress at -1.
            lSize = oRs.ContentLength
            ' FileMode.Create truncates an existing file of the same name.
            oFS = New FileStream(msTempFile, FileMode.Create)


            moListener.oDisplay.SetStatus(DLStatus.Downloading)
            moListener.oDisplay.SetProgress(lRead, lSize)

            ' Reads in chunks of up to 1000 bytes until Read returns 0. The final zero-length read
            ' still writes nothing and updates progress once more.
            Do
                NbB = oStr.Read(Bytes, 0, 1000)
                oFS.Write(Bytes, 0, NbB)

                ' Progress never passes the announced size. Example: size 2500 and three full
                ' reads give 1000, 2000, then 3000 > 2500, so it shows 2500.
                If lRead + NbB <= lSize Then
                    lRead = lRead + NbB
                Else
                    lRead = lSize
                End If

                moListener.oDisplay.SetProgress(lRead, lSize)
                ' DoEvents lets the UI run between chunks, which is how a StopDL event can set
                ' bCancel while this loop runs.
                System.Windows.Forms.Application.DoEvents()

                ' Cancel
                If bCancel Then
                    oStr.Close()
                    oFS.Close()
                    Return True
                End If


            Loop Until NbB = 0

            ' Forces the bar to full even when fewer bytes than ContentLength arrived.
            moListener.oDisplay.SetProgress(lSize, lSize)
            oStr.Close()
            oFS.Close()

            Return True

        Catch ex As Exception
            If oFS IsNot Nothing Then oFS.Close()
            If oRs IsNot Nothing Then oRs.Close()
            Return False
        End Try

    End Function
    ' --------------------------------------------------------------------------------
    Public Function Install() As Boolean
        Dim oReader As StreamReader
        Dim sPath As String
        Dim sLine As String
        Dim oWriter As StreamWriter
        Dim sLoc As String

        Select Case msType

            Case "TMUP_LIST"

                sPath = IO.Path.Combine(goPar.Param("DataPath"), "TMUP")
                oReader = New StreamReader(msTempFile)

                ' Each line is passed to PWriteURLtoFile with a 20 ms pause between lines; the
                ' loop ends when ReadLine returns Nothing at end of file.
                Do
                    sLine = oReader.ReadLine
                    If sLine Is Nothing Then Exit Do
                    Threading.Thread.Sleep(20)
                    Call PWriteURLtoFile(sLine)
                Loop

                oReader.Close()
                Return True

            ' Zip types are sorted and logged entry by entry inside InstallZip.
            Case "TMUP_PACK", "MAP_ZIP"

                InstallZip(msTempFile)

                Return True

            Case Else
                ' Adds the user subfolder for the type, if one is configured, then the downloaded
                ' file name. Example: type REPLAY, FolderRep "Mine", temp file "a.Replay.Gbx"
                ' gives msTarget\Mine\a.Replay.Gbx.
                msTarget = IO.Path.Combine(msTarget, sUserFile(msType, IO.Path.GetFileName(msTempFile)))


                If Not Directory.Exists(Path.GetDirectoryName(msTarget)) Then
                    Directory.CreateDirectory(Path.GetDirectoryName(msTarget))
                End If

                ' Overwrites any existing file at the destination.
                File.Copy(msTempFile, msTarget, True)


                If moGame.TypeGet(msType).UseLocator Then
                    sLoc = System.IO.Path.GetFileNameWithoutExtension(msTarget)

                    sLoc = msTarget & ".loc"

                    oWriter = New StreamWriter(sLoc, False, Encoding.ASCII)
                    oWriter.Write(msURL)
                    oWriter.Close()
                End If

                ' Match playlists are rewritten after copying so that they point to where the maps
                ' and campaigns are installed.
                If msType = "MATCH" Then ModifyMatch(msTarget)

                Return True

        End Select
    End Function
    ' --------------------------------------------------------------------------------
    Public Sub Log()
        ' Single-file installs are logged once here. Lists are not logged, and zip types are
        ' skipped because InstallZip logs each entry it writes.
        Select Case msType
            ' Dans ces cas on ne log pas
            Case "TMUP_LIST", "TMUP_PACK", "MAP_ZIP"
            Case Else
                LogEntry(msType, msEnv, msTarget, msTMUP)
        End Select
    End Sub
    ' --------------------------------------------------------------------------------
    Private Sub ModifyMatch(ByVal sMatch As String)
        Dim oRead As XmlDb
        Dim oXml As Xml.XmlNode

        Dim sFile As String
        Dim sArray() As String


        oRead = New XmlDb("playlist", "challenge")

        ' InitWrite must come before ReadAll, and SaveWrite before CloseWrite; the rewritten nodes
        ' are saved to the same file.
        oRead.InitWrite(sMatch)

        For Each oXml In oRead.ReadAll("")

            Try
                sFile = oXml.SelectSingleNode("file").InnerText

                ' Split on backslash only, so the path pieces used below assume Windows-style
                ' separators in the playlist.
                sArray = sFile.Split("\"c)


                ' sArray comes from the original path. "Campaigns\Race\A\B.Challenge.Gbx" becomes
                ' "Campaigns\Downloaded\<FolderCamp>\A\B.Challenge.Gbx". The path is lowercased
                ' only for the match, so the written path keeps its case.
                If sFile.ToLower Like "campaigns\*" Then

                    sFile = "Campaigns\Downloaded\" & sUserFile("CAMP", "") & "\" & sArray(sArray.Length - 2) & "\" & sArray(sArray.Length - 1)
                End If

                ' This test runs on the already rewritten path, which starts with "Campaigns", so
                ' no entry is rewritten twice. "Challenges\X\Y.gbx" becomes
                ' "Challenges\<FolderMap>\Y.gbx".
                If sFile.ToLower Like "challenges\*" Then
                    sFile = "Challenges\" & sUserFile("MAP", "") & "\" & sArray(sArray.Length - 1)
                End If
                oXml.SelectSingleNode("file").InnerText = sFile

            Catch e As Exception

            End Try
        Next

        oRead.SaveWrite(sMatch)

        oRead.CloseWrite()


    End Sub
    ' --------------------------------------------------------------------------------
    Private Sub InstallZip(ByVal sZipFile As String)
        Dim oZipIS As Zip.ZipInputStream
        Dim sEntry As String

        Dim sTarget As String
        Dim sType As String
        Dim sEnv As String


        oZipIS = New Zip.ZipInputStream(File.OpenRead(sZipFile))

        Dim theEntry As Zip.ZipEntry = oZipIS.GetNextEntry()

        Do While Not (theEntry Is Nothing)

            ' CleanName turns backslashes into forward slashes, and lowercasing makes the folder
            ' patterns below case-insensitive.
            sEntry = Zip.ZipEntry.CleanName(theEntry.ToString).ToLower


            Dim sfilename As String = Path.GetFileName(theEntry.ToString())

            ' Both values are reset for each entry, so nothing carries over from the previous
            ' entry.
            sEnv = ""
            sType = ""

            ' Directory entries have an empty file name and are never extracted.
            If sfilename <> String.Empty Then

                Select Case msType

                    Case "MAP_ZIP"
                        sEnv = msEnv
                        If sfilename.ToLower Like "*.challenge.gbx" Then sType = "MAP"
                        If sfilename.ToLower Like "*.replay.gbx" Then sType = "GHOST"
                        If sfilename.ToLower Like "*.bik" Then sType = "MAP_VID"
                        ' A file with any other extension leaves sType empty and is skipped.
                        If sfilename.ToLower Like "*.dds" Or sfilename.ToLower Like "*.jpeg" Or sfilename.ToLower Like "*.jpg" Then sType = "MAP_IMG"

                    ' The If blocks below are not exclusive, so a later match overrides an earlier
                    ' one. Example: "pack/challenges/replays/x.replay.gbx" is first GHOST, then
                    ' REPLAY.
                    Case "TMUP_PACK"

                        ' MAP
                        If sEntry Like "*challenges/*" Then
                            sEnv = msEnv
                            If sfilename.ToLower Like "*.challenge.gbx" Then sType = "MAP"
                            If sfilename.ToLower Like "*.replay.gbx" Then sType = "GHOST"
                            If sfilename.ToLower Like "*.bik" Then sType = "MAP_VID"
                            If sfilename.ToLower Like "*.dds" Or sfilename.ToLower Like "*.jpeg" Or sfilename.ToLower Like "*.jpg" Then sType = "MAP_IMG"
                        End If

                        If sEntry Like "*replays/*" Then
                            sEnv = msEnv
                            If sfilename.ToLower Like "*.replay.gbx" Then sType = "REPLAY"
                        End If

                        If sEntry Like "*match/*" Then
                            sEnv = msEnv
                            sType = "MATCH"
                        End If

                        If sEntry Like "*clips/*" Then
                            sEnv = msEnv
                            sType = "CLIP"
                        End If

                        If sEntry Like "*mt_images/*" Then
                            sEnv = msEnv
                            sType = "MT_IMG"
                        End If


                        If sEntry Like "*mt_sounds/*" Then
                            sEnv = msEnv
                            sType = "MT_SND"
                        End If

                        If sEntry Like "*musics/*" Then
                            sEnv = msEnv
                            sType = "MUSIC"
                        End If

                        ' Layers, stencils and stickers inside a pack set sType to "" and are
                        ' therefore never extracted here.
                        If sEntry Like "*layers/*" Then
                            sType = ""
                            If sEntry Like "*/stadium/*" Then sEnv = "STADIUM"
                            If sEntry Like "*/island/*" Then sEnv = "ISLAND"
                            If sEntry Like "*/coast/*" Then sEnv = "COAST"
                            If sEntry Like "*/bay/*" Then sEnv = "BAY"
                            If sEntry Like "*/speed/*" Then sEnv = "SPEED"
                            If sEntry Like "*/alpine/*" Then sEnv = "ALPINE"
                            If sEntry Like "*/rally/*" Then sEnv = "RALLY"
                        End If

                        If sEntry Like "*stencils/*" Then
                            sEnv = msEnv
                            sType = ""
                        End If

                        If sEntry Like "*stickers/*" Then
                            sEnv = msEnv
                            sType = ""
                        End If


                        If sEntry Like "*profiles/*" Then
                            sEnv = msEnv
                            sType = "PROFILE"
                        End If

                        If sEntry Like "*scores/*" Then
                            sEnv = msEnv
                            sType = "SCORES"
                        End If
                        If sEntry Like "*avatars/*" Then
                            sEnv = msEnv
                            sType = "AVATAR"
                        End If

                        If sEntry Like "*panels/*" Then
                            sEnv = msEnv
                            sType = "PANEL"
                        End If

                        ' Signs under any folder other than island, coast or bay keep sEnv empty
                        ' and are skipped, unless an earlier block set it.
                        If sEntry Like "*signs/*" Then
                            sType = "SIGN"
                            If sEntry Like "*/island/*" Then sEnv = "ISLAND"
                            If sEntry Like "*/coast/*" Then sEnv = "COAST"
                            If sEntry Like "*/bay/*" Then sEnv = "BAY"
                        End If

                        If sEntry Like "*flats/*" Then
                            sType = "FLAT"
                            If sEntry Like "*/bay/*" Then sEnv = "BAY"
                        End If

                        If sEntry Like "*shops/*" Then
                            sType = "SHOP"
                            If sEntry Like "*/bay/*" Then sEnv = "BAY"
                        End If

                        If sEntry Like "*cargo/*" Then
                            sType = "CARGO"
                            If sEntry Like "*/bay/*" Then sEnv = "BAY"
                        End If


                        If sEntry Like "*yacht/*" Then
                            sType = "YACHT"
                            If sEntry Like "*/coast/*" Then sEnv = "COAST"
                        End If

                        If sEntry Like "*airships/*" Then
                            sType = "AIRSHIP"
                            If sEntry Like "*/stadium/*" Then sEnv = "STADIUM"
                        End If
                        If sEntry Like "*skins/*" Then
                            ' "skins_3d/" does not contain "skins/", so 3D skins fall only into
                            ' the next block. Example: "pack/skins/stadium/car.zip" gives SKIN
                            ' with environment STADIUM.
                            sType = "SKIN"
                            If sEntry Like "*/stadium/*" Then sEnv = "STADIUM"
                            If sEntry Like "*/island/*" Then sEnv = "ISLAND"
                            If sEntry Like "*/coast/*" Then sEnv = "COAST"
                            If sEntry Like "*/bay/*" Then sEnv = "BAY"
                            If sEntry Like "*/speed/*" Then sEnv = "SPEED"
                            If sEntry Like "*/alpine/*" Then sEnv = "ALPINE"
                            If sEntry Like "*/rally/*" Then sEnv = "RALLY"
                        End If

                        If sEntry Like "*skins_3d/*" Then
                            sType = "SKIN_3D"
                            If sEntry Like "*/stadium/*" Then sEnv = "STADIUM"
                            If sEntry Like "*/island/*" Then sEnv = "ISLAND"
                            If sEntry Like "*/coast/*" Then sEnv = "COAST"
                            If sEntry Like "*/bay/*" Then sEnv = "BAY"
                            If sEntry Like "*/speed/*" Then sEnv = "SPEED"
                            If sEntry Like "*/alpine/*" Then sEnv = "ALPINE"
                            If sEntry Like "*/rally/*" Then sEnv = "RALLY"
                        End If

                        If sEntry Like "*mods/*" Then
                            sType = "MOD"
                            If sEntry Like "*/stadium/*" Then sEnv = "STADIUM"
                            If sEntry Like "*/island/*" Then sEnv = "ISLAND"
                            If sEntry Like "*/coast/*" Then sEnv = "COAST"
                            If sEntry Like "*/bay/*" Then sEnv = "BAY"
                            If sEntry Like "*/speed/*" Then sEnv = "SPEED"
                            If sEntry Like "*/alpine/*" Then sEnv = "ALPINE"
                            If sEntry Like "*/rally/*" Then sEnv = "RALLY"
                        End If

                    ' For these single-type archives every named entry is extracted under the
                    ' link's own type.
                    Case "LAYER", "SUBOBJECT"
                        sEnv = msEnv
                        sType = msType

                    Case "STENCIL", "STICKER"
                        ' Stencils and stickers use the game's name code in place of an
                        ' environment.
                        sEnv = moGame.NameCode
                        sType = msType

                End Select
            End If

            If sType <> "" And sEnv <> "" Then

                Dim sFOut As String
                Dim oFOut As FileStream
                Dim abyData() As Byte
                Dim iSize As Int16 = 2048

                ' The destination comes from the type's path rule, using the game, environment,
                ' user subfolder and the entry's bare file name.
                sFOut = moGame.TypeGet(sType).Path(moGame, sEnv, sUserFile(sType, ""), sfilename)


                ReDim abyData(iSize - 1)

                If Not Directory.Exists(Path.GetDirectoryName(sFOut)) Then
                    Directory.CreateDirectory(Path.GetDirectoryName(sFOut))
                End If

                ' File.Create overwrites an existing file of the same name.
                oFOut = File.Create(sFOut)

                ' ZipInputStream.Read returns the current entry's decompressed bytes in chunks of
                ' up to 2048 and returns 0 at the entry's end.
                Do
                    iSize = oZipIS.Read(abyData, 0, abyData.Length)
                    If iSize > 0 Then oFOut.Write(abyData, 0, iSize)
                Loop While iSize > 0

                oFOut.Close()
                oFOut = Nothing
                If sType = "MATCH" Then ModifyMatch(sFOut)
                ' Each extracted file gets its own log entry, which is why Log skips zip types.
                LogEntry(sType, sEnv, sFOut, msTMUP)
            End If

            ' Moves to the next entry; the loop ends when GetNextEntry returns Nothing.
            theEntry = oZipIS.GetNextEntry()
        Loop
        oZipIS.Close()
    End Sub
    ' --------------------------------------------------------------------------------
    Public Sub Clear()
        Try

            ' Collects and runs finalizers first, so that unreferenced streams on the temp file
            ' can release their handles before the delete.
            GC.Collect()
            GC.WaitForPendingFinalizers()
            File.Delete(msTempFile)
        Catch ex As Exception

        End Try


    End Sub
    ' --------------------------------------------------------------------------------
    Private Function sUserFile(ByVal sType As String, ByVal sFile As String) As String
        Dim sDest As String

        Select Case sType

            Case "AVATAR"
                sDest = goPar.Param("FolderAvatar")
            Case "CAMP"
                sDest = goPar.Param("FolderCamp")
            Case "REPLAY"
                sDest = goPar.Param("FolderRep")
            Case "GHOST"
                ' Ghosts go to the map folder only when FolderMapGhost is exactly "1"; any other
                ' value sends them to the replay folder.
                If goPar.Param("FolderMapGhost") = "1" Then
                    sDest = goPar.Param("FolderMap")
                Else
                    sDest = goPar.Param("FolderRep")
                End If

            Case "MAP", "MAP_IMG", "MAP_VID"
                sDest = goPar.Param("FolderMap")

            Case Else
                sDest = ""

        End Select

        If sFile = "" Then
            Return sDest
        Else
            Return System.IO.Path.Combine(sDest, sFile)
        End If


    End Function
    ' --------------------------------------------------------------------------------
    Public Sub StopDL() Handles moListener.StopDL
        ' Sets the flag only; Download notices it after its current chunk, during the DoEvents
        ' call.
        bCancel = True
    End Sub
End Class
