Option Compare Text


Public Class ExcLayer_List
    Inherits clsBaseList(Of ExcLayer)

    Public Sub New(ByVal psList As List(Of ExcLayer))

        SetList = psList

    End Sub

    Public Sub New()

    End Sub

    Public Sub Sortme(ByVal psSortedField As SortFields)

        Try

            ' Sort errors are logged and not rethrown, and the list keeps its order.
            Dim newlist = Me.ToList
            Select Case psSortedField

                Case SortFields.EXCLAYERGUID
                    Call newlist.Sort(Function(x, y) x.ExcLayerGUID.CompareTo(y.ExcLayerGUID))
                Case SortFields.LAYERNAME
                    Call newlist.Sort(Function(x, y) x.LayerName.CompareTo(y.LayerName))

            End Select
            SetList = newlist

        Catch ex As Exception
            objErrorHandler.ReportAndLogError(objErrorHandler.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod.Name, False, ""))

        End Try

    End Sub


#Region "List Methods: Add, Remove, Retrieve"

    Public Overloads Function Add(ByVal psEntity As ExcLayer, ByVal bAddToDB As Boolean) As clsReturnValueBase

        Dim objRet As New clsReturnValueBase

        ' Memory is updated before the database collection, so if the database Add throws, the
        ' item stays in this list.
        Me.Add(psEntity) 'Add to the Base List

        If bAddToDB = True Then

            bsGlobals.AutomationDB.ExcLayers.Add(psEntity)

        End If
        Return objRet

    End Function

    Public Function Retrieve(ByVal objGUID As String) As ExcLayer

        ' Option Compare Text makes this = test ignore case. The first match is returned, or the
        ' type's default when none matches.
        Return Me.ToList.Find(Function(x) x.ExcLayerGUID = objGUID)

    End Function

    Public Overloads Function Remove(ByVal objItem As ExcLayer, ByVal bDeleteFromDatabase As Boolean) As clsReturnValueBase

        Dim objRet As New clsReturnValueBase

        'Remove from the database.
        Me.Remove(objItem)

        ' The database collection is touched only when asked, and only after the item has left the
        ' in-memory list.
        If bDeleteFromDatabase = True Then

            bsGlobals.AutomationDB.ExcLayers.Remove(objItem)

        End If


        Return objRet

    End Function

#End Region

    Public Enum SortFields

        EXCLAYERGUID = 0
        LAYERNAME = 1

    End Enum

End Class
