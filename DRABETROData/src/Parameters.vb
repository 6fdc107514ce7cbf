' Keeps a registry of named string settings with defaults and stores them through XmlDb in an XML
' file of param elements keyed by id. Parameters must be registered with AddParam before
' LoadParams, ParseFolder or the indexer can use them. LoadParams remembers the file so that the
' parameterless SaveParams writes back to it, and only parameters flagged as saved are written.
Imports System.IO

Public Class Parameters
    Private moList As New Hashtable
    Public Sub AddParam(ByVal sName As String, ByVal sDefault As String, ByVal bSaved As Boolean)
        Dim oNew As New Parameter(sName, sDefault, bSaved)
        ' Names must be unique because Hashtable.Add throws on a duplicate key.
        moList.Add(oNew.sName, oNew)
    End Sub
    Public Sub New()
    End Sub
    Public Sub LoadParams(Optional ByVal sFile As String = "")
        Dim ox As New XmlDb("params", "param")
        If sFile <> "" Then msfile = sFile
        ox.InitWrite(sFile)
        For Each oPar As Parameter In moList.Values
            Try
                ' A parameter missing from the file makes ReadTextS throw, and the empty Catch
                ' then keeps its default.
                oPar.Val = ox.ReadTextS(oPar.sName)
            Catch
            End Try
        Next
        ox.CloseWrite()
        ox = Nothing
    End Sub
    Private Sub ParseFile(ByVal sFile As String)
        Dim oStream As StreamReader = Nothing
        Try
            oStream = New StreamReader(sFile)
            ' Only the first line is read, in the form name=value, so "a=b=c" sets a to "b". An
            ' unregistered name throws before the delete, so that file stays in the folder.
            Dim sPair = oStream.ReadLine.Split("=")
            Me(sPair(0)) = sPair(1)
            oStream.Close()
            oStream = Nothing
            File.Delete(sFile)
        Catch ex As Exception

        Finally
            If oStream IsNot Nothing Then oStream.Close()
        End Try
    End Sub
    Public Sub ParseFolder(ByVal sFolder As String)
        For Each sFile As String In Directory.GetFiles(sFolder, "Param_*.ini")
            ParseFile(sFile)
        Next
    End Sub

    Private msfile As String

    Private Class Parameter
        Private msValue As String
        Private msDefaut As String
        Public sName As String
        Public bSaved As Boolean
        Public Sub New(ByVal vsName As String, ByVal sDefault As String, ByVal vbSaved As Boolean)
            sName = vsName
            msValue = ""
            msDefaut = sDefault
            bSaved = vbSaved
        End Sub
        Public Property Val() As String
            Get
                ' A value equal to the default is stored as empty, and an empty value reads back
                ' as the default: with default "1", setting either "1" or "" reads back "1".
                Return IIf(msValue = "", Me.msDefaut, msValue)
            End Get
            Set(ByVal value As String)
                msValue = IIf(value = msDefaut, "", value)
            End Set
        End Property
    End Class
    Default Public Property Param(ByVal sName As String) As String
        Get
            ' An unknown name makes DirectCast yield Nothing, so access throws
            ' NullReferenceException.
            Return DirectCast(moList(sName), Parameter).Val
        End Get
        Set(ByVal value As String)
            DirectCast(moList(sName), Parameter).Val = value
        End Set
    End Property
    Public Sub SaveParams(ByVal sFile As String)
        Dim ox As New XmlDb("params", "param")
        ' The old file is deleted first, so the result holds only the current saved parameters;
        ' they are written through Val, so unset ones get their default.
        ox.DelAll(sFile)
        ox.InitWrite(sFile)

        For Each op As Parameter In moList.Values
            If op.bSaved Then
                ox.BuildNode("", op.Val)
                ox.AddOne(op.sName)
            End If
        Next
        ox.SaveWrite(sFile)
        ox.CloseWrite()
        ox = Nothing
    End Sub
    Public Sub SaveParams()
        SaveParams(msfile)
    End Sub
End Class
