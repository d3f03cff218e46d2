' Keeps a serializable list of inside layers; Format adds each layer's name to the given formatter
' as one data item, in list order.
Imports System.Runtime.Serialization

<Serializable()>
<DataContract()>
Public Class InsideParams
	Implements IFormattable

#Region "Members"

	Private _insideLayers As New List(Of InsideLayer)

#End Region

#Region "Properties"

	Public Property InsideLayers() As List(Of InsideLayer)
		Get
			Return _insideLayers
		End Get
		Set(ByVal Value As List(Of InsideLayer))
			_insideLayers = Value
		End Set
	End Property

#End Region

	Public Sub Format(ByVal formatEngine As IFormatter) Implements IFormattable.Format
		' An empty list adds nothing, and a list assigned through the setter replaces the initial
		' empty one.
		For Each layer As InsideLayer In InsideLayers() 'use a For Each loop to enumerate
			formatEngine.AddData(layer.LayerName)
		Next
	End Sub

End Class
