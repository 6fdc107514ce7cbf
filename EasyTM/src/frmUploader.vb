Option Explicit On
Imports System.IO
Imports DRABETRO.Data
Imports TMComLib.Game
Imports TMComLib
Imports TMComLib.TMUP.Tools
Public Class frmUploader

    Private moTrad As Traductor
    ''' <summary>
    ''' Holds LinkFormat entries, in the same order as the items of cboFormat.
    ''' </summary>
    Private moFormats As ArrayList

    Private msFile As String
    Private msType As String
    Private msEnv As String
    Private msURL As String

    Public Sub New()
        InitializeComponent()
        InitForm()
    End Sub


    Private Sub InitForm()
        InitTrad(moTrad, Me, "Lang_Upload.xml")
        Me.Panel1.BackgroundImage = Image.FromFile(CStr(goListImg.Item("BAN_UPLOAD")))

        '======================================================
        lstRess.Init(300, 70, 70, 0)
        lstRess.bAutoClearList = True
        lstRess.AllowDrop = True

        '======================================================
        moFormats = New ArrayList
        ' Placeholders are {0} URL, {1} file name, {2} type and {3} environment, in the order
        ' FormaterTexte passes them; True marks a TMUP pattern.
        moFormats.Add(New LinkFormat(moTrad.Trad("F_HTTP_FU"), "[url]{0}[/url]"))
        moFormats.Add(New LinkFormat(moTrad.Trad("F_HTTP_FS"), "[url={0}]{1}[/url]"))
        moFormats.Add(New LinkFormat(moTrad.Trad("F_TMUP_FU"), "[url]{0}#{2}#{3}[/url]", True))
        moFormats.Add(New LinkFormat(moTrad.Trad("F_TMUP_FS"), "[url={0}#{2}#{3}]{1} (TMUP)[/url]", True))
        moFormats.Add(New LinkFormat(moTrad.Trad("F_HTTP_WU"), "<a href=""{0}"">{0}</a>"))
        moFormats.Add(New LinkFormat(moTrad.Trad("F_HTTP_WS"), "<a href=""{0}"">{1}</a>"))
        moFormats.Add(New LinkFormat(moTrad.Trad("F_TMUP_WU"), "<a href=""{0}|{2}|{3}"">{0}|{2}|{3}</a>", True))
        moFormats.Add(New LinkFormat(moTrad.Trad("F_TMUP_WS"), "<a href=""{0}|{2}|{3}"">{1} (TMUP)</a>", True))
        'nouveau
        moFormats.Add(New LinkFormat(moTrad.Trad("F_HTTP"), "{0}"))
        moFormats.Add(New LinkFormat(moTrad.Trad("F_TMUP"), "{0}|{2}|{3}", True))

        For Each oFormat As LinkFormat In moFormats
            cboFormat.Items.Add(oFormat)
        Next
        ' Index 3 is the F_TMUP_FS pattern; this raises SelectedIndexChanged, but msFile is still
        ' empty, so FormaterTexte only clears the link.
        cboFormat.SelectedIndex = 3

        clsWiki.SetHelp(lnkHelp, Me.Text)
    End Sub


    ''' <summary>
    ''' The form is shown before the file is added, so an automatic upload started through AddedItem
    ''' runs with the form on screen.
    ''' </summary>
    Public Sub New(ByVal sFile As String, ByVal sType As String, ByVal sEnv As String)
        Me.New()
        Me.Show()
        Me.lstRess.AddFile(sFile, False, sType, sEnv)
    End Sub


    ''' <summary>
    ''' Subitems 2 and 3 act as flags: when they are non-empty, the type and environment come from
    ''' subitems 5 and 6. An automatic upload needs a known environment and chkAuto checked.
    ''' </summary>
    Public Sub AddedItem(ByRef oItem As ListViewItem) Handles lstRess.AddedItem
        Me.msFile = oItem.Text
        If oItem.SubItems.Item(2).Text = "" Then
            Me.msType = ""
        Else
            Me.msType = oItem.SubItems.Item(5).Text
        End If
        If oItem.SubItems.Item(3).Text = "" Then
            Me.msEnv = ""
        Else
            Me.msEnv = oItem.SubItems.Item(6).Text
        End If
        If (Me.msEnv <> "") And Me.chkAuto.Checked Then Me.cmdUpload_Click(Nothing, Nothing)
    End Sub


    Private Sub cmdUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpload.Click
        If Me.msFile <> "" Then
            Dim oURL As Uri = Nothing
            Try
                oURL = New Uri("ftp://" & goPar.Param("FTPSrv").Replace("ftp://", "") & "/" & goPar.Param("FTPPath") & "/" & Path.GetFileName(Me.msFile))
            Catch ex As Exception
                MessageBox.Show(moTrad.Trad("ERR_FTP"), My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try

            Try
                Me.txtLink.Text = ""
                Upload(oURL)
            Catch ex As OperationCanceledException
                ' The user cancelled in the progress dialog: no retry and no message.
            Catch ex As Exception
                ' Any other failure is retried once after 200 ms, and only the second failure's
                ' message is shown.
                Try
                    Threading.Thread.Sleep(200)
                    Upload(oURL)
                Catch ex2 As Exception

                    MessageBox.Show(moTrad.Trad("ERR_UPLOAD", New String() {ex2.Message}), My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End Try
        End If
    End Sub


    Private Sub Upload(ByRef oURL As Uri)
        ' Shows progress and waits up to 3000 ms. A user cancel throws OperationCanceledException,
        ' which cmdUpload_Click does not retry.
        My.Computer.Network.UploadFile(Me.msFile, oURL.AbsoluteUri, goPar.Param("FTPUser"), goPar.Param("FTPPwd"), True, 3000, FileIO.UICancelOption.ThrowException)
        ' Built from HTTPPath like the FTP address and then escaped; it is set only after
        ' UploadFile returns, so a failed upload keeps the previous msURL.
        Me.msURL = System.Uri.EscapeUriString("http://" & goPar.Param("HTTPPath").Replace("http://", "") & "/" & Path.GetFileName(Me.msFile))
        ' Reformats the link with the new URL, which also copies it to the clipboard.
        Me.FormaterTexte(Nothing, Nothing)

        Try
            ' The locator step is best-effort: any error here is swallowed, so the upload still
            ' stands.
            Dim oGame As TMGame = DirectCast(goGames.Item(GetGameFromEnv(Me.msEnv, 0)), TMGame)
            ' The .loc file is written only when the type uses a locator, the file lies under the
            ' game folder and chkLoc is checked; it overwrites any existing file with the URL.
            If oGame.TypeGet(Me.msType).UseLocator And (Me.msFile Like (oGame.PathGame & "*")) And Me.chkLoc.Checked Then
                Dim oWrite As New StreamWriter(Me.msFile & ".loc", False, System.Text.Encoding.ASCII)
                oWrite.Write(Me.msURL)
                oWrite.Close()
            End If

        Catch ex As Exception

        End Try
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub


    Private Sub FormaterTexte(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFormat.SelectedIndexChanged
        If Me.cboFormat.SelectedIndex < 0 Then
            Exit Sub
        End If

        ''Init + Récupération des variable pas encore faites
        If Me.msFile = "" Then
            Me.txtLink.Text = ""
            Exit Sub
        End If

        Dim oLF As LinkFormat = DirectCast(Me.cboFormat.SelectedItem(), LinkFormat)
        Dim sFile As String = Path.GetFileName(msFile)


        ' TMUP patterns need an environment; without one a translated notice replaces the link and
        ' nothing is copied.
        If oLF.isTMUP And (Me.msEnv = "") Then
            Me.txtLink.Text = moTrad.Trad("NOT_TMUP")
        Else
            Me.txtLink.Text = oLF.Format(Me.msURL, sFile, Me.msType, Me.msEnv)
            ' Each successful format is copied, including when the user only changes the combo
            ' selection.
            Me.cmdCopy_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub cmdCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCopy.Click
        If Me.txtLink.Text <> "" Then My.Computer.Clipboard.SetText(Me.txtLink.Text)
    End Sub

End Class

''' <summary>
''' A named link pattern; ToString returns the name, so the combo box shows that text.
''' </summary>
Friend Class LinkFormat
    Private msName As String
    Private msFormat As String
    Private mbTMUP As Boolean

    Public Sub New(ByVal sName As String, ByVal sformat As String, Optional ByVal bTMUP As Boolean = False)
        Me.msName = sName
        Me.msFormat = sformat
        Me.mbTMUP = bTMUP
    End Sub

    Public Overloads Function Format(ByVal ParamArray sParams() As String) As String
        Dim sRes As String = String.Format(Me.msFormat, sParams)
        If Me.mbTMUP Then sRes = sRes.Replace("http://", "tmup://")
        Return sRes
    End Function

    Public Overrides Function ToString() As String
        Return Me.msName
    End Function

    Public ReadOnly Property isTMUP() As Boolean
        Get
            Return Me.mbTMUP
        End Get
    End Property
End Class
