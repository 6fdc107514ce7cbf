Imports DRABETRO.Data

Imports System.IO

''' <summary>
''' Splash shown modally at startup or for credits. It closes itself on a timer or a click and shows
''' a download count fetched in the background.
''' </summary>
Public Class frmSplash


#Region "Declarations"

    '0 - Declarations
    Dim moAudio As New clsPlayer
    Dim mbCredit As Boolean = False
    Dim moThread As System.Threading.Thread

#End Region
#Region "Initialization"

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Public Sub New(bCredit As Boolean)
        Me.New()

        ' Add any initialization after the InitializeComponent() call.
        mbCredit = bCredit
        ' Cleared because SetText appends rather than replaces.
        Me.lnkDL.Text = " "

        ' Started in the constructor so the download runs while the form loads. A background
        ' thread, so that a slow counter does not keep the program alive after it quits.
        moThread = New System.Threading.Thread(AddressOf PStartCount)
        moThread.IsBackground = True
        moThread.Start()
    End Sub

    Private Sub SplashScreen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        '1 - Image
        Me.BackgroundImage = Image.FromFile(Path.Combine(goPar.Param("AppPath"), "Ress\splash.jpg").Replace("\"c, Path.DirectorySeparatorChar))
        Me.lblVer.Text = "Ver " & My.Application.Info.Version.ToString(3)
        '2 - Sound
        Try
            moAudio.Play(Path.Combine(goPar.Param("AppPath"), "Ress\splash.mp3"))
            ' 10 s for credits, otherwise the sound length read as milliseconds. If the sound
            ' fails, 4 s is used.
            timEnd.Interval = IIf(mbCredit, 10000, moAudio.Duration)
        Catch ex As Exception
            timEnd.Interval = IIf(mbCredit, 10000, 4000)
        End Try
        timEnd.Enabled = True
    End Sub

#End Region
#Region "Methods"

    ''' <summary>
    ''' Also called from a click. Dispose closes the dialog and returns control to InitSplash.
    ''' </summary>
    Private Sub timEnd_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timEnd.Tick
        moAudio.Stop()
        moAudio.Quit()
        moAudio = Nothing
        Me.Dispose()
    End Sub

    Private Sub SplashScreen_Click(sender As Object, e As EventArgs) Handles Me.Click
        timEnd_Tick(Nothing, Nothing)
    End Sub

    Private Sub PStartCount()
        Dim oSrc As New System.Net.WebClient
        Dim oDoc As New System.Xml.XmlDocument
        ' No DTD or external entity is fetched while parsing the page.
        oDoc.XmlResolver = Nothing
        Dim sCnt As String
        Try
            oDoc.LoadXml(oSrc.DownloadString("http://www.counter.example/download/view.php"))
            oSrc = Nothing

            ' The page must parse as XML with html/body. A body of "( 1234 hits )" shows "1234
            ' users !", and any failure shows "?".
            sCnt = oDoc.SelectSingleNode("html").SelectSingleNode("body").InnerText
            oDoc = Nothing

            SetText(sCnt.Replace("( ", "").Replace(" hits )", "").Trim & " users !")
        Catch ex As Exception
            SetText("?")
        End Try


    End Sub

#End Region
#Region "Delegates"

    Public Delegate Sub SetTextCallback(ByVal sText As String)

    ''' <summary>
    ''' Calls from the count thread are re-posted to the UI thread through Invoke.
    ''' </summary>
    Private Sub SetText(ByVal sText As String)
        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If Me.lnkDL.InvokeRequired AndAlso Me.lnkDL.IsHandleCreated Then
            Dim d As New SetTextCallback(AddressOf SetText)
            Me.lnkDL.Invoke(d, New Object() {sText})
        Else
            Me.lnkDL.Text &= sText
        End If
    End Sub

#End Region

End Class
