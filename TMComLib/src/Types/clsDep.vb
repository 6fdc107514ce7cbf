Imports System.IO
Imports System.Web.HttpUtility

Namespace Types
''' <summary>
''' ToString returns sElem, so list controls display the element text.
''' </summary>
Public Class clsChoix
    Public sElem As String
    Public iRate As TMComLib.Types.Rate
    Public Overrides Function ToString() As String
        Return sElem
    End Function
End Class

'Ressemble un INameFile, avec inversion de la présence par rapport à la map
Public Class clsDep
    Private msFile As String
    Private moMap As clsMap

    ''' <summary>
    ''' The map is kept so Presence can pick TMU or TM1 search paths from its exe version.
    ''' </summary>
    Sub New(ByVal sDep As String, ByRef oMap As clsMap)
        msFile = sDep
        moMap = oMap
    End Sub

    Public ReadOnly Property sFile() As String
        Get
            Return msFile
        End Get
    End Property

    ''' <summary>
    ''' Checks in a fixed order and the first hit wins. A missing game comes first. Then "Dynamic
    ''' Ad" names count as game files without touching the disk. Then the user folder (the Skins
    ''' subfolder for TM1), then GameData (TMU only), and the cache last.
    ''' </summary>
    Public Function Presence(ByVal oGame As TMComLib.Game.TMGame) As DepPresence
        If Not oGame.Present Then Return DepPresence.ciNoPresent
        If moMap.bIsTMU Then
            'Presence hors du cache
            If msFile Like "*Dynamic Ad*" Then Return DepPresence.ciGame

            'Si elle est présente dans GameData ?
            Dim sPathSearch As String = oGame.PathUser
            Dim sPath As String = Path.Combine(sPathSearch, msFile)
            If File.Exists(sPath) Then Return DepPresence.ciFolder

            sPathSearch = Path.Combine(oGame.PathGame, "GameData")
            sPath = Path.Combine(sPathSearch, msFile)
            If File.Exists(sPath) Then Return DepPresence.ciGame

        Else 'pour tm1
            'Pour les skins, voir si elle est dans le dossier roulant
            If msFile Like "*Dynamic Ad*" Then Return DepPresence.ciGame

            Dim sPathSearch As String = Path.Combine(oGame.PathUser, "Skins")
            Dim sPath As String = Path.Combine(sPathSearch, msFile)
            If File.Exists(sPath) Then Return DepPresence.ciFolder

        End If
        'Enfin, on scanne le cache pour voir si elle s'y trouve
        If GetCacheFileName(oGame) <> "" Then Return DepPresence.ciCache Else Return DepPresence.ciNoPresent
    End Function

    Public Function GetCacheFileName(ByRef oGame As TMComLib.Game.TMGame) As String
        Dim sFN As String = ""
        Dim dtLastWrite As DateTime

        'Générer le masque de recherche à partir du code de replay et du nom de fichier
        'Assez pourri, mais privé de regex dans ce cas, difficle de faire mieux
        Dim sFileMask As String = "*_" & UrlEncode(msFile)
        sFileMask = sFileMask.Replace("!", "%21")
        sFileMask = sFileMask.Replace("'", "%27")

        'Pour chacun des fichiers, comparer la date de modification 
        For Each sF As String In Directory.GetFiles(oGame.PathCache, sFileMask)
            Dim dt As DateTime = File.GetLastWriteTime(sF)
            If dt > dtLastWrite Then dtLastWrite = dt : sFN = sF
        Next
        Return sFN
    End Function
End Class
End Namespace
