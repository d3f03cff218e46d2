' Builds, duplicates and removes JobRecord objects, and turns loosely typed values into strings
' for a job's GUID, folder GUID, name and row header. The copying constructor stamps the current
' time and saves the JobDefault it is given in objJobDefaults. It then gives the record a new
' braced GUID and the source's folder GUID, and leaves the field-by-field work to Copy. The
' constructor that takes a JobDefault also saves it and fills the settings straight from it, but
' only when asked to create a new record. Copy moves the settings every job shares and, unless
' told not to, the job-specific description, label, delimiter and name-space text. JobName_ falls
' back to the JobDefault in objJobDefaults when called with no value, and Delete removes the
' record from AutomationDB.JobRecords and reports the result through a fresh clsReturnValueBase.
Imports System.Data.SqlClient

Partial Public Class JobRecord
    Inherits clsReturnValueBase
    Implements System.ComponentModel.INotifyPropertyChanged
#Region " Declarations "
#End Region

    ''' <summary>
    ''' Copies settings by plain property assignment, so newRecord is the source and Me the target
    ''' despite the parameter name. JobGUID, FolderGUID and JobName are in neither list, so Me keeps
    ''' its own identity and name. newRecord is never reassigned, so ByRef leaves the caller's
    ''' variable as it was. A Nothing source throws on the first assignment, and nothing here
    ''' catches it.
    ''' </summary>
    Public Sub Copy(ByRef newRecord As JobRecord, Optional CopyAllSettings As Boolean = True)
        ' This allows you to move data from one data row or class object to another.
        ' This can be used to make a duplicate job record into a new data object.
        ' You should be able to make a holding record and clear it with each call and refill it.
        Me.RowHeader = newRecord.RowHeader
        Me.Mac2CodeVersion = newRecord.Mac2CodeVersion
        Me.NumOfDynamicVars = newRecord.NumOfDynamicVars
        Me.PrimaryDrawing = newRecord.PrimaryDrawing
        Me.PrimaryPost = newRecord.PrimaryPost
        Me.SecondaryDrawing = newRecord.SecondaryDrawing
        Me.SecondaryPost = newRecord.SecondaryPost
        Me.DOITFile = newRecord.DOITFile
        Me.empty = newRecord.empty
        Me.PrintNest = newRecord.PrintNest
        Me.PrintSingleParts = newRecord.PrintSingleParts
        Me.PartNameRecNum = newRecord.PartNameRecNum
        Me.MeasurementSystem = newRecord.MeasurementSystem
        Me.NCCodeExtension = newRecord.NCCodeExtension
        Me.PrimaryDrawingScrap = newRecord.PrimaryDrawingScrap
        Me.SecondaryDrawingScrap = newRecord.SecondaryDrawingScrap
        Me.DefaultACADPrinter = newRecord.DefaultACADPrinter
        Me.DefaultMaterial = newRecord.DefaultMaterial
        ' Both dates are taken from the source along with the settings, so they overwrite whatever
        ' Me held.
        Me.DateCreated = newRecord.DateCreated
        Me.DateUpdated = newRecord.DateUpdated
        Me.DefaultQty = newRecord.DefaultQty
        Me.Imported = newRecord.Imported
        Me.DXFLaser = newRecord.DXFLaser
        Me.DontInventoryScrap = newRecord.DontInventoryScrap
        Me.SaveNest = newRecord.SaveNest
        Me.SaveAnestParts = newRecord.SaveAnestParts
        Me.UsePrimaryKnowDrawing = newRecord.UsePrimaryKnowDrawing
        Me.UsePrimaryPost = newRecord.UsePrimaryPost
        Me.Template = newRecord.Template
        Me.SaveGeometry = newRecord.SaveGeometry
        Me.RepeatedLayout = newRecord.RepeatedLayout
        Me.QtyPrintLabel = newRecord.QtyPrintLabel
        Me.PrintSingleBarCode = newRecord.PrintSingleBarCode
        Me.UseAnestDefaults = newRecord.UseAnestDefaults
        Me.SecondShiftName = newRecord.SecondShiftName
        Me.PackingDirection = newRecord.PackingDirection
        Me.NestingStart = newRecord.NestingStart
        Me.LabelParts = newRecord.LabelParts
        Me.LabelRepParts = newRecord.LabelRepParts
        Me.LabelTextSize = newRecord.LabelTextSize
        Me.SummaryReport = newRecord.SummaryReport
        Me.SummaryTextSize = newRecord.SummaryTextSize
        Me.Accuracy = newRecord.Accuracy
        Me.FileFormat = newRecord.FileFormat
        Me.ShapeDone = newRecord.ShapeDone
        Me.SheetOrgin = newRecord.SheetOrgin
        Me.PartShapeDone = newRecord.PartShapeDone
        Me.SheetNumberPersist = newRecord.SheetNumberPersist
        Me.PrintJobReports = newRecord.PrintJobReports
        Me.StartPointLong = newRecord.StartPointLong
        Me.Bridge = newRecord.Bridge
        Me.BridgeWidth = newRecord.BridgeWidth
        Me.MinCornerOffset = newRecord.MinCornerOffset
        Me.MinAngle = newRecord.MinAngle
        Me.MinBridgePerPart = newRecord.MinBridgePerPart
        Me.CodeAsSinglePart = newRecord.CodeAsSinglePart
        Me.NestPart = newRecord.NestPart
        Me.CommonLine = newRecord.CommonLine
        Me.NestAndCodeSinglePart = newRecord.NestAndCodeSinglePart
        Me.RenameLayers = newRecord.RenameLayers
        Me.SmallArea = newRecord.SmallArea
        Me.SequenceSort = newRecord.SequenceSort
        Me.CreateSummaryReport = newRecord.CreateSummaryReport
        Me.DefaultFillerQty = newRecord.DefaultFillerQty
        Me.IsIrregularPart = newRecord.IsIrregularPart
        Me.HasBacksidePart = newRecord.HasBacksidePart
        Me.AssemblyUseMasterSettings = newRecord.AssemblyUseMasterSettings
        Me.NestHorzSpacing = newRecord.NestHorzSpacing
        Me.NestVertSpacing = newRecord.NestVertSpacing
        Me.NestLayoutsPerRow = newRecord.NestLayoutsPerRow
        Me.NestSummaryLocation = newRecord.NestSummaryLocation
        Me.NestSummaryLength = newRecord.NestSummaryLength
        Me.OpenCartControlCBOKey = newRecord.OpenCartControlCBOKey
        Me.BacksideNesting = newRecord.BacksideNesting
        Me.AssemblyLabelsInheritSetting = newRecord.AssemblyLabelsInheritSetting
        Me.IsPartMultiplierEnabled = newRecord.IsPartMultiplierEnabled
        Me.PartMultiplier = newRecord.PartMultiplier
        Me.DisplayPoint = newRecord.DisplayPoint
        Me.IsTextDisplayLongEdge = newRecord.IsTextDisplayLongEdge
        Me.IsTextDisplayPartRotation = newRecord.IsTextDisplayPartRotation
        Me.IsTextDisplayReduceScale = newRecord.IsTextDisplayReduceScale
        Me.ToleranceAngle = newRecord.ToleranceAngle
        Me.LengthScaleFactor = newRecord.LengthScaleFactor
        Me.WidthScaleFactor = newRecord.WidthScaleFactor
        Me.AutoScaleFactor = newRecord.AutoScaleFactor
        Me.HorizontalOnly = newRecord.HorizontalOnly
        Me.ClusterName = newRecord.ClusterName
        Me.ClusterLocationPoint = newRecord.ClusterLocationPoint
        Me.ClusterNormalVector = newRecord.ClusterNormalVector
        Me.ClusterRotation = newRecord.ClusterRotation
        Me.ClusterExpansion1 = newRecord.ClusterExpansion1
        Me.ClusterExpansion2 = newRecord.ClusterExpansion2
        Me.ClusterParts = newRecord.ClusterParts
        Me.TNPOutputConfig = newRecord.TNPOutputConfig
        Me.SPCSmallPartZone = newRecord.SPCSmallPartZone
        Me.SPCPercentExtension = newRecord.SPCPercentExtension
        Me.AccNDec = newRecord.AccNDec
        Me.BridgeOverride = newRecord.BridgeOverride
        Me.ClusterBridge = newRecord.ClusterBridge
        Me.ForceSquare = newRecord.ForceSquare
        Me.FlattenSpline = newRecord.FlattenSpline
        Me.PIPNoCutLayer = newRecord.PIPNoCutLayer
        Me.NestHeaderTextHeight = newRecord.NestHeaderTextHeight
        Me.PrintNestPDF = newRecord.PrintNestPDF
        Me.PrintSinglePDF = newRecord.PrintSinglePDF
        Me.PrintMaterialUsagePDF = newRecord.PrintMaterialUsagePDF
        Me.CombinePDFs = newRecord.CombinePDFs
        Me.PinTrimAmount = newRecord.PinTrimAmount
        Me.PIPEnabled = newRecord.PIPEnabled
        Me.PIPArea = newRecord.PIPArea
        Me.PIPLayer = newRecord.PIPLayer
        Me.PIPXMin = newRecord.PIPXMin
        Me.PIPYMin = newRecord.PIPYMin
        Me.PlotDirection = newRecord.PlotDirection
        Me.GeometryScale = newRecord.GeometryScale
        Me.SinglePrefix = newRecord.SinglePrefix
        Me.SingleSuffix = newRecord.SingleSuffix
        Me.SmallDimension = newRecord.SmallDimension
        Me.StartPointOverride = newRecord.StartPointOverride
        Me.SingleEdgeAllowance = newRecord.SingleEdgeAllowance
        Me.SingleSummaryReport = newRecord.SingleSummaryReport
        Me.SmallPartEdgeOffset = newRecord.SmallPartEdgeOffset
        Me.StaydownPIPBridging = newRecord.StaydownPIPBridging
        Me.EnableCutterBridge = newRecord.EnableCutterBridge
        Me.SMXArea = newRecord.SMXArea
        Me.SMXDimension = newRecord.SMXDimension
        Me.FillerPackingControl = newRecord.FillerPackingControl
        Me.SKMinimumX = newRecord.SKMinimumX
        Me.SKMinimumY = newRecord.SKMinimumY
        Me.SKCutoffControl = newRecord.SKCutoffControl
        Me.PinTrimAmountX = newRecord.PinTrimAmountX
        Me.EnableMaterialTypeStacking = newRecord.EnableMaterialTypeStacking
        Me.BridgeRadius = newRecord.BridgeRadius
        Me.ISMLArea = newRecord.ISMLArea
        Me.ISMLDimension = newRecord.ISMLDimension
        Me.ISMXArea = newRecord.ISMXArea
        Me.ISMXDimension = newRecord.ISMXDimension
        Me.RenameInsideLayers = newRecord.RenameInsideLayers
        Me.CreateFMAFile = newRecord.CreateFMAFile
        Me.NestMode = newRecord.NestMode
        Me.StockDisplayFilter = newRecord.StockDisplayFilter
        Me.EnableNestingTaskSummary = newRecord.EnableNestingTaskSummary

        ' With CopyAllSettings False, Me keeps its own JobDescription, LabelInfo1 to LabelInfo16,
        ' Delimiter2 to Delimiter5 and all fifteen NameSpace, CNCNameSpace and SPCNCNameSpace
        ' values. Copy(source, False) therefore refreshes only the shared settings listed above.
        If CopyAllSettings = True Then
            Me.JobDescription = newRecord.JobDescription
            Me.LabelInfo1 = newRecord.LabelInfo1
            Me.LabelInfo2 = newRecord.LabelInfo2
            Me.LabelInfo3 = newRecord.LabelInfo3
            Me.LabelInfo4 = newRecord.LabelInfo4
            Me.LabelInfo5 = newRecord.LabelInfo5
            Me.LabelInfo6 = newRecord.LabelInfo6
            Me.LabelInfo7 = newRecord.LabelInfo7
            Me.LabelInfo8 = newRecord.LabelInfo8
            Me.LabelInfo9 = newRecord.LabelInfo9
            Me.LabelInfo10 = newRecord.LabelInfo10
            Me.LabelInfo11 = newRecord.LabelInfo11
            Me.LabelInfo12 = newRecord.LabelInfo12
            Me.LabelInfo13 = newRecord.LabelInfo13
            Me.LabelInfo14 = newRecord.LabelInfo14
            Me.LabelInfo15 = newRecord.LabelInfo15
            Me.LabelInfo16 = newRecord.LabelInfo16
            ' Delimiter2 to Delimiter5 are the only delimiters moved here, the same four the
            ' defaults constructor takes.
            Me.Delimiter2 = newRecord.Delimiter2
            Me.Delimiter3 = newRecord.Delimiter3
            Me.Delimiter4 = newRecord.Delimiter4
            Me.Delimiter5 = newRecord.Delimiter5
            Me.NameSpace1 = newRecord.NameSpace1
            Me.NameSpace2 = newRecord.NameSpace2
            Me.NameSpace3 = newRecord.NameSpace3
            Me.NameSpace4 = newRecord.NameSpace4
            Me.NameSpace5 = newRecord.NameSpace5
            Me.CNCNameSpace1 = newRecord.CNCNameSpace1
            Me.CNCNameSpace2 = newRecord.CNCNameSpace2
            Me.CNCNameSpace3 = newRecord.CNCNameSpace3
            Me.CNCNameSpace4 = newRecord.CNCNameSpace4
            Me.CNCNameSpace5 = newRecord.CNCNameSpace5
            Me.SPCNCNameSpace1 = newRecord.SPCNCNameSpace1
            Me.SPCNCNameSpace2 = newRecord.SPCNCNameSpace2
            Me.SPCNCNameSpace3 = newRecord.SPCNCNameSpace3
            Me.SPCNCNameSpace4 = newRecord.SPCNCNameSpace4
            Me.SPCNCNameSpace5 = newRecord.SPCNCNameSpace5
        End If

    End Sub

    ''' <summary>
    ''' Builds a duplicate of newRecord tied to DefaultRecord. JobGUID and FolderGUID are set before
    ''' Copy, and Copy assigns neither of them. The duplicate therefore ends with a fresh GUID but
    ''' the source's folder, and JobName stays unassigned.
    ''' </summary>
    Public Sub New(ByRef newRecord As JobRecord, ByRef DefaultRecord As JobDefault)
        MyBase.New()
        ' These Now stamps last only until Copy runs below, because Copy assigns the source's
        ' DateCreated and DateUpdated over them.
        Me.DateCreated = Now()
        Me.DateUpdated = Now()
        objJobDefaults = DefaultRecord
        ' Guid.ToString gives the hyphenated 36-character form, so the braces make a 38-character
        ' value shaped like {xxxxxxxx-xxxx-xxxx-xxxx-xxxxxxxxxxxx}, different on each call.
        Me.JobGUID = "{" + System.Guid.NewGuid.ToString + "}"
        Me.FolderGUID = newRecord.FolderGUID
        ' Passing True makes the duplicate take the job-specific text as well as the shared
        ' settings.
        Copy(newRecord, True)
    End Sub

    ''' <summary>
    ''' Builds a bare record stamped with the current time, with no GUID. objJobDefaults is not
    ''' assigned here, so if it is Nothing when JobName_ is later called with no value, the lookup
    ''' throws, the error is logged and an empty string comes back.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.DateCreated = Now()
        Me.DateUpdated = Now()
    End Sub

    ''' <summary>
    ''' Creates a record from a JobDefault. objJobDefaults is saved either way, but the GUID and the
    ''' settings are filled only when bCreateNewRecord is True. With False, the result differs from
    ''' the parameterless constructor only by the saved defaults.
    ''' </summary>
    Public Sub New(ByRef defaults As JobDefault, bCreateNewRecord As Boolean)
        MyBase.New()
        Me.DateCreated = Now()
        Me.DateUpdated = Now()
        objJobDefaults = defaults

        ' Unlike Copy, this list leaves RowHeader, Mac2CodeVersion, NumOfDynamicVars, empty,
        ' DefaultACADPrinter, Imported, FolderGUID and JobName unassigned. Those keep the values
        ' the class gives them on construction, and both dates stay at Now.
        If bCreateNewRecord = True Then
            'This applies the current job information data to the new record.
            Me.JobGUID = "{" + System.Guid.NewGuid.ToString + "}"
            Me.PrimaryDrawing = defaults.PrimaryDrawing
            Me.PrimaryPost = defaults.PrimaryPost
            Me.SecondaryDrawing = defaults.SecondaryDrawing
            Me.SecondaryPost = defaults.SecondaryPost
            Me.DOITFile = defaults.DOITFile
            Me.PrintNest = defaults.PrintNest
            Me.PrintSingleParts = defaults.PrintSingleParts
            Me.PartNameRecNum = defaults.PartNameRecNum
            Me.MeasurementSystem = defaults.MeasurementSystem
            Me.NCCodeExtension = defaults.NCCodeExtension
            Me.PrimaryDrawingScrap = defaults.PrimaryDrawingScrap
            Me.SecondaryDrawingScrap = defaults.SecondaryDrawingScrap
            Me.DefaultMaterial = defaults.DefaultMaterial
            Me.DefaultQty = defaults.DefaultQty
            Me.NameSpace1 = defaults.NameSpace1
            Me.NameSpace2 = defaults.NameSpace2
            Me.NameSpace3 = defaults.NameSpace3
            Me.NameSpace4 = defaults.NameSpace4
            Me.NameSpace5 = defaults.NameSpace5
            Me.DXFLaser = defaults.DXFLaser
            Me.DontInventoryScrap = defaults.DontInventoryScrap
            Me.SaveNest = defaults.SaveNest
            Me.SaveAnestParts = defaults.SaveAnestParts
            Me.Delimiter2 = defaults.Delimiter2
            Me.Delimiter3 = defaults.Delimiter3
            Me.Delimiter4 = defaults.Delimiter4
            Me.Delimiter5 = defaults.Delimiter5
            ' Label text is taken from defaults in three groups (LabelInfo1 to 4 here, 5 to 8 and
            ' 9 to 16 further down), so all sixteen end up set.
            Me.LabelInfo1 = defaults.LabelInfo1
            Me.LabelInfo2 = defaults.LabelInfo2
            Me.LabelInfo3 = defaults.LabelInfo3
            Me.LabelInfo4 = defaults.LabelInfo4
            Me.CNCNameSpace1 = defaults.CNCNameSpace1
            Me.CNCNameSpace2 = defaults.CNCNameSpace2
            Me.CNCNameSpace3 = defaults.CNCNameSpace3
            Me.CNCNameSpace4 = defaults.CNCNameSpace4
            Me.CNCNameSpace5 = defaults.CNCNameSpace5
            Me.JobDescription = defaults.JobDescription
            Me.SPCNCNameSpace1 = defaults.SPCNCNameSpace1
            Me.SPCNCNameSpace2 = defaults.SPCNCNameSpace2
            Me.SPCNCNameSpace3 = defaults.SPCNCNameSpace3
            Me.SPCNCNameSpace4 = defaults.SPCNCNameSpace4
            Me.SPCNCNameSpace5 = defaults.SPCNCNameSpace5
            Me.UsePrimaryKnowDrawing = defaults.UsePrimaryKnowDrawing
            Me.UsePrimaryPost = defaults.UsePrimaryPost
            Me.Template = defaults.Template
            Me.SaveGeometry = defaults.SaveGeometry
            Me.RepeatedLayout = defaults.RepeatedLayout
            Me.QtyPrintLabel = defaults.QtyPrintLabel
            Me.PrintSingleBarCode = defaults.PrintSingleBarCode
            Me.UseAnestDefaults = defaults.UseAnestDefaults
            Me.SecondShiftName = defaults.SecondShiftName
            Me.PackingDirection = defaults.PackingDirection
            Me.NestingStart = defaults.NestingStart
            Me.LabelParts = defaults.LabelParts
            Me.LabelRepParts = defaults.LabelRepParts
            Me.LabelTextSize = defaults.LabelTextSize
            Me.SummaryReport = defaults.SummaryReport
            Me.SummaryTextSize = defaults.SummaryTextSize
            Me.Accuracy = defaults.Accuracy
            Me.FileFormat = defaults.FileFormat
            Me.ShapeDone = defaults.ShapeDone
            Me.SheetOrgin = defaults.SheetOrgin
            Me.PartShapeDone = defaults.PartShapeDone
            Me.SheetNumberPersist = defaults.SheetNumberPersist
            Me.PrintJobReports = defaults.PrintJobReports
            Me.StartPointLong = defaults.StartPointLong
            Me.Bridge = defaults.Bridge
            Me.BridgeWidth = defaults.BridgeWidth
            Me.MinCornerOffset = defaults.MinCornerOffset
            Me.MinAngle = defaults.MinAngle
            Me.MinBridgePerPart = defaults.MinBridgePerPart
            Me.CodeAsSinglePart = defaults.CodeAsSinglePart
            Me.NestPart = defaults.NestPart
            Me.CommonLine = defaults.CommonLine
            Me.NestAndCodeSinglePart = defaults.NestAndCodeSinglePart
            Me.RenameLayers = defaults.RenameLayers
            Me.SmallArea = defaults.SmallArea
            Me.SequenceSort = defaults.SequenceSort
            Me.CreateSummaryReport = defaults.CreateSummaryReport
            Me.DefaultFillerQty = defaults.DefaultFillerQty
            Me.IsIrregularPart = defaults.IsIrregularPart
            Me.HasBacksidePart = defaults.HasBacksidePart
            Me.LabelInfo5 = defaults.LabelInfo5
            Me.LabelInfo6 = defaults.LabelInfo6
            Me.LabelInfo7 = defaults.LabelInfo7
            Me.LabelInfo8 = defaults.LabelInfo8
            Me.AssemblyUseMasterSettings = defaults.AssemblyUseMasterSettings
            Me.NestHorzSpacing = defaults.NestHorzSpacing
            Me.NestVertSpacing = defaults.NestVertSpacing
            Me.NestLayoutsPerRow = defaults.NestLayoutsPerRow
            Me.NestSummaryLocation = defaults.NestSummaryLocation
            Me.NestSummaryLength = defaults.NestSummaryLength
            Me.OpenCartControlCBOKey = defaults.OpenCartControlCBOKey
            Me.BacksideNesting = defaults.BacksideNesting
            Me.AssemblyLabelsInheritSetting = defaults.AssemblyLabelsInheritSetting
            Me.DisplayPoint = defaults.DisplayPoint
            Me.IsTextDisplayLongEdge = defaults.IsTextDisplayLongEdge
            Me.IsTextDisplayPartRotation = defaults.IsTextDisplayPartRotation
            Me.IsTextDisplayReduceScale = defaults.IsTextDisplayReduceScale
            Me.ToleranceAngle = defaults.ToleranceAngle
            Me.LengthScaleFactor = defaults.LengthScaleFactor
            Me.WidthScaleFactor = defaults.WidthScaleFactor
            Me.AutoScaleFactor = defaults.AutoScaleFactor
            Me.HorizontalOnly = defaults.HorizontalOnly
            Me.ClusterName = defaults.ClusterName
            Me.ClusterLocationPoint = defaults.ClusterLocationPoint
            Me.ClusterNormalVector = defaults.ClusterNormalVector
            Me.ClusterRotation = defaults.ClusterRotation
            Me.ClusterExpansion1 = defaults.ClusterExpansion1
            Me.ClusterExpansion2 = defaults.ClusterExpansion2
            Me.ClusterParts = defaults.ClusterParts
            Me.TNPOutputConfig = defaults.TNPOutputConfig
            Me.PartMultiplier = defaults.PartMultiplier
            Me.IsPartMultiplierEnabled = defaults.IsPartMultiplierEnabled
            Me.SPCSmallPartZone = defaults.SPCSmallPartZone
            Me.SPCPercentExtension = defaults.SPCPercentExtension
            Me.AccNDec = defaults.AccNDec
            Me.BridgeOverride = defaults.BridgeOverride
            Me.ClusterBridge = defaults.ClusterBridge
            Me.ForceSquare = defaults.ForceSquare
            Me.FlattenSpline = defaults.FlattenSpline
            Me.PIPNoCutLayer = defaults.PIPNoCutLayer
            Me.NestHeaderTextHeight = defaults.NestHeaderTextHeight
            Me.PrintNestPDF = defaults.PrintNestPDF
            Me.PrintSinglePDF = defaults.PrintSinglePDF
            Me.PrintMaterialUsagePDF = defaults.PrintMaterialUsagePDF
            Me.CombinePDFs = defaults.CombinePDFs
            Me.PinTrimAmount = defaults.PinTrimAmount
            Me.PIPEnabled = defaults.PIPEnabled
            Me.PIPArea = defaults.PIPArea
            Me.PIPLayer = defaults.PIPLayer
            Me.PIPXMin = defaults.PIPXMin
            Me.PIPYMin = defaults.PIPYMin
            Me.PlotDirection = defaults.PlotDirection
            Me.GeometryScale = defaults.GeometryScale
            Me.SinglePrefix = defaults.SinglePrefix
            Me.SingleSuffix = defaults.SingleSuffix
            Me.SmallDimension = defaults.SmallDimension
            Me.StartPointOverride = defaults.StartPointOverride
            Me.SingleEdgeAllowance = defaults.SingleEdgeAllowance
            Me.SingleSummaryReport = defaults.SingleSummaryReport
            Me.SmallPartEdgeOffset = defaults.SmallPartEdgeOffset
            Me.StaydownPIPBridging = defaults.StaydownPIPBridging
            Me.EnableCutterBridge = defaults.EnableCutterBridge
            Me.SMXArea = defaults.SMXArea
            Me.SMXDimension = defaults.SMXDimension
            Me.FillerPackingControl = defaults.FillerPackingControl
            Me.SKMinimumX = defaults.SKMinimumX
            Me.SKMinimumY = defaults.SKMinimumY
            Me.SKCutoffControl = defaults.SKCutoffControl
            Me.PinTrimAmountX = defaults.PinTrimAmountX
            Me.EnableMaterialTypeStacking = defaults.EnableMaterialTypeStacking
            Me.BridgeRadius = defaults.BridgeRadius
            Me.ISMLArea = defaults.ISMLArea
            Me.ISMLDimension = defaults.ISMLDimension
            Me.ISMXArea = defaults.ISMXArea
            Me.ISMXDimension = defaults.ISMXDimension
            Me.RenameInsideLayers = defaults.RenameInsideLayers
            Me.LabelInfo9 = defaults.LabelInfo9
            Me.LabelInfo10 = defaults.LabelInfo10
            Me.LabelInfo11 = defaults.LabelInfo11
            Me.LabelInfo12 = defaults.LabelInfo12
            Me.LabelInfo13 = defaults.LabelInfo13
            Me.LabelInfo14 = defaults.LabelInfo14
            Me.LabelInfo15 = defaults.LabelInfo15
            Me.LabelInfo16 = defaults.LabelInfo16
            Me.CreateFMAFile = defaults.CreateFMAFile
            Me.NestMode = defaults.NestMode
            Me.StockDisplayFilter = defaults.StockDisplayFilter
            Me.EnableNestingTaskSummary = defaults.EnableNestingTaskSummary
        End If

    End Sub

    ''' <summary>
    ''' Removes this record from AutomationDB.JobRecords and reports through a new
    ''' clsReturnValueBase rather than through the record's own inherited status. ReturnStatus
    ''' starts True and turns False only when Remove throws. Whatever Remove returns is not checked,
    ''' and the exception is dropped without logging.
    ''' </summary>
    Public Function Delete() As clsReturnValueBase
        'Allows you to delete a row or class.
        'This can delete the selected job record.
        Dim ReturnVal As New clsReturnValueBase

        ReturnVal.ReturnStatus = True

        Try
            ' The removal sits inside Try so that a throwing Remove becomes a False status for the
            ' caller instead of an exception.
            AutomationDB.JobRecords.Remove(Me)
        Catch ex As Exception
            ReturnVal.ReturnStatus = False
        End Try
        Return ReturnVal
    End Function

    ''' <summary>
    ''' Turns an arbitrary value into the job GUID string in two stages. The first stage is VB's
    ''' CType to String, and its result is returned at once. A String comes back unchanged, Boolean
    ''' and numeric values come back as text (True gives "True", 42 gives "42"), and Nothing comes
    ''' back as Nothing. Only a value the conversion rejects with an exception goes on to the second
    ''' stage.
    ''' </summary>
    Public Function JobGUID_(Optional ByVal objSourceData As Object = Nothing) As String
        ' Starts empty, so a value whose conversion throws before the assignment completes is
        ' returned as an empty string.
        Dim strRetVal As String = ""

        'If it is not equal to anything, character validate it.
        Try
            strRetVal = CType(objSourceData, String)
            Return strRetVal
        Catch ex As Exception
        End Try

        ' The second stage runs only after the first conversion threw.
        Try
            If objSourceData Is Nothing Then
                ' objJobDefaults is the JobDefault saved by a constructor. If it is Nothing, this
                ' access throws, and the catch below logs the error and leaves strRetVal as it
                ' was.
                strRetVal = objJobDefaults.JobGUID
            Else
                ' Boolean and the three integer types match empty branches and leave strRetVal as
                ' it stands. Only String and Decimal assign, and a value of any other type matches
                ' none of the tests and also leaves it unchanged.
                If objSourceData.GetType Is GetType(System.Boolean) Then
                ElseIf objSourceData.GetType Is GetType(System.String) Then
                    strRetVal = CType(objSourceData, String)
                ElseIf objSourceData.GetType Is GetType(System.Int16) Then
                ElseIf objSourceData.GetType Is GetType(System.Int32) Then
                ElseIf objSourceData.GetType Is GetType(System.Int64) Then
                ElseIf objSourceData.GetType Is GetType(System.Decimal) Then
                    strRetVal = CType(objSourceData, String)
                End If
            End If

        Catch ex As Exception
            ' Logs the failure through objExceptHandle with this class's full name and the current
            ' method's name. Reflection supplies both names, so the identical line in each
            ' converter below reports its own method; execution then continues to the return.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

        ' Reaching this point means the early return was skipped. The result is a String or
        ' Decimal converted again, the default GUID, or an empty string for any other type or
        ' after a logged error.
        Return strRetVal
    End Function

    ''' <summary>
    ''' Same two-stage conversion as JobGUID_, except that its Nothing branch below yields an empty
    ''' string instead of reading objJobDefaults.
    ''' </summary>
    Public Function FolderGUID_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim strRetVal As String = ""

        'If it is not equal to anything, character validate it.
        Try
            strRetVal = CType(objSourceData, String)
            Return strRetVal
        Catch ex As Exception
        End Try

        Try
            If objSourceData Is Nothing Then
                ' There is no folder value on the defaults path, so Nothing maps to an empty
                ' string here.
                strRetVal = ""
            Else
                If objSourceData.GetType Is GetType(System.Boolean) Then
                ElseIf objSourceData.GetType Is GetType(System.String) Then
                    strRetVal = CType(objSourceData, String)
                ElseIf objSourceData.GetType Is GetType(System.Int16) Then
                ElseIf objSourceData.GetType Is GetType(System.Int32) Then
                ElseIf objSourceData.GetType Is GetType(System.Int64) Then
                ElseIf objSourceData.GetType Is GetType(System.Decimal) Then
                    strRetVal = CType(objSourceData, String)
                End If
            End If

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

        Return strRetVal
    End Function

    ''' <summary>
    ''' Returns a job name string from any value. Called with no argument, it yields the JobName of
    ''' the JobDefault saved in objJobDefaults, the only default name available here, since neither
    ''' the constructors nor Copy assign JobName.
    ''' </summary>
    Public Function JobName_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim strRetVal As String = ""

        'If it is not equal to anything, character validate it.
        Try
            ' This is the same conversion as in JobGUID_, but Nothing goes on to the default job
            ' name below, and Boolean or numeric input returns its text. Other than Nothing, only
            ' rejected types reach the block below, where they come back as an empty string.
            strRetVal = CType(objSourceData, String)
            ' Without this guard, a missing value would come back as Nothing straight from the
            ' conversion instead of reaching the default-name lookup below.
            If objSourceData IsNot Nothing Then Return strRetVal
        Catch ex As Exception
        End Try

        Try
            If objSourceData Is Nothing Then
                ' If objJobDefaults is Nothing, for example after the parameterless constructor,
                ' which does not assign it, this throws. The catch logs the error, and an empty
                ' string is returned.
                strRetVal = objJobDefaults.JobName
            Else
                If objSourceData.GetType Is GetType(System.Boolean) Then
                ElseIf objSourceData.GetType Is GetType(System.String) Then
                    strRetVal = CType(objSourceData, String)
                ElseIf objSourceData.GetType Is GetType(System.Int16) Then
                ElseIf objSourceData.GetType Is GetType(System.Int32) Then
                ElseIf objSourceData.GetType Is GetType(System.Int64) Then
                ElseIf objSourceData.GetType Is GetType(System.Decimal) Then
                    strRetVal = CType(objSourceData, String)
                End If
            End If

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

        Return strRetVal
    End Function

    ''' <summary>
    ''' Same two-stage conversion for the row header, which is the first value Copy carries over. As
    ''' in FolderGUID_, the second stage maps Nothing to an empty string.
    ''' </summary>
    Public Function RowHeader_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim strRetVal As String = ""

        'If it is not equal to anything, character validate it.
        Try
            strRetVal = CType(objSourceData, String)
            Return strRetVal
        Catch ex As Exception
        End Try

        Try
            If objSourceData Is Nothing Then
                ' Row headers have no default, so the Nothing branch does not consult
                ' objJobDefaults.
                strRetVal = ""
            Else
                If objSourceData.GetType Is GetType(System.Boolean) Then
                ElseIf objSourceData.GetType Is GetType(System.String) Then
                    strRetVal = CType(objSourceData, String)
                ElseIf objSourceData.GetType Is GetType(System.Int16) Then
                ElseIf objSourceData.GetType Is GetType(System.Int32) Then
                ElseIf objSourceData.GetType Is GetType(System.Int64) Then
                ElseIf objSourceData.GetType Is GetType(System.Decimal) Then
                    strRetVal = CType(objSourceData, String)
                End If
            End If

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

        Return strRetVal
    End Function

End Class
