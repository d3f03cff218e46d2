' Keeps a serializable list of dynamic variables; Format hands the given formatter each variable's
' name and then its value, both upper-cased, as two data items per entry, in list order.
Imports System.Runtime.Serialization

<Serializable()>
<DataContract()>
Public Class DYNParams
	Implements IFormattable
#Region "Members"

	Private _dynList As New List(Of DynamicVarDTO)

#End Region

#Region "Properties"

	Public Property DynList() As List(Of DynamicVarDTO)
		Get
			Return _dynList
		End Get
		Set(ByVal Value As List(Of DynamicVarDTO))
			_dynList = Value
		End Set
	End Property

#End Region

	Public Sub Format(ByVal formatEngine As IFormatter) Implements IFormattable.Format
		For Each dyn As DynamicVarDTO In DynList
			' ToString runs before ToUpper, so non-string names and values still come out
			' upper-cased.
			formatEngine.AddData(dyn.Name.ToString.ToUpper)
			formatEngine.AddData(dyn.Value.ToString.ToUpper)
		Next
	End Sub

End Class
