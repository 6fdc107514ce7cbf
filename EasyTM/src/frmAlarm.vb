''' <summary>
''' Edits a list of alarms, each with a name, weekday, time, active mark and location, kept in
''' Param\Alarm.xml under the data path. The constructor loads the translator and then fills the
''' list from the file; selecting a row copies it into the edit fields, and Add, Edit and Delete
''' change only the list. Only OK rewrites the file from the list and asks the menu form to refresh.
''' Times are shown and edited in local time but written as UTC. If opened with a name, that alarm
''' is preselected and its location is launched once on load.
''' </summary>
Public Class frmAlarm
    Private moTrad As DRABETRO.Data.Traductor
    Private moForm As frmMenu
    ''' <summary>
    ''' Name of the alarm to preselect and launch when the form loads; it is cleared after the first
    ''' load.
    ''' </summary>
    Private msName As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' InitTrad must run before InitForm, which reads column titles from moTrad; the parameterless
    ''' New skips both and leaves moForm unset, which SaveParam needs.
    ''' </summary>
    Public Sub New(ByRef oForm As frmMenu, Optional ByVal sName As String = "")
        Me.New()

        moForm = oForm
        msName = sName

        AppGlobals.InitTrad(moTrad, Me, "Lang_Alarm.xml")
        InitForm()
    End Sub

    Private Sub InitForm()
        Panel1.BackgroundImage = Image.FromFile(CStr(goListImg.Item("BAN_ALARM")))
        lstMenu.Columns(0).Text = moTrad.Trad("LBL_NAME")
        lstMenu.Columns(1).Text = moTrad.Trad("LBL_DAY")
        lstMenu.Columns(2).Text = moTrad.Trad("LBL_TIME")
        lstMenu.Columns(3).Text = moTrad.Trad("LBL_ACTIVE")
        Dim i As Integer

        ' With Monday as first day, index 1 is Monday, so combo index 0 is Monday and the stored
        ' day number is index + 1.
        For i = 1 To 7
            cboJour.Items.Add(WeekdayName(i, , FirstDayOfWeek.Monday))
        Next

        Dim re As New DRABETRO.Data.XmlDb("alarm", "item")
        Dim oNode As System.Xml.XmlNode
        Dim oItem As ListViewItem

        For Each oNode In re.ReadAll(IO.Path.Combine(goPar.Param("DataPath"), "Param\Alarm.xml"))
            oItem = lstMenu.Items.Add(oNode.SelectSingleNode("name").InnerText)
            oItem.SubItems.Add(WeekdayName(CInt(oNode.SelectSingleNode("day").InnerText), , FirstDayOfWeek.Monday))
            ' The stored text has no kind, so ToLocalTime treats it as UTC: "07:30" in the file
            ' shows as "08:30" on a UTC+1 machine.
            oItem.SubItems.Add(Date.Parse(oNode.SelectSingleNode("time").InnerText).ToLocalTime.ToString("HH:mm"))
            oItem.SubItems.Add(oNode.SelectSingleNode("active").InnerText)
            oItem.SubItems.Add(oNode.SelectSingleNode("location").InnerText)
            ' Sub-item 5 keeps the day number (1 to 7), which selection and saving read back;
            ' sub-item 1 only displays the weekday name.
            oItem.SubItems.Add(oNode.SelectSingleNode("day").InnerText)
            If msName = oItem.Text Then oItem.Selected = True
        Next
    End Sub

    Private Sub SaveParam()
        Dim i As Integer

        Dim re As New DRABETRO.Data.XmlDb("alarm", "item")

        ' The file is emptied and rebuilt from the list, so rows removed from the list are dropped
        ' from the file.
        re.DelAll(IO.Path.Combine(goPar.Param("DataPath"), "Param\Alarm.xml"))
        re.InitWrite(IO.Path.Combine(goPar.Param("DataPath"), "Param\Alarm.xml"))

        For i = lstMenu.Items.Count - 1 To 0 Step -1
            re.BuildNode("name", lstMenu.Items(i).Text)
            re.BuildNode("day", lstMenu.Items(i).SubItems(5).Text)
            ' The reverse of the load conversion: "08:30" shown on a UTC+1 machine is written as
            ' "07:30".
            re.BuildNode("time", Date.Parse(lstMenu.Items(i).SubItems(2).Text).ToUniversalTime.ToString("HH:mm"))
            re.BuildNode("active", lstMenu.Items(i).SubItems(3).Text)
            re.BuildNode("location", lstMenu.Items(i).SubItems(4).Text)
            re.AddOne()
        Next
        re.SaveWrite(IO.Path.Combine(goPar.Param("DataPath"), "Param\Alarm.xml"))
        re.CloseWrite()
        ' Lets the menu form reload its alarm state now that the file has changed.
        moForm.InitRadio(False)
    End Sub

    ''' <summary>
    ''' Cancel only closes, so list changes are lost without OK.
    ''' </summary>
    Private Sub CmdQuit(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click, cmdCancel.Click
        If sender Is cmdOK Then
            SaveParam()
        End If
        Me.Close()
    End Sub

    Private Sub lstMenu_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstMenu.SelectedIndexChanged
        If lstMenu.SelectedItems.Count > 0 Then
            cmdEdit.Enabled = True
            cmdDelete.Enabled = True
            cmdStart.Enabled = True
            txtName.Text = lstMenu.SelectedItems(0).Text
            ' Converts the stored day number back to a combo index, e.g. 3 (Wednesday) becomes
            ' index 2.
            cboJour.SelectedIndex = CInt(lstMenu.SelectedItems(0).SubItems(5).Text) - 1
            timStart.Value = Date.Parse(lstMenu.SelectedItems(0).SubItems(2).Text)
            txtLocation.Text = lstMenu.SelectedItems(0).SubItems(4).Text
            ' The active column holds "X" when active and is empty otherwise.
            chkActive.Checked = (lstMenu.SelectedItems(0).SubItems(3).Text = "X")
        Else
            cmdEdit.Enabled = False
            cmdDelete.Enabled = False
            cmdStart.Enabled = False
        End If
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        ' A row needs a name, a location and a weekday; otherwise nothing is added.
        If txtName.Text <> "" And txtLocation.Text <> "" And cboJour.SelectedIndex >= 0 Then
            Dim oItem As ListViewItem = lstMenu.Items.Add(txtName.Text)
            oItem.SubItems.Add(WeekdayName(cboJour.SelectedIndex + 1, , FirstDayOfWeek.Monday))
            ' Kept in local time like loaded rows; SaveParam converts it to UTC.
            oItem.SubItems.Add(timStart.Value.ToString("HH:mm"))
            oItem.SubItems.Add(IIf(chkActive.Checked, "X", ""))
            oItem.SubItems.Add(txtLocation.Text)
            oItem.SubItems.Add(CStr(cboJour.SelectedIndex + 1))
        End If
    End Sub

    ''' <summary>
    ''' Same checks as Add, but it overwrites the selected row in place.
    ''' </summary>
    Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click
        If lstMenu.SelectedItems.Count > 0 And txtName.Text <> "" And txtLocation.Text <> "" And cboJour.SelectedIndex >= 0 Then
            With lstMenu.SelectedItems(0)
                .Text = txtName.Text
                .SubItems(1).Text = WeekdayName(cboJour.SelectedIndex + 1, , FirstDayOfWeek.Monday)
                .SubItems(2).Text = timStart.Value.ToString("HH:mm")
                .SubItems(3).Text = CStr(IIf(chkActive.Checked, "X", ""))
                .SubItems(4).Text = txtLocation.Text
                .SubItems(5).Text = CStr(cboJour.SelectedIndex + 1)
            End With
        End If
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        If lstMenu.SelectedItems.Count > 0 Then
            If MessageBox.Show(moTrad.Trad("MSG_DEL"), My.Application.Info.ProductName, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK Then
                lstMenu.Items.Remove(lstMenu.SelectedItems(0))
            End If
        End If
    End Sub

    ''' <summary>
    ''' The shell opens whatever the location holds, such as a file or a URL; any failure shows the
    ''' error text from the global translator.
    ''' </summary>
    Private Sub cmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStart.Click
        Try
            Process.Start(txtLocation.Text)
        Catch ex As Exception
            MsgBox(goTrad.Trad("ERR_NOWEB"), MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub timStart_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles timStart.ValueChanged
        ' Mirrors the chosen local time as UTC, the form written to the file.
        timUTC.Value = timStart.Value.ToUniversalTime
    End Sub

    Private Sub frmAlarm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' The banner is read from its file at each opening, so it is released with the form.
        If Panel1.BackgroundImage IsNot Nothing Then Panel1.BackgroundImage.Dispose()
    End Sub

    Private Sub frmAlarm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Shown first so the form is visible before the location opens.
        Me.Visible = True
        If msName <> "" Then
            cmdStart_Click(Nothing, Nothing)
            msName = ""
        End If
    End Sub
End Class
