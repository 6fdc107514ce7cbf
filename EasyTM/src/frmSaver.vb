#Region " Imports "
Imports TMComLib.Game
#End Region

''' <summary>
''' Dialog listing the backup zips of the game chosen in ctrlGame, all kept in the folder stored
''' under BackupPath.
''' </summary>
Public Class frmSaver
    Inherits System.Windows.Forms.Form

#Region " Variables "
    ''' <summary>
    ''' Instance de traduction
    ''' </summary>
    Private moTrad As DRABETRO.Data.Traductor
#End Region

#Region " Constructeur "
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
        Me.InitForm()
    End Sub
#End Region

#Region " Méthodes propres "
    ''' <summary>
    ''' Initialisation du formulaire
    ''' </summary>
    Private Sub InitForm()

        '>-------------- BOF Chargement de la langue

        ' Initialisation des traductions
        AppGlobals.InitTrad(moTrad, Me, "Lang_Saver.xml")

        '>-------------- BOF Chargement de la bannière

        Panel1.BackgroundImage = System.Drawing.Image.FromFile(goListImg("BAN_SAVER"))

        '>-------------- EOF Chargement de la bannière

        ' Initialisation titre colonne
        Me.lstConf.Columns(0).Text = moTrad.Trad("COL_CONF")

        ' AutoBackup is stored as "1" for on and anything else reads as off. Setting Checked here
        ' raises chkBackup_CheckedChanged, which writes the same value back.
        Me.chkBackup.Checked = (goPar.Param("AutoBackup") = "1")
        Me.txtBackup.Text = goPar.Param("BackupPath")
        ' Chargement des backup du jeu selectionne
        Me.PInitConf(goPar.Param("BackupPath"), Me.lstConf, "")

        ' Set help url
        clsWiki.SetHelp(Me.lnkHelp, Me.Text)

    End Sub

    ''' <summary>
    ''' Initialiser liste des backup pour le jeu en cours
    ''' </summary>
    ''' <param name="sPath">Chemin backup</param>
    ''' <param name="oList">Liste</param>
    Private Sub PInitConf(ByVal sPath As String, ByRef oList As System.Windows.Forms.ListView, ByVal sSelConf As String)
        Dim sFile As String
        Dim oItem As ListViewItem
        oList.Items.Clear()
        ' The pattern matches any zip whose name contains NameCode anywhere, so names built in
        ' cmdBackup_Click are listed. An empty or missing BackupPath lists nothing.
        If Not System.IO.Directory.Exists(sPath) Then Exit Sub
        For Each sFile In System.IO.Directory.GetFiles(sPath, "*" & Me.ctrlGame.Selected.NameCode & "*.zip")
            oItem = oList.Items.Add(System.IO.Path.GetFileName(sFile))
        Next
    End Sub
    ''' <summary>
    ''' Evènement au click pour changer le jeu dans la liste
    ''' </summary>
    Private Sub ctrlGame_eChangeGame(ByRef oGame As TMGame) Handles ctrlGame.eChangeGame
        Me.PInitConf(goPar.Param("BackupPath"), Me.lstConf, "")
    End Sub

    ''' <summary>
    ''' Evènement au click sur le bouton de backup
    ''' </summary>
    Private Sub cmdBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBackup.Click
        Dim sFile As String
        ' The name is Backup_, the code, then an eight-digit date and four-digit time, so two
        ' backups in the same minute get the same name.
        sFile = "Backup_" & Me.ctrlGame.Selected.NameCode & "_" & Date.Now.ToString("yyyyMMdd_HHmm") & ".zip"
        ' Set before every call so clsSaver uses the current folder, which cmdChange_Click can
        ' change.
        clsSaver.sBackupDir = goPar.Param("BackupPath")
        ' A missing game folder fails the backup, shown as the automatic backup shows it.
        Try
            clsSaver.PBackup(Me.ctrlGame.Selected, sFile)
        Catch ex As Exception
            MsgBox(goTrad.Trad("ERR_NOBACKUP", Me.ctrlGame.Selected.NameLong, ex.Message), MsgBoxStyle.Critical)
        End Try
        ' Chargement des backup du jeu selectionne
        Me.PInitConf(goPar.Param("BackupPath"), Me.lstConf, sFile)
    End Sub
    ''' <summary>
    ''' Evènement au click sur le bouton d'ouverture
    ''' </summary>
    Private Sub cmdOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpen.Click
        ' MultiSelect is off, so at most one item is selected.
        If Me.lstConf.SelectedItems.Count > 0 Then
            System.Diagnostics.Process.Start(System.IO.Path.Combine(goPar.Param("BackupPath"), Me.lstConf.SelectedItems(0).Text))
        End If
    End Sub

    ''' <summary>
    ''' Evènement au click sur le bouton de suppression
    ''' </summary>
    Private Sub cmdSuppr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSuppr.Click
        ' Vérif si qq chose de sélectionné
        If Me.lstConf.SelectedItems.Count = 0 Then Exit Sub
        If MsgBoxResult.Yes = MsgBox(moTrad.Trad("MSG_SUPPR"), MsgBoxStyle.Question + MsgBoxStyle.YesNo) Then
            ' The list is reloaded whether or not the delete succeeds.
            Try
                System.IO.File.Delete(System.IO.Path.Combine(goPar.Param("BackupPath"), Me.lstConf.SelectedItems(0).Text))
            Catch ex As Exception
                MsgBox(moTrad.Trad("MSG_NOSUPPR"), MsgBoxStyle.Critical)
            End Try
            ' Chargement des backup
            Me.PInitConf(goPar.Param("BackupPath"), Me.lstConf, "")
        End If
    End Sub
    ''' <summary>
    ''' Evènement au click sur le bouton de restore
    ''' </summary>
    Private Sub cmdRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRestore.Click
        ' Vérif si qq chose de sélectionné
        If Me.lstConf.SelectedItems.Count = 0 Then Exit Sub
        If MsgBoxResult.Yes = MsgBox(moTrad.Trad("MSG_RESTORE"), MsgBoxStyle.Question + MsgBoxStyle.YesNo) Then
            clsSaver.sBackupDir = goPar.Param("BackupPath")
            clsSaver.PRestore(Me.lstConf.SelectedItems(0).Text, Me.ctrlGame.Selected)
        End If
    End Sub
    ''' <summary>
    ''' Evènement au click sur le checkbox de conservation
    ''' </summary>
    Private Sub chkBackup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBackup.CheckStateChanged
        goPar.Param("AutoBackup") = IIf(Me.chkBackup.Checked, "1", "0")
    End Sub
    ''' <summary>
    ''' Evènement au click sur le bouton de changement du chemin
    ''' </summary>
    Private Sub cmdChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChange.Click
        Me.dlgDir.SelectedPath = goPar.Param("BackupPath")
        Me.dlgDir.ShowDialog()
        ' The dialog result is not checked. On cancel, SelectedPath keeps the value set above, so
        ' the same path is stored again. Only an empty path stops here.
        If Me.dlgDir.SelectedPath = "" Then Exit Sub

        Me.txtBackup.Text = Me.dlgDir.SelectedPath
        goPar.Param("BackupPath") = Me.txtBackup.Text
        ' Chargement des backup
        Me.PInitConf(goPar.Param("BackupPath"), Me.lstConf, "")
        Me.Refresh()
    End Sub
#End Region


End Class
