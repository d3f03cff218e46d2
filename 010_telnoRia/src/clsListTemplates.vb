' Wraps lists of Material, Material_Short and MergedJob items in typed collections built on
' clsBaseList, adding in-memory sorting, lookup and optional mirroring of adds and removes into
' AutomationDB. Add and Remove change the held list first and then, only when the caller's flag is
' set, apply the same change to the matching AutomationDB set, so list and set stay in step only
' if callers pass the flag consistently. Sortme takes the items with ToList, sorts them by one
' chosen property and installs the result through SetList, which is where the list contents are
' replaced. Option Compare Text makes the = tests in the Retrieve lookups ignore letter case when
' both sides are strings.
Option Compare Text

Imports System.Data.Entity



''' <summary>
''' Holds Material items; one constructor adopts a ready-made list through SetList, the other leaves
''' the contents to clsBaseList.
''' </summary>
Public Class Material_List
    Inherits clsBaseList(Of Material)

    ''' <summary>
    ''' Shadows rather than overrides the base Add, so the database step runs only when the call is
    ''' made through a Material_List reference; a call through a clsBaseList(Of Material) variable
    ''' skips it. This method issues no save itself, so any database change waits for whatever
    ''' commits AutomationDB.
    ''' </summary>
    Public Shadows Function Add(ByVal psEntity As Material, bAddToDB As Boolean) As clsReturnValueBase
        ' Returned exactly as constructed; neither branch below writes to it.
        Dim ltnReturnValue As New clsReturnValueBase

        MyBase.Add(psEntity)
        ' Runs after the in-memory add with no Try around it, so if this call throws the item
        ' stays in the list.
        If bAddToDB Then AutomationDB.Materials.Add(psEntity)

        Return ltnReturnValue

    End Function

    ''' <summary>
    ''' Hands the caller's list to SetList, the same setter Sortme uses to install sorted results.
    ''' </summary>
    Public Sub New(ByVal psList As List(Of Material))
        SetList = psList
    End Sub

    Public Sub New()
    End Sub


    ''' <summary>
    ''' Values are explicit and have gaps (15, 17 and 22 to 24 among others are unused), so they
    ''' must not be treated as a dense index. Every named member has its own Case in Sortme; a
    ''' number cast to SortFields that names no member matches no Case and leaves the order
    ''' unchanged.
    ''' </summary>
    Public Enum SortFields
        MATERIALID = 0
        MATDESC = 1
        MATCODE = 2         'This is the material code as entered by the user/company. In Admin View, it shows Material Code.
        THICKNESS = 3
        MINDROPOFF = 4
        YDIM = 5
        XDIM = 6
        BRIDGEWIDTH = 7
        EDGEALLOWANCE = 8
        ROTATION = 9
        ATTRIBUTE1 = 10
        ATTRIBUTE2 = 11
        ATTRIBUTE3 = 12
        ATTRIBUTE4 = 13
        ATTRIBUTE5 = 14
        MATERIALHANDLINGCODE = 16
        LEDGEALLOWANCE = 18
        REDGEALLOWANCE = 19
        TEDGEALLOWANCE = 20
        BEDGEALLOWANCE = 21
        SCRAPCUTDISTFROMPART = 25
        COST = 27
        NESTTYPE = 28
        IREDGEALLOWANCE = 29
        JOBSPERCART = 30
        OPENCARTTHRESHOLD = 31
        QTY = 32
        PRIORITY = 33
        SCRAPCUTDISTFROMPARTY = 35
        MINDROPOFFY = 37
        SKOFFSETDISTANCE = 38
        SKXSPACINGREAL = 39
        SKYSPACINGREAL = 40
        SKXSPACINGEQ = 42
        SKYSPACINGEQ = 43
        SCRAP_OVERCUT = 45
        INVENTORYSCRAPDIFFMAT = 47
        MATERIALGUID = 48
        SECONDSIDEMATERIAL = 51

    End Enum

    ''' <summary>
    ''' Each branch takes Me.ToList, sorts it ascending in place with List.Sort on one property's
    ''' CompareTo, then passes it to SetList. For example, sorting by Thickness turns values 3, 1, 2
    ''' into 1, 2, 3. List.Sort is not stable, so items with equal keys may swap relative order
    ''' between calls.
    ''' </summary>
    Public Sub Sortme(psSortedField As SortFields)
        Try
            Select Case psSortedField
                Case SortFields.MATERIALID
                    Dim myList As List(Of Material) = Me.ToList
                    myList.Sort(Function(x, y) x.MaterialID.CompareTo(y.MaterialID))
                    ' SetList is reached only after Sort returns, so a comparison that throws
                    ' leaves the held list in its earlier order.
                    SetList = myList
                Case SortFields.MATCODE
                    Dim myList As List(Of Material) = Me.ToList
                    ' Where the key is a String, CompareTo uses culture-sensitive comparison and
                    ' is not governed by Option Compare Text, so sort order and the = match in
                    ' Retrieve follow different rules.
                    myList.Sort(Function(x, y) x.MatCode.CompareTo(y.MatCode))
                    SetList = myList
                Case SortFields.MATDESC
                    Dim myList As List(Of Material) = Me.ToList
                    myList.Sort(Function(x, y) x.MatDesc.CompareTo(y.MatDesc))
                    SetList = myList
                Case SortFields.THICKNESS
                    Dim myList As List(Of Material) = Me.ToList
                    myList.Sort(Function(x, y) x.Thickness.CompareTo(y.Thickness))
                    SetList = myList
                Case SortFields.MINDROPOFF
                    Dim myList As List(Of Material) = Me.ToList
                    myList.Sort(Function(x, y) x.MinDropOff.CompareTo(y.MinDropOff))
                    SetList = myList
                Case SortFields.YDIM
                    Dim myList As List(Of Material) = Me.ToList
                    myList.Sort(Function(x, y) x.YDim.CompareTo(y.YDim))
                    SetList = myList
                Case SortFields.XDIM
                    Dim myList As List(Of Material) = Me.ToList
                    myList.Sort(Function(x, y) x.XDim.CompareTo(y.XDim))
                    SetList = myList
                Case SortFields.BRIDGEWIDTH
                    Dim myList As List(Of Material) = Me.ToList
                    myList.Sort(Function(x, y) x.BridgeWidth.CompareTo(y.BridgeWidth))
                    SetList = myList
                Case SortFields.EDGEALLOWANCE
                    Dim myList As List(Of Material) = Me.ToList
                    myList.Sort(Function(x, y) x.EdgeAllowance.CompareTo(y.EdgeAllowance))
                    SetList = myList
                Case SortFields.ROTATION
                    Dim myList As List(Of Material) = Me.ToList
                    myList.Sort(Function(x, y) x.Rotation.CompareTo(y.Rotation))
                    SetList = myList
                Case SortFields.ATTRIBUTE1
                    Dim myList As List(Of Material) = Me.ToList
                    myList.Sort(Function(x, y) x.Attribute1.CompareTo(y.Attribute1))
                    SetList = myList
                Case SortFields.ATTRIBUTE2
                    Dim myList As List(Of Material) = Me.ToList
                    myList.Sort(Function(x, y) x.Attribute2.CompareTo(y.Attribute2))
                    SetList = myList
                Case SortFields.ATTRIBUTE3
                    Dim myList As List(Of Material) = Me.ToList
                    myList.Sort(Function(x, y) x.Attribute3.CompareTo(y.Attribute3))
                    SetList = myList
                Case SortFields.ATTRIBUTE4
                    Dim myList As List(Of Material) = Me.ToList
                    myList.Sort(Function(x, y) x.Attribute4.CompareTo(y.Attribute4))
                    SetList = myList
                Case SortFields.ATTRIBUTE5
                    Dim myList As List(Of Material) = Me.ToList
                    myList.Sort(Function(x, y) x.Attribute5.CompareTo(y.Attribute5))
                    SetList = myList
                Case SortFields.MATERIALHANDLINGCODE
                    Dim myList As List(Of Material) = Me.ToList
                    myList.Sort(Function(x, y) x.MaterialHandlingCode.CompareTo(y.MaterialHandlingCode))
                    SetList = myList
                Case SortFields.LEDGEALLOWANCE
                    Dim myList As List(Of Material) = Me.ToList
                    myList.Sort(Function(x, y) x.LEdgeAllowance.CompareTo(y.LEdgeAllowance))
                    SetList = myList
                Case SortFields.REDGEALLOWANCE
                    Dim myList As List(Of Material) = Me.ToList
                    myList.Sort(Function(x, y) x.REdgeAllowance.CompareTo(y.REdgeAllowance))
                    SetList = myList
                Case SortFields.TEDGEALLOWANCE
                    Dim myList As List(Of Material) = Me.ToList
                    myList.Sort(Function(x, y) x.TEdgeAllowance.CompareTo(y.TEdgeAllowance))
                    SetList = myList
                Case SortFields.BEDGEALLOWANCE
                    Dim myList As List(Of Material) = Me.ToList
                    myList.Sort(Function(x, y) x.BEdgeAllowance.CompareTo(y.BEdgeAllowance))
                    SetList = myList
                Case SortFields.SCRAPCUTDISTFROMPART
                    Dim myList As List(Of Material) = Me.ToList
                    myList.Sort(Function(x, y) x.ScrapCutDistFromPart.CompareTo(y.ScrapCutDistFromPart))
                    SetList = myList
                Case SortFields.COST
                    Dim myList As List(Of Material) = Me.ToList
                    myList.Sort(Function(x, y) x.Cost.CompareTo(y.Cost))
                    SetList = myList
                Case SortFields.NESTTYPE
                    Dim myList As List(Of Material) = Me.ToList
                    myList.Sort(Function(x, y) x.NestType.CompareTo(y.NestType))
                    SetList = myList
                Case SortFields.IREDGEALLOWANCE
                    Dim myList As List(Of Material) = Me.ToList
                    myList.Sort(Function(x, y) x.IrEdgeAllowance.CompareTo(y.IrEdgeAllowance))
                    SetList = myList
                Case SortFields.JOBSPERCART
                    Dim myList As List(Of Material) = Me.ToList
                    myList.Sort(Function(x, y) x.JobsPerCart.CompareTo(y.JobsPerCart))
                    SetList = myList
                Case SortFields.OPENCARTTHRESHOLD
                    Dim myList As List(Of Material) = Me.ToList
                    myList.Sort(Function(x, y) x.OpenCartThreshold.CompareTo(y.OpenCartThreshold))
                    SetList = myList
                Case SortFields.QTY
                    Dim myList As List(Of Material) = Me.ToList
                    myList.Sort(Function(x, y) x.Qty.CompareTo(y.Qty))
                    SetList = myList
                Case SortFields.PRIORITY
                    Dim myList As List(Of Material) = Me.ToList
                    myList.Sort(Function(x, y) x.Priority.CompareTo(y.Priority))
                    SetList = myList
                Case SortFields.SCRAPCUTDISTFROMPARTY
                    Dim myList As List(Of Material) = Me.ToList
                    myList.Sort(Function(x, y) x.ScrapCutDistFromPartY.CompareTo(y.ScrapCutDistFromPartY))
                    SetList = myList
                Case SortFields.MINDROPOFFY
                    Dim myList As List(Of Material) = Me.ToList
                    myList.Sort(Function(x, y) x.MinDropOffY.CompareTo(y.MinDropOffY))
                    SetList = myList
                Case SortFields.SKOFFSETDISTANCE
                    Dim myList As List(Of Material) = Me.ToList
                    myList.Sort(Function(x, y) x.SKOffsetDistance.CompareTo(y.SKOffsetDistance))
                    SetList = myList
                Case SortFields.SKXSPACINGREAL
                    Dim myList As List(Of Material) = Me.ToList
                    myList.Sort(Function(x, y) x.SKXSpacingReal.CompareTo(y.SKXSpacingReal))
                    SetList = myList
                Case SortFields.SKYSPACINGREAL
                    Dim myList As List(Of Material) = Me.ToList
                    myList.Sort(Function(x, y) x.SKYSpacingReal.CompareTo(y.SKYSpacingReal))
                    SetList = myList
                Case SortFields.SKXSPACINGEQ
                    Dim myList As List(Of Material) = Me.ToList
                    myList.Sort(Function(x, y) x.SKXSpacingEQ.CompareTo(y.SKXSpacingEQ))
                    SetList = myList
                Case SortFields.SKYSPACINGEQ
                    Dim myList As List(Of Material) = Me.ToList
                    myList.Sort(Function(x, y) x.SKYSpacingEQ.CompareTo(y.SKYSpacingEQ))
                    SetList = myList
                Case SortFields.SCRAP_OVERCUT
                    Dim myList As List(Of Material) = Me.ToList
                    myList.Sort(Function(x, y) x.scrap_overcut.CompareTo(y.scrap_overcut))
                    SetList = myList
                Case SortFields.INVENTORYSCRAPDIFFMAT
                    Dim myList As List(Of Material) = Me.ToList
                    myList.Sort(Function(x, y) x.InventoryScrapDiffMat.CompareTo(y.InventoryScrapDiffMat))
                    SetList = myList
                Case SortFields.MATERIALGUID
                    Dim myList As List(Of Material) = Me.ToList
                    myList.Sort(Function(x, y) (x.MaterialGUID.CompareTo(y.MaterialGUID)))
                    SetList = myList
                Case SortFields.SECONDSIDEMATERIAL
                    Dim myList As List(Of Material) = Me.ToList
                    myList.Sort(Function(x, y) (x.SecondSideMaterial.CompareTo(y.SecondSideMaterial)))
                    SetList = myList
            End Select

        Catch myException As Exception

            ' Any exception, such as one from CompareTo called on a property that is Nothing, is
            ' reported through objErrorHandler with this type's full name and the method name
            ' found by reflection, and is not rethrown. Callers therefore see Sortme return
            ' normally with the order unchanged.
            objErrorHandler.ReportAndLogError(objErrorHandler.ReportErrorToGlobalHandler(myException, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))

        End Try
    End Sub

    ''' <summary>
    ''' The item leaves the in-memory list first; the database removal follows only when
    ''' bDeleteFromDatabase is True, and it defaults to False, so a plain Remove(item) touches the
    ''' list alone. As with Add, Shadows means the database step is skipped when called through a
    ''' base-class reference.
    ''' </summary>
    Public Shadows Function Remove(ByVal objItem As Material, Optional bDeleteFromDatabase As Boolean = False) As clsReturnValueBase
        Dim ltnReturnValue As New clsReturnValueBase
        MyBase.Remove(objItem)

        ' Not wrapped in a Try, so if this throws, the earlier list removal is not undone.
        If bDeleteFromDatabase Then AutomationDB.Materials.Remove(objItem)

        Return ltnReturnValue

    End Function


    ''' <summary>
    ''' Linear scan over ToList returning the first item whose MaterialID equals sMatID, or the
    ''' type's default when none does. Under Option Compare Text a string ID "ab-1" matches a stored
    ''' "AB-1"; if several items have IDs that differ only in case, the earliest in list order wins.
    ''' </summary>
    Public Function Retrieve(ByVal sMatID As String) As Material
        Return Me.ToList.Find(Function(ByVal x As Material) x.MaterialID = sMatID)
    End Function

End Class


''' <summary>
''' Plain list with only the two constructors: no sorting, lookup or database mirroring, so adds and
''' removes go straight to clsBaseList.
''' </summary>
Public Class Material_Short_List
    Inherits clsBaseList(Of Material_Short)

    Public Sub New(ByVal psList As List(Of Material_Short))
        SetList = psList
    End Sub

    Public Sub New()
    End Sub

End Class


''' <summary>
''' Follows the Material_List pattern for MergedJob items, with a single sort key and database
''' mirroring through AutomationDB.MergedJobs.
''' </summary>
Public Class MergedJob_List
    Inherits clsBaseList(Of MergedJob)
    '-------------------------------------------------------------------
    Public Enum SortFields
        ''' <summary>
        ''' Only member; any other value passed to Sortme falls through the Select and leaves the
        ''' list as it was.
        ''' </summary>
        MERGENAME = 0
    End Enum

    Public Sub Sortme(psSortedField As SortFields)
        Try
            Select Case psSortedField
                Case SortFields.MERGENAME
                    Dim myList As List(Of MergedJob) = Me.ToList
                    ' Sorts ascending by Mergename; if an item's Mergename is Nothing, CompareTo
                    ' throws, the Catch below reports it, and SetList is skipped so the earlier
                    ' order stays.
                    myList.Sort(Function(x, y) x.Mergename.CompareTo(y.Mergename))
                    SetList = myList
            End Select

        Catch myException As Exception

            ' Reported and swallowed the same way as in Material_List.Sortme.
            objErrorHandler.ReportAndLogError(objErrorHandler.ReportErrorToGlobalHandler(myException, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))

        End Try
    End Sub


    '---------------------------------------------------------------


    Public Shadows Function Add(ByVal psEntity As MergedJob, bAddToDB As Boolean) As clsReturnValueBase
        ' Add is shadowed as in Material_List: the list gets the item first, then
        ' AutomationDB.MergedJobs only when bAddToDB is True; this result object is never
        ' modified.
        Dim ltnReturnValue As New clsReturnValueBase

        MyBase.Add(psEntity)

        If bAddToDB Then AutomationDB.MergedJobs.Add(psEntity)

        Return ltnReturnValue

    End Function

    Public Function Retrieve(ByVal objGUID As String) As MergedJob
        ' Returns the first MergedJob whose MergeGUID equals objGUID under Option Compare Text, so
        ' GUID strings differing only in letter case still match; yields the type's default when
        ' nothing matches.
        Return Me.ToList.Find(Function(ByVal x As MergedJob) x.MergeGUID = objGUID)
    End Function

    ''' <summary>
    ''' Follows Material_List.Remove: the list removal always happens, the database removal only on
    ''' request, and the list is not restored if the database call throws.
    ''' </summary>
    Public Shadows Function Remove(ByVal objItem As MergedJob, Optional bDeleteFromDatabase As Boolean = False) As clsReturnValueBase
        Dim ltnReturnValue As New clsReturnValueBase
        MyBase.Remove(objItem)

        If bDeleteFromDatabase Then AutomationDB.MergedJobs.Remove(objItem)

        Return ltnReturnValue

    End Function

    ''' <summary>
    ''' Adopts a ready-made list through SetList; the parameterless constructor below adds nothing
    ''' of its own.
    ''' </summary>
    Public Sub New(ByVal psList As List(Of MergedJob))
        SetList = psList
    End Sub

    Public Sub New()
    End Sub

End Class
