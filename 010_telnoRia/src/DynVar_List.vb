' Keeps an in-memory list of DynVar items on top of clsBaseList and copies adds and removes into
' bsGlobals.AutomationDB.DynVars when the caller asks. SortMe takes the items from ToList, sorts
' them on one field and stores the result back through SetList, so later reads see the new order.
' Retrieve looks items up by DynGUID. Because Option Compare Text is on, that equality test
' ignores case, but it has no effect on the CompareTo calls used for sorting.
Option Compare Text


Public Class DynVar_List
    Inherits clsBaseList(Of DynVar)

    ''' <summary>
    ''' Hands the given list to the base class through SetList, so the items start out in the
    ''' caller's order.
    ''' </summary>
    Public Sub New(ByVal psList As List(Of DynVar))

        SetList = psList

    End Sub

    Public Sub New()

    End Sub

    '-------------------------------------------------------------------------------------------------------'
    ' Different types of sorting which can be required
    '-------------------------------------------------------------------------------------------------------'
    Public Sub SortMe(ByVal psSortedField As SortFields, Optional ByVal psSortOrder As SortOrderEnum = SortOrderEnum.DES)

        ' Sort errors, such as a Nothing field on the left of CompareTo, are logged and not
        ' rethrown, so callers get no signal and the list keeps its order.
        Try
            ' Descending is the default. Each ascending branch compares x to y, and each
            ' descending branch swaps them, so names b, a, c give a, b, c ascending and c, b, a
            ' descending. List.Sort is not stable, so items with equal keys may change places.
            Dim newlist = Me.ToList

            Select psSortedField

                Case SortFields.DynGUID
                    If psSortOrder = SortOrderEnum.ASC Then
                        Call newlist.Sort(Function(x, y) x.DynGUID.CompareTo(y.DynGUID))
                    Else
                        Call newlist.Sort(Function(x, y) y.DynGUID.CompareTo(x.DynGUID))
                    End If
                Case SortFields.JobGUID
                    If psSortOrder = SortOrderEnum.ASC Then
                        Call newlist.Sort(Function(x, y) x.JobGUID.CompareTo(y.JobGUID))
                    Else
                        Call newlist.Sort(Function(x, y) y.JobGUID.CompareTo(x.JobGUID))
                    End If
                Case SortFields.DynVarName
                    If psSortOrder = SortOrderEnum.ASC Then
                        Call newlist.Sort(Function(x, y) x.DynVarName.CompareTo(y.DynVarName))
                    Else
                        Call newlist.Sort(Function(x, y) y.DynVarName.CompareTo(x.DynVarName))
                    End If
                Case SortFields.VarValue
                    If psSortOrder = SortOrderEnum.ASC Then
                        Call newlist.Sort(Function(x, y) x.VarValue.CompareTo(y.VarValue))
                    Else
                        Call newlist.Sort(Function(x, y) y.VarValue.CompareTo(x.VarValue))
                    End If
                Case SortFields.SortID
                    If psSortOrder = SortOrderEnum.ASC Then
                        Call newlist.Sort(Function(x, y) x.SortID.CompareTo(y.SortID))
                    Else
                        Call newlist.Sort(Function(x, y) y.SortID.CompareTo(x.SortID))
                    End If
            End Select
            ' This runs even when no Case matched, so an unknown field stores the list back in its
            ' old order.
            SetList = newlist

        Catch ex As Exception
            objErrorHandler.ReportAndLogError(objErrorHandler.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

    End Sub


#Region "List Methods: Add, Remove, Retrieve"

    ''' <summary>
    ''' Adds to the in-memory list first, then to the database collection only when bAddToDB is
    ''' True. The returned object is a fresh clsReturnValueBase with ReturnStatus True.
    ''' </summary>
    Public Overloads Function Add(ByVal psEntity As DynVar, ByVal bAddToDB As Boolean) As clsReturnValueBase

        Dim objRet As New clsReturnValueBase

        Me.Add(psEntity) 'Add to the Base List

        If bAddToDB Then bsGlobals.AutomationDB.DynVars.Add(psEntity)

        Return objRet

    End Function

    Public Function Retrieve(ByVal objGUID As String) As DynVar

        Return Me.ToList.Find(Function(x) x.DynGUID = objGUID)

    End Function

    Public Overloads Function Remove(ByVal objItem As DynVar, ByVal bDeleteFromDatabase As Boolean) As clsReturnValueBase
        Dim objRet As New clsReturnValueBase

        'Remove from the database.
        Me.Remove(objItem)

        If bDeleteFromDatabase Then bsGlobals.AutomationDB.DynVars.Remove(objItem)

        Return objRet

    End Function

#End Region

    Public Enum SortFields

        DynGUID = 0
        JobGUID = 1
        DynVarName = 2
        VarValue = 3
        SortID = 4

    End Enum

    Public Enum SortOrderEnum

        DES = 0
        ASC = 1

    End Enum

End Class
