' Parses tmup links whose fields are split by | (a # is turned into | first). Field 0 is the
' download link, field 1 a file-type code and field 2 an environment or game code. Each getter
' catches its own errors and returns an empty string for short or missing input. GetGameFromEnv
' maps environments to game codes, and GetFileName picks a name for a downloaded response.
Imports System.Net

Namespace TMUP
Public Class Tools

    Private Const csSep As String = "|"
    Private Const csSepAlt As String = "#"
    ''' <summary>
    ''' When True, GetGameFromEnv returns TMU for every input, including unknown environments.
    ''' </summary>
    Public Shared UnitedSupport As Boolean = False

    ''' <summary>
    ''' Only the first field is used, and only if it starts with tmup: in any casing. The
    ''' five-character prefix is swapped for http:, so tmup:rest becomes http:rest, and anything
    ''' else returns empty.
    ''' </summary>
    Public Shared Function GetHTTPUrl(ByVal sURL As String) As String
        Try
            sURL = sURL.Replace(csSepAlt, csSep)
            Dim sHTTP As String = sURL.Split(csSep)(0)
            If sHTTP.ToLower Like "tmup:*" Then
                Return "http:" & sHTTP.Substring(5)
            End If
        Catch ex As Exception
        End Try
        Return ""
    End Function

    Public Shared Function GetFileType(ByVal sURL As String) As String
        Try
            sURL = sURL.Replace(csSepAlt, csSep)
            ' Fewer than two fields makes index 1 throw, which the catch turns into an empty
            ' string.
            Return sURL.Split(csSep)(1).ToUpper
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Shared Function GetEnv(ByVal sURL As String) As String
        Try
            sURL = sURL.Replace(csSepAlt, csSep)
            Return sURL.Split(csSep)(2).ToUpper
        Catch ex As Exception

            Return ""
        End Try
    End Function

    Public Shared Function GetGame(ByVal sURL As String) As String
        Try
            sURL = sURL.Replace(csSepAlt, csSep)
            Return GetGameFromEnv(sURL.Split(csSep)(2).ToUpper, 0)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Checked in order: a forced game of 1 or the UnitedSupport flag wins, then exact uppercase
    ''' matches. BAY gives TMS, RALLY gives TMO, and an unlisted or lowercase environment gives
    ''' empty. GetGame always passes 0, so only the flag can override the mapping there.
    ''' </summary>
    Public Shared Function GetGameFromEnv(ByVal sEnv As String, Optional ByVal iForceGame As Integer = 0) As String
        If iForceGame = 1 Then
            Return "TMU"
        ElseIf UnitedSupport Then
            Return "TMU"
        ElseIf sEnv = "TMU" Then
            Return "TMU"
        ElseIf sEnv = "STADIUM" Or sEnv = "TMN" Then
            Return "TMN"
        ElseIf sEnv = "BAY" Or sEnv = "COAST" Or sEnv = "ISLAND" Or sEnv = "TMS" Then
            Return "TMS"
        ElseIf sEnv = "SPEED" Or sEnv = "ALPINE" Or sEnv = "RALLY" Or sEnv = "TMO" Then
            Return "TMO"
        Else
            Return ""
        End If
    End Function

    Public Shared Function GetFileName(ByRef oResponse As HttpWebResponse) As String
        Dim sFileName As String

        Try
            sFileName = oResponse.GetResponseHeader("Content-Disposition")
            ' The name is the text between the first pair of quotes. With no header or no quotes,
            ' index 1 throws and the last segment of the response link's path is used instead.
            sFileName = sFileName.Split(""""c)(1)
            ' An empty name from NameOnly is returned as is; the fallback below runs only when the
            ' split or NameOnly throws.
            Return NameOnly(sFileName)
        Catch ex As Exception
            sFileName = ""
        End Try

        ' Fallback: takes the last /-separated segment of the final response path and URL-decodes
        ' it, so a path ending in /a%20b.gbx gives "a b.gbx". A path ending in / gives empty.
        Try
            sFileName = oResponse.ResponseUri.AbsolutePath
            sFileName = sFileName.Split("/")(sFileName.Split("/").Length - 1)
            sFileName = Web.HttpUtility.UrlDecode(sFileName)
            Return NameOnly(sFileName)
        Catch ex As Exception
            sFileName = ""
        End Try

        Return ""

    End Function

    ''' <summary>
    ''' Treats both slash kinds as separators and keeps only the last segment, so ..\x.gbx reduces
    ''' to x.gbx; a bare . or .. becomes empty.
    ''' </summary>
    Private Shared Function NameOnly(ByVal sName As String) As String
        sName = System.IO.Path.GetFileName(sName.Replace("/"c, "\"c))
        If sName = "." Or sName = ".." Then Return ""
        Return sName
    End Function

End Class
End Namespace
