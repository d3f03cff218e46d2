' Holds IncLayer items in an in-memory clsBaseList whose Add and Remove overloads can also update
' bsGlobals.AutomationDB.IncLayers. Sortme sorts by IncLayerGUID or LayerName and stores the
' result through SetList. Retrieve returns the first item whose IncLayerGUID equals the given
' string, ignoring case under Option Compare Text.
Option Compare Text


Public Class IncLayer_List
    Inherits clsBaseList(Of IncLayer)

    Public Sub New(ByVal psList As List(Of IncLayer))

        SetList = psList

    End Sub

    Public Sub New()

    End Sub

    Public Sub Sortme(ByVal psSortedField As SortFields)

        Try

            ' Both cases compare x to y, so sorting is ascending only.
            Dim newlist = Me.ToList
            ' Sort errors are logged and not rethrown, and the list keeps its order.
            Select Case psSortedField

                Case SortFields.INCLAYERGUID
                    Call newlist.Sort(Function(x, y) x.IncLayerGUID.CompareTo(y.IncLayerGUID))
                Case SortFields.LAYERNAME
                    Call newlist.Sort(Function(x, y) x.LayerName.CompareTo(y.LayerName))

            End Select
            SetList = newlist

        Catch ex As Exception
            objErrorHandler.ReportAndLogError(objErrorHandler.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod.Name, False, ""))

        End Try

    End Sub


#Region "List Methods: Add, Remove, Retrieve"

    Public Overloads Function Add(ByVal psEntity As IncLayer, ByVal bAddToDB As Boolean) As clsReturnValueBase

        Dim objRet As New clsReturnValueBase

        Me.Add(psEntity) 'Add to the Base List

        If bAddToDB Then bsGlobals.AutomationDB.IncLayers.Add(psEntity)

        ' The returned clsReturnValueBase is not changed after construction, so its ReturnStatus
        ' stays True.
        Return objRet

    End Function

    Public Function Retrieve(ByVal objGUID As String) As IncLayer

        Return Me.ToList.Find(Function(x) x.IncLayerGUID = objGUID)

    End Function

    Public Overloads Function Remove(ByVal objItem As IncLayer, ByVal bDeleteFromDatabase As Boolean) As clsReturnValueBase

        Dim objRet As New clsReturnValueBase

        'Remove from the database.
        Me.Remove(objItem)

        ' Nothing is removed from the database collection unless bDeleteFromDatabase is True.
        If bDeleteFromDatabase Then bsGlobals.AutomationDB.IncLayers.Remove(objItem)

        Return objRet

    End Function

#End Region

    Public Enum SortFields

        INCLAYERGUID = 0
        LAYERNAME = 1

    End Enum

End Class
