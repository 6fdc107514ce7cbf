' Shows resource files in a list view and lets the user install them into a game's folders or pack
' them into a zip archive. Files arrive by drag and drop, from `AddFile`, from a folder walk, or
' by extracting a dropped zip package into a temporary folder. `DisplayFile` builds each row with
' a `clsRessource`, putting its path, name, translated type and environment, locator flag and
' space-separated type and environment codes into columns 0 to 6. The right-click menu, `Install`
' and `CreateZip` all read those code columns. `Init` must run first because it creates the
' translator that these methods use.
Imports TMComLib
Imports TMComLib.Types
Imports DRABETRO.Data

Imports ICSharpCode.SharpZipLib.Zip
Imports System.IO

Public Class usrRess

#Region "CONSTRUCTEURS"

    Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#End Region


    ''' <summary>
    ''' `moTrad` is only assigned in `Init`, so `DisplayFile`, the menu and `Install` depend on
    ''' `Init` having been called.
    ''' </summary>
    Dim moTrad As Traductor, bDrop As Boolean = False
    ''' <summary>
    ''' Set by `Install` and passed to `Tools.LogEntry` for each file that is copied.
    ''' </summary>
    Dim msTool As String
    ''' <summary>
    ''' `bShowDelete` picks delete-from-disk over remove-from-list in the menu. `bAutoClearList` and
    ''' `bAutoUnZip` change drop and `AddFile` behaviour. `bFavorTMU` turns into the 1 or -1
    ''' preference passed to `GetGameFromEnv`.
    ''' </summary>
    Public bShowDelete As Boolean = False, bAutoClearList As Boolean = False, bAutoUnZip As Boolean = False, bFavorTMU As Boolean = False

    ''' <summary>
    ''' Raised with the row after it is added or its type or environment changes; handlers get the
    ''' item `ByRef`.
    ''' </summary>
    Public Delegate Sub AddedItemEventHandler(ByRef oItem As ListViewItem)
    Public Event AddedItem As AddedItemEventHandler

    ''' <summary>
    ''' Empty until a package is unzipped; after that every `clsRessource` created by `DisplayFile`
    ''' receives this temporary folder.
    ''' </summary>
    Private msZipPath As String

    ''' <summary>
    ''' Takes the widths for columns 1 to 4 and translates their headers from `Lang_Ress.xml`;
    ''' columns 0, 5 and 6 keep their designer settings.
    ''' </summary>
    Sub Init(ByVal iColFile As Integer, ByVal iColType As Integer, ByVal iColEnv As Integer, ByVal iColLoc As Integer)
        Call InitTrad(moTrad, Me, "Lang_Ress.xml")

        Me.lstRess.Columns(1).Width = iColFile
        Me.lstRess.Columns(2).Width = iColType
        Me.lstRess.Columns(3).Width = iColEnv
        Me.lstRess.Columns(4).Width = iColLoc

        Me.lstRess.Columns(1).Text = moTrad.Trad("COL_FILE")
        Me.lstRess.Columns(2).Text = moTrad.Trad("COL_TYPE")
        Me.lstRess.Columns(3).Text = moTrad.Trad("COL_ENV")
        Me.lstRess.Columns(4).Text = moTrad.Trad("COL_LOC")
    End Sub

#Region "GESTION DE LA LISTE DES RESSOURCES"

    ''' <summary>
    ''' The getter reports the list's setting while the setter applies the value to both the control
    ''' and the inner list, so drops land on `lstRess`.
    ''' </summary>
    Public Overrides Property AllowDrop() As Boolean
        Get
            Return Me.lstRess.AllowDrop
        End Get
        Set(ByVal value As Boolean)
            MyBase.AllowDrop() = value
            Me.lstRess.AllowDrop() = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the list's own item collection, so changes a caller makes show up in the control;
    ''' the setter ignores its value.
    ''' </summary>
    Public Property GetItems() As ListView.ListViewItemCollection
        Get
            Return Me.lstRess.Items
        End Get
        Set(ByVal value As ListView.ListViewItemCollection)
        End Set
    End Property

    ''' <summary>
    ''' Dropping the sorter means rows added later keep insertion order until a header is clicked
    ''' again.
    ''' </summary>
    Public Sub Clear()
        Me.lstRess.Items.Clear()
        Me.lstRess.ListViewItemSorter = Nothing
    End Sub

#End Region

#Region "AJOUT DE RESSOURCES"

    ''' <summary>
    ''' Depth first: each subfolder's files are listed before the files of the folder itself, and
    ''' `DisplayCheck` filters each file.
    ''' </summary>
    Public Sub DisplayDirectory(ByVal sDir As String)
        Dim sFile As String
        For Each sFile In System.IO.Directory.GetDirectories(sDir)
            Call DisplayDirectory(sFile)
        Next
        For Each sFile In System.IO.Directory.GetFiles(sDir)
            Call DisplayFile(sFile)
        Next
    End Sub

    ''' <summary>
    ''' With `oUpdateItem` the existing row is refilled instead of a new one being added. It returns
    ''' `Nothing` when the file is filtered out or analysis fails; a failure also shows an error
    ''' box.
    ''' </summary>
    Public Function DisplayFile(ByVal sFile As String, Optional ByVal sFileType As String = "", Optional ByVal oUpdateItem As ListViewItem = Nothing) As ListViewItem
        Dim oRess As New clsRessource(sFile, Me.msZipPath), oItem As ListViewItem, e As Exception, sShortTypes As String, sShortEnvs As String
        If DisplayCheck(oRess) Then
            ' Game information is attached before `Analyse`, whose second argument forces a type
            ' code when one is chosen from the menu.
            Call oRess.CheckGames(AppGlobals.goGames)
            If Not oRess.Analyse(True, sFileType) Then
                MsgBox(moTrad.Trad("ERR_ANALYSE", Path.GetFileName(sFile)), MsgBoxStyle.Critical)
                Return Nothing
            End If

            If oUpdateItem Is Nothing Then
                oItem = Me.lstRess.Items.Add(sFile)
                ' Six empty subitems make indexes 1 to 6 valid before they are written.
                oItem.SubItems.AddRange(New String() {"", "", "", "", "", ""})
            Else
                oItem = oUpdateItem
            End If

            oItem.Tag = oRess
            oItem.SubItems(1).Text = oRess.DisplayName
            oItem.SubItems(2).Text = ""
            Try
                ' Columns 2 and 3 show only the first detected code; each stays empty if nothing
                ' was found or the lookup throws.
                If oRess.FoundType Then
                    oItem.SubItems(2).Text = AppGlobals.goTrad.Trad("TYPE_" & oRess.TypeShortList(0))
                End If
            Catch e
            End Try
            oItem.SubItems(3).Text = ""
            Try
                If oRess.FoundEnv Then
                    oItem.SubItems(3).Text = AppGlobals.goTrad.Trad("ENV_" & oRess.EnvShortList(0))
                End If
            Catch e
            End Try
            ' Column 4 is written only when the file and its `.loc` companion both exist, so on a
            ' refreshed row it otherwise keeps its previous text.
            If System.IO.File.Exists(oRess.FullName) Then
                If System.IO.File.Exists(oRess.FullName & ".loc") Then
                    oItem.SubItems(4).Text = moTrad.Trad("LBL_YES")
                End If
            End If


            Try
                ' Codes are joined with single spaces, e.g. types {"A","B"} give "A B". A single
                ' code means the value is settled, as `PInstall` and `CreateZip` check.
                sShortTypes = ""
                For Each sShortType As String In oRess.TypeShortList
                    sShortTypes &= sShortType & " "
                Next
                oItem.SubItems(5).Text = sShortTypes.Trim
            Catch e
            End Try
            Try
                sShortEnvs = ""
                For Each sShortEnv As String In oRess.EnvShortList
                    sShortEnvs &= sShortEnv & " "
                Next
                oItem.SubItems(6).Text = sShortEnvs.Trim
            Catch e
            End Try
            Return oItem
        Else
            Return Nothing
        End If
    End Function

#End Region

#Region "GESTION DE LA LISTE COURTE"

    ''' <summary>
    ''' Only the first selected row decides the choices. Type codes win when there are several,
    ''' otherwise several environment codes are offered; the open, refresh and delete or remove
    ''' actions always follow.
    ''' </summary>
    Private Sub CreateShortList()
        Dim sShortType As String, sShortEnv As String, oSubMenu As ToolStripMenuItem
        If Me.lstRess.SelectedItems.Count > 0 Then
            Me.mnuShortList.Items.Clear()

            ' Splitting "A" gives one element and "A B" gives two, so choices appear only when the
            ' value is ambiguous. An empty column also splits into one element.
            If Me.lstRess.SelectedItems(0).SubItems(5).Text.Split(" "c).Length > 1 Then
                For Each sShortType In Me.lstRess.SelectedItems(0).SubItems(5).Text.Split(" "c)
                    oSubMenu = New ToolStripMenuItem(goTrad.Trad("TYPE_" & sShortType), Nothing, AddressOf SelType)
                    oSubMenu.Tag = sShortType
                    Me.mnuShortList.Items.Add(oSubMenu)
                Next
                Me.mnuShortList.Items.Add(New ToolStripSeparator)
            ElseIf Me.lstRess.SelectedItems(0).SubItems(6).Text.Split(" "c).Length > 1 Then
                For Each sShortEnv In Me.lstRess.SelectedItems(0).SubItems(6).Text.Split(" "c)
                    oSubMenu = New ToolStripMenuItem(goTrad.Trad("ENV_" & sShortEnv), Nothing, AddressOf SelEnv)
                    oSubMenu.Tag = sShortEnv
                    Me.mnuShortList.Items.Add(oSubMenu)
                Next
                Me.mnuShortList.Items.Add(New ToolStripSeparator)
            End If

            oSubMenu = New ToolStripMenuItem(moTrad.Trad("MNU_OPEN"), Nothing, AddressOf SelReset)
            oSubMenu.Tag = "MNU_OPEN"
            Me.mnuShortList.Items.Add(oSubMenu)
            oSubMenu = New ToolStripMenuItem(moTrad.Trad("MNU_RESET"), Nothing, AddressOf SelReset)
            oSubMenu.Tag = "MNU_RESET"
            Me.mnuShortList.Items.Add(oSubMenu)
            If Me.bShowDelete Then
                oSubMenu = New ToolStripMenuItem(moTrad.Trad("MNU_DEL"), Nothing, AddressOf SelReset)
                oSubMenu.Tag = "MNU_DEL"
                Me.mnuShortList.Items.Add(oSubMenu)
            Else
                oSubMenu = New ToolStripMenuItem(moTrad.Trad("MNU_REM"), Nothing, AddressOf SelReset)
                oSubMenu.Tag = "MNU_REM"
                Me.mnuShortList.Items.Add(oSubMenu)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The menu tag picks the action, which is applied to every selected row.
    ''' </summary>
    Private Sub SelReset(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim oItem As ListViewItem, sAction As String
        If Me.lstRess.SelectedItems.Count > 0 Then
            sAction = CType(sender, ToolStripMenuItem).Tag
            For Each oItem In Me.lstRess.SelectedItems
                Select Case sAction
                    Case "MNU_RESET"
                        Call DisplayFile(oItem.Text, "", oItem)
                    Case "MNU_DEL"
                        Try
                            ' The item is removed only after the file delete succeeds; if the
                            ' delete throws, the row stays and the error is swallowed.
                            System.IO.File.Delete(oItem.Text)
                            Me.lstRess.Items.Remove(oItem)
                            System.IO.File.Delete(oItem.Text & ".loc")
                        Catch ex As Exception
                        End Try
                    Case "MNU_REM"
                        Me.lstRess.Items.Remove(oItem)
                    Case "MNU_OPEN"
                        Try
                            ' Opens the file with its shell-associated program; failure is
                            ' reported, not raised.
                            Diagnostics.Process.Start(oItem.Text)
                        Catch ex As Exception
                            MsgBox(moTrad.Trad("ERR_NOSTART", oItem.Text), MsgBoxStyle.Critical)
                        End Try
                End Select
            Next
        End If
    End Sub

    ''' <summary>
    ''' Rows whose type column holds the chosen code are re-analysed with that code forced, which
    ''' rewrites columns 2 and 5.
    ''' </summary>
    Private Sub SelType(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim oItem As ListViewItem, sShortType As String
        If Me.lstRess.SelectedItems.Count > 0 Then
            sShortType = CType(sender, ToolStripMenuItem).Tag
            For Each oItem In Me.lstRess.SelectedItems
                If FindElem(sShortType, oItem.SubItems(5).Text) Then
                    Call DisplayFile(oItem.Text, sShortType, oItem)
                    RaiseEvent AddedItem(oItem)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Unlike `SelType`, this does no re-analysis: it narrows column 6 to the one chosen code and
    ''' retranslates column 3. The row then passes the single-code check in `PInstall` and
    ''' `CreateZip`.
    ''' </summary>
    Private Sub SelEnv(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim oItem As ListViewItem, sShortEnv As String
        If Me.lstRess.SelectedItems.Count > 0 Then
            sShortEnv = CType(sender, ToolStripMenuItem).Tag
            For Each oItem In Me.lstRess.SelectedItems
                If FindElem(sShortEnv, oItem.SubItems(6).Text) Then
                    oItem.SubItems(6).Text = sShortEnv
                    oItem.SubItems(3).Text = AppGlobals.goTrad.Trad("ENV_" & sShortEnv)
                    RaiseEvent AddedItem(oItem)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Matches whole space-separated tokens exactly, so "A" matches "A B" but not "AB"; the
    ''' comparison is case-sensitive.
    ''' </summary>
    Private Function FindElem(ByVal sCode As String, ByVal sCodes As String) As Boolean
        Dim sCode2 As String
        For Each sCode2 In sCodes.Split(" "c)
            If sCode2 = sCode Then Return True
        Next
        Return False
    End Function

#End Region

#Region "TRI DE LA LISTE"

    ''' <summary>
    ''' Hides lightmap zips, temp files, `.loc` companions and `checksum.txt` by lower-cased
    ''' pattern; `.loc` files are handled together with their main file.
    ''' </summary>
    Private Function DisplayCheck(ByRef oRess As clsRessource) As Boolean
        If oRess.FullName.ToLower Like "*.lightmap.zip" Then Return False
        If oRess.FullName.ToLower Like "*.tmp" Then Return False
        If oRess.FullName.ToLower Like "*.loc" Then Return False
        If oRess.FullName.ToLower Like "*\checksum.txt" Then Return False
        Return True
    End Function

    Private Sub lstRess_Trier( _
           ByVal sender As Object, _
           ByVal e As System.Windows.Forms.ColumnClickEventArgs) _
           Handles lstRess.ColumnClick

        ' One static direction per column, kept across clicks: the first click gives 1
        ' (ascending), then -1, 1, and so on. Clicks on column 0 or above 4 change nothing.
        Static piOrderFile As Integer
        Static piOrderType As Integer
        Static piOrderEnv As Integer
        Static piOrderLoc As Integer
        Select Case e.Column
            Case 1
                piOrderFile = IIf(piOrderFile = 0, 1, -piOrderFile)
                Me.lstRess.ListViewItemSorter = New ListViewItemComparer(1, piOrderFile)
            Case 2
                piOrderType = IIf(piOrderType = 0, 1, -piOrderType)
                Me.lstRess.ListViewItemSorter = New ListViewItemComparer(2, piOrderType)
            Case 3
                piOrderEnv = IIf(piOrderEnv = 0, 1, -piOrderEnv)
                Me.lstRess.ListViewItemSorter = New ListViewItemComparer(3, piOrderEnv)
            Case 4
                piOrderLoc = IIf(piOrderLoc = 0, 1, -piOrderLoc)
                Me.lstRess.ListViewItemSorter = New ListViewItemComparer(4, piOrderLoc)
        End Select
    End Sub

#End Region

#Region "DRAG'N DROP"

    ''' <summary>
    ''' Rebuilds the menu for the current selection on each right-button release.
    ''' </summary>
    Private Sub lstRess_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstRess.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Call CreateShortList()
        End If
    End Sub

    ''' <summary>
    ''' Every drag is shown as a copy; the dropped data format is checked only on drop.
    ''' </summary>
    Private Sub e_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstRess.DragEnter
        e.Effect = DragDropEffects.Copy
    End Sub

    Private Sub e_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstRess.DragDrop
        Dim oItem As ListViewItem, sFileName As String
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Me.Parent.Cursor = Cursors.WaitCursor

            ' With auto-clear, only the first dropped path is used, and the list is emptied first.
            If Me.bAutoClearList Then
                Call Clear()
                oItem = Nothing
                If Me.bAutoUnZip Then
                    ' With auto-unzip, only a path whose extension is exactly ".zip" is handled;
                    ' anything else is ignored and `AddedItem` is not raised for extracted files.
                    If System.IO.Path.GetExtension(e.Data.GetData(DataFormats.FileDrop)(0)) = ".zip" Then
                        Call UnzipPackage(e.Data.GetData(DataFormats.FileDrop)(0))
                    End If
                Else
                    oItem = Me.DisplayFile(e.Data.GetData(DataFormats.FileDrop)(0))
                    If Not oItem Is Nothing Then
                        RaiseEvent AddedItem(oItem)
                    End If
                End If
            Else
                oItem = Nothing
                ' `AddedItem` fires once, for the result of the last path handled by
                ' `DisplayFile`. Files found inside dropped folders never set `oItem`.
                For Each sFileName In e.Data.GetData(DataFormats.FileDrop)
                    If System.IO.Directory.Exists(sFileName) Then
                        Call DisplayDirectory(sFileName)
                    Else
                        oItem = DisplayFile(sFileName)
                    End If
                Next
                If Not oItem Is Nothing Then
                    RaiseEvent AddedItem(oItem)
                End If
            End If

            Me.Parent.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' `bOverrideClear` keeps existing rows even with auto-clear on. A non-empty `sEnv` overrides
    ''' the detected environment the same way `SelEnv` does.
    ''' </summary>
    Public Sub AddFile(ByVal sFile As String, ByVal bOverrideClear As Boolean, Optional ByVal sType As String = "", Optional ByVal sEnv As String = "")
        Dim oItem As ListViewItem
        If Me.bAutoClearList And Not bOverrideClear Then
            Call Clear()
        End If
        oItem = Me.DisplayFile(sFile, sType)
        If sEnv <> "" AndAlso oItem IsNot Nothing Then
            oItem.SubItems(6).Text = sEnv
            oItem.SubItems(3).Text = AppGlobals.goTrad.Trad("ENV_" & sEnv)
        End If
        If Not oItem Is Nothing Then
            RaiseEvent AddedItem(oItem)
        End If
    End Sub
#End Region

#Region "INSTALLATION"
    ''' <summary>
    ''' Installs every row when `bFull` is set, otherwise only the selection, then reports the
    ''' success and failure counts.
    ''' </summary>
    Public Sub Install(ByVal sTool As String, ByVal bFull As Boolean)
        Dim iGood As Integer = 0, iBad As Integer = 0
        msTool = sTool

        Me.Parent.Cursor = Cursors.WaitCursor

        For Each oListItem As ListViewItem In IIf(bFull, Me.lstRess.Items, Me.lstRess.SelectedItems)
            ' Passes the file name from the display-name column as the target name, with the type
            ' and environment code columns.
            If Me.PInstall(oListItem.Text, System.IO.Path.GetFileName(oListItem.SubItems(1).Text), oListItem.SubItems(5).Text, oListItem.SubItems(6).Text) Then
                iGood += 1
            Else
                iBad += 1
            End If
        Next
        Me.Parent.Cursor = Cursors.Default
        MessageBox.Show(moTrad.Trad("MSG_END", iGood, iBad), My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Function PInstall(ByVal sSource As String, ByVal sTarget As String, ByVal sType As String, ByVal sEnv As String) As Boolean
        ' A row with no code or several codes (containing a space) is refused and counted as a
        ' failure.
        If sType.Trim = "" Or sType Like "* *" Then Return False
        If sEnv.Trim = "" Or sEnv Like "* *" Then Return False
        Try
            ' `goGames` is indexed by the game that `GetGameFromEnv` derives from the environment
            ' code.
            Dim oGame As Game.TMGame = goGames(TMUP.Tools.GetGameFromEnv(sEnv, IIf(bFavorTMU, 1, -1))), sDest As String
            If Not oGame.Present Then Return False
            ' The destination is the type's folder for this game and environment, combined with
            ' the file name returned by `Tools.sUserFile`.
            sDest = System.IO.Path.Combine(oGame.TypeGet(sType).Path(oGame, sEnv), Tools.sUserFile(sType, System.IO.Path.GetFileName(sTarget)))
            If Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(sDest)) Then
                System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(sDest))
            End If
            ' Overwrites any existing file; any exception in this block, including a failed
            ' lookup, makes the row count as a failure.
            System.IO.File.Copy(sSource, sDest, True)
            If oGame.TypeGet(sType).UseLocator Then
                If System.IO.File.Exists(sSource & ".loc") Then System.IO.File.Copy(sSource & ".loc", sDest & ".loc", True)
            End If
            Tools.LogEntry(sType, sEnv, sDest, Me.msTool, IIf(bFavorTMU, 1, -1))
            Return True
        Catch e As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the game derived from the environment codes, or "" if the rows map to different
    ''' games. It also returns "" when no row has exactly one environment code; in that case the
    ''' archive is still written.
    ''' </summary>
    Public Function CreateZip(ByVal sFile As String, ByVal bFull As Boolean) As String
        Dim oItem As ListViewItem, oZip As ZipOutputStream, sEnv As String = ""
        Me.Parent.Cursor = Cursors.WaitCursor
        For Each oItem In IIf(bFull, Me.lstRess.Items, Me.lstRess.SelectedItems)
            ' Rows without a single environment code are left out of the game check but still
            ' zipped in the second pass.
            If oItem.SubItems(6).Text Like "* *" Or oItem.SubItems(6).Text.Trim = "" Then Continue For

            If sEnv = "" Then sEnv = TMUP.Tools.GetGameFromEnv(oItem.SubItems(6).Text, IIf(bFavorTMU, 1, -1))
            If sEnv <> TMUP.Tools.GetGameFromEnv(oItem.SubItems(6).Text, IIf(bFavorTMU, 1, -1)) Then
                MessageBox.Show(moTrad.Trad("MSG_GAME"), My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Parent.Cursor = Cursors.Default
                Return ""
            End If

        Next


        ' `File.Create` overwrites an existing archive; level 9 is SharpZipLib's strongest
        ' compression.
        oZip = New ZipOutputStream(File.Create(sFile))
        oZip.SetLevel(9)

        Try
            For Each oItem In IIf(bFull, Me.lstRess.Items, Me.lstRess.SelectedItems)
                Call PZipFile(oZip, oItem.Text, oItem.SubItems(5).Text, oItem.SubItems(6).Text)
            Next
        Finally
            oZip.Close()
        End Try
        Me.Parent.Cursor = Cursors.Default
        Return sEnv
    End Function

    ''' <summary>
    ''' The entry path comes from the type's `ZipPath` for the environment, and the `.loc` companion
    ''' is added beside it when the type uses locators. Any failure adds the file at the archive
    ''' root under its bare name.
    ''' </summary>
    Private Sub PZipFile(ByRef oZip As ZipOutputStream, ByVal sSource As String, ByVal sType As String, ByVal sEnv As String)
        Dim sTarget As String
        Try
            With goGames(TMUP.Tools.GetGameFromEnv(sEnv, 0))
                sTarget = .TypeGet(sType).ZipPath(sEnv, System.IO.Path.GetFileName(sSource))
                Call Tools.PAddFile(oZip, sSource, sTarget)
                If .TypeGet(sType).UseLocator Then
                    If System.IO.File.Exists(sSource & ".loc") Then
                        Call Tools.PAddFile(oZip, sSource & ".loc", sTarget & ".loc")
                    End If
                End If
            End With
        Catch e As Exception
            Call Tools.PAddFile(oZip, sSource, System.IO.Path.GetFileName(sSource))
        End Try
    End Sub

    ''' <summary>
    ''' Also sets `msZipPath`, which later `DisplayFile` calls pass into each `clsRessource`.
    ''' </summary>
    Private Sub UnzipPackage(ByVal sPack As String)
        msZipPath = System.IO.Path.Combine(AppGlobals.goPar.Param("DataPath"), "Temp\Zip")

        Me.Parent.Cursor = Cursors.WaitCursor
        Try
            ' Clears the previous extraction; errors, such as the folder not existing yet, are
            ' ignored.
            Directory.Delete(msZipPath, True)
        Catch e As Exception
        End Try
        Dim oZip As New ZipFile(sPack), oEntry As ZipEntry, oStream As System.IO.Stream
        Try
            ' Extraction finishes for all entries before any is listed, so analysing one file can
            ' rely on its siblings already being on disk.
            For Each oEntry In oZip
                ' Folder entries and entries whose path resolves outside the temp folder are
                ' skipped, here and when listing.
                If oEntry.IsDirectory OrElse Not PIsInZipPath(oEntry.Name) Then Continue For
                oStream = oZip.GetInputStream(oEntry)
                Call Tools.PExtract(oStream, System.IO.Path.Combine(msZipPath, oEntry.Name))
            Next

            For Each oEntry In oZip
                If oEntry.IsDirectory OrElse Not PIsInZipPath(oEntry.Name) Then Continue For
                Call DisplayFile(System.IO.Path.Combine(msZipPath, oEntry.Name))
            Next

        Finally
            oZip.Close()

            Me.Parent.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Example: with base "C:\D\Temp\Zip\", the entry "..\x.txt" resolves to "C:\D\Temp\x.txt" and
    ''' is refused. The added trailing separator also stops a sibling such as "ZipOther" from
    ''' matching. Names that make path resolution throw are refused as well.
    ''' </summary>
    Private Function PIsInZipPath(ByVal sName As String) As Boolean
        Try
            Dim sBase As String = System.IO.Path.GetFullPath(msZipPath)
            If Not sBase.EndsWith(System.IO.Path.DirectorySeparatorChar.ToString()) Then sBase &= System.IO.Path.DirectorySeparatorChar
            Dim sFull As String = System.IO.Path.GetFullPath(System.IO.Path.Combine(msZipPath, sName))
            Return sFull.StartsWith(sBase, StringComparison.OrdinalIgnoreCase)
        Catch e As Exception
            Return False
        End Try
    End Function
#End Region

End Class
