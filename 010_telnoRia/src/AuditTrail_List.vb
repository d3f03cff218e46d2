''' <summary>
''' In-memory AuditTrail list whose adds and removes are mirrored into the shared AutomationDB
''' context when the caller asks for it.
''' </summary>
Public Class AuditTrail_List
    Inherits clsBaseList(Of AuditTrail)

    Enum SortFields
        AUDITTRAILID = 0
        AUDITTEXT = 1
    End Enum

    Public Sub New(ByVal psList As List(Of AuditTrail))
        Me.SetList = psList
    End Sub

    Public Sub New()
    End Sub

    'Sort our list of data
    Sub Sortme(ByVal psSortedField As SortFields)
        ' A failing comparison, such as a null AuditText, is logged and not rethrown, and the list
        ' keeps its order.
        Try
            Dim newlist = Me.ToList
            Select Case psSortedField
                Case AuditTrail_List.SortFields.AUDITTRAILID
                    newlist.Sort(Function(x, y) x.AuditTrailID.CompareTo(y.AuditTrailID))
                Case AuditTrail_List.SortFields.AUDITTEXT
                    newlist.Sort(Function(x, y) x.AuditText.CompareTo(y.AuditText))
            End Select
            SetList = newlist
        Catch ex As Exception
            objErrorHandler.ReportAndLogError(objErrorHandler.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

    End Sub

    Public Overloads Function Add(ByVal psEntity As AuditTrail, ByVal bAddToDB As Boolean) As clsReturnValueBase
        Dim objRet As New clsReturnValueBase

        MyBase.Add(psEntity)

        If bAddToDB Then
            ' This only marks the entity Added. SaveChanges on the context writes it.
            bsGlobals.AutomationDB.AuditTrails.Add(psEntity)
        End If

        Return objRet

    End Function

    Public Overloads Function Retrieve(ByVal objGUID As Integer) As AuditTrail
        ' Returns Nothing when no ID matches.
        Return Me.ToList.Find(Function(x) x.AuditTrailID = objGUID)
    End Function

    Public Overloads Function Remove(ByVal objItem As AuditTrail, ByVal bDeleteFromDatabase As Boolean) As clsReturnValueBase
        Dim objRet As New clsReturnValueBase
        MyBase.Remove(objItem)

        If bDeleteFromDatabase Then
            bsGlobals.AutomationDB.AuditTrails.Remove(objItem)
        End If

        Return objRet
    End Function


End Class
