''' <summary>
''' Holds a short material row with only id, description, code and thickness as plain get/set
''' properties over private fields; unlike the full result it has no base class, and MaterialID
''' starts at 0.
''' </summary>
Public Class sp_Materials_SelectRowByMatCode_Short_Result
	Private _MaterialID As Long

	Property MaterialID As Long
		Set(value As Long)
			Me._MaterialID = value
		End Set
		Get
			Return Me._MaterialID
		End Get
	End Property

	Private _MatDesc As String

	Property MatDesc As String
		Set(value As String)
			Me._MatDesc = value
		End Set
		Get
			Return Me._MatDesc
		End Get
	End Property

	Private _MatCode As String

	Property MatCode As String
		Set(value As String)
			Me._MatCode = value
		End Set
		Get
			Return Me._MatCode
		End Get
	End Property

	Private _Thickness As String

	Property Thickness As String
		Set(value As String)
			Me._Thickness = value
		End Set
		Get
			Return Me._Thickness
		End Get
	End Property

End Class
