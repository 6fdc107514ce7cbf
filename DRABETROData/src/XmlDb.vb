' Wraps an XmlDocument as a small record store in which a root element holds record elements
' identified by an id attribute. InitWrite or InitWriteFromURL loads or creates the document, and
' reads then query it by XPath. Writes build one pending record in moUpdateNode through BuildNode
' or BuildNodeMulti, and AddOne inserts it. Changes stay in memory until SaveWrite, and CloseWrite
' drops the document, so InitWrite must run again before further use.
Imports System.Xml

Public Class XmlDb
    Private moXml As XmlDocument
    Private msRoot As String
    Private msElem As String
    Private moUpdateNode As XmlNode
    Public Sub New()
        msRoot = "elems"
        msElem = "elem"
    End Sub
    Public Sub New(ByVal sRoot As String, ByVal sElem As String)
        msRoot = sRoot
        msElem = sElem
    End Sub
    Private Sub InitXMLFile()
        Dim oInstruction As XmlProcessingInstruction = moXml.CreateProcessingInstruction("xml", "version=""1.0"" encoding=""utf-8""")
        moXml.AppendChild(oInstruction)
        Dim oNode As XmlNode = moXml.CreateNode(System.Xml.XmlNodeType.Element, msRoot, "")
        moXml.AppendChild(oNode)
    End Sub
    Public Sub InitWrite(ByVal sFile As String)
        moXml = New XmlDocument
        ' With no resolver, external DTDs and entities are not fetched while loading.
        moXml.XmlResolver = Nothing
        moUpdateNode = Nothing
        Try
            ' A missing file starts a new document with the XML declaration and an empty root. A
            ' load error is swallowed and leaves a document without a root, so reads find nothing.
            If Not System.IO.File.Exists(sFile) Then
                InitXMLFile()
            Else
                moXml.Load(sFile)
            End If
        Catch ex As Exception
        End Try
    End Sub
    Public Function InitWriteFromURL(ByVal sURL As String) As Boolean
        moXml = New XmlDocument
        moXml.XmlResolver = Nothing
        moUpdateNode = Nothing
        Dim wr As System.Net.HttpWebRequest = DirectCast(System.Net.WebRequest.Create(sURL), System.Net.HttpWebRequest)
        wr.KeepAlive = False
        Dim ws As System.Net.HttpWebResponse = Nothing
        Try
            ws = DirectCast(wr.GetResponse(), System.Net.HttpWebResponse)
            moXml.Load(ws.GetResponseStream())
            ws.Close()
            Return True
        Catch ex As Exception
            If ws IsNot Nothing Then ws.Close()
            ' On failure the declaration and an empty root are added, and False lets the caller
            ' tell fetched data from an empty document.
            InitXMLFile()
            Return False
        End Try
    End Function
    Public Sub SaveWrite(ByVal sFile As String)
        moXml.Save(sFile)
        moUpdateNode = Nothing
    End Sub
    Public Sub CloseWrite()
        moXml = Nothing
    End Sub
    Public Function ReadAll(ByVal sXMLFile As String) As XmlNodeList
        If sXMLFile <> "" Then InitWrite(sXMLFile)
        ' With root "lang" and element "text" this selects "lang/text", meaning every record
        ' directly under the root; an empty path reuses the document already loaded.
        Return moXml.SelectNodes(msRoot + "/" + msElem)
    End Function
    Public Function ReadOne(ByVal sXMLFile As String, ByVal sId As String) As XmlNode
        If sXMLFile <> "" Then InitWrite(sXMLFile)
        ' sId goes inside quotes in the XPath, so it must not contain a single quote.
        Return moXml.SelectSingleNode(msRoot + "/" + msElem + "[@id='" + sId + "']")
    End Function
    Public Function ReadTextS(ByVal sId As String) As String
        ' Throws NullReferenceException when no record has that id; ReadText turns this into a
        ' placeholder.
        Return moXml.SelectSingleNode(msRoot + "/" + msElem + "[@id='" + sId + "']").InnerText
    End Function
    Public Function ReadTextS(ByVal sId As String, ByVal sField As String) As String
        Return moXml.SelectSingleNode(msRoot + "/" + msElem + "[@id='" + sId + "']").SelectSingleNode(sField).InnerText
    End Function
    Public Function ReadText(ByVal sId As String) As String
        Try
            Return ReadTextS(sId)
        Catch ex As Exception
            Return "?? " + sId
        End Try
    End Function
    Public Function ReadText(ByVal sId As String, ByVal sField As String) As String
        Try
            Return ReadTextS(sId, sField)
        Catch ex As Exception
            Return "? " + sId + " - " + sField
        End Try
    End Function
    ''' <summary>
    ''' Only the file and the pending record are cleared, and a document already loaded is left as
    ''' it is.
    ''' </summary>
    Public Sub DelAll(ByVal sXMLFile As String)
        If System.IO.File.Exists(sXMLFile) Then
            System.IO.File.Delete(sXMLFile)
        End If
        moUpdateNode = Nothing
    End Sub
    Public Sub BuildNode(ByVal sField As String, ByVal sVal As String)
        ' The pending record is created on first use and grows across calls until AddOne inserts
        ' it.
        If moUpdateNode Is Nothing Then
            moUpdateNode = moXml.CreateNode(System.Xml.XmlNodeType.Element, msElem, "")
        End If
        ' An empty field name targets the record's own text, and an empty value never overwrites
        ' existing text in any branch.
        If sField = "" Then
            If sVal <> "" Then
                moUpdateNode.InnerText = sVal
            End If
        Else
            ' Each field name gets one child, so an existing child is overwritten rather than
            ' duplicated.
            If moUpdateNode.SelectSingleNode(sField) Is Nothing Then
                Dim oNode As XmlNode = moXml.CreateNode(System.Xml.XmlNodeType.Element, sField, "")
                If sVal <> "" Then
                    oNode.InnerText = sVal
                End If
                moUpdateNode.AppendChild(oNode)
            Else
                If sVal <> "" Then
                    moUpdateNode.SelectSingleNode(sField).InnerText = sVal
                End If
            End If
        End If
    End Sub
    Public Sub BuildNodeMulti(ByVal sField As String, ByVal sVal As String)
        If moUpdateNode Is Nothing Then
            moUpdateNode = moXml.CreateNode(System.Xml.XmlNodeType.Element, msElem, "")
        End If
        If sField = "" Then
            If sVal <> "" Then
                moUpdateNode.InnerText = sVal
            End If
        Else
            ' Unlike BuildNode, this appends a new child on every call, which allows repeated
            ' fields.
            Dim oChildNode As XmlNode = moXml.CreateNode(System.Xml.XmlNodeType.Element, sField, "")
            If sVal <> "" Then
                oChildNode.InnerText = sVal
            End If
            moUpdateNode.AppendChild(oChildNode)
        End If
    End Sub
    Public Sub AddOne()
        ' The record is inserted before the first child, so records added this way appear newest
        ' first.
        If moXml.DocumentElement.HasChildNodes Then
            moXml.DocumentElement.InsertBefore(moUpdateNode, moXml.DocumentElement.FirstChild)
        Else
            moXml.DocumentElement.AppendChild(moUpdateNode)
        End If
        moUpdateNode = Nothing
    End Sub
    Public Sub AddOne(ByVal sId As String)
        Dim oAttr As XmlAttribute = moXml.CreateAttribute("id")
        oAttr.InnerText = sId
        ' SetNamedItem replaces any existing id attribute, and the record is appended after the
        ' existing ones without a duplicate-id check.
        moUpdateNode.Attributes.SetNamedItem(oAttr)
        moXml.DocumentElement.AppendChild(moUpdateNode)
        moUpdateNode = Nothing
    End Sub
    Public Sub DelOne(ByVal sId As String)
        ' Only the first match is removed, and only in memory until SaveWrite.
        Dim oNode As XmlNode = moXml.SelectSingleNode(msRoot + "/" + msElem + "[@id='" + sId + "']")
        If Not oNode Is Nothing Then moXml.DocumentElement.RemoveChild(oNode)
    End Sub
End Class
