Imports System.IO
Imports DRABETRO.Data

''' <summary>
''' Progress window of the link queue. Texts come from Lang_TMUPClient.xml, the banner from
''' Interface\SkinDL_[SkinDL]\Skin_DL.xml.
''' </summary>
Public Class frmDL
    Inherits Form
    Implements IDisplayLink

#Region "Declaration"
    ''' <summary>
    ''' These events are raised from the Stop and Next buttons, and whoever holds this form as an
    ''' IDisplayLink handles them.
    ''' </summary>
    Public Event StopAll() Implements IDisplayLink.StopAll
    Public Event StopOne(ByVal bErr As Boolean) Implements IDisplayLink.StopOne
    Private moTrad As Traductor
    Private pnlBan As New Panel
    Private prgDL As New ProgressBar
    ''' <summary>
    ''' These labels are created in InitDisplay, not here, so any Set call made before InitDisplay
    ''' meets Nothing.
    ''' </summary>
    Private lblLink, lblGame, lblEnv, lblType, lblFile, lblStatus, lblError, lblQueue As Label
    Private WithEvents cmdStop As New Button
    Private WithEvents cmdNext As New Button
#End Region

#Region "IDisplayLink"
    Public Sub InitDisplay() Implements IDisplayLink.InitDisplay
        Dim oLog As New Log("TMUPClient", "InitDisplay")
        ' Each tag, including the form's own TITLE, is set, and every tagged control is already in
        ' Me.Controls, before InitTrad runs at the end of the layout.
        Me.Tag = "TITLE"
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        ' Rows from AddLine sit at y = 66 + row × 20, so queue row 6 ends at 204. The error line
        ' at 220, the bar from 240 to 260 and the buttons from 268 to 292 then fit the 300-pixel
        ' client height.
        Me.ClientSize = New Size(420, 300)
        pnlBan.SetBounds(10, 10, 400, 50)
        lblLink = AddLine("LBL_LINK", 0)
        lblGame = AddLine("LBL_GAME", 1)
        lblEnv = AddLine("LBL_ENV", 2)
        lblType = AddLine("LBL_TYPE", 3)
        lblFile = AddLine("LBL_FILE", 4)
        lblStatus = AddLine("LBL_STATUS", 5)
        lblQueue = AddLine("LBL_QUEUE", 6)
        ' This label is built by hand rather than with AddLine because it has no caption and spans
        ' the full 400-pixel width.
        lblError = New Label
        lblError.SetBounds(10, 220, 400, 18)
        lblError.ForeColor = Color.Red
        prgDL.SetBounds(10, 240, 400, 20)
        cmdStop.SetBounds(230, 268, 85, 24) : cmdStop.Tag = "CMD_STOP"
        cmdNext.SetBounds(325, 268, 85, 24) : cmdNext.Tag = "CMD_NEXT"
        Me.Controls.AddRange(New Control() {pnlBan, lblError, prgDL, cmdStop, cmdNext})
        InitTrad(moTrad, Me, "Lang_TMUPClient.xml")
        ' A missing skin folder, file or BAN_DL entry is logged as a failure, and the form still
        ' works without a banner. The image path is the entry's text, taken relative to
        ' AppPath\Interface\SkinDL_<SkinDL>.
        Try
            Dim sSkin As String = Path.Combine(Path.Combine(goPar.Param("AppPath"), "Interface"), "SkinDL_" & goPar.Param("SkinDL"))
            Dim oXmlDb As New XmlDb("dialog", "control")
            oXmlDb.InitWrite(Path.Combine(sSkin, "Skin_DL.xml"))
            pnlBan.BackgroundImage = Image.FromFile(Path.Combine(sSkin, oXmlDb.ReadOne("", "IMG_TREE")("BAN_DL").InnerText))
            oXmlDb.CloseWrite()
            oLog.Success()
        Catch ex As Exception
            oLog.Failure(ex)
        End Try
    End Sub
    Public Sub StartDisplay() Implements IDisplayLink.StartDisplay
        Me.Show()
        ' No message loop is started here, so DoEvents, also called at the end of each Set method,
        ' lets the window paint and lets Stop and Next clicks be handled between calls.
        Application.DoEvents()
    End Sub
    Public Sub StopDisplay() Implements IDisplayLink.StopDisplay
        Me.Close()
    End Sub
    Public Sub SetQueueSize(ByVal iSize As Integer) Implements IDisplayLink.SetQueueSize
        ' The integer is converted to the label's text implicitly.
        lblQueue.Text = iSize
        Application.DoEvents()
    End Sub
    Public Sub SetStatus(ByVal eStatus As DLStatus) Implements IDisplayLink.SetStatus
        ' The key is built from the enum name, so DLStatus.Connecting looks up STATUS_CONNECTING.
        lblStatus.Text = moTrad.Trad("STATUS_" & eStatus.ToString.ToUpper)
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' "" clears the error.
    ''' </summary>
    Public Sub SetError(ByVal sCode As String) Implements IDisplayLink.SetError
        ' IIf evaluates both branches, so Trad is called even when sCode is "", and only the text
        ' shown differs.
        lblError.Text = IIf(sCode = "", "", moTrad.Trad(sCode))
        Application.DoEvents()
    End Sub
    Public Sub SetData(ByVal sTMUP As String, ByVal sURL As String, ByVal sGame As String, ByVal sEnv As String, ByVal sType As String, ByVal sFile As String) Implements IDisplayLink.SetData
        lblLink.Text = sTMUP
        lblGame.Text = sGame
        lblEnv.Text = sEnv
        lblType.Text = sType
        lblFile.Text = sFile
        Application.DoEvents()
    End Sub
    Public Sub SetProgress(ByVal lRead As Long, ByVal lSize As Long) Implements IDisplayLink.SetProgress
        ' The size is -1 when the server sends none.
        prgDL.Maximum = Math.Max(lSize, 1)
        prgDL.Value = Math.Min(Math.Max(lRead, 0), prgDL.Maximum)
        Application.DoEvents()
    End Sub
#End Region

#Region "Evenements"
    Private Sub cmdStop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdStop.Click
        RaiseEvent StopAll()
    End Sub
    Private Sub cmdNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        ' The Next button always passes False for bErr.
        RaiseEvent StopOne(False)
    End Sub
#End Region

    ''' <summary>
    ''' A caption translated from its tag and the value label beside it, which is returned.
    ''' </summary>
    Private Function AddLine(ByVal sTag As String, ByVal iRow As Integer) As Label
        ' The caption is 100 pixels wide at x 10, and the value starts at x 110 with 300 pixels,
        ' so row 2 sits at y 106. AutoEllipsis cuts long links with "...".
        Dim oCaption As New Label, oValue As New Label
        oCaption.Tag = sTag
        oCaption.SetBounds(10, 66 + iRow * 20, 100, 18)
        oValue.SetBounds(110, 66 + iRow * 20, 300, 18)
        oValue.AutoEllipsis = True
        Me.Controls.AddRange(New Control() {oCaption, oValue})
        Return oValue
    End Function
End Class
