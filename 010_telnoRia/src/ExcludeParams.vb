' Keeps a serializable list of excluded layers; Format adds each layer's name to the given
' formatter as one data item, in list order.
Imports System.Runtime.Serialization

<Serializable()>
<DataContract()>
Public Class ExcludeParams
	Implements IFormattable

#Region "Members"

	Private _excludeLayers As New List(Of ExcLayer)

#End Region

#Region "Properties"

	Public Property ExcludeLayers() As List(Of ExcLayer)
		Get
			Return _excludeLayers
		End Get
		Set(ByVal Value As List(Of ExcLayer))
			_excludeLayers = Value
		End Set
	End Property

#End Region

	Public Sub Format(ByVal formatEngine As IFormatter) Implements IFormattable.Format
		' An empty list adds nothing, and a list swapped in through the setter is the one
		' enumerated here.
		For Each layer As ExcLayer In ExcludeLayers() 'use a For Each loop to enumerate
			formatEngine.AddData(layer.LayerName)
		Next
	End Sub

End Class
