' Classifies one resource file by guessing its content type and then its environment or game,
' scoring each candidate name by the strength of the evidence found. CheckGames sets the source,
' the game code and the relative path by matching the full path against each game's cache and user
' folders. Analyse relies on these values, so CheckGames is expected to run first. Analyse
' collects type candidates from path patterns and, when deep, from file contents, then keeps only
' the top-rated ones. If exactly one type survives, it repeats the same process for environments,
' choosing the rules by that type. FoundType and FoundEnv report whether a single winner remained,
' and the short-list properties expose the surviving names.
Imports System.IO
Imports System.Web
Imports ICSharpCode.SharpZipLib.Zip

Namespace Types
Public Class clsRessource

    ''' <summary>
    ''' Set by FinalCheck to True only when exactly one type candidate holds the top rate, or set
    ''' directly when the caller supplies the type to Analyse.
    ''' </summary>
    Private mbTypeOK As Boolean = False
    Private mbEnvOK As Boolean = False
    ''' <summary>
    ''' The path exactly as given to the constructor; AnalyseFile and AnalyseEnvFile open this path.
    ''' </summary>
    Private msFullPath As String
    ''' <summary>
    ''' A folder prefix removed from the full path when the resource came out of a zip; an empty
    ''' value means the file came from disk.
    ''' </summary>
    Private msZipPath As String
    ''' <summary>
    ''' The path with the game folder or zip prefix removed; it is the text the Like patterns run
    ''' against, and DisplayName exposes it.
    ''' </summary>
    Private msAnalysePath As String

    Private msName As String
    ''' <summary>
    ''' Set by CheckGames; Analyse uses it to choose how to prepare msAnalysePath.
    ''' </summary>
    Private miSource As TypeRess
    ''' <summary>
    ''' Left empty unless the file lies in a game's cache or user folder; AddGame uses it to prefer
    ''' that game.
    ''' </summary>
    Private msGame As String


    ''' <summary>
    ''' One clsChoix per candidate type name, each carrying the best Rate seen for it; FinalCheck
    ''' replaces it with the top-rated subset.
    ''' </summary>
    Private moTypes As New ArrayList

    ''' <summary>
    ''' Same structure as moTypes, for environment or game codes.
    ''' </summary>
    Private moEnvir As New ArrayList

    ''' <summary>
    ''' Only stores the paths; no classification happens until CheckGames and Analyse are called.
    ''' </summary>
    Public Sub New(ByVal sFile As String, Optional ByVal sZipPath As String = "")

        msFullPath = sFile
        msZipPath = sZipPath

    End Sub

    ''' <summary>
    ''' Games are scanned in hashtable order, and the first game whose cache folder, then user
    ''' folder, prefixes the path wins. Games with an empty PathGame are skipped. Example: with
    ''' PathCache "C:\Cache\" and file "C:\Cache\ab_X.gbx", the source becomes CACHE and the
    ''' analysis path becomes "ab_X.gbx".
    ''' </summary>
    Public Sub CheckGames(ByRef oGames As Hashtable)

        For Each oGame As Game.TMGame In oGames.Values

            ' Teste si le fichier est dans un dossier Cache
            If oGame.PathGame <> "" And msFullPath.StartsWith(oGame.PathCache) Then

                msGame = oGame.NameCode
                miSource = TypeRess.CACHE
                ' Replace removes every occurrence of the folder text, not only the leading one.
                msAnalysePath = msFullPath.Replace(oGame.PathCache, "")
                Exit Sub
            End If

            ' Teste si le fichier est dans un dossier User
            If oGame.PathGame <> "" And msFullPath.StartsWith(oGame.PathUser) Then

                msGame = oGame.NameCode
                miSource = TypeRess.GAME
                msAnalysePath = msFullPath.Replace(oGame.PathUser, "")
                Exit Sub
            End If
        Next

        ' Si le jeu n'est pas trouvé, le fichier provient du disque HD ou d'un fichier ZIP.

        If msZipPath = "" Then
            ' Origine Disque Dur
            msAnalysePath = msFullPath
            ' Outside any game folder and with no zip prefix, the whole path is matched against
            ' the patterns.
            miSource = TypeRess.HD

        Else
            ' Origine Zip
            msAnalysePath = msFullPath.Replace(msZipPath, "")
            ' For a zip extract, the patterns see only the path inside the archive.
            miSource = TypeRess.ZIP

        End If

    End Sub

    ' Indique si le type de la ressource et l'origine sont correctement trouvés
    Public ReadOnly Property FoundType() As Boolean
        Get
            Return mbTypeOK
        End Get
    End Property

    ' Indique si les environments de la ressource sont correctement trouvés
    Public ReadOnly Property FoundEnv() As Boolean
        Get
            Return mbEnvOK
        End Get
    End Property

    ' Liste les types potentiels de la ressource
    Public ReadOnly Property TypeShortList() As ArrayList
        Get

            ' Built fresh on each read, in insertion order. After Analyse, it holds only the
            ' top-rated names, and AnalyseEnvPath reads its first item.
            Dim oList As New ArrayList
            For Each oSelect As clsChoix In moTypes
                oList.Add(oSelect.sElem)
            Next

            Return oList

        End Get
    End Property

    Public ReadOnly Property EnvShortList() As ArrayList
        Get

            Dim oList As New ArrayList
            For Each oSelect As clsChoix In moEnvir
                oList.Add(oSelect.sElem)
            Next

            Return oList

        End Get
    End Property

    ' Retourne le FullName
    Public ReadOnly Property FullName() As String
        Get
            Return msFullPath
        End Get
    End Property

    ' Retourne la chaine de caractère trouvée pour determiner le type
    Public ReadOnly Property DisplayName() As String
        Get
            ' For cache files, after Analyse this is the decoded name without its leading prefix.
            Return msAnalysePath
        End Get
    End Property

    ' Effectue l'analyse de la ressources
    Public Function Analyse(ByVal bDeep As Boolean, Optional ByVal sType As String = "", Optional ByVal sEnv As String = "") As Boolean

        ' Any exception escaping the steps below makes Analyse return False, leaving the candidate
        ' lists as far as they were built.
        Try
            ' New lists on every call keep candidates from an earlier analysis from being counted
            ' again.
            moTypes = New ArrayList
            moEnvir = New ArrayList

            ' Analyse du TYPE

            If sType = "" Then
                mbTypeOK = False


                ' Every branch fills moTypes; FinalCheck then trims the list to its top-rated
                ' names and sets mbTypeOK.
                Select Case miSource

                    Case TypeRess.ZIP, TypeRess.HD, TypeRess.GAME
                        AnalysePath(msAnalysePath)
                        If bDeep Then
                            AnalyseFile(msFullPath)
                        End If

                    ' Cache names carry a prefix up to the first underscore. Split with a count of
                    ' 2 keeps the remainder whole, and UrlDecode restores escaped characters.
                    ' Example: "a1_My%20Track.Challenge.Gbx" becomes "My Track.Challenge.Gbx". A
                    ' name with no underscore throws here, is swallowed, and leaves no type
                    ' candidates.
                    Case TypeRess.CACHE
                        Try
                            ' Suppresion du prefixe GUID + _
                            msAnalysePath = HttpUtility.UrlDecode(msAnalysePath.Split(New Char() {"_"c}, 2)(1))
                            AnalysePath(msAnalysePath)
                            If bDeep Then
                                AnalyseFile(msFullPath)
                            End If
                        Catch ex As Exception

                        End Try

                End Select

                ' Verify 
                FinalCheck(moTypes, mbTypeOK)
            Else
                mbTypeOK = True
                ' A type given by the caller is taken as the only candidate at FileContent rate,
                ' with no path or file checks.
                SetType(sType, Rate.FileContent)
            End If

            ' Analyse des environments
            If sEnv = "" Then
                mbEnvOK = False
                ' Environment rules depend on TypeShortList(0), so they run only when a single
                ' type was found or given.
                If mbTypeOK Then
                    AnalyseEnvPath(msAnalysePath)
                    If bDeep Then
                        AnalyseEnvFile(msFullPath)
                    End If
                    FinalCheck(moEnvir, mbEnvOK)
                End If
            Else
                mbEnvOK = True
                ' A caller-supplied environment likewise becomes the only candidate.
                SetEnvir(sEnv, Rate.FileContent)
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Lowercasing and turning "/" into "\" lets the lowercase backslash patterns below match any
    ''' spelling. Each extension block adds every plausible type at FileName rate, then folder names
    ''' raise the matching ones to FilePath. Example: "Tracks/Challenges/A.Challenge.Gbx" adds MAP
    ''' and raises it, so it wins alone.
    ''' </summary>
    Private Sub AnalysePath(ByVal sPath As String)

        sPath = sPath.ToLower.Replace("/", "\")

        '--- MAP --- 
        If sPath Like "*.challenge.gbx" Then
            SetType("MAP", Rate.FileName)

            If sPath Like "*challenges\*" Then
                SetType("MAP", Rate.FilePath)
            End If

        End If

        '--- MATCH --- 
        If sPath Like "*.txt" Then
            SetType("MATCH", Rate.FileName)

            If sPath Like "*match\*" Or sPath Like "*matchsettings\*" Then
                SetType("MATCH", Rate.FilePath)
            End If
        End If

        '--- REPLAY --- 
        If sPath Like "*.replay.gbx" Then
            ' A replay file may be a REPLAY or a GHOST. A "challenges\" folder favours GHOST and
            ' "replays\" favours REPLAY; with neither, both tie and FoundType stays False.
            SetType("REPLAY", Rate.FileName)
            SetType("GHOST", Rate.FileName)

            If sPath Like "*challenges\*" Then
                SetType("GHOST", Rate.FilePath)
            End If

            If sPath Like "*replays\*" Then
                SetType("REPLAY", Rate.FilePath)
            End If
        End If

        '--- IMAGES --- 
        If sPath Like "*.jpg" _
            Or sPath Like "*.jpeg" _
            Or sPath Like "*.dds" Then

            ' Five image roles share these extensions, so only a matching folder can break the
            ' tie. Example: "skins\avatars\me.jpg" raises AVATAR alone.
            SetType("MAP_IMG", Rate.FileName)
            SetType("MT_IMG", Rate.FileName)
            SetType("AVATAR", Rate.FileName)
            SetType("PANEL", Rate.FileName)
            SetType("SIGN", Rate.FileName)

            If sPath Like "*challenges\*" Then
                SetType("MAP_IMG", Rate.FilePath)
            End If

            If sPath Like "*mediatracker\images\*" Or sPath Like "*mt_images\*" Then
                SetType("MT_IMG", Rate.FilePath)
            End If

            If sPath Like "*avatars\*" Then
                SetType("AVATAR", Rate.FilePath)
            End If

            If sPath Like "*any\advertisement*" Or sPath Like "*panels\*" Then
                SetType("PANEL", Rate.FilePath)
            End If

            If sPath Like "*signs\*" Then
                SetType("SIGN", Rate.FilePath)
            End If

        End If

        '--- IMAGES TARGA --- 
        If sPath Like "*.tga" Then

            SetType("MT_IMG", Rate.FileName)

            If sPath Like "*mediatracker\images\*" Or sPath Like "*mt_images\*" Then
                SetType("MT_IMG", Rate.FilePath)
            End If

        End If

        '--- VIDEOS BINK --- 
        If sPath Like "*.bik" Then
            SetType("MAP_VID", Rate.FileName)
            SetType("MT_IMG", Rate.FileName)
            SetType("AVATAR", Rate.FileName)
            SetType("PANEL", Rate.FileName)
            SetType("SIGN", Rate.FileName)

            If sPath Like "*challenges\*" Then
                SetType("MAP_VID", Rate.FilePath)
            End If

            If sPath Like "*mediatracker\images\*" Or sPath Like "*mt_images\*" Then
                SetType("MT_IMG", Rate.FilePath)
            End If

            If sPath Like "*avatars\*" Then
                SetType("AVATAR", Rate.FilePath)
            End If

            If sPath Like "*any\advertisement*" Or sPath Like "*panels\*" Then
                SetType("PANEL", Rate.FilePath)
            End If

            If sPath Like "*signs\*" Then
                SetType("SIGN", Rate.FilePath)
            End If

        End If

        '--- CONTENT (zip) --- 
        If sPath Like "*.zip" Then

            ' Fourteen zip roles start tied. Some folder names raise a role to FilePath, and
            ' others give FileContent directly from the path. A "vehicles\" folder raises both
            ' SKIN and SKIN_3D, leaving their tie to the archive checks in AnalyseFile.
            SetType("MAP_ZIP", Rate.FileName)
            SetType("CAMP", Rate.FileName)
            SetType("PANEL", Rate.FileName)
            SetType("SIGN", Rate.FileName)
            SetType("BUILD", Rate.FileName)
            SetType("FLAT", Rate.FileName)
            SetType("SHOP", Rate.FileName)

            SetType("CARGO", Rate.FileName)
            SetType("YACHT", Rate.FileName)
            SetType("INFLATABLE", Rate.FileName)
            SetType("AIRSHIP", Rate.FileName)

            SetType("SKIN", Rate.FileName)
            SetType("SKIN_3D", Rate.FileName)
            SetType("MOD", Rate.FileName)

            If sPath Like "*challenges\*" Then
                SetType("MAP_ZIP", Rate.FilePath)
            End If

            If sPath Like "*campaigns\*" Then
                SetType("CAMP", Rate.FilePath)
            End If

            If sPath Like "*buildings\*" Then
                SetType("BUILD", Rate.FilePath)
            End If

            If sPath Like "*flats\*" Then
                SetType("FLAT", Rate.FilePath)
            End If

            If sPath Like "*shops\*" Then
                SetType("SHOP", Rate.FilePath)
            End If

            If sPath Like "*vehicles\*" Then
                SetType("SKIN", Rate.FilePath)
            End If

            If sPath Like "*vehicles\*" Or sPath Like "*skin_3d\*" Then
                SetType("SKIN_3D", Rate.FilePath)
            End If

            If sPath Like "*mods\*" Or sPath Like "*mod\*" Then
                SetType("MOD", Rate.FilePath)
            End If

            If sPath Like "*signs\*" Then
                SetType("SIGN", Rate.FileContent)
            End If

            If sPath Like "*any\advertisement*" Or sPath Like "*panels\*" Then
                SetType("PANEL", Rate.FileContent)
            End If

            If sPath Like "*cargo\*" Then
                SetType("CARGO", Rate.FileContent)
            End If

            If sPath Like "*yacht\*" Then
                SetType("YACHT", Rate.FileContent)
            End If

            If sPath Like "*airship\*" Then
                SetType("AIRSHIP", Rate.FileContent)
            End If

            If sPath Like "*inflatable\*" Then
                SetType("INFLATABLE", Rate.FileContent)
            End If

            If sPath Like "*yacht\*" Then
                SetType("YACHT", Rate.FileContent)
            End If

            If sPath Like "*cargo\*" Then
                SetType("CARGO", Rate.FileContent)
            End If

        End If

        '--- CLIP --- 
        If sPath Like "*.clip.gbx" Then
            SetType("CLIP", Rate.FileName)

            If sPath Like "*clips\*" Then
                SetType("CLIP", Rate.FilePath)
            End If

        End If

        '--- PROFILE --- 
        If sPath Like "*.profile.gbx" Then
            SetType("PROFILE", Rate.FileName)

            If sPath Like "*profiles\*" Then
                SetType("PROFILE", Rate.FilePath)
            End If

        End If

        '--- SCORES --- 
        If sPath Like "*.scores.gbx" Then
            SetType("SCORES", Rate.FileName)

            If sPath Like "*scores\*" Then
                SetType("SCORES", Rate.FilePath)
            End If

        End If

        '--- SOUND --- 
        If sPath Like "*.ogg" Or sPath Like "*.mux" Then
            ' Ogg and mux files may be MediaTracker sounds or music; the folder decides between
            ' them.
            SetType("MT_SND", Rate.FileName)

            SetType("MUSIC", Rate.FileName)

            If sPath Like "*mediatracker\sounds\*" Or sPath Like "*mt_sounds\*" Then
                SetType("MT_SND", Rate.FilePath)
            End If

            If sPath Like "*challengemusics\*" _
                        Or sPath Like "*music\*" _
                        Or sPath Like "*musics\*" Then
                SetType("MUSIC", Rate.FilePath)
            End If

        End If

        '--- SOUND WAV --- 
        If sPath Like "*.wav" Then
            SetType("MT_SND", Rate.FileName)
            If sPath Like "*mediatracker\sounds\*" Or sPath Like "*mt_sounds\*" Then
                SetType("MT_SND", Rate.FilePath)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Opens the file only to confirm types that AnalysePath already listed, raising each confirmed
    ''' one to a stronger rate. Exceptions other than the XML check propagate to Analyse.
    ''' </summary>
    Private Sub AnalyseFile(ByVal sFile As String)

        If IsType("MAP") Then
            Dim o As New clsMap(sFile)
            ' A MAP is confirmed only when clsMap reports the ciMap file kind.
            If o.sTypeFile = TypeChallenge.ciMap Then
                SetType("MAP", Rate.FileContent)
            End If
        End If

        '--- MATCH --- 
        If IsType("MATCH") Then
            ' check Xml
            Try
                Dim oXML As New System.Xml.XmlDocument
                oXML.Load(sFile)

                ' SelectSingleNode returns Nothing unless the root element is "playlist". Setting
                ' InnerText then throws, the catch skips the upgrade, and only playlist documents
                ' are confirmed. The edit stays in memory and is never saved.
                oXML.SelectSingleNode("playlist").InnerText = ""

                oXML = Nothing
                SetType("MATCH", Rate.FileContent)
            Catch ex As Exception
            End Try

        End If

        If sFile.ToLower Like "*.zip" Then
            ' The archive is read only for its entry names.
            Dim oZip As New ZipFile(sFile)


            '--- CONTENT --- 
            If IsType("CAMP") Then
                If ZipContains(oZip, "*.ConstructionCampaign.Gbx") Then
                    SetType("CAMP", Rate.FileContent)
                End If
            End If

            If IsType("BUILD") Then
                If ZipContains(oZip, "Windows1.dds") Then
                    SetType("BUILD", Rate.FileContent)
                End If
            End If

            If IsType("FLAT") Then
                If ZipContains(oZip, "Windows.dds") Then
                    SetType("FLAT", Rate.FileContent)
                End If
            End If

            If IsType("SHOP") Then
                If ZipContains(oZip, "Shops.dds") Then
                    SetType("SHOP", Rate.FileContent)
                End If
            End If

            If IsType("MOD") Then
                ' Directory mode matches the whole directory part of each entry. Example:
                ' "Image/x.dds" matches "image", but "Alpine/Image/x.dds" does not, so only a
                ' top-level Image folder counts.
                If ZipContains(oZip, "Image", True) Then
                    SetType("MOD", Rate.FileContent)
                End If
            End If

            If IsType("SKIN_3D") Then
                If ZipContains(oZip, "MainBodyHigh.Solid.gbx") Then
                    SetType("SKIN_3D", Rate.FileContent)
                End If
            End If

            If IsType("SKIN") Then
                ' A plain skin needs diffuse.dds without the 3D body mesh, so a 3D skin archive
                ' confirms only SKIN_3D.
                If Not ZipContains(oZip, "MainBodyHigh.Solid.gbx") _
                                And ZipContains(oZip, "diffuse.dds") Then
                    SetType("SKIN", Rate.FileContent)
                End If
            End If


            ' Image.dds raises these roles only to FilePath. SetType never lowers a rate, so a
            ' role already at FileContent from its folder keeps it.
            If IsType("PANEL") Then
                If ZipContains(oZip, "Image.dds") Then
                    SetType("PANEL", Rate.FilePath)
                End If
            End If

            If IsType("SIGN") Then
                If ZipContains(oZip, "Image.dds") Then
                    SetType("SIGN", Rate.FilePath)
                End If
            End If

            If IsType("CARGO") Then
                If ZipContains(oZip, "Image.dds") Then
                    SetType("CARGO", Rate.FilePath)
                End If
            End If

            If IsType("YACHT") Then
                If ZipContains(oZip, "Image.dds") Then
                    SetType("YACHT", Rate.FilePath)
                End If
            End If

            If IsType("INFLATABLE") Then
                If ZipContains(oZip, "Image.dds") Then
                    SetType("INFLATABLE", Rate.FilePath)
                End If
            End If

            If IsType("AIRSHIP") Then
                If ZipContains(oZip, "Image.dds") Then
                    SetType("AIRSHIP", Rate.FilePath)
                End If
            End If

            oZip.Close()

        End If

    End Sub

    ''' <summary>
    ''' Scans every entry and compares its file name, or its directory part in directory mode, with
    ''' the pattern, both lowercased, and returns True on the first match. Example:
    ''' "Textures/Windows1.dds" matches "Windows1.dds".
    ''' </summary>
    Private Function ZipContains(ByVal oZip As ZipFile, ByVal sPattern As String, Optional ByVal bDir As Boolean = False) As Boolean

        For Each oEntry As ZipEntry In oZip

            If bDir Then

                If System.IO.Path.GetDirectoryName(oEntry.Name).ToLower Like sPattern.ToLower Then
                    Return True
                End If

            Else


                If System.IO.Path.GetFileName(oEntry.Name).ToLower Like sPattern.ToLower Then
                    Return True
                End If

            End If

        Next

        Return False

    End Function

    ''' <summary>
    ''' Two passes first find the highest Rate, then keep only entries at that rate. The ByRef list
    ''' is replaced, so the caller's field ends up holding the trimmed list. Success means exactly
    ''' one survivor; an empty list or a tie gives False. Example: REPLAY at FilePath and GHOST at
    ''' FileName leave REPLAY alone.
    ''' </summary>
    Private Sub FinalCheck(ByRef oArray As ArrayList, ByRef bOk As Boolean)
        ' Get highest Rate
        Dim oHRate As Rate = -1
        Dim oNArray As ArrayList
        For Each obj As clsChoix In oArray
            If obj.iRate > oHRate Then
                oHRate = obj.iRate
            End If
        Next

        oNArray = New ArrayList
        For Each obj As clsChoix In oArray
            If obj.iRate = oHRate Then
                oNArray.Add(obj)
            End If
        Next

        oArray = oNArray

        bOk = (oArray.Count = 1)

    End Sub

#Region "Analyse Envir"

    ''' <summary>
    ''' The single winning type picks the rule set. Game-level types go through AddGame, some
    ''' content types get a fixed environment, and signs, mods and skins start from a list of
    ''' environments that folder names then raise. MAP_ZIP, LAYER, STENCIL, STICKER and any name
    ''' without a case add nothing, so FoundEnv stays False.
    ''' </summary>
    Private Sub AnalyseEnvPath(ByVal sPath As String)

        sPath = sPath.ToLower.Replace("/", "\")

        ' traitement par type
        Select Case TypeShortList(0)

            Case "GHOST", "MAP_IMG", "CAMP"
                AddGame("TMO", "TMS", "TMU")

            Case "MAP_ZIP"
            '    Do Nothing

            Case "MAP_VID"
                AddGame("TMS", "TMU")

            Case "MAP", "MATCH", "REPLAY", "PROFILE", "SCORES"
                AddGame()

            Case "LAYER", "STENCIL", "STICKER"
            '    Do Nothing

            Case "MT_IMG", "MT_SND", "MUSIC", "AVATAR", "PANEL", "CLIP"
                AddGame()

            Case "BUILD", "FLAT", "SHOP", "CARGO"
                SetEnvir("BAY", Rate.FileContent)

            Case "YACHT"
                SetEnvir("COAST", Rate.FileContent)

            Case "INFLATABLE", "AIRSHIP"
                SetEnvir("STADIUM", Rate.FileContent)

            Case "SIGN"
                ' The three sign environments start tied, and only the folder name can single one
                ' out.
                SetEnvir("COAST", Rate.FileName)
                SetEnvir("BAY", Rate.FileName)
                SetEnvir("ISLAND", Rate.FileName)

                If sPath Like "*bay\*" Then
                    SetEnvir("BAY", Rate.FilePath)
                End If

                If sPath Like "*coast\*" Then
                    SetEnvir("COAST", Rate.FilePath)
                End If

                If sPath Like "*island\*" Then
                    SetEnvir("ISLAND", Rate.FilePath)
                End If

            Case "MOD" ' Si C'est un MOD

                AddEnv()

                If sPath Like "*speed\*" Then
                    SetEnvir("SPEED", Rate.FilePath)
                End If

                If sPath Like "*rally\*" Then
                    SetEnvir("RALLY", Rate.FilePath)
                End If

                If sPath Like "*alpine\*" Then
                    SetEnvir("ALPINE", Rate.FilePath)
                End If

                If sPath Like "*bay\*" Then
                    SetEnvir("BAY", Rate.FilePath)
                End If

                If sPath Like "*coast\*" Then
                    SetEnvir("COAST", Rate.FilePath)
                End If


                If sPath Like "*island\*" Then
                    SetEnvir("ISLAND", Rate.FilePath)
                End If

                If sPath Like "*stadium\*" Then
                    SetEnvir("STADIUM", Rate.FilePath)
                End If

            Case "SKIN", "SKIN_3D" ' Si c'est un SKIN ou un SKIN 3D

                AddEnv()

                ' Car folder names are treated as aliases of environments; for example,
                ' "vehicles\snowcar\s.zip" raises ALPINE.
                If sPath Like "*american\*" _
                    Or sPath Like "*speed\*" Then
                    SetEnvir("SPEED", Rate.FilePath)
                End If

                If sPath Like "*rally\*" Then
                    SetEnvir("RALLY", Rate.FilePath)
                End If

                If sPath Like "*snowcar\*" _
                    Or sPath Like "*alpine\*" Then
                    SetEnvir("ALPINE", Rate.FilePath)
                End If

                If sPath Like "*baycar\*" _
                    Or sPath Like "*bay\*" Then
                    SetEnvir("BAY", Rate.FilePath)
                End If

                If sPath Like "*coastcar\*" _
                    Or sPath Like "*coast\*" Then
                    SetEnvir("COAST", Rate.FilePath)
                End If


                If sPath Like "*sportcar\*" _
                    Or sPath Like "*island\*" Then
                    SetEnvir("ISLAND", Rate.FilePath)
                End If

                If sPath Like "*stadiumcar\*" _
                    Or sPath Like "*stadium\*" Then
                    SetEnvir("STADIUM", Rate.FilePath)
                End If

                If sPath Like "*carcommon\*" Then
                    ' The shared car folder adds the TMU code at FilePath, which is not among the
                    ' seven names that AddEnv lists.
                    SetEnvir("TMU", Rate.FilePath)
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Deep environment checks read file contents. A map reports its own environment, uppercased to
    ''' match the other codes. A mod is tested for entry file names that begin with each environment
    ''' name.
    ''' </summary>
    Private Sub AnalyseEnvFile(ByVal sFile As String)

        Select Case TypeShortList(0)
            Case "MAP"
                Dim oMap As New clsMap(sFile)
                SetEnvir(oMap.sEnv.ToUpper, Rate.FileContent)

            Case "MOD"
                Dim oZip As New ZipFile(sFile)
                If ZipContains(oZip, "speed*") Then
                    SetEnvir("SPEED", Rate.FileContent)
                End If

                If ZipContains(oZip, "alpine*") Then
                    SetEnvir("ALPINE", Rate.FileContent)
                End If

                If ZipContains(oZip, "rally*") Then
                    SetEnvir("RALLY", Rate.FileContent)
                End If

                If ZipContains(oZip, "bay*") Then
                    SetEnvir("BAY", Rate.FileContent)
                End If

                If ZipContains(oZip, "coast*") Then
                    SetEnvir("COAST", Rate.FileContent)
                End If
                If ZipContains(oZip, "island*") Then
                    SetEnvir("ISLAND", Rate.FileContent)
                End If
                If ZipContains(oZip, "stadium*") Then
                    SetEnvir("STADIUM", Rate.FileContent)
                End If
                oZip.Close()

        End Select

    End Sub

    ''' <summary>
    ''' Called with no names, it rates the known game at FilePath, or lists every game at FileName
    ''' when the game is unknown. TMN, TMS and TMO are included only when United support is off.
    ''' Called with names, a known game is added only if it appears among them; otherwise nothing is
    ''' added and FoundEnv stays False.
    ''' </summary>
    Private Sub AddGame(ByVal ParamArray Games As String())

        If Games.Length = 0 Then ' Si Vide 

            If msGame <> "" Then ' Si le jeu est connu
                SetEnvir(msGame, Rate.FilePath)

            Else 'Si le jeu est inconnu 
                ' Ajouter tous les jeux

                If Not TMUP.Tools.UnitedSupport Then
                    SetEnvir("TMN", Rate.FileName)
                    SetEnvir("TMS", Rate.FileName)
                    SetEnvir("TMO", Rate.FileName)
                End If
                SetEnvir("TMU", Rate.FileName)
            End If

        Else ' Si l'environement est pré-déterminé
            ' Test si le jeu est connu

            For Each sGame As String In Games
                If msGame <> "" Then ' Si le jeu est connu
                    If sGame = msGame Then
                        SetEnvir(sGame, Rate.FilePath)
                    End If
                Else
                    SetEnvir(sGame, Rate.FileName)
                End If
            Next

        End If

    End Sub

    ''' <summary>
    ''' Lists all seven environments at FileName rate as a baseline for folder or content matches to
    ''' raise.
    ''' </summary>
    Private Sub AddEnv()

        SetEnvir("SPEED", Rate.FileName)
        SetEnvir("RALLY", Rate.FileName)
        SetEnvir("ALPINE", Rate.FileName)
        SetEnvir("COAST", Rate.FileName)
        SetEnvir("BAY", Rate.FileName)
        SetEnvir("ISLAND", Rate.FileName)
        SetEnvir("STADIUM", Rate.FileName)

    End Sub

#End Region

#Region "Array Type Object"

    ''' <summary>
    ''' Keeps one entry per type name. A repeat call only replaces the rate when the new Rate value
    ''' compares greater, so calling FileName and then FilePath for "MAP" leaves a single entry at
    ''' the greater of the two. This is why repeated calls are harmless.
    ''' </summary>
    Private Sub SetType(ByVal sType As String, ByVal iRate As Rate)

        For Each obj As clsChoix In moTypes
            If obj.sElem = sType Then
                If obj.iRate < iRate Then
                    obj.iRate = iRate
                End If
                Exit Sub

            End If
        Next
        Dim oNew As New clsChoix
        oNew.iRate = iRate
        oNew.sElem = sType
        moTypes.Add(oNew)

    End Sub

    ''' <summary>
    ''' Checks only whether the name is listed, whatever its rate.
    ''' </summary>
    Private Function IsType(ByVal sType As String) As Boolean

        For Each obj As clsChoix In moTypes
            If obj.sElem = sType Then
                Return True
            End If
        Next

        Return False

    End Function

#End Region

#Region "Array Envir Object"

    ''' <summary>
    ''' Same one-entry-per-name rule as SetType, applied to the environment list.
    ''' </summary>
    Private Sub SetEnvir(ByVal sEnv As String, ByVal iRate As Rate)

        Dim oSearch As clsChoix
        For Each oSearch In moEnvir
            If oSearch.sElem = sEnv Then
                If oSearch.iRate < iRate Then
                    oSearch.iRate = iRate
                End If
                Exit Sub
            End If
        Next

        Dim oNew As New clsChoix
        oNew.iRate = iRate
        oNew.sElem = sEnv
        moEnvir.Add(oNew)

    End Sub

#End Region

#Region "Private Methode"


    ''' <summary>
    ''' Reads the whole source file into one buffer sized from its length and writes it as a new
    ''' entry named sDestFile. The caller owns the zip stream and closes it.
    ''' </summary>
    Private Sub PAddFile(ByRef oOutZip As ZipOutputStream, ByVal sSourceFile As String, ByVal sDestFile As String)

        Dim oStream As FileStream = File.OpenRead(sSourceFile)
        Dim buffer As Byte() = New Byte(CInt(oStream.Length) - 1) {}
        oStream.Read(buffer, 0, buffer.Length)
        oStream.Close()

        Dim entry As ZipEntry = New ZipEntry(sDestFile)
        oOutZip.PutNextEntry(entry)
        oOutZip.Write(buffer, 0, buffer.Length)

    End Sub

    ''' <summary>
    ''' Creates the destination folder if needed, then copies the stream in 2048-byte chunks until
    ''' Read returns 0. The Finally block closes the output file even when a read fails, while the
    ''' input stream stays open for the caller.
    ''' </summary>
    Private Shared Sub PExtract(ByRef oStream As Stream, ByVal sDest As String) ' Extrait le stream de données

        If Not Directory.Exists(Path.GetDirectoryName(sDest)) Then
            Directory.CreateDirectory(Path.GetDirectoryName(sDest))
        End If

        Dim ofs As FileStream = File.Create(sDest)
        Dim nAccLen As Short = 2048
        Dim nLength As Int16
        Dim buffer(nAccLen - 1) As Byte

        Try
            Do
                nLength = oStream.Read(buffer, 0, buffer.Length)
                If nLength > 0 Then ofs.Write(buffer, 0, nLength)
            Loop While nLength > 0
        Finally
            ofs.Close()
        End Try

        ofs = Nothing
    End Sub
#End Region

End Class
End Namespace
