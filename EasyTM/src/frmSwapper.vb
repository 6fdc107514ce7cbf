Imports TMComLib.Game

Public Class frmSwapper

#Region "Déclarations"
    Private moTrad As DRABETRO.Data.Traductor
    ''' <summary>
    ''' A configuration named "Race" is stored as "Race.SystemConfig.Gbx" in the game's
    ''' configuration folder.
    ''' </summary>
    Private Const csExt As String = ".SystemConfig.Gbx"
    Private Const csDef As String = "Default"
    Private bDefautIsUpdated As Boolean
#End Region

#Region "Constructor"
    Public Sub New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Public Sub New(ByVal sGame As String)
        Me.New()

        'Traduction du formulaire 
        InitTrad(moTrad, Me, "Lang_Swapper.xml")

        'Initialisation du formulaire
        InitForm(sGame)
    End Sub

    Private Sub InitForm(ByVal sGame As String)

        'Mise en place de l'image de fond
        Panel1.BackgroundImage = System.Drawing.Image.FromFile(goListImg("BAN_SWAPPER"))

        'Mise en place du système d'aide
        clsWiki.SetHelp(lnkHelp, Me.Text)

        'If GameName is not empty it means that default game is in input
        If sGame <> "" Then
            ' A game passed in is fixed, so the selector is locked to it.
            ctrlGame.Selected = goGames.Item(sGame)
            ctrlGame.Enabled = False
        End If

        'Mise à jour de la liste des configurations
        PInitConf(lstConf, csDef)
    End Sub

#End Region

#Region "Gestion de la liste de configurations"

    ''' <summary>
    ''' Emptied first so repeated calls do not stack entries; "Default" is always the first row,
    ''' followed by the names the selected game reports. The entry named sSelConf is selected.
    ''' </summary>
    Private Sub PInitConf(ByRef oList As ListView, ByVal sSelConf As String)
        Dim sConf As String

        'On vide la liste
        oList.Items.Clear()

        'On rajoute le default systématiquement
        oList.Items.Add(csDef).Selected = (sSelConf = csDef)

        For Each sConf In ctrlGame.Selected.ListConfig()
            oList.Items.Add(sConf).Selected = (sConf = sSelConf)
        Next

    End Sub

#End Region

#Region "Evènements des contrôles"

    ''' <summary>
    ''' Each game has its own configurations, so the list is rebuilt.
    ''' </summary>
    Private Sub ctrlGame_eChangeGame(ByRef oGame As TMComLib.Game.TMGame) Handles ctrlGame.eChangeGame
        PInitConf(lstConf, csDef)
    End Sub

    Private Sub cmdDup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDup.Click
        Dim sDest, sSource, sNewConf As String

        'on vérifie qu'on a bien une sélection
        If lstConf.SelectedItems.Count = 0 Then Exit Sub

        ' InputBox returns an empty string on Cancel, which the check below treats as no action;
        ' spaces become underscores, so "my conf" is saved as "my_conf".
        sNewConf = InputBox(moTrad.Trad("QUE_NAME"), , , , ).Replace(" ", "_")

        If sNewConf <> "" Then
            sSource = IO.Path.Combine(ctrlGame.Selected.PathConf(), lstConf.SelectedItems.Item(0).Text & csExt)
            ' Overwrite is on, so duplicating onto an existing name replaces that file; a copy onto
            ' itself or onto a name the system refuses shows a message.
            Try
                sDest = IO.Path.Combine(ctrlGame.Selected.PathConf(), sNewConf & csExt)

                'On copie le fichier 
                IO.File.Copy(sSource, sDest, True)
            Catch ex As Exception
                MsgBox(moTrad.Trad("MSG_NODUP", lstConf.SelectedItems.Item(0).Text, sNewConf), MsgBoxStyle.Critical)
                Exit Sub
            End Try

            'On met à jour la liste
            PInitConf(lstConf, sNewConf)
        End If
    End Sub

    Private Sub cmdRename_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRename.Click
        Dim sDest, sSource, sNewConf As String

        'on vérifie qu'on a bien une sélection
        If lstConf.SelectedItems.Count = 0 Then Exit Sub

        sNewConf = InputBox(moTrad.Trad("QUE_NAME"), , , , ).Replace(" ", "_")

        If sNewConf <> "" Then

            'On ne peut pas renommer en "Default" 
            If lstConf.SelectedItems.Item(0).Text = csDef Or sNewConf.ToLower = csDef.ToLower Then
                ' Refused when the selected entry is exactly "Default" or the new name matches it
                ' in any case, such as "DEFAULT".
                MsgBox(moTrad.Trad("MSG_NOREN", lstConf.SelectedItems.Item(0).Text, sNewConf), MsgBoxStyle.Critical)
                Exit Sub
            End If

            sSource = IO.Path.Combine(ctrlGame.Selected.PathConf(), lstConf.SelectedItems.Item(0).Text & csExt)
            ' File.Move throws if the target file already exists, unlike the overwriting copy used
            ' for duplication; that or a name the system refuses shows a message.
            Try
                sDest = IO.Path.Combine(ctrlGame.Selected.PathConf(), sNewConf & csExt)

                'on renomme le fichier 
                IO.File.Move(sSource, sDest)
            Catch ex As Exception
                MsgBox(moTrad.Trad("MSG_NOREN", lstConf.SelectedItems.Item(0).Text, sNewConf), MsgBoxStyle.Critical)
                Exit Sub
            End Try

            'On met à jour la liste
            PInitConf(lstConf, sNewConf)
        End If
    End Sub

    Private Sub cmdSuppr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSuppr.Click

        'on vérifie qu'on a bien une sélection
        If lstConf.SelectedItems.Count = 0 Then Exit Sub

        'On vérifie que la conf à supprimer n'est pas "Default"
        If lstConf.SelectedItems.Item(0).Text = csDef Then
            MsgBox(moTrad.Trad("MSG_NOSUPPR", csDef), MsgBoxStyle.Critical)
            Exit Sub
        End If

        'on demande confirmation
        If MsgBox(moTrad.Trad("MSG_SUPPR", lstConf.SelectedItems.Item(0).Text), CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle)) = MsgBoxResult.Yes Then
            'on supprime le fichier de configuration
            Try
                IO.File.Delete(IO.Path.Combine(ctrlGame.Selected.PathConf, lstConf.SelectedItems.Item(0).Text & csExt))
            Catch ex As exception
                ' A failed delete only shows a message; the list is still reloaded below.
                MsgBox(moTrad.Trad("MSG_NOSUPPR", lstConf.SelectedItems.Item(0).Text), MsgBoxStyle.Critical)
            End Try

            'On met à jour la liste
            PInitConf(lstConf, csDef)
        End If
    End Sub

    Private Sub cmdSwap_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSwap.Click

        'on vérifie qu'on a bien une sélection
        If lstConf.SelectedItems.Count = 0 Then Exit Sub

        'Mise à jour de l'adresse Ip
        SetIP(ctrlGame.Selected)

        ctrlGame.Selected.StartLauncher(lstConf.SelectedItems.Item(0).Text())
        Me.Close()

    End Sub

    Private Sub cmdPlay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPlay.Click

        'on vérifie qu'on a bien une sélection
        If lstConf.SelectedItems.Count = 0 Then Exit Sub

        'Mise à jour de l'adresse Ip
        SetIP(ctrlGame.Selected)

        ctrlGame.Selected.StartGame(lstConf.SelectedItems.Item(0).Text())
        Me.Close()

    End Sub

    Private Sub frmSwapper_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        'Libération de l'image de fond
        If Panel1.BackgroundImage IsNot Nothing Then Panel1.BackgroundImage.Dispose()
    End Sub

#End Region

End Class
