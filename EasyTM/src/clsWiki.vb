' Opens wiki pages and web searches in the default browser, and keeps a shared list of
' configurable search engines stored in an XML file. The shared methods fill format strings to
' build each URL, pass it to Process.Start, and ignore any launch failure. Each instance describes
' one engine. LoadSearch fills SearchList, MetaSearch reads it, and SaveSearch writes it back to
' the same file.
Imports System.Xml
Imports DRABETRO

Public Class clsWiki

  ''' <summary>
  ''' Format string whose {0} receives a subdomain: "www" for the home page, or a language code.
  ''' </summary>
  Private Shared ssRoot As String = "http://{0}.tm-wiki.org"

  ''' <summary>
  ''' Holds clsWiki instances; LoadSearch replaces the whole list.
  ''' </summary>
  Public Shared SearchList As New ArrayList


  Public Shared Sub Home()
    ' A failed browser launch is silently ignored.
    Try
      Process.Start(String.Format(clsWiki.ssRoot, "www"))
    Catch ex As Exception
    End Try
  End Sub

  Public Shared Sub Go(ByVal sArticle As String)
    Dim sLang As String
    Select Case goPar.Param("Lang")
      Case "Français" : sLang = "fr"
      Case "Deutsch" : sLang = "en"
      Case Else : sLang = "en"
    End Select
    ' {0} receives the language code and {1} the article text, which is inserted without URL
    ' encoding.
    Dim sSearch As String = clsWiki.ssRoot & "/wiki/Special:Search?search={1}&go=EasyTM"
    Try
      Process.Start(String.Format(sSearch, sLang, sArticle))
    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Opens one page per active engine. Full-text mode uses the full-text template and adds a fixed
  ''' prefix word when AutoAddTM is set. Title mode skips AutoAddTM engines.
  ''' </summary>
  Public Shared Sub MetaSearch(ByVal sKeyword As String, ByVal bFullText As Boolean)
    For Each oSearch As clsWiki In clsWiki.SearchList
      If oSearch.Active Then
        If bFullText Then
          clsWiki.RunSearch(oSearch.SearchFullText, IIf(oSearch.AutoAddTM, "TrackMania ", "") & sKeyword)
        ElseIf Not oSearch.AutoAddTM Then
          clsWiki.RunSearch(oSearch.SearchTitle, sKeyword)
        End If
      End If
    Next
  End Sub

  Private Shared Sub RunSearch(ByVal sURL As String, ByVal sKeyword As String)
    Try
      ' An empty keyword or template opens nothing; in VB a Nothing string also compares equal to
      ' "".
      If sKeyword = "" Or sURL = "" Then Exit Sub
      ' The template's {0} receives the keyword, so a template ending "q={0}" with "car" gives
      ' "q=car".
      Process.Start(String.Format(sURL, sKeyword))
    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Stores the topic in Tag so the shared Click handler can read it back; each call adds another
  ''' handler.
  ''' </summary>
  Public Shared Sub SetHelp(ByRef oCtrl As Windows.Forms.Control, ByVal sHelpTopic As String)
    oCtrl.Tag = sHelpTopic
    oCtrl.Text = goTrad.Trad("HELP")
    AddHandler oCtrl.Click, AddressOf GoHelp
  End Sub
  Public Shared Sub GoHelp(ByVal sender As Object, ByVal e As System.EventArgs)
    clsWiki.GoHelp(CStr(DirectCast(sender, Windows.Forms.Control).Tag))
  End Sub
  Public Shared Sub GoHelp(ByVal sAnchor As String)
    Dim sLang, sWikiTitle As String
    ' Only "Français" selects the French help page; every other value falls back to English.
    Select Case goPar.Param("Lang")
      Case "Français"
        sLang = "fr"
        sWikiTitle = "Easy TM:Aide"
      Case Else
        sLang = "en"
        sWikiTitle = "Easy TM:Help"
    End Select
    Dim sAccess As String = clsWiki.ssRoot & "/wiki/{1}#{2}"
    Try
      ' Spaces become underscores, so "Game path" gives the anchor "#Game_path".
      Process.Start(String.Format(sAccess, sLang, sWikiTitle, sAnchor.Replace(" ", "_")))
    Catch ex As Exception
    End Try
  End Sub


#Region " Searches "

  Private msName As String
  Private msSearchTitle As String
  Private msSearchFull As String
  Private mbAutoAddTM As Boolean
  Private mbActive As Boolean

  Public Shared Sub LoadSearch()
    Dim soLog As New Data.Log("Initialization Wiki", "LoadSearch")
    clsWiki.SearchList = New ArrayList
    Dim xmlSearch As New Data.XmlDb("metasearch", "searchengine")
    soLog.Info("Loading all search engines of MetaSearch")
    ' Each searchengine node must contain all five child elements read below.
    For Each xmnSearch As Xml.XmlNode In xmlSearch.ReadAll(IO.Path.Combine(goPar.Param("DataPath"), "Param\Search.xml"))
      Dim oSearch As New clsWiki
      oSearch.Name = xmnSearch.SelectSingleNode("name").InnerText
      oSearch.SearchTitle = xmnSearch.SelectSingleNode("searchtitle").InnerText
      oSearch.SearchFullText = xmnSearch.SelectSingleNode("searchfulltext").InnerText
      ' Only the exact text "1" counts as true.
      oSearch.AutoAddTM = xmnSearch.SelectSingleNode("autoaddtm").InnerText = "1"
      oSearch.Active = xmnSearch.SelectSingleNode("active").InnerText = "1"
      clsWiki.SearchList.Add(oSearch)
    Next
    soLog.Success()
  End Sub

  Public Shared Sub SaveSearch()
    Dim xmlSearch As New Data.XmlDb("metasearch", "searchengine")
    ' Existing entries are deleted first, so the file ends up matching SearchList.
    xmlSearch.DelAll(IO.Path.Combine(goPar.Param("DataPath"), "Param\Search.xml"))
    xmlSearch.InitWrite(IO.Path.Combine(goPar.Param("DataPath"), "Param\Search.xml"))
    For Each oSearch As clsWiki In clsWiki.SearchList
      xmlSearch.BuildNode("name", oSearch.Name)
      xmlSearch.BuildNode("searchtitle", oSearch.SearchTitle)
      xmlSearch.BuildNode("searchfulltext", oSearch.SearchFullText)
      xmlSearch.BuildNode("autoaddtm", IIf(oSearch.AutoAddTM, "1", "0"))
      xmlSearch.BuildNode("active", IIf(oSearch.Active, "1", "0"))
      ' Groups the nodes built since the previous AddOne into one entry keyed by the engine name.
      xmlSearch.AddOne(oSearch.Name)
    Next
    xmlSearch.SaveWrite(IO.Path.Combine(goPar.Param("DataPath"), "Param\Search.xml"))
    xmlSearch.CloseWrite()
  End Sub

  Public Property Name() As String
    Get
      Return msName
    End Get
    Set(ByVal Value As String)
      msName = Value
    End Set
  End Property
  Public Property SearchTitle() As String
    Get
      Return msSearchTitle
    End Get
    Set(ByVal Value As String)
      msSearchTitle = Value
    End Set
  End Property
  Public Property SearchFullText() As String
    Get
      Return msSearchFull
    End Get
    Set(ByVal Value As String)
      msSearchFull = Value
    End Set
  End Property
  Public Property AutoAddTM() As Boolean
    Get
      Return mbAutoAddTM
    End Get
    Set(ByVal Value As Boolean)
      mbAutoAddTM = Value
    End Set
  End Property
  Public Property Active() As Boolean
    Get
      Return mbActive
    End Get
    Set(ByVal Value As Boolean)
      mbActive = Value
    End Set
  End Property

#End Region

End Class
