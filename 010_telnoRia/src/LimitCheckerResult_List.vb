' Holds LimitCheckerResult objects in a clsBaseList, and offers the same sort, lookup by
' LimitGUID, add and remove helpers as the other list classes. Add and Remove change memory first,
' then the LimitCheckerResults set of bsGlobals.AutomationDB only when asked. Option Compare Text
' makes the = test in Retrieve ignore letter case.
Option Compare Text

Public Class LimitCheckerResult_list
    Inherits clsBaseList(Of LimitCheckerResult)

    ''' <summary>
    ''' Use this constructor when creating a new system list
    ''' </summary>
    Public Sub New(psList As Generic.List(Of LimitCheckerResult))
        SetList = psList
    End Sub

    ''' <summary>
    ''' Default constructor - used when lists created on clients and then populated by server commands
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Enum SortFields
        LIMITGUID
        CODEFILE
        LINENUM
        AXIS
        EFFECTIVEVALUE
        LOWERLIMIT
        UPPERLIMIT
    End Enum

    ''' <summary>
    ''' Sort this collection's public objects in the List
    ''' </summary>
    ''' <param name="psSortedField">Enumerated field to sort by</param>
    Public Sub Sortme(psSortedField As SortFields)
        ' This method has no Try block, so an exception from CompareTo, such as on a Nothing
        ' CodeFile, reaches the caller. The list keeps its old order because SetList comes after
        ' the sort.
        Dim newlist = Me.ToList
        Select Case psSortedField
            Case SortFields.LIMITGUID
                newlist.Sort(Function(x, y) x.LimitGUID.CompareTo(y.LimitGUID))
            Case SortFields.CODEFILE
                newlist.Sort(Function(x, y) x.CodeFile.CompareTo(y.CodeFile))
            Case SortFields.LINENUM
                ' The sort order comes from each property's own CompareTo. For example, line
                ' numbers 12, 3 and 7 sort to 3, 7, 12 if LineNum is numeric.
                newlist.Sort(Function(x, y) x.LineNum.CompareTo(y.LineNum))
            Case SortFields.AXIS
                newlist.Sort(Function(x, y) x.Axis.CompareTo(y.Axis))
            Case SortFields.EFFECTIVEVALUE
                newlist.Sort(Function(x, y) x.EffectiveValue.CompareTo(y.EffectiveValue))
            Case SortFields.LOWERLIMIT
                newlist.Sort(Function(x, y) x.LowerLimit.CompareTo(y.LowerLimit))
            Case SortFields.UPPERLIMIT
                newlist.Sort(Function(x, y) x.UpperLimit.CompareTo(y.UpperLimit))
        End Select
        SetList = newlist

    End Sub

    Public Overloads Function Add(ByVal psEntity As LimitCheckerResult, ByVal bAddToDB As Boolean) As clsReturnValueBase
        Dim rVal As clsReturnValueBase = New clsReturnValueBase

        MyBase.Add(psEntity)

        ' The returned object is created here and not set by either add, so it reports nothing
        ' about success.
        If bAddToDB Then bsGlobals.AutomationDB.LimitCheckerResults.Add(psEntity)

        Return rVal
    End Function

    Public Overloads Function Retrieve(ByVal objGUID As String) As LimitCheckerResult
        Dim rVal As LimitCheckerResult

        ' Returns Nothing when no LimitGUID matches, and the first match when several do.
        rVal = Me.ToList.Find(Function(x As LimitCheckerResult) x.LimitGUID = objGUID)

        Return rVal
    End Function

    Public Overloads Function Remove(ByVal objItem As LimitCheckerResult, ByVal bDeleteFromDatabase As Boolean) As clsReturnValueBase
        Dim rVal As New clsReturnValueBase

        MyBase.Remove(objItem)

        ' The in-memory removal has already happened before this optional database removal.
        If bDeleteFromDatabase Then bsGlobals.AutomationDB.LimitCheckerResults.Remove(objItem)

        Return rVal
    End Function

End Class
