Public Class frmGrabber
#Region "Declaration"
    Private moTrad As DRABETRO.Data.Traductor
    Private moList As New Hashtable
#End Region

#Region "Initialisations"
    Public Sub New()
        MyBase.New()
        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()
        'Ici se trouve le code d'initialisation dans New().
        InitForm()
    End Sub

    Private Sub InitForm()
        InitTrad(moTrad, Me, "Lang_Grabber.xml")
        Panel1.BackgroundImage = Image.FromFile(goListImg("BAN_GRABBER"))
        Me.ctrlGame.HideGame("TMU")
        Me.lstCache.Init(300, 100, 90, 50)
        Me.lstCache.bShowDelete = True
        Me.lstCache.AllowDrop = False
        Me.PDisplay()
        clsWiki.SetHelp(Me.lnkHelp, Me.Text)
    End Sub
#End Region

#Region "Display"
    ''' <summary>
    ''' Lists every file directly in the selected game's cache folder; subfolders are not read.
    ''' A missing folder (the game has cached nothing yet) lists nothing.
    ''' </summary>
    Private Sub PDisplay()
        Me.lstCache.Clear()
        Dim sCache As String = Me.ctrlGame.Selected.PathCache
        Dim sFic As String
        If Not IO.Directory.Exists(sCache) Then Return
        Me.Cursor = Cursors.WaitCursor
        For Each sFic In IO.Directory.GetFiles(sCache)
            Me.lstCache.DisplayFile(sFic, "", Nothing)
        Next
        Me.Cursor = Cursors.Default
    End Sub
#End Region

#Region "Change Game"
    Private Sub ctrlGame_eChangeGame(ByRef oGame As TMComLib.Game.TMGame) Handles ctrlGame.eChangeGame
        Me.PDisplay()
    End Sub
#End Region

#Region "ListBox -> Install Cache"
    Private Sub cmdCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCopy.Click
        If Me.ctrlGame.Selected.NameCode = "TMU" Then lstCache.bFavorTMU = True
        ' False matches the Sel button of frmInstaller; its Full button passes True here.
        Me.lstCache.Install("Cache Grabber", False)
    End Sub
#End Region

    Private Sub cmdClearCache_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClearCache.Click
        If MsgBoxResult.Ok = MsgBox(moTrad.Trad("MSG_CLEARCACHE"), MsgBoxStyle.OkCancel Or MsgBoxStyle.Question) Then
            Dim sCache As String
            ' A missing cache folder has nothing to clear.
            If Not IO.Directory.Exists(Me.ctrlGame.Selected.PathCache) Then Return
            For Each sCache In IO.Directory.GetFiles(Me.ctrlGame.Selected.PathCache)
                ' A file that cannot be deleted is skipped, so the loop goes on and that file
                ' stays in the list after the refresh.
                Try
                    IO.File.Delete(sCache)
                Catch ex As Exception

                End Try
            Next
            PDisplay()
        End If
    End Sub

End Class
