''' <summary>
''' Pairs a key with a display label: ToString returns the label for list display, and ToKey returns
''' the key.
''' </summary>
Public Class GenericItem
    Private msKey, msLib As String

    Public Sub New(ByVal sKey As String, ByVal sLib As String)
        msKey = sKey
        msLib = sLib
    End Sub

    Public Overrides Function ToString() As String
        Return msLib
    End Function

    Public Function ToKey() As String
        Return msKey
    End Function
End Class
