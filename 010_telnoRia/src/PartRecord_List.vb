' Holds PartRecord entities in a clsBaseList-based list that can produce re-ordered copies of
' itself, find a record by PartGUID, and add or remove records. Add and Remove can also make the
' matching change on bsGlobals.AutomationDB.PartRecords. The string SortMe overload maps a field
' name onto the SortFields overload. That overload fills a fresh PartRecord_List, through SetList,
' with a LINQ OrderBy of this list, so this list's own order is never changed. Sort failures go to
' objErrorHandler, and a list is still returned. Option Compare Text makes the string Select Case
' and = comparisons in this file ignore case.
Option Compare Text
Option Explicit On

''' <summary>
''' In-memory list of PartRecord entities whose Add and Remove overloads can also register the
''' change with the shared AutomationDB context.
''' </summary>
Public Class PartRecord_List
    Inherits clsBaseList(Of PartRecord)

    ''' <summary>
    ''' Hands psList to the base class through SetList, the same setter the sort methods use to fill
    ''' their result lists.
    ''' </summary>
    Public Sub New(ByVal psList As List(Of PartRecord))
        SetList = psList
    End Sub
    ''' <summary>
    ''' Leaves the contents to the base class; every SortMe result starts from this constructor
    ''' before SetList replaces its items.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Only "Description" and "LabelInfo1" to "LabelInfo16" are mapped. "None" and any other name
    ''' return the newly constructed ltemp, not this list's items. Because of Option Compare Text,
    ''' "labelinfo3" selects the same Case as "LabelInfo3".
    ''' </summary>
    Public Function SortMe(ByVal psField As String) As PartRecord_List
        Dim ltemp As New PartRecord_List

        Try
            Select Case psField
                Case "None"
                Case "Description"
                    ' Delegates to the enum overload, which catches and reports its own
                    ' exceptions, so a sort failure normally surfaces there rather than in this
                    ' Catch.
                    ltemp = SortMe(SortFields.Description)
                Case "LabelInfo1"
                    ltemp = SortMe(SortFields.LabelInfo1)
                Case "LabelInfo2"
                    ltemp = SortMe(SortFields.LabelInfo2)
                Case "LabelInfo3"
                    ltemp = SortMe(SortFields.LabelInfo3)
                Case "LabelInfo4"
                    ltemp = SortMe(SortFields.LabelInfo4)
                Case "LabelInfo5"
                    ltemp = SortMe(SortFields.LabelInfo5)
                Case "LabelInfo6"
                    ltemp = SortMe(SortFields.LabelInfo6)
                Case "LabelInfo7"
                    ltemp = SortMe(SortFields.LabelInfo7)
                Case "LabelInfo8"
                    ltemp = SortMe(SortFields.LabelInfo8)
                Case "LabelInfo9"
                    ltemp = SortMe(SortFields.LabelInfo9)
                Case "LabelInfo10"
                    ltemp = SortMe(SortFields.LabelInfo10)
                Case "LabelInfo11"
                    ltemp = SortMe(SortFields.LabelInfo11)
                Case "LabelInfo12"
                    ltemp = SortMe(SortFields.LabelInfo12)
                Case "LabelInfo13"
                    ltemp = SortMe(SortFields.LabelInfo13)
                Case "LabelInfo14"
                    ltemp = SortMe(SortFields.LabelInfo14)
                Case "LabelInfo15"
                    ltemp = SortMe(SortFields.LabelInfo15)
                Case "LabelInfo16"
                    ltemp = SortMe(SortFields.LabelInfo16)

            End Select

        Catch ex As Exception
            ' Reports with the declaring type and method name read by reflection, then falls
            ' through so the caller still gets ltemp.
            objErrorHandler.ReportAndLogError(objErrorHandler.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

        Return ltemp
    End Function
    ''' <summary>
    ''' Each Case runs a LINQ OrderBy over this list, materialises it with ToList and assigns that
    ''' through SetList, so the caller receives a re-ordered copy. OrderBy is a stable sort, so
    ''' records with equal keys keep their current relative order. Enum members that have no Case,
    ''' such as IgnorePanel, RotateAngle or MaterialID, leave ltemp exactly as its constructor made
    ''' it.
    ''' </summary>
    Public Function SortMe(ByVal psSortedField As SortFields) As PartRecord_List
        Dim ltemp As New PartRecord_List
        Try
            Select Case psSortedField
                Case SortFields.AssemblyGUID
                    ' OrderBy compares keys with the key type's default comparer, not with VB's
                    ' text comparison. Option Compare Text therefore has no effect here, and
                    ' string keys sort by the default string comparer's culture-aware rules.
                    ltemp.SetList = Me.OrderBy(Function(x) x.AssemblyGUID).ToList
                Case SortFields.Backside
                    ltemp.SetList = Me.OrderBy(Function(x) x.Backside).ToList
                Case SortFields.CabVisOrCbware
                    ltemp.SetList = Me.OrderBy(Function(x) x.CabVisOrCbware).ToList
                Case SortFields.ClusterExpansion1
                    ltemp.SetList = Me.OrderBy(Function(x) x.ClusterExpansion1).ToList
                Case SortFields.ClusterExpansion2
                    ltemp.SetList = Me.OrderBy(Function(x) x.ClusterExpansion2).ToList
                Case SortFields.ClusterLocationPoint
                    ltemp.SetList = Me.OrderBy(Function(x) x.ClusterLocationPoint).ToList
                Case SortFields.ClusterName
                    ltemp.SetList = Me.OrderBy(Function(x) x.ClusterName).ToList
                Case SortFields.ClusterNormalVector
                    ltemp.SetList = Me.OrderBy(Function(x) x.ClusterNormalVector).ToList
                Case SortFields.ClusterRotation
                    ltemp.SetList = Me.OrderBy(Function(x) x.ClusterRotation).ToList
                Case SortFields.CNCFileNameComponent
                    ltemp.SetList = Me.OrderBy(Function(x) x.CNCFileNameComponent).ToList
                Case SortFields.Description
                    ltemp.SetList = Me.OrderBy(Function(x) x.Description).ToList
                Case SortFields.DOITFilePrimary
                    ltemp.SetList = Me.OrderBy(Function(x) x.DOITFilePrimary).ToList
                Case SortFields.DOITFileSEcondary
                    ltemp.SetList = Me.OrderBy(Function(x) x.DOITFileSEcondary).ToList
                Case SortFields.Expansion10
                    ltemp.SetList = Me.OrderBy(Function(x) x.Expansion10).ToList
                Case SortFields.Expansion3
                    ltemp.SetList = Me.OrderBy(Function(x) x.Expansion3).ToList
                Case SortFields.Expansion4
                    ltemp.SetList = Me.OrderBy(Function(x) x.Expansion4).ToList
                Case SortFields.Expansion5
                    ltemp.SetList = Me.OrderBy(Function(x) x.Expansion5).ToList
                Case SortFields.Expansion6
                    ltemp.SetList = Me.OrderBy(Function(x) x.Expansion6).ToList
                Case SortFields.Expansion7
                    ltemp.SetList = Me.OrderBy(Function(x) x.Expansion7).ToList
                Case SortFields.Expansion8
                    ltemp.SetList = Me.OrderBy(Function(x) x.Expansion8).ToList
                Case SortFields.Expansion9
                    ltemp.SetList = Me.OrderBy(Function(x) x.Expansion9).ToList
                Case SortFields.JobGUID
                    ltemp.SetList = Me.OrderBy(Function(x) x.JobGUID).ToList
                Case SortFields.KnowDrawPrim
                    ltemp.SetList = Me.OrderBy(Function(x) x.KnowDrawPrim).ToList
                Case SortFields.KnowDrawSec
                    ltemp.SetList = Me.OrderBy(Function(x) x.KnowDrawSec).ToList
                Case SortFields.LabelInfo1
                    ltemp.SetList = Me.OrderBy(Function(x) x.LabelInfo1).ToList
                Case SortFields.LabelInfo2
                    ltemp.SetList = Me.OrderBy(Function(x) x.LabelInfo2).ToList
                Case SortFields.LabelInfo3
                    ltemp.SetList = Me.OrderBy(Function(x) x.LabelInfo3).ToList
                Case SortFields.LabelInfo4
                    ltemp.SetList = Me.OrderBy(Function(x) x.LabelInfo4).ToList
                Case SortFields.LabelInfo5
                    ltemp.SetList = Me.OrderBy(Function(x) x.LabelInfo5).ToList
                Case SortFields.LabelInfo6
                    ltemp.SetList = Me.OrderBy(Function(x) x.LabelInfo6).ToList
                Case SortFields.LabelInfo7
                    ltemp.SetList = Me.OrderBy(Function(x) x.LabelInfo7).ToList
                Case SortFields.LabelInfo8
                    ltemp.SetList = Me.OrderBy(Function(x) x.LabelInfo8).ToList
                Case SortFields.LabelInfo9
                    ltemp.SetList = Me.OrderBy(Function(x) x.LabelInfo9).ToList
                Case SortFields.LabelInfo10
                    ltemp.SetList = Me.OrderBy(Function(x) x.LabelInfo10).ToList
                Case SortFields.LabelInfo11
                    ltemp.SetList = Me.OrderBy(Function(x) x.LabelInfo11).ToList
                Case SortFields.LabelInfo12
                    ltemp.SetList = Me.OrderBy(Function(x) x.LabelInfo12).ToList
                Case SortFields.LabelInfo13
                    ltemp.SetList = Me.OrderBy(Function(x) x.LabelInfo13).ToList
                Case SortFields.LabelInfo14
                    ltemp.SetList = Me.OrderBy(Function(x) x.LabelInfo14).ToList
                Case SortFields.LabelInfo15
                    ltemp.SetList = Me.OrderBy(Function(x) x.LabelInfo15).ToList
                Case SortFields.LabelInfo16
                    ltemp.SetList = Me.OrderBy(Function(x) x.LabelInfo16).ToList
                Case SortFields.ManualOrgin
                    ltemp.SetList = Me.OrderBy(Function(x) x.ManualOrgin).ToList
                Case SortFields.MirrorType
                    ltemp.SetList = Me.OrderBy(Function(x) x.MirrorType).ToList
                Case SortFields.NestPartRotation
                    ltemp.SetList = Me.OrderBy(Function(x) x.NestPartRotation).ToList
                Case SortFields.OpenCartControlKey
                    ltemp.SetList = Me.OrderBy(Function(x) x.OpenCartControlKey).ToList
                Case SortFields.OrginX
                    ltemp.SetList = Me.OrderBy(Function(x) x.OrginX).ToList
                Case SortFields.OrginY
                    ltemp.SetList = Me.OrderBy(Function(x) x.OrginY).ToList
                Case SortFields.OrginZ
                    ltemp.SetList = Me.OrderBy(Function(x) x.OrginZ).ToList
                Case SortFields.PartGUID
                    ltemp.SetList = Me.OrderBy(Function(x) x.PartGUID).ToList
                Case SortFields.PartMaterial
                    ' The only two-key ordering: records sharing a PartMaterial are then ordered
                    ' by PartNum. For example, (Oak, 3), (Birch, 1) and (Oak, 2) come out as
                    ' (Birch, 1), (Oak, 2), (Oak, 3).
                    ltemp.SetList = Me.OrderBy(Function(x) x.PartMaterial).ThenBy(Function(x) x.PartNum).ToList
                Case SortFields.PartName
                    ltemp.SetList = Me.OrderBy(Function(x) x.PartName).ToList
                Case SortFields.PartNum
                    ltemp.SetList = Me.OrderBy(Function(x) x.PartNum).ToList
                Case SortFields.PartType
                    ltemp.SetList = Me.OrderBy(Function(x) x.PartType).ToList
                Case SortFields.PassedPartName
                    ltemp.SetList = Me.OrderBy(Function(x) x.PassedPartName).ToList
                Case SortFields.PostPrim
                    ltemp.SetList = Me.OrderBy(Function(x) x.PostPrim).ToList
                Case SortFields.PostSec
                    ltemp.SetList = Me.OrderBy(Function(x) x.PostSec).ToList
                Case SortFields.Qty
                    ltemp.SetList = Me.OrderBy(Function(x) x.Qty).ToList
                Case SortFields.XDim
                    ltemp.SetList = Me.OrderBy(Function(x) x.XDim).ToList
                Case SortFields.YDim
                    ltemp.SetList = Me.OrderBy(Function(x) x.YDim).ToList
                Case SortFields.ZDim
                    ltemp.SetList = Me.OrderBy(Function(x) x.ZDim).ToList
            End Select
        Catch ex As Exception
            ' A key property that throws while ToList runs the OrderBy lands here before SetList
            ' is reached, so ltemp still holds only what its constructor gave it.
            objErrorHandler.ReportAndLogError(objErrorHandler.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
        Return ltemp
    End Function
    ''' <summary>
    ''' Members take Integer values by position from 0 (PartGUID = 0, JobGUID = 1, PartName = 2), so
    ''' inserting or moving a member changes the value of every member after it.
    ''' </summary>
    Public Enum SortFields
        PartGUID
        JobGUID
        PartName
        PartMaterial
        XDim
        YDim
        ZDim
        Qty
        Description
        IgnorePanel
        Backside
        LabelInfo1
        LabelInfo2
        LabelInfo3
        LabelInfo4
        CabVisOrCbware
        ManualOrgin
        Expansion3
        Expansion4
        Expansion5
        Expansion6
        Expansion7
        Expansion8
        Expansion9
        Expansion10
        NumberOfVars
        PartType
        IsAssembly
        AssemblyGUID
        DOITFilePrimary
        DOITFileSEcondary
        KnowDrawPrim
        KnowDrawSec
        PostPrim
        PostSec
        RotatePart
        RotateAngle
        PassedPartName
        PartNum
        OrginX
        OrginY
        OrginZ
        UseSecKnow
        UseSecPost
        UseSecDOIT
        InheritJobKnw
        StartPointLong
        InheritLabelData
        CNCFileNameComponent
        InheritPrimDOIT
        InheritPrimKnow
        InheritPrimPost
        InheritSecDOIT
        InheritSecKnow
        InheritSecPost
        times
        ShapeDone
        LabelInfo5
        LabelInfo6
        LabelInfo7
        LabelInfo8
        MaterialID
        NestPartRotation
        FillerQty
        OpenCartControlKey
        Mirror
        MirrorType
        ClusterName
        ClusterLocationPoint
        ClusterNormalVector
        ClusterRotation
        ClusterExpansion1
        ClusterExpansion2
        LabelInfo9
        LabelInfo10
        LabelInfo11
        LabelInfo12
        LabelInfo13
        LabelInfo14
        LabelInfo15
        LabelInfo16
    End Enum

    ''' <summary>
    ''' Adds to this list first and then, when bAddToDB is set, to the context's PartRecords set. If the context call
    ''' throws, the part stays in this list.
    ''' </summary>
    Public Overloads Function Add(ByVal psEntity As PartRecord, ByVal bAddToDB As Boolean) As clsReturnValueBase
        ' The result object is created and returned without being changed, so callers get the same
        ' freshly constructed value whether or not bAddToDB is set.
        Dim loReturn As New clsReturnValueBase

        ' Runs before the context call, so the part is already in this list even if
        ' bsGlobals.AutomationDB.PartRecords.Add throws.
        MyBase.Add(psEntity)
        If bAddToDB Then bsGlobals.AutomationDB.PartRecords.Add(psEntity)

        Return loReturn
    End Function

    Public Overloads Function Retrieve(ByVal objGUID As String) As PartRecord

        ' Me.ToList snapshots the items, and Find walks them in their current order. It returns
        ' the first record whose PartGUID equals objGUID, so among duplicates the earliest one
        ' wins, and Nothing comes back when none matches.
        Return Me.ToList.Find(Function(x) x.PartGUID = objGUID)
    End Function

    ''' <summary>
    ''' Removes from this list before, when bDeleteFromDatabase is set, removing from the context's PartRecords set. If the
    ''' context call throws, the part is already gone from this list.
    ''' </summary>
    Public Overloads Function Remove(ByVal objItem As PartRecord, ByVal bDeleteFromDatabase As Boolean) As clsReturnValueBase
        ' As in Add, this object is returned exactly as constructed, so it carries nothing about
        ' whether either removal happened.
        Dim loReturn As New clsReturnValueBase

        MyBase.Remove(objItem)
        ' Runs after the list removal, so the context is only asked to remove objItem once this
        ' list no longer holds it.
        If bDeleteFromDatabase Then bsGlobals.AutomationDB.PartRecords.Remove(objItem)

        Return loReturn
    End Function
End Class
