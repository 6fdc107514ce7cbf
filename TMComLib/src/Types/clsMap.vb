Option Explicit On
Imports System.IO
Imports System.Xml
Imports System.Web.HttpUtility

Namespace Types
''' <summary>
''' Classe représentant une map TM1 ou TMU
''' Permet de récupérer des informations sur une map, en chargeant son XML
''' </summary>
Public Class clsMap

    'Une map a un nom de fichier
    Private msFile As String

    'C'est un fichier de type map ou bien de replay, donner le sFile contenant le bon fichier
    Private miTypeFile As TypeChallenge

    'et une version du fichier
    Private msVer As String

    'Les versions complètes d'exécutable et de la map
    Private msExeVer As String

    'identificateur unique calculé par TM, qui sert pour la map ET pour les replay qui sont faits dessus
    Private msUID As String

    'nom de la map (6 caractères minimum + code couleur), et son auteur (5 caractères minimum)
    Private msName As String
    Private msAuthor As String

    'Type de map, envirronement associé
    Private msType As String
    Private msEnv As String
    Private msMood As String
    'Prix de revient
    Private miCost As Integer
    'Si c'est une race, le nombre de lap, et si c'est une course vs temps, le temps de Author
    Private miLaps As Integer
    'Ces temps sont en "milliseconds format", c'est à dire qu'ils sont en milliseconde cumulés par 10, sans les dernier zéros...
    Private mdtAuthTime As Integer
    'La meilleure course réalisée par l'author
    Private miAuthScore As Integer
    'Médaille d'or, d'argent et de bronze (Dans ce format ms ou_format DateTime  )
    Private mdtGold As Integer
    Private mdtSilver As Integer
    Private mdtBronze As Integer
    'Liste des dépendances
    Private mDeps As New ArrayList
    'Commentaires
    Private msComments As String

    ''' <summary>
    ''' Reads the header XML of a track or replay file and fills the fields from it. A field whose
    ''' attribute is absent keeps Nothing or 0.
    ''' </summary>
    Sub New(ByVal sFile As String)

        Dim e As System.Exception
        Dim xml As New System.Xml.XmlDocument
        Dim n As XmlNode, att As XmlAttribute
        Dim sTag As String, sN1 As String, sN2 As String, sN3 As String

        'Lecture du fichier Gbx de la map
        msFile = sFile
        ' This sits outside the Try, so a missing file, or a file with no complete header (an
        ' empty string comes back), makes the constructor throw.
        xml.LoadXml(ExtractXML(sFile, "header", True))

        ' Any failure below stops the parse where it happens. Fields already read keep their
        ' values and the rest stay at their defaults, with no error raised.
        Try
            'Gestion des attributs du noeud "header"
            For Each att In xml.SelectSingleNode("header").Attributes
                sTag = att.Name
                Select Case sTag
                    Case "type" 'Type de fichier : map, replay ...
                        Select Case att.InnerText.ToLower
                            Case "challenge" : miTypeFile = TypeChallenge.ciMap
                            Case "replay" : miTypeFile = TypeChallenge.ciReplay
                            Case Else : miTypeFile = TypeChallenge.ciUnknown
                        End Select
                    Case "version" 'Version du fichier Gbx
                        msVer = att.InnerText
                    Case "exever" 'Version de l'exécutable de TM
                        msExeVer = att.InnerText
                End Select
            Next

            'Gestion des noeuds du fichier XML
            For Each n In xml.SelectSingleNode("header").ChildNodes
                sN1 = n.Name
                Select Case sN1
                    Case "ident" 'Informations sur l'identificateur (Nom, uid, auteur...)
                        For Each att In n.Attributes
                            sN2 = att.Name
                            Select Case sN2
                                Case "uid" : msUID = att.InnerText
                                    'Le nom utilise des sequences d'echappement url
                                Case "name" : msName = UrlDecode(att.InnerText)
                                Case "author" : msAuthor = att.InnerText
                            End Select
                        Next
                    Case "desc" 'Caractéristique de la map
                        For Each att In n.Attributes
                            sN2 = att.Name
                            Select Case sN2
                                Case "type" : msType = att.InnerText
                                Case "envir" : msEnv = att.InnerText
                                Case "mood" : msMood = att.InnerText
                                ' CType to Integer throws on a non-numeric value, which also skips
                                ' every later node, including the deps.
                                Case "nlaps" : miLaps = CType(att.InnerText, Integer)
                                Case "price" : miCost = CType(att.InnerText, Integer)
                            End Select
                        Next
                    Case "times" 'Temps
                        For Each att In n.Attributes
                            sN2 = att.Name
                            Select Case sN2
                                Case "authortime" : mdtAuthTime = CType(att.InnerText, Integer)
                                Case "authorscore" : miAuthScore = CType(att.InnerText, Integer)
                                Case "gold" : mdtGold = CType(att.InnerText, Integer)
                                Case "silver" : mdtSilver = CType(att.InnerText, Integer)
                                Case "bronze" : mdtBronze = CType(att.InnerText, Integer)
                            End Select
                        Next
                    Case "deps" 'Scan des dépendant
                        ' Each child node's "file" attribute becomes one dependency. Duplicates
                        ' are kept and the file order is preserved.
                        For Each a2 As XmlNode In n.ChildNodes
                            For Each att In a2.Attributes
                                sN3 = att.Name
                                If sN3 = "file" Then
                                    mDeps.Add(New clsDep(att.InnerText, Me))
                                End If
                            Next
                        Next
                End Select
            Next
        Catch e
            'Nothing to do
        End Try
    End Sub

    ''' <summary>
    ''' Lecture d'un fichier binaire, trouver l'index de texte, puis copie du texte jusqu'à la fin du tag
    ''' </summary>
    ''' <param name="sFile">Nom du fichier complet</param>
    ''' <param name="sTag">Nom du tag </param>
    ''' <param name="bHasParam">Si True, le tag commence par une parenthèse ouvrante suivi d'un espace</param>
    ''' <returns>Chaine contenant le xml, et uniquement le XML</returns>
    ''' <remarks>Ce code peu paraitre hyper-brigolo, mais permet de facilement lire les vieux fichiers texte</remarks>
    Private Function ExtractXML(ByVal sFile As String, ByVal sTag As String, ByVal bHasParam As Boolean) As String
        Dim sXml As String = ""
        Dim fs As FileStream = New FileStream(sFile, FileMode.Open, FileAccess.Read)
        Dim br As BinaryReader = New BinaryReader(fs, System.Text.Encoding.ASCII)

        Dim iStart As Integer, iEnd As Integer
        Dim i As Integer, s As String
        'On va lire caractère par caractère, et donc tester l'éventuel caractère de fermeture sur tout le fichier
        For i = 1 To CInt(fs.Length - sTag.Length - 4)
            'On bouge le curseur et on lit le tag + 2 caractères (l'un des deux est soit un espace si le tag a un param, ou un ">" si non)
            fs.Position = i
            s = New String(br.ReadChars(sTag.Length + 2))

            'Si le tag marque l'ouverture 
            If s = "<" & sTag & (IIf(bHasParam, " ", ">")) Then iStart = i
            'Si le tag marque la fermetture
            If s = "</" & sTag Then
                ' Length from the opening "<" through the closing ">". For "header": iStart = 10
                ' and the closing tag at i = 100 give 90 + 6 + 3 = 99 chars, bytes 10 to 108.
                iEnd = i - iStart + sTag.Length + 3 'TAG + caractère d'ouverture + de fermeture + caractère le plus bas d'ouverture

                'On passe à la prochaine instruction si le iStart est définit (On a sauvegardé une position correcte)
                Exit For
            End If
        Next
        'On lit exactement le nombre de caractères iEnd à partir du point iStart
        If (iStart <> 0 And iEnd > 0) Then
            fs.Position = CLng(iStart)
            sXml = New String(br.ReadChars(iEnd))
        End If

        'On ferme les flux
        br.Close()
        fs.Close()

        'Et on retourne la chaine format XML
        Return sXml
    End Function

    Public ReadOnly Property sFile() As String
        Get
            Return msFile
        End Get
    End Property
    Public ReadOnly Property sTypeFile() As TypeChallenge
        Get
            Return miTypeFile
        End Get
    End Property
    Public ReadOnly Property sVer() As String
        Get
            Return msVer
        End Get
    End Property
    Public ReadOnly Property sExeVer() As String
        Get
            Return msExeVer
        End Get
    End Property
    Public ReadOnly Property sUID() As String
        Get
            Return msUID
        End Get
    End Property
    Public ReadOnly Property sName() As String
        Get
            Return msName
        End Get
    End Property
    Public ReadOnly Property sAuthor() As String
        Get
            Return msAuthor
        End Get
    End Property
    Public ReadOnly Property sType() As String
        Get
            Return msType
        End Get
    End Property
    Public ReadOnly Property sEnv() As String
        Get
            Return msEnv
        End Get
    End Property
    Public ReadOnly Property sMood() As String
        Get
            Return msMood
        End Get
    End Property
    Public ReadOnly Property iCost() As Integer
        Get
            Return miCost
        End Get
    End Property
    Public ReadOnly Property iLaps() As Integer
        Get
            Return miLaps
        End Get
    End Property
    Public ReadOnly Property iAuthScore() As Integer
        Get
            Return miAuthScore
        End Get
    End Property
    Public ReadOnly Property dtGoldScore() As Integer
        Get
            Return mdtGold
        End Get
    End Property
    Public ReadOnly Property dtSilverScore() As Integer
        Get
            Return mdtSilver
        End Get
    End Property
    Public ReadOnly Property dtBronzeScore() As Integer
        Get
            Return mdtBronze
        End Get
    End Property

    ''' <summary>
    ''' The raw milliseconds are added to DateTime.MinValue, so only the time of day means anything.
    ''' For example, 65432 gives 00:01:05.432 on year 1.
    ''' </summary>
    Public ReadOnly Property dtAuthTime() As DateTime
        Get
            Dim cDT As New DateTime
            Return cDT.AddMilliseconds(mdtAuthTime)
        End Get
    End Property
    Public ReadOnly Property dtGold() As DateTime
        Get
            Dim cDT As New DateTime
            Return cDT.AddMilliseconds(mdtGold)
        End Get
    End Property
    Public ReadOnly Property dtSilver() As DateTime
        Get
            Dim cDT As New DateTime
            Return cDT.AddMilliseconds(mdtSilver)
        End Get
    End Property
    Public ReadOnly Property dtBronze() As DateTime
        Get
            Dim cDT As New DateTime
            Return cDT.AddMilliseconds(mdtBronze)
        End Get
    End Property
    ''' <summary>
    ''' Dots are stripped and the result is read as a number. "2.11.11" becomes 21111, which is TMU;
    ''' "1.8.0" becomes 180, which is not. This throws if exever was absent or is not numeric.
    ''' </summary>
    Public ReadOnly Property bIsTMU() As Boolean
        Get
            Return CInt(msExeVer.Replace(".", "")) > 180
        End Get
    End Property

    ''' <summary>
    ''' Returns the map's own list, so changes made by callers affect this map.
    ''' </summary>
    Public ReadOnly Property Deps() As ArrayList
        Get
            Return mDeps
        End Get
    End Property
    ''' <summary>
    ''' Returns the first dependency whose name is equal, or Nothing if there is none.
    ''' </summary>
    Default Public ReadOnly Property Dep(ByVal sName As String) As clsDep
        Get
            Dim d As clsDep
            For Each d In mDeps
                If d.sFile = sName Then Return d
            Next
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property sComments() As String
        Get
            Return msComments
        End Get
    End Property

End Class

End Namespace
