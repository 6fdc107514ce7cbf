''' <summary>
''' A user control that displays one clsMCItem and lets the user choose its location mode, type and
''' environment. Setting MCItem redraws the controls through DisplayItem. Each radio-button or combo
''' change writes back to the item (combos by rerunning Ress.Analyse) and then redraws again.
''' DisplayItem detaches the change handlers while it sets controls, so its own updates do not feed
''' back into the item. Init is expected before use, and every redraw raises UpdateStatut.
''' </summary>
Public Class usrMCItem
    ''' <summary>
    ''' The item being shown; the event handlers below dereference it, so they rely on MCItem having
    ''' been set.
    ''' </summary>
    Private moMCItem As clsMCItem
    Private moTrad As DRABETRO.Data.Traductor

    Public Sub Init()
        ' Loads this control's translations into moTrad, though the combo captions below are
        ' translated through goTrad.
        AppGlobals.InitTrad(moTrad, Me, "Lang_ManiaWiz.xml")
        lblFile.Text = ""
    End Sub

    Public Property MCItem() As clsMCItem
        Get
            Return moMCItem
        End Get
        Set(ByVal value As clsMCItem)
            moMCItem = value
            ' Assigning Nothing leaves the previous display in place, because DisplayItem exits
            ' early.
            DisplayItem()

        End Set
    End Property

    Private Sub DisplayItem()
        If moMCItem Is Nothing Then Exit Sub

        ' Without detaching, the Checked and SelectedIndex assignments below would run the
        ' handlers, which rewrite the item and call DisplayItem recursively.
        RemoveHandler optLocator.CheckedChanged, AddressOf opt_CheckedChanged
        RemoveHandler optUpload.CheckedChanged, AddressOf opt_CheckedChanged
        RemoveHandler optURL.CheckedChanged, AddressOf opt_CheckedChanged
        RemoveHandler optIgnore.CheckedChanged, AddressOf opt_CheckedChanged

        RemoveHandler cboType.SelectedIndexChanged, AddressOf cboType_SelectedIndexChanged
        RemoveHandler cboEnv.SelectedIndexChanged, AddressOf cboEnv_SelectedIndexChanged

        ' Only the URLSimple mode leaves txtURL editable; the Locateur mode shows the locator URL
        ' read-only.
        Select Case moMCItem.Mode
            Case eModeLocation.Locateur
                txtURL.Text = moMCItem.LocatorURL
                txtURL.Enabled = False
                optLocator.Checked = True
            Case eModeLocation.Disque
                txtURL.Text = ""
                txtURL.Enabled = False
                optUpload.Checked = True
            Case eModeLocation.URLSimple
                txtURL.Text = moMCItem.UserURL
                txtURL.Enabled = True
                optURL.Checked = True
            Case eModeLocation.VaPasFaireLeCon
                txtURL.Text = ""
                txtURL.Enabled = False
                optIgnore.Checked = True
        End Select

        lblFile.Text = moMCItem.Name

        ' The locator option is offered only when the item has a non-empty locator URL.
        If moMCItem.LocatorURL = "" Then optLocator.Enabled = False Else optLocator.Enabled = True

        ' Both lists are rebuilt from Ress on every redraw, so earlier selections are lost unless
        ' a list has exactly one entry, which is then auto-selected without triggering Analyse.
        cboType.Items.Clear()
        cboEnv.Items.Clear()
        Dim sItem As String
        For Each sItem In moMCItem.Ress.TypeShortList
            cboType.Items.Add(New GenericItem(sItem, goTrad.Trad("TYPE_" & sItem)))
        Next
        If cboType.Items.Count = 1 Then cboType.SelectedIndex = 0
        For Each sItem In moMCItem.Ress.EnvShortList
            cboEnv.Items.Add(New GenericItem(sItem, goTrad.Trad("ENV_" & sItem)))
        Next
        If cboEnv.Items.Count = 1 Then cboEnv.SelectedIndex = 0

        ' Reports the item's bOK state to the container after each redraw.
        RaiseEvent UpdateStatut(moMCItem.bOK)

        AddHandler optLocator.CheckedChanged, AddressOf opt_CheckedChanged
        AddHandler optUpload.CheckedChanged, AddressOf opt_CheckedChanged
        AddHandler optURL.CheckedChanged, AddressOf opt_CheckedChanged
        AddHandler optIgnore.CheckedChanged, AddressOf opt_CheckedChanged

        AddHandler cboType.SelectedIndexChanged, AddressOf cboType_SelectedIndexChanged
        AddHandler cboEnv.SelectedIndexChanged, AddressOf cboEnv_SelectedIndexChanged

    End Sub
    Private Sub cmdDL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDL.Click

    End Sub

    ''' <summary>
    ''' Shared by the four radio buttons. Only the button becoming checked acts, so the one being
    ''' unchecked causes no extra redraw.
    ''' </summary>
    Private Sub opt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim rbChanged As RadioButton
        rbChanged = DirectCast(sender, RadioButton)
        If rbChanged.Checked Then
            If rbChanged Is optLocator Then
                moMCItem.Mode = eModeLocation.Locateur
            End If
            If rbChanged Is optUpload Then
                moMCItem.Mode = eModeLocation.Disque
            End If
            If rbChanged Is optURL Then
                moMCItem.Mode = eModeLocation.URLSimple
            End If
            If rbChanged Is optIgnore Then
                moMCItem.Mode = eModeLocation.VaPasFaireLeCon
            End If
            DisplayItem()
        End If
    End Sub

    Private Sub cmdReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReset.Click
        ' Reanalyses with empty type and environment keys, which clears both choices.
        moMCItem.Ress.Analyse(True, "", "")
        DisplayItem()
    End Sub

    Private Sub cboType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A new type is analysed with an empty environment key.
        moMCItem.Ress.Analyse(True, DirectCast(cboType.SelectedItem, GenericItem).ToKey, "")
        DisplayItem()
    End Sub

    Private Sub cboEnv_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Combines the currently selected type key with the chosen environment key.
        moMCItem.Ress.Analyse(True, DirectCast(cboType.SelectedItem, GenericItem).ToKey, DirectCast(cboEnv.SelectedItem, GenericItem).ToKey)
        DisplayItem()
    End Sub

    Private Sub txtURL_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtURL.TextChanged
        Try
            ' The text is stored as UserURL only in URL mode, so DisplayItem clearing the box in
            ' other modes leaves UserURL intact; any exception is swallowed.
            If optURL.Checked Then
                moMCItem.UserURL = txtURL.Text
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Event UpdateStatut(ByVal bOK As Boolean)

End Class
