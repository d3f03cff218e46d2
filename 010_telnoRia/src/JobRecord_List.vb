' Holds JobRecord items in memory through clsBaseList and can copy adds and removes into
' bsGlobals.AutomationDB.JobRecords. It has no sorting method.
Option Compare Text


Public Class JobRecord_List
    Inherits clsBaseList(Of JobRecord)

    Public Sub New(ByVal psList As List(Of JobRecord))

        SetList = psList

    End Sub

    Public Sub New()

    End Sub


#Region "List Methods: Add, Remove, Retrieve"

    Public Overloads Function Add(ByVal psEntity As JobRecord, ByVal bAddToDB As Boolean) As clsReturnValueBase

        '-------------------------------------------------------------------------------------------------------'
        ' Use this function to add a Job to the Database.
        '-------------------------------------------------------------------------------------------------------'
        Dim objRet As New clsReturnValueBase

        Me.Add(psEntity) 'Add to the Base List

        ' The item reaches the database collection only when bAddToDB is True. Otherwise it lives
        ' in this list alone.
        If bAddToDB Then bsGlobals.AutomationDB.JobRecords.Add(psEntity)

        Return objRet

    End Function

    Public Function Retrieve(ByVal objGUID As String) As JobRecord

        ' The match ignores case under Option Compare Text. Returns the first JobGUID match, or
        ' the type's default if none matches.
        Return Me.ToList.Find(Function(x) x.JobGUID = objGUID)

    End Function

    Public Overloads Function Remove(ByVal objItem As JobRecord, ByVal bDeleteFromDatabase As Boolean) As clsReturnValueBase

        Dim objRet As New clsReturnValueBase

        'Remove from the database.
        Me.Remove(objItem)

        If bDeleteFromDatabase Then bsGlobals.AutomationDB.JobRecords.Remove(objItem)

        Return objRet

    End Function

#End Region

End Class
