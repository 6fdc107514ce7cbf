' Edits the program's settings in a tabbed dialog. The constructor loads translated captions,
' fills every tab from goPar, then opens the requested tab. Buttons change the controls only until
' OK runs SaveParam, which writes them back to goPar, updates the Windows Run registry entry,
' saves and reloads the parameters, rewrites Menu.xml and saves the search list; Cancel just
' closes. Custom menu entries live in lstMenu rows, and search engines live as clsWiki objects
' shared between clsWiki.SearchList and the Tag of each lstSearch row.
Imports DRABETRO.Data
Imports System.Xml

Imports System.Runtime.InteropServices
Imports EasyUpdateDll
Imports Microsoft.Win32


Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

#Region " Declarations des variables d'instance (Attributes) "
    ''' <summary>
    ''' Sort direction for lstMenu columns 0 and 1; 0 means the column has not been clicked yet,
    ''' then the value alternates between 1 and -1.
    ''' </summary>
    Private j, k As Integer
#End Region 'Variables d'instance

#Region " Constructeurs (Constructors) "

    ''' <summary>
    ''' iTab is an index into the tab pages that remain after InitForm, since display modes 1 and 2
    ''' each remove two pages before the index is applied.
    ''' </summary>
    Public Sub New(ByVal iTab As Integer)
        ' Runs the parameterless constructor first so the controls exist before Trad and InitForm
        ' use them.
        MyClass.New()
        Trad()
        InitForm()
        ' Set last, after InitForm may have removed pages, so the index counts only the visible
        ' tabs.
        Me.tabOptions.SelectedIndex = iTab
    End Sub

#End Region 'Constructeurs

#Region " Declaration des Propriétés (Properties) "
#End Region 'Properties

#Region " Déclaration des méthodes (Methods) "
    ''' <summary>
    ''' Only OK persists anything; every other handler changes controls or in-memory lists.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        'Sauvegarde et close
        SaveParam()
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shared by the four browse buttons; the sender decides which text box receives the chosen
    ''' folder.
    ''' </summary>
    Private Sub ChangeDir(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTMNPath.Click, cmdTMSPath.Click, cmdTMOPath.Click, cmdTMUPath.Click
        'Changement de répertoire de base de TM
        Me.dlgDir.SelectedPath = ""
        ' SelectedPath was cleared just before, so it is still empty after a cancelled dialog and
        ' the next line treats that as no choice.
        Me.dlgDir.ShowDialog()
        If Me.dlgDir.SelectedPath = "" Then Exit Sub
        ' A folder is only accepted if PCheckDir finds its GameData\Tracks subfolder; otherwise
        ' the text box keeps its old value.
        If Not PCheckDir(Me.dlgDir.SelectedPath) Then Exit Sub
        If sender Is Me.cmdTMUPath Then Me.txtTMUPath.Text = Me.dlgDir.SelectedPath
        If sender Is Me.cmdTMNPath Then Me.txtTMNPath.Text = Me.dlgDir.SelectedPath
        If sender Is Me.cmdTMSPath Then Me.txtTMSPath.Text = Me.dlgDir.SelectedPath
        If sender Is Me.cmdTMOPath Then Me.txtTMOPath.Text = Me.dlgDir.SelectedPath
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' cmdReset clears the three game path boxes and cmdReset2 clears only the United path box.
    ''' </summary>
    Private Sub cmdReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReset.Click, cmdReset2.Click
        If sender Is Me.cmdReset Then
            Me.txtTMNPath.Text = ""
            Me.txtTMSPath.Text = ""
            Me.txtTMOPath.Text = ""
        Else
            Me.txtTMUPath.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Checking the box clears both fields, so SaveParam stores an empty ProxyIP, which InitForm
    ''' reads back as the no-proxy state.
    ''' </summary>
    Private Sub chkNoProxy_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkNoProxy.CheckedChanged
        If chkNoProxy.Checked Then
            txtProxy.Text = ""
            txtPort.Text = ""
        End If
        txtProxy.Enabled = Not chkNoProxy.Checked
        txtPort.Enabled = Not chkNoProxy.Checked
    End Sub


    ''' <summary>
    ''' InitTrad loads the translations into moTrad from Lang_Options.xml; InitForm later reads the
    ''' TYPE_n labels through moTrad, so this runs first.
    ''' </summary>
    Public Sub Trad()
        InitTrad(moTrad, Me, "Lang_Options.xml")
        lstMenu.Columns.Item(0).Text = moTrad.Trad("LBL_NAME")
        lstMenu.Columns.Item(1).Text = moTrad.Trad("LBL_TYPE")
        lstMenu.Columns.Item(0).Text = moTrad.Trad("LBL_NAME")
    End Sub

    ''' <summary>
    ''' Copies stored parameters into the controls; checkboxes map to "1"/"0" strings, except where
    ''' noted.
    ''' </summary>
    Private Sub InitForm()
        Dim oNode As XmlNode
        Dim oWiki As clsWiki
        Dim oAppli As clsAppli
        Dim oXML As XmlDb
        Dim oItem As ListViewItem

        'Affiche les valeurs actuelles
        Panel0.BackgroundImage = Image.FromFile(goListImg("BAN_OPT0"))
        Panel1.BackgroundImage = Image.FromFile(goListImg("BAN_OPT1"))
        Panel2.BackgroundImage = Image.FromFile(goListImg("BAN_OPT2"))
        Panel3.BackgroundImage = Image.FromFile(goListImg("BAN_OPT3"))
        Panel4.BackgroundImage = Image.FromFile(goListImg("BAN_OPT4"))
        Panel5.BackgroundImage = Image.FromFile(goListImg("BAN_OPT5"))
        Panel6.BackgroundImage = Image.FromFile(goListImg("BAN_OPT6"))
        Panel7.BackgroundImage = Image.FromFile(goListImg("BAN_OPT7"))
        Panel8.BackgroundImage = Image.FromFile(goListImg("BAN_OPT4"))
        Panel9.BackgroundImage = Image.FromFile(goListImg("BAN_OPT2"))
        Panel10.BackgroundImage = Image.FromFile(goListImg("BAN_OPT5"))

        'Windows TAB
        chkStartWin.Checked = (goPar.Param("StartWin") = "1")
        chkModIP.Checked = (goPar.Param("ModIP") = "1")
        chkSplash.Checked = (goPar.Param("Splash") = "1")
        ' Inverted flag: the box is checked when Fast is "0", and SaveParam writes "0" when
        ' checked and "300" otherwise.
        chkFast.Checked = (goPar.Param("Fast") = "0")
        chkSimpleMenu.Checked = (goPar.Param("SimpleMenu") = "1")
        chkAltWin.Checked = (goPar.Param("AltWindow") = "1")
        chkMusic.Checked = (goPar.Param("MusicStart") = "1")

        'Case 1 'Chemin
        txtTMNPath.Text = goPar.Param("TMNPath")
        txtTMSPath.Text = goPar.Param("TMSPath")
        txtTMOPath.Text = goPar.Param("TMOPath")

        'Case 2 'Chemin United
        txtTMUPath.Text = goPar.Param("TMUPath")
        txtTMULogin.Text = goPar.Param("TMULogin")
        txtTMUCCode.Text = goPar.Param("TMUCCode")
        chkAutoReg.Checked = (goPar.Param("RegisterGroup") = "1")

        'Case 4 'Langue, Skin, Proxy
        ListSkin(lstLang, "Lang")
        ListSkin(lstSkin, "Skin")
        ListSkin(lstSkinDL, "SkinDL")

        ' An empty ProxyIP is how the no-proxy choice is stored, so the checkbox is derived from
        ' it rather than from its own parameter.
        chkNoProxy.Checked = (goPar.Param("ProxyIP") = "")
        txtProxy.Text = goPar.Param("ProxyIP")
        txtPort.Text = goPar.Param("ProxyPort")

        'Case 4 PATH
        txtMapPath.Text = goPar.Param("FolderMap")
        txtRepPath.Text = goPar.Param("FolderRep")
        txtCampPath.Text = goPar.Param("FolderCamp")
        txtAvatarPath.Text = goPar.Param("FolderAvatar")
        optMapGhost.Checked = (goPar.Param("FolderMapGhost") = "1")
        optRepGhost.Checked = (goPar.Param("FolderMapGhost") <> "1")

        'Case 5 'Compatibilites            
        optCompLegacy.Checked = (goPar.Param("CompLegUnited") <> "1")
        optCompUnited.Checked = (goPar.Param("CompLegLeg") <> "1")

        'Case 6 'Menus perso
        cboType.Items.Clear()
        ' Added in order TYPE_1, TYPE_2, TYPE_3 so that a combo index equals the stored menu type
        ' number minus one.
        cboType.Items.Add(moTrad.Trad("TYPE_1"))
        cboType.Items.Add(moTrad.Trad("TYPE_2"))
        cboType.Items.Add(moTrad.Trad("TYPE_3"))


        'Lecture du fichier avec la méthode ReadAll
        oXML = New XmlDb("menu", "item")
        ' Each item node gives one lstMenu row: column 0 name, 1 translated type label, 2
        ' location, 3 raw type number, 4 param. The editing handlers and the save loop rely on
        ' these positions.
        For Each oNode In oXML.ReadAll(System.IO.Path.Combine(goPar.Param("DataPath"), "Param\Menu.xml"))
            oItem = lstMenu.Items.Add(oNode.SelectSingleNode("name").InnerText)
            oItem.SubItems.Add(moTrad.Trad("TYPE_" & oNode.SelectSingleNode("type").InnerText))
            oItem.SubItems.Add(oNode.SelectSingleNode("location").InnerText)
            oItem.SubItems.Add(oNode.SelectSingleNode("type").InnerText)
            oItem.SubItems.Add(oNode.SelectSingleNode("param").InnerText)
        Next

        ' The row's Tag refers to the same clsWiki object held in SearchList, so edits through the
        ' Tag change the list entry itself.
        For Each oWiki In clsWiki.SearchList
            oItem = lstSearch.Items.Add(oWiki.Name)
            oItem.Tag = oWiki
            oItem.Checked = oWiki.Active
        Next
        'Ftp
        txtFTPSrv.Text = goPar.Param("FTPSrv")
        txtFTPUser.Text = goPar.Param("FTPUser")
        txtFTPPwd.Text = goPar.Param("FTPPwd")
        txtFTPPath.Text = goPar.Param("FTPPath")
        txtHTTPPath.Text = goPar.Param("HTTPPath")

        '/Ts
        oAppli = New clsAppli("Teamspeak", "LM", "SOFTWARE\Classes\teamspeak\DefaultIcon", "", "TeamSpeak.exe", "")
        ' The group box is shown only when clsAppli reports the application as present; the server
        ' fields below are filled either way.
        grpTS.Visible = oAppli.IsPresent
        oAppli = Nothing

        txtTSServer.Text = goPar.Param("TSServer")
        txtTSPort.Text = goPar.Param("TSPort")
        txtTSChannel.Text = goPar.Param("TSChannel")
        txtTSNick.Text = goPar.Param("TSNick")
        txtTSLogin.Text = goPar.Param("TSLogin")
        txtTSPwd.Text = goPar.Param("TSPwd")


        clsWiki.SetHelp(Me.lnkHelp, "opt:General")
        clsWiki.SetHelp(Me.LinkLabel1, "opt:TM United")
        clsWiki.SetHelp(Me.LinkLabel2, "opt:Other TM")
        clsWiki.SetHelp(Me.LinkLabel3, "opt:Language")
        clsWiki.SetHelp(Me.LinkLabel4, "opt:Proxy")
        clsWiki.SetHelp(Me.LinkLabel5, "opt:TMUP")
        clsWiki.SetHelp(Me.LinkLabel10, "opt:Compatibility")
        clsWiki.SetHelp(Me.LinkLabel8, "opt:Menus")
        clsWiki.SetHelp(Me.LinkLabel9, "opt:MetaSearch")
        clsWiki.SetHelp(Me.LinkLabel6, "opt:FTP")
        clsWiki.SetHelp(Me.LinkLabel7, "opt:TeamSpeak")

        'Affichage selon mode
        If goPar.Param("DispMode") = "1" Then
            'Base
            optCompLegacy.Checked = True
            ' Display mode 1 forces the legacy option and drops the compatibility and United tabs;
            ' mode 2 forces the United option, drops the compatibility and path tabs and hides
            ' chkModIP. With the compatibility tab gone, the forced option is what SaveParam
            ' stores.
            tabOptions.TabPages.Remove(tabCompat)
            tabOptions.TabPages.Remove(tabUnited)
        End If
        If goPar.Param("DispMode") = "2" Then
            'Améliorée

            optCompUnited.Checked = True
            tabOptions.TabPages.Remove(tabCompat)
            tabOptions.TabPages.Remove(tabPath)
            chkModIP.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Fills oList with the names of the folders under AppPath\Interface that start with sPar and
    ''' an underscore, and selects the one equal to the stored sPar parameter. If none matches, the
    ''' list stays unselected.
    ''' </summary>
    Private Sub ListSkin(ByRef oList As ListBox, ByVal sPar As String)
        Dim scol As Integer
        Dim aDir() As String
        Dim sDir As String
        'Liste les skins dispos
        oList.Items.Clear()
        ' The pattern includes the underscore, so "Skin_*" does not pick up "SkinDL_" folders.
        aDir = System.IO.Directory.GetDirectories(System.IO.Path.Combine(goPar.Param("AppPath"), "Interface"), sPar & "_*")
        For Each sDir In aDir
            ' The prefix AppPath\Interface\sPar_ is cut from the full path to give the bare name,
            ' e.g. ...\Interface\Skin_Blue becomes "Blue". Add returns the new row's index, which
            ' is then compared with the stored value.
            scol = oList.Items.Add(sDir.Replace(System.IO.Path.Combine(goPar.Param("AppPath"), System.IO.Path.Combine("Interface", sPar & "_")), ""))
            If oList.Items.Item(scol) = goPar.Param(sPar) Then
                oList.SelectedIndex = scol
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes every control back to goPar, saves and reloads the parameters, then rewrites Menu.xml
    ''' and saves the search list; the menu path is read after the reload.
    ''' </summary>
    Private Sub SaveParam()
        'Sauvegarde les params
        goPar.Param("ModIP") = IIf(Me.chkModIP.Checked, "1", "0")
        goPar.Param("Splash") = IIf(Me.chkSplash.Checked, "1", "0")
        goPar.Param("StartWin") = IIf(Me.chkStartWin.Checked, "1", "0")
        goPar.Param("Fast") = IIf(Me.chkFast.Checked, "0", "300")
        goPar.Param("SimpleMenu") = IIf(Me.chkSimpleMenu.Checked, "1", "0")
        goPar.Param("AltWindow") = IIf(Me.chkAltWin.Checked, "1", "0")
        goPar.Param("MusicStart") = IIf(Me.chkMusic.Checked, "1", "0")
        Dim oSubKey As RegistryKey = Nothing
        Try
            ' Start with Windows is applied as an "Easy TM" value under the machine-wide Run key,
            ' launching the executable with /min.
            If goPar.Param("StartWin") = "1" Then
                oSubKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True)
                oSubKey.SetValue("Easy TM", Application.ExecutablePath & " /min")
            Else
                oSubKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True)
                oSubKey.DeleteValue("Easy TM")
            End If
        Catch ex As Exception
            ' Any registry failure, such as a missing key, missing rights or deleting a value that
            ' is not there, leaves StartWin at "0", so the saved flag never claims an entry that
            ' could not be written.
            goPar.Param("StartWin") = "0"
        Finally
            If oSubKey IsNot Nothing Then oSubKey.Close()
        End Try

        goPar.Param("TMNPath") = txtTMNPath.Text
        goPar.Param("TMSPath") = txtTMSPath.Text
        goPar.Param("TMOPath") = txtTMOPath.Text
        goPar.Param("TMUPath") = txtTMUPath.Text
        goPar.Param("TMULogin") = txtTMULogin.Text
        goPar.Param("TMUCCode") = txtTMUCCode.Text
        goPar.Param("RegisterGroup") = IIf(chkAutoReg.Checked, "1", "0")

        ' A list with no selection (the stored value matched no folder) keeps the stored value.
        If lstLang.SelectedIndex >= 0 Then goPar.Param("Lang") = Me.lstLang.Items(lstLang.SelectedIndex)
        If lstSkin.SelectedIndex >= 0 Then goPar.Param("Skin") = Me.lstSkin.Items(lstSkin.SelectedIndex)
        If lstSkinDL.SelectedIndex >= 0 Then goPar.Param("SkinDL") = Me.lstSkinDL.Items(lstSkinDL.SelectedIndex)

        ' Stored as typed; when no-proxy is checked, both fields were already emptied.
        goPar.Param("ProxyIP") = txtProxy.Text
        goPar.Param("ProxyPort") = txtPort.Text
        goPar.Param("FolderMap") = Me.txtMapPath.Text
        goPar.Param("FolderRep") = Me.txtRepPath.Text
        goPar.Param("FolderCamp") = Me.txtCampPath.Text
        goPar.Param("FolderAvatar") = Me.txtAvatarPath.Text
        goPar.Param("FolderMapGhost") = IIf(Me.optMapGhost.Checked, "1", "0")
        goPar.Param("CompLegLeg") = IIf(Me.optCompLegacy.Checked, "1", "0")
        goPar.Param("CompLegUnited") = IIf(Me.optCompUnited.Checked, "1", "0")

        'FTP
        goPar.Param("FTPSrv") = txtFTPSrv.Text
        goPar.Param("FTPUser") = txtFTPUser.Text
        goPar.Param("FTPPwd") = txtFTPPwd.Text
        goPar.Param("FTPPath") = txtFTPPath.Text
        goPar.Param("HTTPPath") = txtHTTPPath.Text

        'TeamSpeak
        goPar.Param("TSServer") = txtTSServer.Text
        goPar.Param("TSPort") = txtTSPort.Text
        goPar.Param("TSChannel") = txtTSChannel.Text
        goPar.Param("TSNick") = txtTSNick.Text
        goPar.Param("TSLogin") = txtTSLogin.Text
        goPar.Param("TSPwd") = txtTSPwd.Text

        'Sauvegarde et relecture
        goPar.SaveParams()
        ' The parameters are reloaded straight after saving, so later reads, including DataPath
        ' for the menu file, see the stored values.
        goPar.LoadParams("")

        'Sauvegarde des menus
        Dim oXML As XmlDb
        Dim iCpt As Integer
        oXML = New XmlDb("menu", "item")
        ' The whole file is cleared and rebuilt from the list rows, so deleted rows disappear and
        ' edited ones replace their old nodes.
        oXML.DelAll(System.IO.Path.Combine(goPar.Param("DataPath"), "Param\Menu.xml"))
        oXML.InitWrite(System.IO.Path.Combine(goPar.Param("DataPath"), "Param\Menu.xml"))
        ' Rows are written from the last to the first, each as name, type, location and param
        ' taken from the fixed column positions.
        For iCpt = (lstMenu.Items.Count - 1) To 0 Step -1
            With lstMenu.Items(iCpt)
                oXML.BuildNode("name", .Text)
                oXML.BuildNode("type", .SubItems(3).Text)
                oXML.BuildNode("location", .SubItems(2).Text)
                oXML.BuildNode("param", .SubItems(4).Text)
                oXML.AddOne()
            End With
        Next
        oXML.SaveWrite(System.IO.Path.Combine(goPar.Param("DataPath"), "Param\Menu.xml"))
        oXML.CloseWrite()

        ' Search engines added or edited in this dialog are changed in clsWiki.SearchList in
        ' place; this call writes that shared list out.
        clsWiki.SaveSearch()

    End Sub

    ''' <summary>
    ''' Treats a folder as a valid game folder only if it has a GameData\Tracks subfolder, warning
    ''' with MSG_FOLDER otherwise.
    ''' </summary>
    Private Function PCheckDir(ByVal sDir As String) As Boolean
        If Not System.IO.Directory.Exists(System.IO.Path.Combine(sDir, "GameData\Tracks")) Then
            MsgBox(moTrad.Trad("MSG_FOLDER"), MsgBoxStyle.Exclamation)
            Return False
        End If
        Return True
    End Function


    ''' <summary>
    ''' Only type 1 (index 0) uses a chosen file and a parameter; other types disable both and clear
    ''' the parameter so it is saved empty.
    ''' </summary>
    Private Sub cboType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboType.SelectedIndexChanged
        If cboType.SelectedIndex = 0 Then
            cmdLocation.Enabled = True
            txtParam.Enabled = True
        Else
            cmdLocation.Enabled = False
            txtParam.Enabled = False
            txtParam.Text = ""
        End If
    End Sub

    Private Sub lstMenu_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstMenu.SelectedIndexChanged
        If lstMenu.SelectedItems.Count > 0 Then
            cmdEdit.Enabled = True
            cmdDelete.Enabled = True
            With lstMenu.SelectedItems(0)
                txtName.Text = .Text
                ' Column 3 holds the 1-based type number, so type 2 selects combo index 1; this
                ' also fires cboType_SelectedIndexChanged, which can clear txtParam before the
                ' next line refills it.
                cboType.SelectedIndex = CInt(.SubItems(3).Text) - 1
                txtLocation.Text = .SubItems(2).Text
                txtParam.Text = .SubItems(4).Text
            End With
        Else
            cmdEdit.Enabled = False
            cmdDelete.Enabled = False
        End If
    End Sub

    Private Sub cmdLocation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLocation.Click
        'Fichier à choisir
        If txtLocation.Text <> "" Then dlgExe.FileName = txtLocation.Text
        Try
            dlgExe.ShowDialog()
        Catch ex As Exception
            ' If showing the dialog throws with the preset name, it is cleared along with the text
            ' box and the dialog is shown again with no preset.
            txtLocation.Text = ""
            dlgExe.FileName = ""
            dlgExe.ShowDialog()
        End Try

        ' A cancelled dialog keeps its preset name, so the text box keeps that location; it
        ' becomes empty only after the failure branch above.
        If dlgExe.FileName <> "" Then txtLocation.Text = dlgExe.FileName
    End Sub

    ''' <summary>
    ''' Requires a name, a location and a type; the new row follows the same five-column layout that
    ''' InitForm reads from Menu.xml.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        If txtName.Text <> "" And txtLocation.Text <> "" And cboType.SelectedIndex >= 0 Then
            With lstMenu.Items.Add(txtName.Text)
                .SubItems.Add(moTrad.Trad("TYPE_" & cboType.SelectedIndex + 1))
                .SubItems.Add(txtLocation.Text)
                ' Stores the 1-based type number, e.g. combo index 2 becomes 3, matching the
                ' TYPE_3 label in column 1.
                .SubItems.Add(cboType.SelectedIndex + 1)
                .SubItems.Add(txtParam.Text)
            End With
        End If
    End Sub

    ''' <summary>
    ''' Overwrites all five columns of the first selected row in place, with the same checks as
    ''' cmdAdd_Click.
    ''' </summary>
    Private Sub cmdEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEdit.Click
        'Edition d'un menu perso
        If lstMenu.SelectedItems.Count > 0 And txtName.Text <> "" And txtLocation.Text <> "" And cboType.SelectedIndex >= 0 Then
            With lstMenu.SelectedItems(0)
                .Text = txtName.Text
                .SubItems(1).Text = moTrad.Trad("TYPE_" & cboType.SelectedIndex + 1)
                .SubItems(2).Text = txtLocation.Text
                .SubItems(3).Text = cboType.SelectedIndex + 1
                .SubItems(4).Text = txtParam.Text
            End With
        End If
    End Sub

    ''' <summary>
    ''' Removes only the row from the list; Menu.xml changes when OK rewrites it.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        If lstMenu.SelectedItems.Count > 0 Then lstMenu.Items.Remove(lstMenu.SelectedItems(0))
    End Sub

    Private Sub lstMenu_Trier(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstMenu.ColumnClick
        Select Case e.Column
            Case 0
                ' First click on a column sets 1, and each later click negates it: 0 → 1 → -1 → 1.
                ' Each column keeps its own direction.
                j = IIf(j = 0, 1, -j)
                lstMenu.ListViewItemSorter = New ListViewItemComparer(0, j, "")
            Case 1
                k = IIf(k = 0, 1, -k)
                lstMenu.ListViewItemSorter = New ListViewItemComparer(1, k, "")
        End Select
    End Sub

    ''' <summary>
    ''' One handler for the three delete buttons; the sender selects which list and parameter name
    ''' are used.
    ''' </summary>
    Private Sub cmdDelSkinDL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelLang.Click, cmdDelSkin.Click, cmdDelSkinDL.Click
        Dim oList As ListBox = Nothing
        Dim sPar As String = ""
        If sender Is cmdDelLang Then
            oList = lstLang
            sPar = "Lang"
        End If
        If sender Is cmdDelSkin Then
            oList = lstSkin
            sPar = "Skin"
        End If
        If sender Is cmdDelSkinDL Then
            oList = lstSkinDL
            sPar = "SkinDL"
        End If
        ' With nothing selected, nothing happens.
        If oList.SelectedItem = Nothing Then
            Exit Sub
        ElseIf oList.SelectedItem.ToString = goPar.Param(sPar) Then
            MessageBox.Show(moTrad.Trad("ERR_DELSKIN"), My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf MessageBox.Show(moTrad.Trad("MSG_DELSKIN", oList.SelectedItem.ToString), My.Application.Info.ProductName, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK Then
            Try
                ' The path is rebuilt with the same Interface\<sPar>_<name> pattern that ListSkin
                ' strips. The list is reloaded only when the delete succeeds; a failure is shown.
                System.IO.Directory.Delete(System.IO.Path.Combine(goPar.Param("AppPath"), "Interface" & "\" & sPar & "_" & oList.SelectedItem.ToString), True)
                ListSkin(oList, sPar)
            Catch ex As Exception
                MessageBox.Show(ex.Message, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Restores default server, port and channel only; nickname, login and password are left as
    ''' they are.
    ''' </summary>
    Private Sub cmdResetTS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdResetTS.Click
        txtTSServer.Text = "ts.racing-community.example"
        txtTSPort.Text = "8767"
        txtTSChannel.Text = "Trackmania"

    End Sub

    ''' <summary>
    ''' Opens the web page through the shell; a failure shows ERR_NOWEB instead of raising.
    ''' </summary>
    Private Sub cmdGoTS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGoTS.Click
        Try
            Process.Start("http://www.goteamspeak.com")
        Catch ex As Exception
            MsgBox(goTrad.Trad("ERR_NOWEB"), MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Creates an active engine from the text boxes and adds it to both clsWiki.SearchList and
    ''' lstSearch, with the row's Tag pointing to the same object.
    ''' </summary>
    Private Sub cmdAdd_Search_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAdd_Search.Click
        If txtSearchEngine.Text = "" Then Exit Sub

        Try

            Dim oWiki As New clsWiki
            oWiki.Name = txtSearchEngine.Text
            oWiki.SearchTitle = txtURLTitle.Text
            oWiki.SearchFullText = txtURLFull.Text
            oWiki.Active = True
            oWiki.AutoAddTM = chkAutoTM.Checked
            clsWiki.SearchList.Add(oWiki)
            Dim oItem As New ListViewItem(oWiki.Name)
            oItem.Checked = oWiki.Active
            oItem.Tag = oWiki
            lstSearch.Items.Add(oItem)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Needs exactly one selected row; changes the clsWiki in its Tag, which is the SearchList
    ''' entry, then copies the new name to the row text.
    ''' </summary>
    Private Sub cmdEdit_Search_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEdit_Search.Click
        If txtSearchEngine.Text <> "" And lstSearch.SelectedItems.Count = 1 Then
            Try
                Dim oWiki As clsWiki = lstSearch.SelectedItems(0).Tag
                oWiki.Name = txtSearchEngine.Text
                oWiki.SearchTitle = txtURLTitle.Text
                oWiki.SearchFullText = txtURLFull.Text
                oWiki.AutoAddTM = chkAutoTM.Checked
                lstSearch.SelectedItems(0).Text = oWiki.Name
            Catch ex As Exception

            End Try
        End If
    End Sub

#End Region 'Methodes
End Class
