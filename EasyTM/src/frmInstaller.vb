''' <summary>
''' Sets up one of three modes from a tag given at construction (INSTALL, PACKINSTALL or PACK),
''' which picks the title, banner, button labels and resource list behaviour, and later decides what
''' the two action buttons do. Both buttons share one handler and pass whether the "full" button was
''' pressed. Installs go to the list's Install. PACK asks for a zip path, builds the zip, and offers
''' an upload when an id comes back. The TMU checkbox keeps the list's bFavorTMU in step.
''' </summary>
Public Class frmInstaller
#Region "Declaration"
    Private moTrad As DRABETRO.Data.Traductor
    Private moList As New Hashtable
    Private msTag As String
#End Region

#Region "Initialisation"
    Public Sub New()
        MyBase.New()
        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()
        'Ici se trouve le code d'initialisation dans New().
    End Sub

    Public Sub New(ByVal sTag As String)
        ' Runs the parameterless constructor first so InitializeComponent creates the controls
        ' before they are set up below.
        Me.New()
        InitTrad(Me.moTrad, Me, "Lang_Install.xml")
        Me.msTag = sTag
        ' Label keys are built from the tag, e.g. "PACK" reads "CMD_F_PACK" and "CMD_S_PACK".
        Me.cmdTrtFull.Text = moTrad.Trad("CMD_F_" & sTag)
        Me.cmdTrtSel.Text = moTrad.Trad("CMD_S_" & sTag)
        Me.lstRess.Init(300, 100, 90, 50)
        Me.Panel1.BackgroundImage = Image.FromFile(goListImg("BAN_" & sTag))
        Select Case sTag
            Case "INSTALL"
                Me.Text = "File Installer"
                Me.lstRess.AllowDrop = True
            Case "PACKINSTALL"
                Me.Text = "Zip Pack Installer"
                Me.lstRess.bAutoUnZip = True
                Me.lstRess.bAutoClearList = True
                Me.lstRess.AllowDrop = True
            Case "PACK"
                Me.Text = "Zip Pack Creator"
                Me.lstRess.AllowDrop = True
        End Select

        ' And binds tighter than Or, so the box is disabled when TMO, TMS and TMN are all absent,
        ' or whenever TMU is absent.
        If CType(goGames("TMO"), TMComLib.Game.TMGame).Present = False And CType(goGames("TMS"), TMComLib.Game.TMGame).Present = False And CType(goGames("TMN"), TMComLib.Game.TMGame).Present = False Or CType(goGames("TMU"), TMComLib.Game.TMGame).Present = False Then
            '$If You need TMU install
            Me.chkTMU.Enabled = False
        End If
        ' Checked only when the parameter is "1" and TMU is present.
        Me.chkTMU.Checked = goPar.Param("CompLegUnited") = "1" And CType(goGames("TMU"), TMComLib.Game.TMGame).Present
        Me.lstRess.bFavorTMU = Me.chkTMU.Checked
        clsWiki.SetHelp(Me.lnkHelp, Me.Text)
    End Sub

#End Region

#Region "Envenements"
    Private Sub chkTMU_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTMU.CheckedChanged
        Me.lstRess.bFavorTMU = Me.chkTMU.Checked
    End Sub

    Private Sub cmdTrt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTrtSel.Click, cmdTrtFull.Click
        Select Case Me.msTag
            Case "INSTALL"
                ' True for the full button, False for the selection button.
                Me.lstRess.Install("File Installer", sender Is Me.cmdTrtFull)
            Case "PACKINSTALL"
                Me.lstRess.Install("Zip Pack Installer", sender Is Me.cmdTrtFull)
            Case "PACK"
                ' A cancelled dialog keeps the name of an earlier run, so only OK goes on.
                If Me.dlgZip.ShowDialog() = DialogResult.OK AndAlso Me.dlgZip.FileName <> "" Then
                    Dim sGuid As String = Me.lstRess.CreateZip(Me.dlgZip.FileName, sender Is Me.cmdTrtFull)
                    ' An empty id stops here, before the upload prompt.
                    If sGuid = "" Then
                        Return
                    End If
                    If DialogResult.Yes = MessageBox.Show(moTrad.Trad("MSG_UPLOAD"), My.Application.Info.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then

                        Dim oFup As frmUploader = New frmUploader(Me.dlgZip.FileName, "TMUP_PACK", sGuid)
                    End If
                End If
        End Select
    End Sub
#End Region

End Class
