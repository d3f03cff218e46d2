' Keeps a serializable list of interference-check layers; Format adds each entry's layer name to
' the given formatter as one data item, in list order.
Imports System.Runtime.Serialization

<Serializable()>
<DataContract()>
Public Class IntCheckParams
	Implements IFormattable

#Region "Members"

	Private _intCheckLayers As New List(Of InterferenceCheckLayers)

#End Region

#Region "Properties"

	Public Property IntCheckLayers() As List(Of InterferenceCheckLayers)
		Get
			Return _intCheckLayers
		End Get
		Set(ByVal Value As List(Of InterferenceCheckLayers))
			_intCheckLayers = Value
		End Set
	End Property

#End Region

	Public Sub Format(ByVal formatEngine As IFormatter) Implements IFormattable.Format
		' Only LayerName is sent, one item per entry; an empty list leaves the formatter
		' unchanged.
		For Each layer As InterferenceCheckLayers In IntCheckLayers() 'use a For Each loop to enumerate
			formatEngine.AddData(layer.LayerName)
		Next
	End Sub

End Class
