' Holds OutsideLayer entities in a clsBaseList and, when asked, mirrors adds and removes into the
' OutsideLayers set of bsGlobals.AutomationDB. Sortme sorts the list returned by ToList and stores
' it back through SetList. Under Option Compare Text, string comparisons with = ignore case.
Option Compare Text

Imports System.Data.Entity

Public Class OutsideLayers_List
	Inherits clsBaseList(Of OutsideLayer)

	Public Sub New(ByVal psList As List(Of OutsideLayer))
		MyBase.New()
		SetList = psList
	End Sub
	Public Sub New()
		MyBase.New()
	End Sub
	Public Enum SortFields
		OUTSIDELAYERGUID = 0
		LAYERNAME = 1
	End Enum
	Public Sub Sortme(ByVal psSortedField As SortFields)
		Try
			Dim newlist = Me.ToList()
			Select Case psSortedField
				Case SortFields.OUTSIDELAYERGUID
					newlist.Sort(Function(x, y) x.OutsideLayerGUID.CompareTo(y.OutsideLayerGUID))

				Case SortFields.LAYERNAME
					newlist.Sort(Function(x, y) x.LayerName.CompareTo(y.LayerName))
			End Select
			' SetList runs only if sorting finished; any exception is reported and skips it.
			SetList = newlist
		Catch ex As Exception
			objErrorHandler.ReportAndLogError(objErrorHandler.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodInfo.GetCurrentMethod.Name, False, ""))
		End Try
	End Sub
	''' <summary>Adds to the cache.</summary>
	''' <param name="psEntity">Object to be added.</param>
	Public Overloads Function Add(ByVal psEntity As OutsideLayer, ByVal bAddToDB As Boolean) As clsReturnValueBase
		Dim objResult As New clsReturnValueBase
		MyBase.Add(psEntity)
		' The database set only tracks the entity here; nothing in this class calls SaveChanges.
		If bAddToDB = True Then
			bsGlobals.AutomationDB.OutsideLayers.Add(psEntity)
		End If
		Return objResult
	End Function
	''' <summary>searches for an item based on the key item.</summary>
	Public Overloads Function Retrieve(ByVal objGUID As String) As OutsideLayer
		' Find gives Nothing when no key matches and the first match when keys repeat.
		Return Me.ToList().Find(Function(x) x.OutsideLayerGUID = objGUID)


	End Function
	Public Overloads Function Remove(ByVal objItem As OutsideLayer, ByVal bDeleteFromDatabase As Boolean) As clsReturnValueBase
		Dim objResult As New clsReturnValueBase
		MyBase.Remove(objItem)
		' The item has already left the in-memory list whatever this flag is.
		If bDeleteFromDatabase = True Then
			bsGlobals.AutomationDB.OutsideLayers.Remove(objItem)
		End If
		Return objResult
	End Function

End Class
