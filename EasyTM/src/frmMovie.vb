' A form whose string-argument constructor first builds the designer controls, then applies the
' translations from Lang_Movie.xml, then loads the banner image into Panel1.
Partial Public Class frmMovie
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'Chamada requerida pelo Windows Form Designer.
        InitializeComponent()

    End Sub

    Private moTrad As DRABETRO.Data.Traductor
    Public Sub New(ByVal Void As String)
        ' This has to run first so that Panel1 exists before InitForm sets its image.
        MyClass.New()
        Call Trad()
        Call InitForm()
    End Sub
    Private Sub Trad()
        AppGlobals.InitTrad(moTrad, Me, "Lang_Movie.xml")
    End Sub
    Private Sub InitForm()
        Panel1.BackgroundImage = Image.FromFile(goListImg.Item("BAN_MOVIE"))
    End Sub

End Class
