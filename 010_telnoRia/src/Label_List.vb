' Keeps an in-memory list of Label objects on top of clsBaseList, and can sort it by one chosen
' field, find an item by LabelGUID, and add or remove items. Add and Remove change the in-memory
' list first. Only when their flag is True do they then apply the same change to the Labels set of
' bsGlobals.AutomationDB. Sortme sorts a copy and swaps it in through SetList, so the list is
' replaced only after sorting has finished. Option Compare Text makes the = string test in
' Retrieve ignore letter case.
Option Compare Text

Public Class label_list
    Inherits clsBaseList(Of Label)

    ''' <summary>
    ''' Use this constructor when creating a new system list
    ''' </summary>
    Public Sub New(psList As Generic.List(Of Label))
        ' The given list becomes the contents through the base setter, with no sorting or checking
        ' here.
        SetList = psList
    End Sub

    ''' <summary>
    ''' Default constructor - used when lists created on clients and then populated by server commands
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Enum SortFields
        LABELGUID
        JOBGUID
        LABELFIELD1
        LABELFIELD2
        LABELFIELD3
        LABELFIELD4
        LABELFIELD5
        LABELFIELD6
        LABELFIELD7
        LABELFIELD8
        LABELFIELD9
        LABELFIELD10
    End Enum

    ''' <summary>
    ''' Sort this collection's public objects in the List
    ''' </summary>
    ''' <param name="psSortedField">Enumerated field to sort by</param>
    Public Sub Sortme(psSortedField As SortFields)
        Try
            Dim newlist = Me.ToList
            ' A value that matches no SortFields member runs no Case, so the unsorted copy is
            ' assigned back. List.Sort is not stable, so labels with equal keys may change their
            ' relative order.
            Select Case psSortedField
                Case SortFields.LABELGUID
                    newlist.Sort(Function(x, y) x.LabelGUID.CompareTo(y.LabelGUID))
                Case SortFields.JOBGUID
                    newlist.Sort(Function(x, y) x.JobGUID.CompareTo(y.JobGUID))
                Case SortFields.LABELFIELD1
                    newlist.Sort(Function(x, y) x.LabelField1.CompareTo(y.LabelField1))
                Case SortFields.LABELFIELD2
                    newlist.Sort(Function(x, y) x.LabelField2.CompareTo(y.LabelField2))
                Case SortFields.LABELFIELD3
                    newlist.Sort(Function(x, y) x.LabelField3.CompareTo(y.LabelField3))
                Case SortFields.LABELFIELD4
                    newlist.Sort(Function(x, y) x.LabelField4.CompareTo(y.LabelField4))
                Case SortFields.LABELFIELD5
                    newlist.Sort(Function(x, y) x.LabelField5.CompareTo(y.LabelField5))
                Case SortFields.LABELFIELD6
                    newlist.Sort(Function(x, y) x.LabelField6.CompareTo(y.LabelField6))
                Case SortFields.LABELFIELD7
                    newlist.Sort(Function(x, y) x.LabelField7.CompareTo(y.LabelField7))
                Case SortFields.LABELFIELD8
                    newlist.Sort(Function(x, y) x.LabelField8.CompareTo(y.LabelField8))
                Case SortFields.LABELFIELD9
                    newlist.Sort(Function(x, y) x.LabelField9.CompareTo(y.LabelField9))
                Case SortFields.LABELFIELD10
                    newlist.Sort(Function(x, y) x.LabelField10.CompareTo(y.LabelField10))
            End Select
            ' Nothing is replaced until the sort has succeeded.
            SetList = newlist
        Catch ex As Exception
            ' CompareTo on a Nothing value throws, and the error is reported here. SetList is then
            ' never reached, so the old order stays.
            objErrorHandler.ReportAndLogError(objErrorHandler.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodInfo.GetCurrentMethod.Name, False, ""))
        End Try
    End Sub

    Public Overloads Function Add(ByVal psEntity As Label, ByVal bAddToDB As Boolean) As clsReturnValueBase
        Dim rVal As clsReturnValueBase = New clsReturnValueBase

        MyBase.Add(psEntity)

        ' The entity is already in memory before this database add. The returned object is created
        ' new and never changed, so it carries no outcome of either step.
        If bAddToDB Then bsGlobals.AutomationDB.Labels.Add(psEntity)

        Return rVal
    End Function

    Public Overloads Function Retrieve(ByVal objGUID As String) As Label
        Dim rVal As Label

        ' Find returns the first match in list order, or Nothing when no label matches.
        rVal = Me.ToList.Find(Function(x As Label) x.LabelGUID = objGUID)

        Return rVal
    End Function

    Public Overloads Function Remove(ByVal objItem As Label, ByVal bDeleteFromDatabase As Boolean) As clsReturnValueBase
        Dim rVal As New clsReturnValueBase

        MyBase.Remove(objItem)

        ' The item leaves the in-memory list whether or not it is also deleted from the database
        ' set.
        If bDeleteFromDatabase Then bsGlobals.AutomationDB.Labels.Remove(objItem)

        Return rVal
    End Function

End Class
