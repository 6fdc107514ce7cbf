' Loads the image blocks defined for a game from an XML file and keeps each one as a named list of
' image descriptions. LoadBlocs walks every block node and keeps those whose games text contains
' the game code. For each kept node it builds a clsBloc and calls LoadImages, which turns every
' child of the items node into a clsBlocImage. Callers get back an ArrayList of clsBloc whose
' ToString gives the translated display name.
Option Strict On
Option Explicit On 
Imports DRABETRO.Data
Imports TMComLib.Game

Public Class clsBlocImage
    Private msName As String
    Private miWidth As Integer
    Private miHeight As Integer
    Private msEnc As String
    Private mbOblig As Boolean

#Region "Properties"
    Public ReadOnly Property Name() As String
        Get
            Name = msName
        End Get
    End Property
    Public ReadOnly Property Width() As Integer
        Get
            Width = miWidth
        End Get
    End Property
    Public ReadOnly Property Height() As Integer
        Get
            Height = miHeight
        End Get
    End Property
    Public ReadOnly Property Enc() As String
        Get
            Enc = msEnc
        End Get
    End Property
    ''' <summary>
    ''' Returns the flag as text, "True" or "False", not as a Boolean.
    ''' </summary>
    Public ReadOnly Property IsOblig() As String
        Get
            IsOblig = CStr(mbOblig)
        End Get
    End Property
#End Region

#Region "Filter"
    Public Function Check(ByVal sFile As String) As Boolean
        Check = True
    End Function
#End Region

#Region "Constructors"
    Public Sub New(ByVal sName As String, ByVal iWidth As Integer, ByVal iHeight As Integer, ByVal sEnc As String, ByVal bOblig As Boolean)
        msName = sName
        miWidth = iWidth
        miHeight = iHeight
        msEnc = sEnc
        mbOblig = bOblig
    End Sub
#End Region

End Class
Public Class clsBloc
    Private moBlocItems As ArrayList
    Private msName As String

#Region "Properties"
    ''' <summary>
    ''' Rereads Blocs.xml from the AppPath folder on each call. Nodes are matched by a substring
    ''' test, so a games text listing several codes matches any of them.
    ''' </summary>
    Public Shared Function LoadBlocs(ByVal sGameCode As String) As ArrayList
        Dim oNode As System.Xml.XmlNode
        Dim oColl As New ArrayList
        Dim oD As New XmlDb("blocks", "block")
        Dim oBloc As clsBloc
        For Each oNode In oD.ReadAll(IO.Path.Combine(goPar.Param("AppPath"), "Data\Blocs.xml"))
            If oNode.SelectSingleNode("games").InnerText.Contains(sGameCode) Then
                oBloc = New clsBloc(oNode.SelectSingleNode("name").InnerText)
                oBloc.LoadImages(oNode.SelectSingleNode("items"))
                oColl.Add(oBloc)
            End If
        Next

        Return oColl
    End Function
    ''' <summary>
    ''' Appends to the existing item list, so calling it twice on one bloc duplicates the images.
    ''' </summary>
    Public Sub LoadImages(ByRef oNodeList As System.Xml.XmlNode)
        Dim oNode As System.Xml.XmlNode
        Dim oImg As clsBlocImage
        For Each oNode In oNodeList.ChildNodes
            ' CInt throws on non-numeric width or height text. Only an obl text of exactly "1"
            ' marks the image as obligatory.
            oImg = New clsBlocImage(oNode.SelectSingleNode("name").InnerText, _
            CInt(oNode.SelectSingleNode("width").InnerText), CInt(oNode.SelectSingleNode("height").InnerText), _
            oNode.SelectSingleNode("enc").InnerText, _
            oNode.SelectSingleNode("obl").InnerText = "1")
            moBlocItems.Add(oImg)
        Next
    End Sub
    Public ReadOnly Property Name() As String
        Get
            Name = msName
        End Get
    End Property
    ''' <summary>
    ''' Hands out the live list, so callers can change the bloc's items.
    ''' </summary>
    Public ReadOnly Property Items() As ArrayList
        Get
            Items = moBlocItems
        End Get
    End Property
#End Region

#Region "Constructors"
    Public Sub New(ByVal sBloc As String)
        msName = sBloc
        moBlocItems = New ArrayList
    End Sub
#End Region


    ''' <summary>
    ''' Combo boxes show blocs through this text; a bloc named "Sky" is looked up under the key
    ''' "TYPE_Sky".
    ''' </summary>
    Public Overrides Function ToString() As String
        Return goTrad.Trad("TYPE_" & msName)
    End Function
End Class
