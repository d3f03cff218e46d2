Public Class KnowledgeBlock_List
    Inherits clsBaseList(Of KnowledgeBlock)

    Public Sub New(ByVal psList As List(Of KnowledgeBlock))

        SetList = psList

    End Sub

    Public Sub New()

    End Sub

    Public Sub SortMe(Optional ByVal psSortOrder As SortOrderEnum = SortOrderEnum.DES)

        Try

            ' Sorts by Name only. A Nothing Name on the left throws; the error is logged and not
            ' rethrown, and the list keeps its order.
            Dim newlist = Me.ToList
            If psSortOrder = SortOrderEnum.ASC Then
                Call newlist.Sort(Function(x, y) x.Name.CompareTo(y.Name))
            Else
                Call newlist.Sort(Function(x, y) y.Name.CompareTo(x.Name))
            End If
            SetList = newlist

        Catch ex As Exception
            objErrorHandler.ReportAndLogError(objErrorHandler.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod.Name, False, ""))

        End Try

    End Sub


    Public Enum SortOrderEnum

        DES = 0
        ASC = 1

    End Enum


End Class
