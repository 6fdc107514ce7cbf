''' <summary>
''' Loads a translation table from an XML file of lang/text elements and formats texts by code. It
''' then applies them to Windows Forms controls whose Tag holds a code, walking each control's whole
''' child tree.
''' </summary>
Public Class Traductor
    Private moTrad As Hashtable

    Public Sub New(ByVal sFile As String)
        Dim ox As New XmlDb("lang", "text")
        If Not moTrad Is Nothing Then
            moTrad.Clear()
            moTrad = Nothing
        End If
        moTrad = New Hashtable
        For Each onode As System.Xml.XmlNode In ox.ReadAll(sFile)
            ' The key is the text of the first attribute, and a duplicate key throws from
            ' Hashtable.Add.
            moTrad.Add(onode.Attributes(0).InnerText, onode.InnerText)
        Next
        ox.CloseWrite()
        ox = Nothing
    End Sub

    Public Function Trad(ByVal sCode As String, ByVal ParamArray tsPars() As String) As String
        Try
            ' A missing code gives Nothing as the format and throws, as does a bad format string;
            ' both cases return "?? " plus the code.
            Return String.Format(moTrad(sCode), tsPars)
        Catch ex As Exception
            Return "?? " + sCode
        End Try
    End Function
    Public Sub TradCtrl(ByRef oControl As System.Windows.Forms.Control)
        If oControl.Tag <> "" Then oControl.Text = Trad(oControl.Tag)
    End Sub
    Public Sub TradForm(ByRef oControl As System.Windows.Forms.Control)
        TradCtrl(oControl)
        For Each oChild As System.Windows.Forms.Control In oControl.Controls
            TradForm(oChild)
        Next
    End Sub
End Class
