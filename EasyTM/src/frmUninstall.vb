' Lists the resources recorded in the selected game's per-type XML logs and lets the user
' uninstall, update or check them. A game change rebuilds the type tree and empties the list.
' Picking a type node fills lstRess from DataPath\Log\<game NameCode>\<type>.xml. Each row keeps
' fixed sub-item positions: 0 type, 1 env, 2 name, 3 date, 4 site, 5 file path, 6 url, 7 entry
' key, 8 locator. The context menu reads those positions, and it reuses msType to reopen the same
' log file.
Imports DRABETRO.Data
Imports TMComLib

Public Class frmUninstall

    Public Sub New()
        ' Cet appel est requis par le concepteur de formulaires Windows.
        InitializeComponent()

        ' Placez votre code d'initialisation au dessous de cet appel.
        Trad()
        ' SetTypes ignores its argument and reads ctrlGame.Selected, so passing Nothing here still
        ' builds the tree for the game that is currently selected.
        InitForm()

    End Sub


    ''' <summary>
    ''' Translator for this form, set up from Lang_Uninstall.xml. Its YES text is both written into
    ''' column 8 and compared against it later.
    ''' </summary>
    Private moTrad As Traductor

    Public Sub Trad()
        AppGlobals.InitTrad(moTrad, Me, "Lang_Uninstall.xml")
        Panel1.BackgroundImage = Image.FromFile(AppGlobals.goListImg("BAN_UNINSTALL"))

        mnuRessUninst.Text = moTrad.Trad("MNU_RESS_UNINST")
        mnuRessUpdate.Text = moTrad.Trad("MNU_RESS_UPDATE")
        mnuRessCheck.Text = moTrad.Trad("MNU_RESS_CHECK")

        ' These header indices match the sub-item positions written by PSetElems. Columns 0 and 5
        ' to 7 keep their designer text.
        lstRess.Columns(1).Text = moTrad.Trad("COL_ENV")
        lstRess.Columns(2).Text = moTrad.Trad("COL_NAME")
        lstRess.Columns(3).Text = moTrad.Trad("COL_DATE")
        lstRess.Columns(4).Text = moTrad.Trad("COL_SITE")
        lstRess.Columns(8).Text = moTrad.Trad("COL_LOC")

        clsWiki.SetHelp(lnkHelp, Me.Text)
    End Sub

    Public Sub InitForm()
        SetTypes(Nothing)
        lstRess_Sel(Nothing, Nothing)
    End Sub


#Region "Menu contextuel"
    ''' <summary>
    ''' Shared handler for the three menu entries; the sender's identity picks the action, and
    ''' nothing runs without a selected row.
    ''' </summary>
    Private Sub mnuRessource(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRessUninst.Click, mnuRessUpdate.Click, mnuRessCheck.Click
        ' Menu contextuel : ressource
        If lstRess.SelectedItems.Count <= 0 Then Exit Sub

        If sender Is mnuRessUninst Then PUninstall()
        If sender Is mnuRessUpdate Then PUpdate()
        If sender Is mnuRessCheck Then PCheck()
    End Sub
#End Region

#Region "Types"
    ''' <summary>
    ''' The node is added to the tree before its font is set, because objNode.TreeView is only
    ''' available once the node belongs to a tree.
    ''' </summary>
    Private Function NewCateg(ByVal sCateg As String) As TreeNode
        Dim objNode As New TreeNode

        tvwTypes.Nodes.Add(objNode)

        objNode.NodeFont = New Font(objNode.TreeView.Font.Name, objNode.TreeView.Font.Size, FontStyle.Underline)
        objNode.Text = AppGlobals.goTrad.Trad("CATEG_" & sCateg)

        Return objNode
    End Function

    ''' <summary>
    ''' Adds a child only if the game defines the type. The Tag receives the type code, while
    ''' category nodes keep no Tag.
    ''' </summary>
    Private Sub NewType(ByRef oGame As Game.TMGame, ByVal sType As String, ByRef oNodes As TreeNodeCollection)
        Dim oType As Types.FileType = oGame.TypeGet(sType)
        Dim objNode As TreeNode

        If oType Is Nothing Then Exit Sub

        objNode = New TreeNode
        oNodes.Add(objNode)

        objNode.Tag = oType.Type
        objNode.Text = AppGlobals.goTrad.Trad("TYPE_" & oType.Type)
    End Sub

    ''' <summary>
    ''' Every one of the five categories is always added, even if the game defines none of its
    ''' types.
    ''' </summary>
    Private Sub SetTypes(ByRef oeGame As Game.TMGame) Handles ctrlGame.eChangeGame
        Dim oGame As Game.TMGame = ctrlGame.Selected
        Dim objNode As TreeNode

        tvwTypes.Nodes.Clear()
        ' The rows belong to the previous game's log, so they go with its types.
        lstRess.Items.Clear()
        ' With the list now empty, this clears the labels and disables the menu.
        lstRess_Sel(Nothing, Nothing)

        objNode = NewCateg("MAP")
        NewType(oGame, "MAP", objNode.Nodes)
        NewType(oGame, "GHOST", objNode.Nodes)
        NewType(oGame, "MAP_IMG", objNode.Nodes)
        NewType(oGame, "MAP_VID", objNode.Nodes)
        NewType(oGame, "REPLAY", objNode.Nodes)
        NewType(oGame, "MATCH", objNode.Nodes)
        NewType(oGame, "CAMP", objNode.Nodes)

        objNode = NewCateg("MT")
        NewType(oGame, "CLIP", objNode.Nodes)
        NewType(oGame, "MT_IMG", objNode.Nodes)
        NewType(oGame, "MT_SND", objNode.Nodes)
        NewType(oGame, "MUSIC", objNode.Nodes)

        objNode = NewCateg("SKIN")
        NewType(oGame, "SKIN", objNode.Nodes)
        NewType(oGame, "SKIN_3D", objNode.Nodes)
        NewType(oGame, "MOD", objNode.Nodes)

        objNode = NewCateg("BLOC")
        NewType(oGame, "PANEL", objNode.Nodes)
        NewType(oGame, "SIGN", objNode.Nodes)
        NewType(oGame, "SHOP", objNode.Nodes)
        NewType(oGame, "BUILD", objNode.Nodes)
        NewType(oGame, "FLAT", objNode.Nodes)
        NewType(oGame, "YACHT", objNode.Nodes)
        NewType(oGame, "CARGO", objNode.Nodes)
        NewType(oGame, "INFLATABLE", objNode.Nodes)
        NewType(oGame, "AIRSHIP", objNode.Nodes)

        objNode = NewCateg("USER")
        NewType(oGame, "AVATAR", objNode.Nodes)
        NewType(oGame, "PROFILE", objNode.Nodes)
        NewType(oGame, "SCORES", objNode.Nodes)

        tvwTypes.ExpandAll()
        ' Nodes(0) always exists because five categories were just added, so this cannot fail for
        ' a game with no types.
        tvwTypes.Nodes(0).EnsureVisible()
    End Sub

    ''' <summary>
    ''' A category node's Tag is Nothing, which VB compares as equal to an empty string, so only
    ''' type nodes trigger a fill.
    ''' </summary>
    Private Sub tvwTypes_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvwTypes.AfterSelect
        ' Type sélectionné : remplissage
        If e.Node.Tag <> "" Then PSetElems()
    End Sub

    ''' <summary>
    ''' Type code of the last node loaded. PUninstall and PCheck use it to rebuild the same log path
    ''' that filled the list.
    ''' </summary>
    Private msType As String

    ''' <summary>
    ''' An exception anywhere ends the fill silently and leaves any rows already added.
    ''' </summary>
    Private Sub PSetElems()
        ' Remplissage des ressources pour un type

        Try
            Dim xElem As Xml.XmlNode
            Dim oGame As Game.TMGame
            Dim oFileType As Types.FileType
            Dim oDb As XmlDb
            Dim lstSub As ListViewItem
            Dim bInLog As Boolean

            msType = tvwTypes.SelectedNode.Tag
            oGame = ctrlGame.Selected
            oFileType = oGame.TypeGet(msType)
            oDb = New XmlDb("log", "ress")

            lstRess.Items.Clear()
            ' Parcours 1 : ressource résidente
            For Each xElem In oDb.ReadAll(IO.Path.Combine(AppGlobals.goPar.Param("DataPath"), "Log\" & oGame.NameCode & "\" & oFileType.Type & ".xml"))
                lstSub = lstRess.Items.Add(xElem.SelectSingleNode("type").InnerText)
                lstSub.SubItems.Add(AppGlobals.goTrad.Trad("ENV_" & xElem.SelectSingleNode("env").InnerText))
                lstSub.SubItems.Add(Types.clsTools.NadeoDecode(xElem.SelectSingleNode("name").InnerText))
                lstSub.SubItems.Add(xElem.SelectSingleNode("date").InnerText)
                Try
                    lstSub.SubItems.Add(xElem.SelectSingleNode("url").InnerText.Split("/")(2))
                Catch ex As Exception
                    lstSub.SubItems.Add(xElem.SelectSingleNode("url").InnerText)
                End Try
                lstSub.SubItems.Add(xElem.SelectSingleNode("file").InnerText)
                lstSub.SubItems.Add(xElem.SelectSingleNode("url").InnerText)
                ' The entry's first attribute becomes sub-item 7. PUninstall and PCheck pass it to
                ' DelOne to remove this entry from the log.
                lstSub.SubItems.Add(xElem.Attributes(0).InnerText)

                bInLog = True
                ' Marquage : sa présence doit être vérifiée
                If bInLog Then
                    ' Indisponible : ne figure pas à l'endroit indiqué par le log
                    If Not IO.File.Exists(xElem.SelectSingleNode("file").InnerText) Then
                        ' A file missing from its logged path still gets a row, drawn in dark red,
                        ' so PCheck can purge it.
                        lstSub.ForeColor = Color.DarkRed
                    End If

                    ' Column 8 gets the translated YES or NO when a sibling ".loc" file exists or
                    ' not. Types without a locator get an empty string, so index 8 exists on every
                    ' row.
                    If oFileType.UseLocator Then
                        If IO.File.Exists(xElem.SelectSingleNode("file").InnerText & ".loc") Then
                            lstSub.SubItems.Add(moTrad.Trad("YES"))
                        Else
                            lstSub.SubItems.Add(moTrad.Trad("NO"))
                        End If
                    Else
                        lstSub.SubItems.Add("")
                    End If
                End If
            Next

            ' The rebuilt list has no selection, so this resets the labels and menu.
            lstRess_Sel(Nothing, Nothing)
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Ressources"
    ''' <summary>
    ''' Each Static counter keeps its state for the form's lifetime: the first click sets 1, and
    ''' later clicks flip between -1 and 1. That value goes to the comparer with the column index.
    ''' </summary>
    Private Sub lstRess_Trier(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstRess.ColumnClick
        ' Ressources: Tri
        Static mnSortEnv As Integer, mnSortName As Integer, mnSortDate As Integer, mnSortSite As Integer

        Select Case e.Column
            Case 1 'Env
                mnSortEnv = IIf(mnSortEnv = 0, 1, -mnSortEnv)
                lstRess.ListViewItemSorter = New ListViewItemComparer(1, mnSortEnv, "")
            Case 2 'Nom
                mnSortName = IIf(mnSortName = 0, 1, -mnSortName)
                lstRess.ListViewItemSorter = New ListViewItemComparer(2, mnSortName, "")
            Case 3 'Date
                mnSortDate = IIf(mnSortDate = 0, 1, -mnSortDate)
                lstRess.ListViewItemSorter = New ListViewItemComparer(3, mnSortDate, "")
            Case 4 'Site
                mnSortSite = IIf(mnSortSite = 0, 1, -mnSortSite)
                lstRess.ListViewItemSorter = New ListViewItemComparer(4, mnSortSite, "")
        End Select
    End Sub

    ''' <summary>
    ''' Also called directly after the list changes, to keep the labels and menu in step with the
    ''' selection.
    ''' </summary>
    Private Sub lstRess_Sel(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstRess.Click
        ' Ressources : sélection

        If lstRess.SelectedItems.Count > 0 Then
            lblFile.Text = moTrad.Trad("LAB_FILE", lstRess.SelectedItems(0).SubItems(5).Text)
            lblSource.Text = moTrad.Trad("LAB_URL", lstRess.SelectedItems(0).SubItems(6).Text)

            ' This matches only because PSetElems wrote the same moTrad("YES") text into column 8.
            If lstRess.SelectedItems(0).SubItems(8).Text = moTrad.Trad("YES") Then
                Try
                    ' Only the first line of the ".loc" file is shown. If the file cannot be read,
                    ' the label is left empty.
                    Dim oSR As New IO.StreamReader(lstRess.SelectedItems(0).SubItems(5).Text & ".loc")
                    Dim sLoc As String = oSR.ReadLine

                    oSR.Close()
                    lblLoc.Text = moTrad.Trad("LAB_LOC", sLoc)
                Catch ex As Exception
                    lblLoc.Text = ""
                End Try
            Else
                lblLoc.Text = ""
            End If

            mnuRessUninst.Enabled = True
            mnuRessUpdate.Enabled = lstRess.SelectedItems(0).SubItems(6).Text Like "tmup://*"
            mnuRessCheck.Enabled = True
        Else
            lblFile.Text = ""
            lblSource.Text = ""
            lblLoc.Text = ""

            mnuRessUninst.Enabled = False
            mnuRessUpdate.Enabled = False
            mnuRessCheck.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Opens the log for writing, removes each selected file, its ".loc" file, its log entry and
    ''' its row, then saves the log back to the same path.
    ''' </summary>
    Private Sub PUninstall()
        ' Ressources : désinstallation

        Dim oGame As Game.TMGame = ctrlGame.Selected
        Dim oFileType As Types.FileType = oGame.TypeGet(msType)
        Dim oDb As New XmlDb("log", "ress")
        Dim lstSub As ListViewItem

        oDb.InitWrite(IO.Path.Combine(AppGlobals.goPar.Param("DataPath"), "Log\" & oGame.NameCode & "\" & oFileType.Type & ".xml"))
        ' A file that cannot be deleted keeps its log entry and row. A failing ".loc" delete is
        ' ignored.
        For Each lstSub In lstRess.SelectedItems
            Try
                IO.File.Delete(lstSub.SubItems(5).Text)
            Catch ex As Exception
                Continue For
            End Try
            Try
                IO.File.Delete(lstSub.SubItems(5).Text & ".loc")
            Catch ex As Exception
            End Try
            oDb.DelOne(lstSub.SubItems(7).Text)
            lstRess.Items.Remove(lstSub)
        Next
        ' The save uses the same path that was opened, so entries of other types stay in their own
        ' files.
        oDb.SaveWrite(IO.Path.Combine(AppGlobals.goPar.Param("DataPath"), "Log\" & oGame.NameCode & "\" & oFileType.Type & ".xml"))
        oDb.CloseWrite()
    End Sub

    ''' <summary>
    ''' Passes each selected url to PWriteURLtoFile, then starts TMUPClient.exe from the application
    ''' folder once for the whole selection.
    ''' </summary>
    Private Sub PUpdate()
        ' Ressources : mise à jour
        Dim sDir As String = IO.Path.Combine(AppGlobals.goPar.Param("DataPath"), "TMUP")
        Dim lstSub As ListViewItem

        For Each lstSub In lstRess.SelectedItems
            AppGlobals.PWriteURLtoFile(lstSub.SubItems(6).Text)
        Next

        Process.Start(IO.Path.Combine(My.Application.Info.DirectoryPath, "TMUPClient.exe"))
    End Sub

    ''' <summary>
    ''' Among the selected rows, only those whose file no longer exists lose their log entry and
    ''' row; files that are present are left alone.
    ''' </summary>
    Private Sub PCheck()
        ' Ressources : check
        Dim oGame As Game.TMGame = ctrlGame.Selected
        Dim oFileType As Types.FileType = oGame.TypeGet(msType)
        Dim oDb As New XmlDb("log", "ress")
        Dim lstSub As ListViewItem

        oDb.InitWrite(IO.Path.Combine(AppGlobals.goPar.Param("DataPath"), "Log\" & oGame.NameCode & "\" & oFileType.Type & ".xml"))
        For Each lstSub In lstRess.SelectedItems
            If Not IO.File.Exists(lstSub.SubItems(5).Text) Then
                oDb.DelOne(lstSub.SubItems(7).Text)
                lstRess.Items.Remove(lstSub)
            End If
        Next
        ' The log is saved even if no row was removed.
        oDb.SaveWrite(IO.Path.Combine(AppGlobals.goPar.Param("DataPath"), "Log\" & oGame.NameCode & "\" & oFileType.Type & ".xml"))
        oDb.CloseWrite()
    End Sub

#End Region

End Class
