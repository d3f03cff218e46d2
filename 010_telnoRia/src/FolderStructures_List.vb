' Holds FolderStructure items in memory through clsBaseList and can copy adds and removes into
' bsGlobals.AutomationDB.FolderStructures. Sortme orders the items ascending on one of four fields
' and writes the sorted list back with SetList. Retrieve matches on FolderGUID, ignoring case
' under Option Compare Text.
Option Compare Text


Public Class FolderStructures_List
    Inherits clsBaseList(Of FolderStructure)

    Public Sub New(ByVal psList As List(Of FolderStructure))

        SetList = psList

    End Sub

    Public Sub New()

    End Sub

    Public Sub Sortme(ByVal psSortedField As SortFields)

        Try

            ' Each case compares x to y, so the result is always ascending. List.Sort is not
            ' stable, so folders with equal names may swap places.
            Dim newlist = Me.ToList
            ' Any item whose sort field is Nothing on the left of CompareTo makes the sort fail.
            ' The error is logged and the list keeps its order.
            Select Case psSortedField

                Case SortFields.FOLDERGUID
                    Call newlist.Sort(Function(x, y) x.FolderGUID.CompareTo(y.FolderGUID))
                Case SortFields.FOLDERNAME
                    Call newlist.Sort(Function(x, y) x.FolderName.CompareTo(y.FolderName))
                Case SortFields.FOLDERDESC
                    Call newlist.Sort(Function(x, y) x.FolderDesc.CompareTo(y.FolderDesc))
                Case SortFields.SUBORDINATETO
                    Call newlist.Sort(Function(x, y) x.SubordinateTo.CompareTo(y.SubordinateTo))

            End Select
            ' This also runs when the field matches no Case, for instance an integer cast to
            ' SortFields that has no named value, and the order stays as it was.
            SetList = newlist

        Catch ex As Exception
            objErrorHandler.ReportAndLogError(objErrorHandler.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod.Name, False, ""))

        End Try

    End Sub


#Region "List Methods: Add, Remove, Retrieve"

    Public Overloads Function Add(ByVal psEntity As FolderStructure, ByVal bAddToDB As Boolean) As clsReturnValueBase

        Dim objRet As New clsReturnValueBase

        Me.Add(psEntity) 'Add to the Base List

        If bAddToDB Then bsGlobals.AutomationDB.FolderStructures.Add(psEntity)

        Return objRet

    End Function

    Public Function Retrieve(ByVal objGUID As String) As FolderStructure

        Return Me.ToList.Find(Function(x) x.FolderGUID = objGUID)

    End Function

    Public Overloads Function Remove(ByVal objItem As FolderStructure, ByVal bDeleteFromDatabase As Boolean) As clsReturnValueBase
        Dim objRet As New clsReturnValueBase

        'Remove from the database.
        Me.Remove(objItem)

        ' Removal from memory comes first. The FolderStructures collection changes only when
        ' bDeleteFromDatabase is True.
        If bDeleteFromDatabase Then bsGlobals.AutomationDB.FolderStructures.Remove(objItem)

        Return objRet

    End Function

#End Region

    Public Enum SortFields

        FOLDERGUID = 0
        FOLDERNAME = 1
        FOLDERDESC = 2
        SUBORDINATETO = 4

    End Enum

End Class
