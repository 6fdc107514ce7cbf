' Builds a maniacode XML script from a list of dropped files through a tabbed wizard form, uploads
' it and optionally registers it. Each file dropped on lstFile carries a clsMCItem in its Tag,
' which ctrlMCItem edits and validates. The details tab holds the script name, optional start and
' end messages and, when registering, a price split among beneficiary logins in lstBenef.
' cmdGo_Click runs the steps in a fixed order: checks, FTP upload of local files, XML creation
' under DataPath\Temp, script upload, then registration through RunNadeoScript or a manual
' fallback. The chain stops at the first step that returns False. msURL and msFTP are rebuilt at
' the start of each run and shared by the steps after it.
Option Explicit On

Imports System.Xml
Imports System.IO
Imports System.Collections.ObjectModel

Imports TMComLib
Imports TMComLib.Game
Imports TMComLib.Types
Imports DRABETRO.Data

Public Class frmManiaCode

  Private moTrad As Traductor
  Private moTMU As TMGame = CType(goGames.Item("TMU"), TMGame)
  ''' <summary>
  ''' Login text of the fixed beneficiary row that takes a tenth of the price; selecting that row
  ''' neither loads it into the edit boxes nor lets it be deleted.
  ''' </summary>
  Private Const csNadeo As String = "Nadeo"

  ''' <summary>
  ''' Public HTTP base and FTP target for the current Go run, each with the optional txtFTPSub
  ''' folder appended.
  ''' </summary>
  Private msURL As String
  Private msFTP As String

  Public Sub New()
    ' tout appel est requis par le Concepteur Windows Form.
    InitializeComponent()

    ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
    Call InitForm()


  End Sub

  Private Sub InitForm()
    Call InitTrad(moTrad, Me, "Lang_ManiaCode.xml")
    Call clsWiki.SetHelp(lnkHelp, "ManiaCode Wizard")

    Me.Panel1.BackgroundImage = Image.FromFile(goListImg("BAN_MANIACODE"))

    ' The two pages stay in the designer but are taken out of the control, so ChangeTab's page
    ' count and navigation never reach them.
    Me.tabCtrl.TabPages.Remove(tabURL)
    Me.tabCtrl.TabPages.Remove(tabIndexPage)

    Me.AllowDrop = True
    lstFile.AllowDrop = True

    'Init des rubriques
    Call ChangeTab(Nothing, Nothing)
    Call chkMsg(Me.chkMsgStart, Nothing)
    Call chkMsg(Me.chkMsgEnd, Nothing)
    Call txtMCName_TextChanged(Nothing, Nothing)
    ' A starting price of 10 lets RecalculateCoppers fill the beneficiary list at once: 1 to
    ' csNadeo and 9 to the user's login, if one is set.
    Me.txtPrice.Text = CStr(10)
    Call RecalculateCoppers()
    ' Registration needs a stored login, so without one the form stays in no-registration mode and
    ' the box cannot be unchecked.
    Me.chkNoReg.Checked = (goPar.Param("TMULogin") = "")
    Me.chkNoReg.Enabled = (goPar.Param("TMULogin") <> "")

    Me.lblFTP.Text = goPar.Param("FTPSrv") & "/" & goPar.Param("FTPPath") & "/"
    Me.ctrlMCItem.Init()
  End Sub

#Region "Navigation"
  ''' <summary>
  ''' One handler serves both buttons and the tab control. Next and Back move one page, clamped to
  ''' the first and last pages. Setting SelectedIndex raises SelectedIndexChanged, which runs this
  ''' again with the tab control as sender and only refreshes which buttons are enabled.
  ''' </summary>
  Private Sub ChangeTab(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click, cmdBack.Click, tabCtrl.SelectedIndexChanged
    Dim iNewTab As Integer = tabCtrl.SelectedIndex
    Dim iMin As Integer = 0
    Dim iMax As Integer = tabCtrl.TabPages.Count - 1

    If sender Is Me.cmdNext Then iNewTab += 1
    If sender Is Me.cmdBack Then iNewTab -= 1

    If iNewTab < iMin Then iNewTab = iMin
    If iNewTab > iMax Then iNewTab = iMax

    Me.cmdBack.Enabled = (iNewTab > iMin)
    Me.cmdNext.Enabled = (iNewTab < iMax)

    If (sender Is Me.cmdNext) Or (sender Is Me.cmdBack) Then
      Me.tabCtrl.SelectedIndex = iNewTab
    End If
  End Sub

#End Region

#Region "File tab"
  Private Sub e_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstFile.DragEnter
    ' Every drag is offered as a copy; the drop handler only acts on file lists.
    e.Effect = DragDropEffects.Copy
  End Sub

  Private Sub e_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstFile.DragDrop
    Dim sFile As String
    Dim oItem As ListViewItem

    Me.Cursor = Cursors.WaitCursor

    ' Each dropped path becomes its own row, so a file dropped twice gets two rows. The empty
    ' second column is the status cell that ChangeStatus fills in.
    If e.Data.GetDataPresent(DataFormats.FileDrop) Then
      oItem = Nothing
      For Each sFile In e.Data.GetData(DataFormats.FileDrop)
        oItem = Me.AddFile(sFile)
        oItem.SubItems.Add("")
        Me.lstFile.Items.Add(oItem)
        ' Selecting the new row raises SelectedIndexChanged, which loads the first selected row's
        ' clsMCItem into ctrlMCItem.
        oItem.Selected = True
      Next
    End If
    Me.Cursor = Cursors.Default
  End Sub

  Private Function AddFile(ByVal sFile As String) As ListViewItem
    Dim oItem As ListViewItem = New ListViewItem

    oItem.Text = sFile
    ' The Tag is the only link between a row and its file data; PCheckFiles, PUploadFiles and
    ' PCreateManiaCode all read it back from here.
    oItem.Tag = New clsMCItem(sFile, "TMU")
    Return oItem
  End Function

  Private Sub DoMap(ByVal sMap As String)
    Dim oMap As clsMap = New clsMap(sMap)
    Dim oDep As clsDep

    ' Shows one message box per dependency of the map whose Presence for the "TMU" game is
    ' ciNoPresent.
    For Each oDep In oMap.Deps
      If oDep.Presence(CType(goGames.Item("TMU"), TMGame)) = DepPresence.ciNoPresent Then
        MsgBox(oDep.sFile)
      End If
    Next
  End Sub

  Private Sub lstFile_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstFile.SelectedIndexChanged
    If lstFile.SelectedItems.Count > 0 Then
      Me.ctrlMCItem.MCItem = CType(lstFile.SelectedItems(0).Tag, clsMCItem)
    End If
  End Sub

  Private Sub ChangeStatus(ByVal bOK As Boolean) Handles ctrlMCItem.UpdateStatut
    ' Runs when ctrlMCItem raises UpdateStatut and writes the translated OK or KO text into the
    ' status column of the selected row.
    Me.lstFile.SelectedItems(0).SubItems(1).Text = CStr(IIf(bOK, moTrad.Trad("LAB_OK"), moTrad.Trad("LAB_KO")))
  End Sub

#End Region

#Region "Details tab"
  Private Sub chkMsg(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMsgStart.CheckedChanged, chkMsgEnd.CheckedChanged
    Dim oChk As CheckBox = CType(sender, CheckBox)
    Dim oTxt As TextBox = Nothing

    If oChk Is Me.chkMsgStart Then oTxt = Me.txtMsgStart
    If oChk Is Me.chkMsgEnd Then oTxt = Me.txtMsgEnd

    ' Unchecking disables the box and clears it, so PCreateManiaCode adds no message for that box.
    oTxt.Enabled = oChk.Checked

    If Not oTxt.Enabled Then oTxt.Text = ""
  End Sub

  Private Sub chkNoReg_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkNoReg.CheckedChanged
    ' Without registration no price or split is sent, so the price, Calc and beneficiary controls
    ' are disabled.
    Me.txtPrice.Enabled = Not Me.chkNoReg.Checked
    Me.cmdCalc.Enabled = Not Me.chkNoReg.Checked
    Me.grpBenef.Enabled = Not Me.chkNoReg.Checked
  End Sub

  Private Sub lnkLogin_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkLogin.LinkClicked
    Dim oFrm As Form = Nothing

    ' Opens the options dialog on page 1. When it closes, the login is read again so the
    ' registration box matches the new setting.
    oFrm = New frmOptions(1)
    oFrm.ShowDialog()
    oFrm.Dispose()
    oFrm = Nothing

    Me.chkNoReg.Checked = (goPar.Param("TMULogin") = "")
    Me.chkNoReg.Enabled = (goPar.Param("TMULogin") <> "")
  End Sub


  Private Sub txtMCName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMCName.TextChanged
    If Me.txtMCName.Text = "" Then
      Me.lblMCFileName.Text = ""
    Else
      ' Shows the file name the script will get. The same name is used for the Temp file, the FTP
      ' target and the registration.
      Me.lblMCFileName.Text = Me.txtMCName.Text & ".xml"
    End If
  End Sub


#End Region

#Region "Registering"
  Private Sub SetCoppers(ByVal sLogin As String, ByVal iCoppers As Integer)
    Dim oItem As ListViewItem

    ' Logins match without regard to case. An existing row only has its amount replaced, so each
    ' login appears at most once.
    For Each oItem In lstBenef.Items
      If sLogin.ToLower = oItem.Text.ToLower Then
        'Modification de la valeur
        oItem.SubItems(1).Text = CStr(iCoppers)
        Exit Sub
      End If
    Next

    'Ajout si non trouvé
    oItem = lstBenef.Items.Add(sLogin)
    oItem.SubItems.Add(CStr(iCoppers))
  End Sub

  Private Sub cmdMCAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMCAdd.Click
    If IsNumeric(txtMCIncome.Text) Then
      ' IsNumeric accepts decimals, which CInt rounds to even: "2.5" becomes 2 and "3.5" becomes
      ' 4. Adding or changing a row does not re-split the price; Calc or Go does that.
      SetCoppers(txtMCLogin.Text, CInt(txtMCIncome.Text))
    End If
  End Sub

  Private Sub lstBenef_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstBenef.SelectedIndexChanged
    If lstBenef.SelectedItems.Count > 0 Then
      ' The csNadeo row is left out of the edit boxes, so it can only be changed by
      ' RecalculateCoppers.
      If lstBenef.SelectedItems(0).Text = csNadeo Then Exit Sub
      txtMCLogin.Text = lstBenef.SelectedItems(0).Text
      txtMCIncome.Text = lstBenef.SelectedItems(0).SubItems(1).Text
      cmdMCDelete.Enabled = True
    End If
  End Sub

  Private Sub cmdCalc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCalc.Click
    PCheckPrice()
  End Sub

  ''' <summary>
  ''' Calc, and Go before registering: False, with its message, when the price or the split fails.
  ''' </summary>
  Private Function PCheckPrice() As Boolean
    ' A price that is not a number or is above 500 is rejected before any split is computed.
    If Not IsNumeric(txtPrice.Text) OrElse CDbl(txtPrice.Text) > 500 Then
      MsgBox(moTrad.Trad("ERR_PRICE"), MsgBoxStyle.Critical)
      Return False
    ElseIf Not RecalculateCoppers() Then
      MsgBox(moTrad.Trad("ERR_BENEF"), MsgBoxStyle.Critical)
      Return False
    End If
    Return True
  End Function

  Private Function RecalculateCoppers() As Boolean
    ' Callers must first make sure the price is numeric, since CInt throws on other text.
    ' PCheckPrice does this before calling.
    Dim iPrice As Integer = CInt(txtPrice.Text)
    ' One tenth, rounded up: a price of 25 gives 2.5, so 3; a price of 10 gives 1.
    Dim iNadeo As Integer = CInt(Math.Ceiling(iPrice / 10))
    Dim iLogin As Integer = iPrice
    Dim oItem As ListViewItem

    ' The csNadeo row is reset before the loop, because the loop subtracts it. Otherwise a total
    ' raised by an earlier no-login run would be subtracted.
    SetCoppers(csNadeo, iNadeo)

    For Each oItem In lstBenef.Items
      ' The user's own row gets the remainder, so its old amount is not subtracted. With a price
      ' of 25 and "bob" at 10, the remainder is 25 - 3 - 10 = 12.
      If Not oItem.Text.ToLower = goPar.Param("TMULogin").ToLower Then
        iLogin -= CInt(oItem.SubItems(1).Text)
      End If
    Next

    If goPar.Param("TMULogin") <> "" Then
      SetCoppers(goPar.Param("TMULogin"), iLogin)
    Else
      ' With no login stored, the remainder goes to the csNadeo row instead: 3 + 12 = 15 in the
      ' same example.
      SetCoppers(csNadeo, iNadeo + iLogin)
    End If

    ' A negative remainder means the shares exceed the price. For example, a price of 10 with
    ' "bob" at 20 leaves 10 - 1 - 20 = -11. The row keeps that value and the function returns
    ' False.
    Return (iLogin >= 0)
  End Function

  Private Sub cmdMCDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMCDelete.Click
    If lstBenef.SelectedItems.Count > 0 Then
      If lstBenef.SelectedItems(0).Text = csNadeo Then Exit Sub
      lstBenef.Items.Remove(lstBenef.SelectedItems(0))
    End If
  End Sub
#End Region

#Region "Go"

  Private Sub cmdGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGo.Click

    lstRes.Items.Clear()

    ' Built before the checks so that every later step uses the same folder.
    msURL = goPar.Param("HTTPPath") & IIf(txtFTPSub.Text = "", "", "/" & txtFTPSub.Text)
    msFTP = goPar.Param("FTPSrv") & "/" & goPar.Param("FTPPath") & IIf(txtFTPSub.Text = "", "", "/" & txtFTPSub.Text)


    ' Each step shows or logs its own failure, so here the chain just stops. Registration is tried
    ' only after the script is on the server.
    If Not PVariousChecks() Then Exit Sub
    If Not PCheckFiles() Then Exit Sub
    If Not PUploadFiles() Then Exit Sub
    If Not PCreateManiaCode() Then Exit Sub
    If Not PUploadMC() Then Exit Sub

    If Not chkNoReg.Checked Then
      If PRegisterMC() Then
        MsgBox(moTrad.Trad("MSG_OK", txtMCName.Text), MsgBoxStyle.Information)
      Else
        MsgBox(moTrad.Trad("ERR_REG"), MsgBoxStyle.Critical)
        ' A failed online registration falls back to the manual route with the same URL.
        Call PNotRegisterMC()
      End If
    Else
      PNotRegisterMC()
    End If
  End Sub

  Private Function PVariousChecks() As Boolean
    ' The script name is needed in every case, because it names the Temp file, the upload target
    ' and the registration.
    If txtMCName.Text = "" Then
      MsgBox(moTrad.Trad("ERR_NAME"), MsgBoxStyle.Critical)
      Return False
    ElseIf chkNoReg.Checked Then
      Return True
    ElseIf Not PCheckPrice() Then
      ' The price is checked and split again as Calc does, so the price registered and the
      ' shares sent always match, even when Calc was not pressed after an edit.
      Return False
    Else
      Return True
    End If
  End Function

  Private Function PCheckFiles() As Boolean
    Dim oItem As ListViewItem
    Dim oFile As clsMCItem

    ' Any row whose clsMCItem is not marked OK stops the run before anything is uploaded.
    For Each oItem In lstFile.Items
      oFile = CType(oItem.Tag, clsMCItem)
      If Not oFile.bOK Then
        MsgBox(moTrad.Trad("ERR_FILE", oFile.Name), MsgBoxStyle.Critical)
        Return False
      End If
    Next

    Return True
  End Function


  Private Function PUploadFiles() As Boolean
    Dim oItem As ListViewItem
    Dim oFile As clsMCItem

    Dim oLog As Log = New Log("ManiaCode Wizard", "Upload files")

    Dim bTest As Boolean = True
    For Each oItem In lstFile.Items
      oFile = CType(oItem.Tag, clsMCItem)
      ' Only items in Disque mode are uploaded. Once the user answers No after a failure, bTest is
      ' False, and every later file is only logged as skipped.
      If (oFile.Mode = eModeLocation.Disque) And bTest Then
        'Fichier à uploader
        Try
          Me.PUpload(oFile.FullPath, msFTP & "/" & oFile.Name)
          oLog.Info("File uploaded : {0}", oFile.FullPath)
        Catch ex As Exception
          oLog.Info("File NOT uploaded (failure) : {0}", oFile.FullPath)
          ' Yes keeps going and the run can still succeed without that file. No makes the function
          ' return False, which stops the Go chain.
          bTest = (MsgBoxResult.Yes = MsgBox(moTrad.Trad("ERR_UPLOAD", oFile.FullPath), MsgBoxStyle.Critical Or MsgBoxStyle.YesNo))
        End Try
      Else
        'Fichier déjà sur le FTP
        oLog.Info("File skipped : {0}", oFile.FullPath)
      End If
    Next

    If bTest Then
      ' Log success 
      oLog.Success()
      ' Return 
      Return True
    Else
      ' Log cancelled 
      oLog.Cancelled("Use cancelled")
      ' Return 
      Return False
    End If
  End Function

  Private Function PCreateManiaCode() As Boolean
    Dim oDoc As XmlDocument = New XmlDocument
    Dim oNode As XmlNode = Nothing
    Dim oNode2 As XmlNode = Nothing
    Dim oItem As ListViewItem
    Dim oFile As clsMCItem

    Dim oLog As Log = New Log("ManiaCode Wizard", "ManiaCode Creation")

    Try
      ' Log info 
      oLog.Info("Creating header")
      ' # Create file 
      ' ## Create declaration 
      Dim pi As XmlProcessingInstruction = oDoc.CreateProcessingInstruction("xml", "version=""1.0"" encoding=""utf-8""")
      oDoc.AppendChild(pi)
      ' ## Create start node 
      Dim oStart As XmlNode = oDoc.CreateNode(XmlNodeType.Element, "maniacode", "")
      oDoc.AppendChild(oStart)
      ' # Add instructions 
      ' ## Start message 
      If Me.chkMsgStart.Checked And Me.txtMsgStart.Text <> "" Then
        oLog.Info("Start message")
        oNode = oDoc.CreateNode(XmlNodeType.Element, "show_message", "")
        oStart.AppendChild(oNode)
        oNode2 = oDoc.CreateNode(XmlNodeType.Element, "message", "")
        oNode2.InnerText = Me.txtMsgStart.Text
        oNode.AppendChild(oNode2)
      End If
      ' ## Calculate files to add 
      For Each oItem In Me.lstFile.Items
        oFile = CType(oItem.Tag, clsMCItem)
        ' ## Only add files in nadeo collection 
        If oFile.Mode = eModeLocation.VaPasFaireLeCon Then
          ' ## Do not send files besides nadeo collections 
        Else
          ' Only the first resource type decides the element. Maps give install_track, replays and
          ' ghosts give install_replay, and the listed skin-like types give install_skin. Any
          ' other type is only logged and left out.
          Select Case oFile.Ress.TypeShortList(0)
            Case "MAP"
              oLog.Info("Adding {0} : {1}", oFile.Ress.TypeShortList(0), oFile.Name)
              ' ## Install track 
              oNode = oDoc.CreateNode(XmlNodeType.Element, "install_track", "")
              oStart.AppendChild(oNode)
              ' ### Map name 
              oNode2 = oDoc.CreateNode(XmlNodeType.Element, "name", "")
              oNode2.InnerText = oFile.Name
              oNode.AppendChild(oNode2)
              ' ### Map URL 
              oNode2 = oDoc.CreateNode(XmlNodeType.Element, "url", "")
              ' The url value is whatever clsMCItem's default member returns for msURL, the same
              ' base the files were uploaded under.
              oNode2.InnerText = oFile(Me.msURL)
              oNode.AppendChild(oNode2)
            Case "REPLAY", "GHOST"
              oLog.Info("Adding {0} : {1}", oFile.Ress.TypeShortList(0), oFile.Name)
              ' ## Install track 
              oNode = oDoc.CreateNode(XmlNodeType.Element, "install_replay", "")
              oStart.AppendChild(oNode)
              ' ### Map name 
              oNode2 = oDoc.CreateNode(XmlNodeType.Element, "name", "")
              oNode2.InnerText = oFile.Name
              oNode.AppendChild(oNode2)
              ' ### URL 
              oNode2 = oDoc.CreateNode(XmlNodeType.Element, "url", "")
              oNode2.InnerText = oFile(Me.msURL)
              oNode.AppendChild(oNode2)
            Case "AIRSHIP", "YACHT", "BUILD", "CARGO", "FLAT", _
                 "INFLATABLE", "MOD", "PANEL", "SHOP", "SIGN", _
                 "SKIN", "SKIN_3D", "AVATAR", "MT_SND", _
                 "MUSIC", "MT_IMG"
              oLog.Info("Adding {0} : {1}", oFile.Ress.TypeShortList(0), oFile.Name)

              ' ## Install skin 
              Dim oTMU As TMGame = CType(goGames("TMU"), TMGame)

              oNode = oDoc.CreateNode(XmlNodeType.Element, "install_skin", "")
              oStart.AppendChild(oNode)
              ' ### Map name 
              oNode2 = oDoc.CreateNode(XmlNodeType.Element, "name", "")
              oNode2.InnerText = oFile.Name
              oNode.AppendChild(oNode2)
              ' ### Map path 
              oNode2 = oDoc.CreateNode(XmlNodeType.Element, "file", "")
              ' install_skin also needs the target file path. It is taken from the "TMU" type
              ' definition, using the first environment of the resource and an empty middle
              ' argument.
              oNode2.InnerText = oTMU.TypeGet(CStr(oFile.Ress.TypeShortList(0))).Path(oFile.Ress.EnvShortList(0), "", oFile.Name)
              oNode.AppendChild(oNode2)
              ' ### Map URL 
              oNode2 = oDoc.CreateNode(XmlNodeType.Element, "url", "")
              oNode2.InnerText = oFile(Me.msURL)
              oNode.AppendChild(oNode2)
            Case Else
              oLog.Info("Type {0} not supported : {1}", oFile.Ress.TypeShortList(0), oFile.Name)
          End Select
        End If
      Next
      ' ## End message 
      If Me.chkMsgEnd.Checked And Me.txtMsgEnd.Text <> "" Then
        oLog.Info("End message")
        oNode = oDoc.CreateNode(XmlNodeType.Element, "show_message", "")
        oStart.AppendChild(oNode)
        oNode2 = oDoc.CreateNode(XmlNodeType.Element, "message", "")
        oNode2.InnerText = Me.txtMsgEnd.Text
        oNode.AppendChild(oNode2)
      End If
      ' # Save file 
      oLog.Info("File saved in {0}", "Temp\" & txtMCName.Text & ".xml")
      ' Saved under DataPath\Temp with the script name. PUploadMC reads this exact path, so the
      ' two must stay in step.
      oDoc.Save(Path.Combine(goPar.Param("DataPath"), "Temp\" & txtMCName.Text & ".xml"))
      oDoc = Nothing


      ' Log success 
      oLog.Success()
      ' Return 
      Return True
    Catch ex As Exception
      ' Log 
      oLog.Failure(ex)
      ' User Message 
      MsgBox(moTrad.Trad("ERR_MCCREATE"), MsgBoxStyle.Critical)
      ' Return 
      Return False
    End Try
  End Function

  Private Function PUploadMC() As Boolean
    Dim oLog As Log = New Log("ManiaCode Wizard", "Upload ManiaCode script")

    oLog.Info("Uploading to {0}", msFTP & "/" & txtMCName.Text & ".xml")

    Try
      ' The upload goes to the same FTP folder as the files, and the script's public URL is built
      ' from the matching HTTP folder.
      Call Me.PUpload(Path.Combine(goPar.Param("DataPath"), "Temp\" & txtMCName.Text & ".xml"), msFTP & "/" & txtMCName.Text & ".xml")

      ' Log success 
      oLog.Success()
      ' Return 
      Return True
    Catch ex As Exception
      ' Log 
      oLog.Failure(ex)
      ' User Message 
      MsgBox(moTrad.Trad("ERR_MCUPLOAD"), MsgBoxStyle.Critical)
      ' Return 
      Return False
    End Try
  End Function

  Private Function PRegisterMC() As Boolean
    Dim oLog As Log = New Log("ManiaCode Wizard", "Register ManiaLink")
    Dim oItem As ListViewItem

    ' ## Delete manialink 
    Dim sScript As String
    Dim aAnswerDel As Object()
    Dim aAnswerSave As Object()
    Dim aAnswerSetPlayer As Object()
    Dim sURL As String
    Dim nSaveReturnCode As Object
    Dim nPlayerReturnCode As Object

    Try
      oLog.Info("Deleting ManiaLink")
      ' # Create Nadeo script 
      sScript = "deleteManiaLink.php?manialink={0}&login={1}&ccode={2}"
      ' Any earlier registration under this name is removed first. Its answer is not checked; only
      ' an exception stops the registration.
      aAnswerDel = RunNadeoScript(String.Format(sScript, txtMCName.Text, goPar.Param("TMULogin"), goPar.Param("TMUCCode"))).Split(CChar(";"))
    Catch ex As Exception
      ' Err 
      oLog.Failure(ex)
      Return False
    End Try

    Try
      oLog.Info("Registering ManiaLink")

      ' # Url of ManiaCode 
      sURL = goPar.Param("HTTPPath") & IIf(txtFTPSub.Text = "", "", "/" & txtFTPSub.Text) & "/" & txtMCName.Text & ".xml"
      ' # Upload Nadeo script 
      sScript = "saveManiaLink.php?manialink={0}&login={1}&ccode={2}&ismaniacode=1&url={3}&copperscost={4}"
      ' The script's public URL is encoded before it goes in the query string. The price is sent
      ' as the text in txtPrice, which PCheckPrice has already validated.
      aAnswerSave = RunNadeoScript(String.Format(sScript, txtMCName.Text, goPar.Param("TMULogin"), goPar.Param("TMUCCode"), PURLEncode(sURL), txtPrice.Text)).Split(CChar(";"))
      ' # Get return code 
      nSaveReturnCode = aAnswerSave(0)
      ' # Register OK 
      If nSaveReturnCode = 0 Then
        oLog.Info("Registering OK")
        ' # Registration failure 
      ElseIf (nSaveReturnCode = 2) Or _
            (nSaveReturnCode = 6) Then
        MsgBox(moTrad.Trad("ERR_NADEO_SAVE_" & aAnswerSave(0)), MsgBoxStyle.Critical)
        oLog.Cancelled("Registration failure : " & moTrad.Trad("ERR_NADEO_SAVE_" & aAnswerSave(0)))
        Return False
      Else
        oLog.Cancelled("Registration failure : Nadeo return code = " & aAnswerSave(0))
        Return False
      End If
    Catch ex As Exception
      ' Err 
      oLog.Failure(ex)
      Return False
    End Try

    ' ## Do beneficial players 
    For Each oItem In Me.lstBenef.Items
      ' Compared in lower case, so the csNadeo row is skipped. Rows with a zero or negative share
      ' are skipped too; the user's own row is sent when positive.
      If (oItem.Text.ToLower <> "nadeo") And (CDbl(oItem.SubItems(1).Text) > 0) Then
        Try
          oLog.Info("Set beneficial player : " & oItem.Text)
          ' # Upload Nadeo script 
          sScript = "saveManiaCodePlayer.php?maniacode={0}&login={1}&ccode={2}&beneficial={3}&coppersbonus={4}"
          aAnswerSetPlayer = RunNadeoScript(String.Format(sScript, txtMCName.Text, goPar.Param("TMULogin"), goPar.Param("TMUCCode"), oItem.Text, oItem.SubItems(1).Text)).Split(CChar(";"))
          ' # Get return code 
          nPlayerReturnCode = aAnswerSetPlayer(0)
          ' # Save OK 
          If nPlayerReturnCode = 0 Then
            oLog.Info("Benficial player OK")
            ' # Save beneficial failure 
          ElseIf (nPlayerReturnCode = 2) Or _
           (nPlayerReturnCode = 5) Then
            MsgBox(moTrad.Trad("ERR_NADEO_PLAYER_" & aAnswerSetPlayer(0)), MsgBoxStyle.Critical)
            oLog.Cancelled("Benficial player : " & moTrad.Trad("ERR_NADEO_PLAYER_" & aAnswerSetPlayer(0)))
            Return False
          Else
            oLog.Info("Benficial player : Nadeo return code = " & aAnswerSetPlayer(0))
            Return False
          End If
        Catch ex As Exception
          ' Err 
          oLog.Failure(ex)
          Return False
        End Try
      End If
    Next

    Return True

  End Function

  Private Sub PNotRegisterMC()
    Dim oLog As Log = New Log("ManiaCode Wizard", "Manual Registration")
    Dim sURL As String
    Dim sReturn As String

    sURL = goPar.Param("HTTPPath") & IIf(txtFTPSub.Text = "", "", "/" & txtFTPSub.Text) & "/" & txtMCName.Text & ".xml"
    ' Log info 
    oLog.Info("Register {0}", sURL)
    ' An empty answer, from Cancel or a cleared box, counts as cancelling. Otherwise the built
    ' URL, not the edited text, goes to the clipboard.
    sReturn = InputBox(moTrad.Trad("MSG_NOREG"), "", sURL)
    If sReturn <> "" Then
      Clipboard.SetText(sURL)
      Try
        ' Opened with the shell's default handler. Failure to start a browser is reported, but the
        ' URL is already copied.
        Process.Start("https://www.trackmania.com/tmu-playerpage/")
        oLog.Success()
      Catch ex As Exception
        MsgBox(moTrad.Trad("ERR_NOWEB"), MsgBoxStyle.Critical)
        oLog.Failure(ex)
      End Try
    Else
      oLog.Cancelled("User cancel")
    End If
  End Sub

  Private Sub lnkFTP_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkFTP.LinkClicked
    Dim oFrm As Form = Nothing

    ' Opens the options dialog on page 9, then refreshes the FTP label from the saved settings.
    oFrm = New frmOptions(9)
    oFrm.ShowDialog()
    oFrm.Dispose()
    oFrm = Nothing

    Me.lblFTP.Text = goPar.Param("FTPSrv") & "/" & goPar.Param("FTPPath") & "/"
  End Sub

#End Region

#Region "Utils"

  Private Sub AddMsg(ByVal sMsg As String, ByVal ParamArray tabPar() As String)
    ' Adds the translated message and selects it, so the result list scrolls to the newest line.
    Dim iRes As Integer = lstRes.Items.Add(moTrad.Trad(sMsg, tabPar))
    lstRes.SelectedIndex = iRes
  End Sub

  Private Sub PUpload(ByVal sFile As String, ByVal sURL As String)
    Try
      ' On failure, one more attempt is made after 200 ms. A second failure, or a cancel in the
      ' progress dialog, propagates to the caller, where it is reported per file or per script.
      My.Computer.Network.UploadFile(sFile, sURL, goPar.Param("FTPUser"), goPar.Param("FTPPwd"), True, 3000, Microsoft.VisualBasic.FileIO.UICancelOption.ThrowException)
    Catch ex As OperationCanceledException
      Throw
    Catch ex As Exception
      Call System.Threading.Thread.Sleep(200)

      ' The retry uses the same arguments: progress dialog shown and a 3000 ms timeout.
      My.Computer.Network.UploadFile(sFile, sURL, goPar.Param("FTPUser"), goPar.Param("FTPPwd"), True, 3000, Microsoft.VisualBasic.FileIO.UICancelOption.ThrowException)
    End Try
  End Sub
#End Region

End Class
