' Holds MaterialType records in memory and, when the flag is set, mirrors adds and removes into
' the MaterialTypes set of the shared AutomationDB context without saving. Sortme sorts a copy
' ascending by MaterialTypeGUID or by MaterialTypeName and writes it back through SetList.
' Retrieve finds a type by MaterialTypeGUID. Option Compare Text makes that = test ignore case, so
' ab matches AB.
Option Compare Text

Public Class MaterialType_List
    Inherits clsBaseList(Of MaterialType)

    Enum SortFields
        MATERIALTYPEGUID = 0
        MATERIALTYPE = 1
    End Enum

    Public Sub New(ByVal psList As List(Of MaterialType))
        Me.SetList = psList
    End Sub

    Public Sub New()
    End Sub

    'Sort our list of data
    Sub Sortme(ByVal psSortedField As SortFields)
        ' A null MaterialTypeName throws during the sort. The error is logged and the list keeps
        ' its order.
        Try
            Dim newlist = Me.ToList
            Select Case psSortedField
                Case MaterialType_List.SortFields.MATERIALTYPEGUID
                    newlist.Sort(Function(x, y) x.MaterialTypeGUID.CompareTo(y.MaterialTypeGUID))
                Case MaterialType_List.SortFields.MATERIALTYPE
                    ' The MATERIALTYPE key orders by the MaterialTypeName text, so Oak, Ash, Birch
                    ' become Ash, Birch, Oak.
                    newlist.Sort(Function(x, y) x.MaterialTypeName.CompareTo(y.MaterialTypeName))
            End Select
            SetList = newlist
        Catch ex As Exception
            objErrorHandler.ReportAndLogError(objErrorHandler.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

    End Sub

    Public Overloads Function Add(ByVal psEntity As MaterialType, ByVal bAddToDB As Boolean) As clsReturnValueBase
        Dim objRet As New clsReturnValueBase

        MyBase.Add(psEntity)
        If bAddToDB = True Then
            bsGlobals.AutomationDB.MaterialTypes.Add(psEntity)

        End If
        Return objRet

    End Function

    Public Overloads Function Retrieve(ByVal objGUID As String) As MaterialType
        ' Returns the first match, or Nothing if no type has that GUID.
        Return Me.ToList.Find(Function(x) x.MaterialTypeGUID = objGUID)
    End Function

    Public Overloads Function Remove(ByVal objItem As MaterialType, ByVal bDeleteFromDatabase As Boolean) As clsReturnValueBase
        Dim objRet As New clsReturnValueBase
        ' The item leaves the in-memory list even when bDeleteFromDatabase is False; only the
        ' context removal depends on the flag.
        MyBase.Remove(objItem)
        If bDeleteFromDatabase = True Then
            bsGlobals.AutomationDB.MaterialTypes.Remove(objItem)
        End If
        Return objRet
    End Function

End Class
