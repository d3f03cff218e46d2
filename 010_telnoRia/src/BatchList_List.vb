' Keeps an in-memory list of BatchList records. On request it mirrors each add or remove into the
' BatchLists set of the shared AutomationDB context, and nothing here saves that context. SortMe
' copies the list, sorts the copy on one key in either direction and stores it back through
' SetList. Retrieve finds a record by its BatchGUID. Option Compare Text makes the string = in
' Retrieve ignore case, so a GUID given in lower case still matches one stored in upper case. It
' does not change the CompareTo calls in the sorts.
Option Compare Text

Public Class BatchList_List
    Inherits clsBaseList(Of BatchList)

    Enum SortFields
        BATCHID = 0
        BATCHGUID = 1
        JOBGUID = 2
    End Enum

    Enum SortOrderEnum
        DES = 0
        ASC = 1
    End Enum

    Public Sub New(ByVal psList As List(Of BatchList))
        Me.SetList = psList
    End Sub

    Public Sub New()
    End Sub

    'Sort our list of data
    Sub SortMe(ByVal psSortedField As SortFields, ByVal psSortOrder As SortOrderEnum)
        ' A null key makes the comparison throw. The error is logged and the list keeps its
        ' order.
        Try
            Dim newlist = Me.ToList
            Select Case psSortedField
                Case BatchList_List.SortFields.BATCHID
                    ' Only ASC gives ascending order; DES and any other value fall to the Else
                    ' branch and sort descending.
                    If psSortOrder = SortOrderEnum.ASC Then
                        newlist.Sort(Function(x, y) x.BatchID.CompareTo(y.BatchID))
                    Else
                        ' Swapping x and y reverses the order, so BatchIDs 3, 1, 2 become 3, 2, 1.
                        newlist.Sort(Function(x, y) y.BatchID.CompareTo(x.BatchID))
                    End If
                Case BatchList_List.SortFields.BATCHGUID
                    If psSortOrder = SortOrderEnum.ASC Then
                        newlist.Sort(Function(x, y) x.BatchGUID.CompareTo(y.BatchGUID))
                    Else
                        newlist.Sort(Function(x, y) y.BatchGUID.CompareTo(x.BatchGUID))
                    End If
                Case BatchList_List.SortFields.JOBGUID
                    If psSortOrder = SortOrderEnum.ASC Then
                        newlist.Sort(Function(x, y) x.JobGUID.CompareTo(y.JobGUID))
                    Else
                        newlist.Sort(Function(x, y) y.JobGUID.CompareTo(x.JobGUID))
                    End If
            End Select
            Me.SetList = newlist
        Catch ex As Exception
            objErrorHandler.ReportAndLogError(objErrorHandler.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

    End Sub

    Public Overloads Function Add(ByVal psEntity As BatchList, ByVal bAddToDB As Boolean) As clsReturnValueBase
        Dim objRet As New clsReturnValueBase

        MyBase.Add(psEntity)

        If bAddToDB Then bsGlobals.AutomationDB.BatchLists.Add(psEntity)

        Return objRet

    End Function

    Public Overloads Function Retrieve(ByVal objGUID As String) As BatchList
        ' Returns the first record whose BatchGUID matches, or Nothing when none does.
        Return Me.ToList.Find(Function(x) x.BatchGUID = objGUID)
    End Function

    Public Overloads Function Remove(ByVal objItem As BatchList, ByVal bDeleteFromDatabase As Boolean) As clsReturnValueBase
        Dim objRet As New clsReturnValueBase
        MyBase.Remove(objItem)

        If bDeleteFromDatabase Then bsGlobals.AutomationDB.BatchLists.Remove(objItem)

        Return objRet
    End Function

End Class
