' Shows the details of a Challenge.Gbx map (name, author, type, environment, mood, cost, medal
' times or scores) and lists the files it depends on, with their presence in the matching game and
' their resource type. A map comes either from the sFile property set before the form loads or
' from a file dropped on the form; both routes go through PDisplayMap, which builds moMap and then
' fills the dependency list. Selected cached dependencies can then be copied into the game's
' folders by cmdGrabCache_Click through PInstall. moMap is shared by all these steps, so grabbing
' relies on a map having been displayed first.
#Region " Imports "

Imports System.IO

Imports TMComLib.Types
Imports TMComLib
Imports TMComLib.Game

Imports DRABETRO.Data

#End Region

Public Class frmChecker

#Region " Declarations "

    ''' <summary>
    ''' Passed to AppGlobals.InitTrad in InitForm, then read for every translated label and presence
    ''' text.
    ''' </summary>
    Private moTrad As Traductor

    ''' <summary>
    ''' Map path given through sFile; when it is empty the form opens blank and waits for a drop.
    ''' </summary>
    Private msFile As String

#End Region

#Region " Initialisation "

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' Must follow InitializeComponent because InitForm writes to lstDep, Panel1 and lnkHelp.
        InitForm()
    End Sub

    Private Sub InitForm()

        AppGlobals.InitTrad(moTrad, Me, "Lang_Checker.xml")

        Panel1.BackgroundImage = Bitmap.FromFile(AppGlobals.goListImg("BAN_CHECKER"))

        lstDep.Columns(0).Text = moTrad.Trad("COL_DEP")
        lstDep.Columns(1).Text = moTrad.Trad("COL_INST")
        lstDep.Columns(2).Text = moTrad.Trad("COL_TYPE")

        ' Calls the column-click handler directly so the list starts sorted ascending by
        ' dependency name; iSortDep goes from 0 to 1 here, so the user's first click on that
        ' column turns it to -1.
        lstDep_Trier(Nothing, New System.Windows.Forms.ColumnClickEventArgs(0))

        clsWiki.SetHelp(lnkHelp, "MapOChecker")

    End Sub

    ''' <summary>
    ''' Only read in the Load handler, so setting it after the form has loaded shows nothing.
    ''' </summary>
    Public WriteOnly Property sFile() As String
        Set(ByVal Value As String)
            msFile = Value
        End Set
    End Property

    Private Sub frmChecker_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' In VB an unset string compares equal to "", so Nothing also skips loading.
        If msFile <> "" Then
            PDisplayMap(msFile)
        End If
    End Sub
#End Region

#Region " DragDrop "

    Private Sub e_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles MyBase.DragEnter
        ' Every drag is accepted as a copy; filtering happens in e_DragDrop.
        e.Effect = DragDropEffects.Copy
    End Sub

    Private Sub e_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles MyBase.DragDrop

        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim oFiles() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())
            ' Only the first dropped file is used, and the name is lowercased first, so
            ' "Track.Challenge.Gbx" matches the pattern.
            If (oFiles(0).ToLower Like "*.challenge.gbx") Then PDisplayMap(oFiles(0))
        End If

        If e.Data.GetDataPresent(DataFormats.Text) Then
            MsgBox(e.Data.GetData(DataFormats.Text), MsgBoxStyle.Exclamation)
        End If
    End Sub

#End Region

#Region " Methods "

    Private Sub PDisplayMap(ByVal sFile As String)

        moMap = New clsMap(sFile)

        ' Only the map name goes through clsTools.NadeoDecode; the other fields are shown as read.
        lblMap.Text = moTrad.Trad("LBL_NAME", clsTools.NadeoDecode(moMap.sName))
        lblAuthor.Text = moTrad.Trad("LBL_AUTHOR", moMap.sAuthor)
        lblType.Text = moTrad.Trad("LBL_TYPE", moMap.sType)
        lblEnvir.Text = moTrad.Trad("LBL_ENV", moMap.sEnv)
        lblMood.Text = moTrad.Trad("LBL_MOOD", moMap.sMood)
        lblCost.Text = moTrad.Trad("LBL_COST", moMap.iCost)

        ' Platform and Stunts maps show scores; other types show times as m:ss.ff, e.g. 1 minute
        ' 5.43 seconds gives "1:05.43".
        If moMap.sType.ToLower = "platform" Or moMap.sType.ToLower = "stunts" Then
            lblAuthTime.Text = moTrad.Trad("LBL_AUTHSCORE", moMap.iAuthScore)
            lblGold.Text = moTrad.Trad("LBL_GOLDSCORE", moMap.dtGoldScore)
            lblSilver.Text = moTrad.Trad("LBL_SILVERSCORE", moMap.dtSilverScore)
            lblBronze.Text = moTrad.Trad("LBL_BRONZESCORE", moMap.dtBronzeScore)
        Else
            lblAuthTime.Text = moTrad.Trad("LBL_AUTHTIME", String.Format("{0:m:ss.ff}", moMap.dtAuthTime))
            lblGold.Text = moTrad.Trad("LBL_GOLD", String.Format("{0:m:ss.ff}", moMap.dtGold))
            lblSilver.Text = moTrad.Trad("LBL_SILVER", String.Format("{0:m:ss.ff}", moMap.dtSilver))
            lblBronze.Text = moTrad.Trad("LBL_BRONZE", String.Format("{0:m:ss.ff}", moMap.dtBronze))
        End If

        DisplayDependencies()
    End Sub

    ''' <summary>
    ''' bTMU forces the TMU game; the call in PDisplayMap passes no argument, so moMap.bIsTMU
    ''' decides.
    ''' </summary>
    Private Sub DisplayDependencies(Optional ByVal bTMU As Boolean = False)
        Dim oCurGame As TMGame = Nothing

        ' Cleared first, so the previous map's dependencies never stay shown for this one.
        lstDep.Items.Clear()

        ' If the game cannot be resolved, the method exits with the list left empty.
        Try
            If bTMU Or moMap.bIsTMU Then
                oCurGame = CType(goGames("TMU"), TMGame)
            Else
                oCurGame = CType(goGames(TMUP.Tools.GetGameFromEnv(moMap.sEnv.ToUpper, 0)), TMGame)
            End If
        Catch e As Exception
            Exit Sub
        End Try

        For Each de As clsDep In moMap.Deps
            Dim oItem As ListViewItem

            oItem = lstDep.Items.Add(de.sFile)

            Dim oRessource As New clsRessource(de.sFile, "")
            oRessource.CheckGames(goGames)
            oRessource.Analyse(False, "", "")

            ' The presence column is filled in both branches; only the type column differs,
            ' showing "?" when no type was recognised.
            If oRessource.FoundType Then
                ' The presence value is appended to the key, e.g. LBL_PRESENCE_2;
                ' lstDep_SelectedIndexChanged compares the displayed text against that
                ' translation.
                oItem.SubItems.Add(moTrad.Trad("LBL_PRESENCE_" & de.Presence(oCurGame)))
                oItem.SubItems.Add(goTrad.Trad("TYPE_" & oRessource.TypeShortList(0)))
            Else
                oItem.SubItems.Add(moTrad.Trad("LBL_PRESENCE_" & de.Presence(oCurGame)))
                oItem.SubItems.Add("?")
            End If
        Next

    End Sub
#End Region

#Region " Events "


    Private moMap As clsMap
    Private Sub lstDep_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstDep.SelectedIndexChanged
        Try
            ' Looks only at the first selected row; with no selection SelectedItems(0) throws and
            ' the Catch disables the button.
            cmdGrabCache.Enabled = (lstDep.SelectedItems(0).SubItems(1).Text = moTrad.Trad("LBL_PRESENCE_2"))
        Catch ex As Exception
            cmdGrabCache.Enabled = False
        End Try
    End Sub

    ''' <summary>
    ''' Each column keeps its own Static direction across clicks: 0 becomes 1 on the first click,
    ''' then it alternates between 1 and -1.
    ''' </summary>
    Private Sub lstDep_Trier(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstDep.ColumnClick
        Static iSortDep As Integer
        Static iSortPresence As Integer
        Static iSortType As Integer

        Select Case e.Column
            Case 0
                iSortDep = IIf(iSortDep = 0, 1, -iSortDep)
                lstDep.ListViewItemSorter = New ListViewItemComparer(0, iSortDep, "")
            Case 1
                iSortPresence = IIf(iSortPresence = 0, 1, -iSortPresence)
                lstDep.ListViewItemSorter = New ListViewItemComparer(1, iSortPresence, "")
            Case 2
                iSortType = IIf(iSortType = 0, 1, -iSortType)
                lstDep.ListViewItemSorter = New ListViewItemComparer(2, iSortType, "")
        End Select
    End Sub

    Private Sub cmdGrabCache_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabCache.Click
        Dim oCurGame As TMGame = Nothing
        Dim oCurRes As clsDep
        Dim sTarget As String
        Dim sEnv As String

        Try
            If moMap.bIsTMU Then
                oCurGame = CType(goGames("TMU"), TMGame)
            Else
                oCurGame = CType(goGames(TMUP.Tools.GetGameFromEnv(moMap.sEnv.ToUpper, 0)), TMGame)
            End If
        Catch e1 As Exception
            Exit Sub
        End Try

        ' Every selected row is checked again against DepPresence.ciCache, so rows not in the
        ' cache are skipped.
        For Each elem As ListViewItem In lstDep.SelectedItems

            ' Looked up by the row's first column, the dependency file name.
            oCurRes = moMap.Dep(elem.Text)

            If oCurRes.Presence(oCurGame) = DepPresence.ciCache Then

                If moMap.bIsTMU Then
                    ' PInstall keeps only the file name of sTarget, so the folder part here does
                    ' not decide the final destination.
                    sTarget = Path.Combine(oCurGame.PathUser, oCurRes.sFile)
                Else
                    sTarget = Path.Combine(Path.Combine(oCurGame.PathUser, "Skins"), oCurRes.sFile)
                End If

                Dim oRes As New clsRessource(oCurRes.sFile, "")
                oRes.CheckGames(goGames)
                oRes.Analyse(False, "", "")

                If oRes.FoundType Then
                    ' The resource's own environment wins; otherwise the map's is used.
                    If oRes.FoundEnv Then
                        sEnv = oRes.EnvShortList(0)
                    Else
                        ' The map's own environment, which also gives its game.
                        sEnv = moMap.sEnv.ToUpper
                    End If

                    If PInstall(oCurRes.GetCacheFileName(oCurGame), sTarget, oRes.TypeShortList(0), sEnv) Then
                        ' On success the row is marked present without re-reading the dependency.
                        elem.SubItems(1).Text = moTrad.Trad("LBL_PRESENCE_1")
                    End If
                End If

            End If

        Next
        ' The next selection change re-evaluates the button.
        cmdGrabCache.Enabled = False
    End Sub

    Private Function PInstall(ByVal sSource As String, ByVal sTarget As String, _
            ByVal sType As String, ByVal sEnv As String) As Boolean

        'Contrôles de sécurité
        If sType.Trim = "" Or sType Like "* *" Then Return False
        ' A blank or space-containing type or environment is rejected before any path is built
        ' from it.
        If sEnv.Trim = "" Or sEnv Like "* *" Then Return False

        Try
            ' The game flag is 1 for TMU maps and 0 otherwise, so the same environment can resolve
            ' to a different game.
            Dim oCurgame As TMGame = CType(goGames(TMUP.Tools.GetGameFromEnv(sEnv, IIf(moMap.bIsTMU, 1, 0))), TMGame)
            ' Destination is the type's folder for that game and environment plus the name
            ' produced by sUserFile.
            Dim sDest As String = Path.Combine(oCurgame.TypeGet(sType).Path(oCurgame, sEnv, "", ""), sUserFile(sType, Path.GetFileName(sTarget)))

            If Not Directory.Exists(Path.GetDirectoryName(sDest)) Then Directory.CreateDirectory(Path.GetDirectoryName(sDest))

            ' Overwrites an existing file; the .loc companion is copied only when the type uses a
            ' locator and the file exists.
            File.Copy(sSource, sDest, True)
            If oCurgame.TypeGet(sType).UseLocator Then
                If File.Exists(sSource & ".loc") Then
                    File.Copy(sSource & ".loc", sDest & ".loc", True)
                End If
            End If
            ' Logged only after the copies succeed.
            LogEntry(sType, sEnv, sDest, "Map'O'Checker", IIf(moMap.bIsTMU, 1, 0))

            Return True

        Catch ex As Exception
            ' Any failure returns False, so the caller leaves the row's presence text unchanged.
            Return False
        End Try

    End Function

#End Region

End Class
