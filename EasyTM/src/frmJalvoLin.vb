' Shows a window with a background image and three link labels, one per game key, each opening
' that game's web site at its HOF anchor. The Boolean constructor runs Trad after
' InitializeComponent, which loads the translated tooltips and stores each link's URL in its Tag
' for the click handler. Clicking the form itself closes it.
#Region "imports"

Imports System
Imports System.Windows.Forms
Imports System.Drawing

#End Region

Partial Public Class frmJalvoLin
    Inherits System.Windows.Forms.Form

#Region "Definitions"

    Dim moTrad As DRABETRO.Data.Traductor

#End Region

#Region "Script d'init du Form"

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(ByVal bCredit As Boolean)
        Me.New()
        Call Me.Trad()

    End Sub
#End Region

#Region "Traduction"
    Private Sub Trad()
        AppGlobals.InitTrad(moTrad, Me, "Lang_JalvoLin.xml")
        ToolTip1.UseFading = True
        Me.ToolTip1.SetToolTip(lnkOriginal, moTrad.Trad("REGISTER"))
        Me.ToolTip1.SetToolTip(lnkSunrise, moTrad.Trad("REGISTER"))
        Me.ToolTip1.SetToolTip(lnkNations, moTrad.Trad("REGISTER"))

        ' The backslash in the relative path is swapped for the platform's directory separator, so
        ' the image path resolves on any OS.
        Me.BackgroundImage = Image.FromFile(System.IO.Path.Combine(AppGlobals.goPar.Param("AppPath"), "Ress\JalvoLin.jpg").Replace("\"c, System.IO.Path.DirectorySeparatorChar))
        ' A game missing from goGames leaves its link disabled, so its Tag stays unset.
        If AppGlobals.goGames("TMO") Is Nothing Then
            lnkOriginal.Enabled = False
        Else
            ' The Boolean passed to TmWebSite is whether the Lang parameter equals "Français".
            lnkOriginal.Tag = CType(AppGlobals.goGames("TMO"), TMComLib.Game.TMGame).TmWebSite(AppGlobals.goPar.Param("Lang") = "Français")
        End If
        If AppGlobals.goGames("TMS") Is Nothing Then
            lnkSunrise.Enabled = False
        Else
            lnkSunrise.Tag = CType(AppGlobals.goGames("TMS"), TMComLib.Game.TMGame).TmWebSite(AppGlobals.goPar.Param("Lang") = "Français")
        End If
        If AppGlobals.goGames("TMN") Is Nothing Then
            lnkNations.Enabled = False
        Else
            lnkNations.Tag = CType(AppGlobals.goGames("TMN"), TMComLib.Game.TMGame).TmWebSite(AppGlobals.goPar.Param("Lang") = "Français")
        End If

    End Sub
#End Region

#Region "My Functions"

    Private Sub SplashScreen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        Me.Close()
    End Sub

    Private Sub lnkHOF(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkOriginal.LinkClicked, lnkNations.LinkClicked, lnkSunrise.LinkClicked
        Dim ex As Exception
        Try
            ' Any failure to start the process shows the translated ERR_NOWEB message.
            Process.Start(CType(sender, System.Windows.Forms.LinkLabel).Tag & "#HOF")
        Catch ex
            MsgBox(moTrad.Trad("ERR_NOWEB"), MsgBoxStyle.Critical)
        End Try

    End Sub

#End Region

End Class
