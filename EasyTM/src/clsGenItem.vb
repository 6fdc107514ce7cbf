''' <summary>
''' Holds an ID of any type with a display label; ToString shows the label in lists, and Code
''' returns the same ID converted to String with CType.
''' </summary>
Public Class clsGenItem
    Private moID As Object
    Private msLabel As String
	
	Public Sub New (ByVal ID As Object, ByVal Text As String)
		moID = ID
		msLabel = Text
	End Sub

	Public ReadOnly Property ID() As Object
		Get
			Return moID
		End Get
	End Property
	
	public ReadOnly property Code() As String 
		get
			return CType(moID, String)
		end get
	end Property
	
	public readonly Property Label() As String
		Get
			Return msLabel
		End Get
	End Property
	
	public overrides Function ToString() As String
		Return msLabel
	End Function
		
End Class
