' Holds InsideLayer records in memory and, when asked, mirrors adds and removes into the
' InsideLayers set of the shared AutomationDB context, saving nothing itself. Sortme sorts a copy
' ascending by InsideLayerGUID or LayerName and writes it back through SetList. Retrieve finds a
' layer by InsideLayerGUID, and Option Compare Text makes that comparison ignore case.
Option Compare Text

Public Class InsideLayers_List
    Inherits clsBaseList(Of InsideLayer)

    Enum SortFields
        INSIDELAYERGUID = 0
        LAYERNAME = 1

    End Enum

    Public Sub New(ByVal psList As List(Of InsideLayer))
        Me.SetList = psList
    End Sub

    Public Sub New()
    End Sub

    'Sort our list of data
    Sub Sortme(ByVal psSortedField As SortFields)
        ' If a LayerName is null, CompareTo throws; the error is logged through objErrorHandler
        ' and the list keeps its old order.
        Try
            Dim newlist = Me.ToList
            Select Case psSortedField
                Case InsideLayers_List.SortFields.INSIDELAYERGUID
                    newlist.Sort(Function(x, y) x.InsideLayerGUID.CompareTo(y.InsideLayerGUID))
                Case InsideLayers_List.SortFields.LAYERNAME
                    newlist.Sort(Function(x, y) x.LayerName.CompareTo(y.LayerName))
            End Select
            SetList = newlist
        Catch ex As Exception
            objErrorHandler.ReportAndLogError(objErrorHandler.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

    End Sub

    Public Overloads Function Add(ByVal psEntity As InsideLayer, ByVal bAddToDB As Boolean) As clsReturnValueBase
        Dim objRet As New clsReturnValueBase

        ' The in-memory add happens whether or not bAddToDB is set.
        MyBase.Add(psEntity)
        If bAddToDB = True Then
            bsGlobals.AutomationDB.InsideLayers.Add(psEntity)
        End If
        Return objRet

    End Function

    Public Overloads Function Retrieve(ByVal objGUID As String) As InsideLayer
        Return Me.ToList.Find(Function(x) x.InsideLayerGUID = objGUID)
    End Function

    Public Overloads Function Remove(ByVal objItem As InsideLayer, ByVal bDeleteFromDatabase As Boolean) As clsReturnValueBase
        Dim objRet As New clsReturnValueBase
        MyBase.Remove(objItem)
        If bDeleteFromDatabase = True Then
            bsGlobals.AutomationDB.InsideLayers.Remove(objItem)
        End If
        Return objRet
    End Function

End Class
