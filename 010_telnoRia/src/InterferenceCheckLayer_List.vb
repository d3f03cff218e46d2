' Holds InterferenceCheckLayers in memory and can mirror adds and removes into
' bsGlobals.AutomationDB. Text comparison applies file-wide, so the = test in Retrieve ignores
' case.
Option Compare Text


Public Class InterferenceCheckLayer_List
    Inherits clsBaseList(Of InterferenceCheckLayers)


    Public Sub New(psList As List(Of InterferenceCheckLayers))
        Me.SetList = psList

    End Sub

    Public Sub New()


    End Sub

    Public Sub Sortme(psSortedField As SortFields)
        Try

            ' A copy is sorted and then handed back through SetList, and a field with no matching
            ' case assigns the copy unsorted.
            Dim newlist = Me.ToList
            Select Case psSortedField
                Case SortFields.LAYERGUID
                    newlist.Sort(Function(x, y) x.LayerGUID.CompareTo(y.LayerGUID))
                Case SortFields.LAYERNAME
                    newlist.Sort(Function(x, y) x.LayerName.CompareTo(y.LayerName))
            End Select
            SetList = newlist

        Catch ex As Exception
            ' Errors are logged and not rethrown, and SetList is the last step, so a failure keeps
            ' the old order.
            objErrorHandler.ReportAndLogError(objErrorHandler.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name))
        End Try
    End Sub



    ''' <summary>
    ''' The item always joins the in-memory list, the database only when bAddToDB is True, and the
    ''' returned value is never changed.
    ''' </summary>
    Public Function Add(psEntity As InterferenceCheckLayers, bAddToDB As Boolean) As clsReturnValueBase
        Dim loRetVal As New clsReturnValueBase
        MyBase.Add(psEntity)
        If bAddToDB Then
            bsGlobals.AutomationDB.InterferenceCheckLayers.Add(psEntity)
        End If

        Return loRetVal
    End Function


    Public Function Retrieve(objGUID As String) As InterferenceCheckLayers
        ' Returns Nothing when no GUID matches, and "ABC" matches "abc".
        Return Me.ToList.Find(Function(x) x.LayerGUID = objGUID)
    End Function

    ''' <summary>
    ''' Shadows hides the base Remove, so a call through a base-typed reference skips the database
    ''' step.
    ''' </summary>
    Public Shadows Function Remove(objItem As InterferenceCheckLayers, bDeleteFromDatabase As Boolean) As clsReturnValueBase
        Dim objRetVal As New clsReturnValueBase

        MyBase.Remove(objItem)
        If bDeleteFromDatabase Then
            bsGlobals.AutomationDB.InterferenceCheckLayers.Remove(objItem)
        End If

        Return objRetVal
    End Function



    Enum SortFields
        LAYERGUID
        LAYERNAME
    End Enum
End Class
