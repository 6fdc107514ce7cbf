' Wraps one file path as an item whose resource is checked against the global game list and
' analysed on construction, then resolves a URL according to a location mode. The constructor
' starts in Disque mode and switches to Locateur when a sidecar file named after the path plus
' ".loc" exists, taking that file's first line as the locator URL. FinalURL and bOK both branch on
' this mode, which callers can also change through Mode.
Imports System.IO
Imports System.Math
Imports System.Reflection.Emit
Imports System.Text.Encoding

Imports DRABETRO.Data
Imports TMComLib.Types

Imports TMComLib

Imports ICSharpCode.SharpZipLib.Core
Imports ICSharpCode.SharpZipLib.Zip

Public Class clsMCItem
    Private msFullPath As String
    Private miMode As Integer
    Private moRess As clsRessource
    Private msFileName As String

    Private msLocURL As String
    Private msURL As String

    Private msPath As String

    Private mbReady As Boolean = False

    Public Sub New(ByVal sFile As String, ByVal sGame As String)

        msFullPath = sFile

        moRess = New clsRessource(sFile, "")

        msFileName = System.IO.Path.GetFileName(sFile)

        ' Starting empty rather than Nothing lets bOK call StartsWith in URLSimple mode before any
        ' user URL is set.
        msURL = ""

        moRess.CheckGames(AppGlobals.goGames)

        moRess.Analyse(True, "", "")

        miMode = eModeLocation.Disque

        ' If opening or reading the sidecar throws, the error is swallowed and the mode stays
        ' Disque, because the mode is only changed after the read succeeds.
        If System.IO.File.Exists(msFullPath + ".loc") Then
            Try
                Dim oFic As System.IO.StreamReader = New System.IO.StreamReader(msFullPath + ".loc")

                msLocURL = oFic.ReadLine

                oFic.Close()
                miMode = eModeLocation.Locateur

            Catch ex As Exception

            End Try
        End If
    End Sub
    Public ReadOnly Property Ress() As clsRessource
        Get
            Return moRess
        End Get
    End Property

    Public Property UserURL() As String
        Get
            Return msURL
        End Get
        Set(ByVal Value As String)
            msURL = Value
        End Set
    End Property

    Public ReadOnly Property LocatorURL() As String
        Get
            Return msLocURL
        End Get
    End Property

    Default Public ReadOnly Property FinalURL(ByVal sURLRoot As String) As String
        Get
            Select Case miMode

                Case eModeLocation.Locateur
                    Return msLocURL

                Case eModeLocation.Disque
                    Return sURLRoot + "/" + AppGlobals.PURLEncode(Name)

                Case eModeLocation.URLSimple
                    Return msURL

                ' VaPasFaireLeCon and any value outside the enum give an empty string.
                Case Else
                    Return ""
            End Select
        End Get
    End Property
    Public ReadOnly Property Name() As String
        Get
            Return msFileName
        End Get
    End Property
    Public ReadOnly Property FullPath() As String
        Get
            Return msFullPath
        End Get
    End Property
    Public Property Mode() As Integer
        Get
            Return miMode
        End Get
        Set(ByVal Value As Integer)
            miMode = Value
        End Set
    End Property
    Public ReadOnly Property bOK() As Boolean
        Get
            ' A mode value outside the enum matches no case, so the property returns the Boolean
            ' default, False.
            Select Case miMode
                Case eModeLocation.Disque, eModeLocation.Locateur
                    Return moRess.FoundEnv And moRess.FoundType
                Case eModeLocation.URLSimple
                    Return moRess.FoundEnv And moRess.FoundType And msURL.StartsWith("http://")
                Case eModeLocation.VaPasFaireLeCon
                    Return True
            End Select
        End Get
    End Property
End Class
Public Enum eModeLocation
    Locateur = 0
    Disque = 1
    URLSimple = 2
    VaPasFaireLeCon = 3
End Enum
