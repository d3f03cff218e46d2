' Holds the part of JobRecord that fills unset settings with default values, exposes a set of
' nullable and plain settings backed by underscore fields, and keeps a dirty flag.
' VerifyNullValues replaces every Nothing among the record's nullable settings with a fixed
' default, so later code can read them without null checks. The accessors in this file only read
' or write their backing field; they raise no event and leave Dirty unchanged. SetDirtyIfPossible
' is the one path here that raises RecordModified and sets Dirty, and it does neither while
' InitialPopulation is True, so a loader must set that flag before filling fields and clear it
' afterwards.
Imports System.ComponentModel

Partial Public Class JobRecord
  Inherits clsReturnValueBase
  Implements INotifyPropertyChanged

  ' NOTE:  All of these private declarations need to follow the form of
  '       Private _JobName As String
  '       Public Property JobName() As String
  '          Get
  '              Return _JobName
  '          End Get
  '          Set(value As String)
  '              _JobName = value
  '          End Set
  '      End Property

  Public Shadows Sub VerifyNullValues()
    If Me.JobGUID Is Nothing Then Me.JobGUID = ""
    If Me.FolderGUID Is Nothing Then Me.FolderGUID = ""
    If Me.JobName Is Nothing Then Me.JobName = ""
    If Me.RowHeader Is Nothing Then Me.RowHeader = ""
    If Me.Mac2CodeVersion Is Nothing Then Me.Mac2CodeVersion = ""
    If Me.NumOfDynamicVars Is Nothing Then Me.NumOfDynamicVars = 0
    If Me.PrimaryDrawing Is Nothing Then Me.PrimaryDrawing = ""
    If Me.PrimaryPost Is Nothing Then Me.PrimaryPost = ""
    If Me.SecondaryDrawing Is Nothing Then Me.SecondaryDrawing = ""
    If Me.SecondaryPost Is Nothing Then Me.SecondaryPost = ""
    If Me.DOITFile Is Nothing Then Me.DOITFile = ""
    If Me.empty Is Nothing Then Me.empty = ""
    If Me.MeasurementSystem Is Nothing Then Me.MeasurementSystem = 0
    If Me.NCCodeExtension Is Nothing Then Me.NCCodeExtension = ""
    If Me.DefaultACADPrinter Is Nothing Then Me.DefaultACADPrinter = ""
    If Me.DefaultMaterial Is Nothing Then Me.DefaultMaterial = ""
    ' Each check reads Now separately, so when both dates are filled in one call they hold local
    ' times a few ticks apart, not one shared instant.
    If Me.DateCreated Is Nothing Then Me.DateCreated = Now
    If Me.DateUpdated Is Nothing Then Me.DateUpdated = Now

    ' DefaultQty starts at 1 rather than 0; a record loaded with no quantity then reports one
    ' item, not none.
    If Me.DefaultQty Is Nothing Then Me.DefaultQty = 1
    If Me.NameSpace1 Is Nothing Then Me.NameSpace1 = 0
    If Me.NameSpace2 Is Nothing Then Me.NameSpace2 = 0
    If Me.NameSpace3 Is Nothing Then Me.NameSpace3 = 0
    If Me.NameSpace4 Is Nothing Then Me.NameSpace4 = 0
    If Me.NameSpace5 Is Nothing Then Me.NameSpace5 = 0
    If Me.Delimiter2 Is Nothing Then Me.Delimiter2 = ""
    If Me.Delimiter3 Is Nothing Then Me.Delimiter3 = ""
    If Me.Delimiter4 Is Nothing Then Me.Delimiter4 = ""
    If Me.Delimiter5 Is Nothing Then Me.Delimiter5 = ""
    If Me.LabelInfo1 Is Nothing Then Me.LabelInfo1 = ""
    If Me.LabelInfo2 Is Nothing Then Me.LabelInfo2 = ""
    If Me.LabelInfo3 Is Nothing Then Me.LabelInfo3 = ""
    If Me.LabelInfo4 Is Nothing Then Me.LabelInfo4 = ""
    If Me.CNCNameSpace1 Is Nothing Then Me.CNCNameSpace1 = 0
    If Me.CNCNameSpace2 Is Nothing Then Me.CNCNameSpace2 = 0
    If Me.CNCNameSpace3 Is Nothing Then Me.CNCNameSpace3 = 0
    If Me.CNCNameSpace4 Is Nothing Then Me.CNCNameSpace4 = 0
    If Me.CNCNameSpace5 Is Nothing Then Me.CNCNameSpace5 = 0
    If Me.JobDescription Is Nothing Then Me.JobDescription = ""
    If Me.SPCNCNameSpace1 Is Nothing Then Me.SPCNCNameSpace1 = 0
    If Me.SPCNCNameSpace2 Is Nothing Then Me.SPCNCNameSpace2 = 0
    If Me.SPCNCNameSpace3 Is Nothing Then Me.SPCNCNameSpace3 = 0
    If Me.SPCNCNameSpace4 Is Nothing Then Me.SPCNCNameSpace4 = 0
    If Me.SPCNCNameSpace5 Is Nothing Then Me.SPCNCNameSpace5 = 0
    If Me.SecondShiftName Is Nothing Then Me.SecondShiftName = ""
    If Me.PackingDirection Is Nothing Then Me.PackingDirection = 0
    If Me.NestingStart Is Nothing Then Me.NestingStart = ""
    If Me.LabelTextSize Is Nothing Then Me.LabelTextSize = ""
    If Me.SummaryTextSize Is Nothing Then Me.SummaryTextSize = ""
    If Me.Accuracy Is Nothing Then Me.Accuracy = 0
    If Me.FileFormat Is Nothing Then Me.FileFormat = ""
    If Me.SheetOrgin Is Nothing Then Me.SheetOrgin = 0
    If Me.BridgeWidth Is Nothing Then Me.BridgeWidth = 0
    If Me.MinCornerOffset Is Nothing Then Me.MinCornerOffset = 0
    If Me.MinAngle Is Nothing Then Me.MinAngle = 0
    If Me.MinBridgePerPart Is Nothing Then Me.MinBridgePerPart = 0
    If Me.SmallArea Is Nothing Then Me.SmallArea = 0
    If Me.SequenceSort Is Nothing Then Me.SequenceSort = 0
    If Me.DefaultFillerQty Is Nothing Then Me.DefaultFillerQty = 0
    If Me.LabelInfo5 Is Nothing Then Me.LabelInfo5 = ""
    If Me.LabelInfo6 Is Nothing Then Me.LabelInfo6 = ""
    If Me.LabelInfo7 Is Nothing Then Me.LabelInfo7 = ""
    If Me.LabelInfo8 Is Nothing Then Me.LabelInfo8 = ""

    If Me.NestHorzSpacing Is Nothing Then Me.NestHorzSpacing = ""
    If Me.NestVertSpacing Is Nothing Then Me.NestVertSpacing = ""
    If Me.NestLayoutsPerRow Is Nothing Then Me.NestLayoutsPerRow = ""
    If Me.NestSummaryLocation Is Nothing Then Me.NestSummaryLocation = ""
    If Me.NestSummaryLength Is Nothing Then Me.NestSummaryLength = ""
    If Me.OpenCartControlCBOKey Is Nothing Then Me.OpenCartControlCBOKey = ""
    If Me.AssemblyLabelsInheritSetting Is Nothing Then Me.AssemblyLabelsInheritSetting = 0
    If Me.PartMultiplier Is Nothing Then Me.PartMultiplier = 0
    If Me.DisplayPoint Is Nothing Then Me.DisplayPoint = 0
    If Me.ToleranceAngle Is Nothing Then Me.ToleranceAngle = 0
    If Me.LengthScaleFactor Is Nothing Then Me.LengthScaleFactor = 0
    If Me.WidthScaleFactor Is Nothing Then Me.WidthScaleFactor = 0
    If Me.AutoScaleFactor Is Nothing Then Me.AutoScaleFactor = 0
    If Me.ClusterName Is Nothing Then Me.ClusterName = ""
    If Me.ClusterLocationPoint Is Nothing Then Me.ClusterLocationPoint = ""
    If Me.ClusterNormalVector Is Nothing Then Me.ClusterNormalVector = ""
    If Me.ClusterRotation Is Nothing Then Me.ClusterRotation = ""
    If Me.ClusterExpansion1 Is Nothing Then Me.ClusterExpansion1 = ""
    If Me.ClusterExpansion2 Is Nothing Then Me.ClusterExpansion2 = ""
    If Me.LockedBy Is Nothing Then Me.LockedBy = ""
    ' The lock time is filled with the current time whether or not LockedBy is set. With both
    ' unset, LockedBy becomes "" and LockedAtTimeStamp becomes the moment of this call.
    If Me.LockedAtTimeStamp Is Nothing Then Me.LockedAtTimeStamp = Now
    If Me.ClusterParts Is Nothing Then Me.ClusterParts = 0
    If Me.TNPOutputConfig Is Nothing Then Me.TNPOutputConfig = ""
    If Me.SPCSmallPartZone Is Nothing Then Me.SPCSmallPartZone = 1
    If Me.SPCPercentExtension Is Nothing Then Me.SPCPercentExtension = 0
    If Me.AccNDec Is Nothing Then Me.AccNDec = 0
    If Me.BridgeOverride Is Nothing Then Me.BridgeOverride = ""
    If Me.ClusterBridge Is Nothing Then Me.ClusterBridge = 0
    If Me.ForceSquare Is Nothing Then Me.ForceSquare = 0
    If Me.FlattenSpline Is Nothing Then Me.FlattenSpline = 0
    If Me.PIPNoCutLayer Is Nothing Then Me.PIPNoCutLayer = ""
    If Me.NestHeaderTextHeight Is Nothing Then Me.NestHeaderTextHeight = 1
    If Me.CombinePDFs Is Nothing Then Me.CombinePDFs = 0
    ' The default is the text "18.0", not a number; the sibling PinTrimAmountX below defaults to
    ' the text "EDGE".
    If Me.PinTrimAmount Is Nothing Then Me.PinTrimAmount = "18.0"
    If Me.PIPEnabled Is Nothing Then Me.PIPEnabled = 0
    ' The PIP group gets non-zero defaults: PIPArea 100, PIPXMin and PIPYMin 3, and PIPLayer
    ' "CUTOUT*". PIPEnabled stays 0.
    If Me.PIPArea Is Nothing Then Me.PIPArea = 100
    If Me.PIPLayer Is Nothing Then Me.PIPLayer = "CUTOUT*"
    If Me.PIPXMin Is Nothing Then Me.PIPXMin = 3
    If Me.PIPYMin Is Nothing Then Me.PIPYMin = 3
    If Me.PlotDirection Is Nothing Then Me.PlotDirection = 0
    If Me.GeometryScale Is Nothing Then Me.GeometryScale = 1
    If Me.SinglePrefix Is Nothing Then Me.SinglePrefix = "S"
    If Me.SingleSuffix Is Nothing Then Me.SingleSuffix = ""
    If Me.SmallDimension Is Nothing Then Me.SmallDimension = 3
    If Me.StartPointOverride Is Nothing Then Me.StartPointOverride = "SP_"
    If Me.SingleEdgeAllowance Is Nothing Then Me.SingleEdgeAllowance = 0
    If Me.SmallPartEdgeOffset Is Nothing Then Me.SmallPartEdgeOffset = 0
    If Me.StaydownPIPBridging Is Nothing Then Me.StaydownPIPBridging = 1
    If Me.SMXArea Is Nothing Then Me.SMXArea = 0
    If Me.SMXDimension Is Nothing Then Me.SMXDimension = 0
    ' SKMinimumX and SKMinimumY both default to 25, unlike the neighbouring SMX and ISM sizes,
    ' which default to 0.
    If Me.SKMinimumX Is Nothing Then Me.SKMinimumX = 25
    If Me.SKMinimumY Is Nothing Then Me.SKMinimumY = 25
    If Me.PinTrimAmountX Is Nothing Then Me.PinTrimAmountX = "EDGE"
    If Me.BridgeRadius Is Nothing Then Me.BridgeRadius = 0
    If Me.ISMLArea Is Nothing Then Me.ISMLArea = 0
    If Me.ISMLDimension Is Nothing Then Me.ISMLDimension = 0
    If Me.ISMXArea Is Nothing Then Me.ISMXArea = 0
    If Me.ISMXDimension Is Nothing Then Me.ISMXDimension = 0
    ' Nullable Booleans are filled with explicit False or True values. The plain Boolean settings
    ' below, such as FillerPackingControl, cannot hold Nothing and are not listed here.
    If Me.RenameInsideLayers Is Nothing Then Me.RenameInsideLayers = False
    If Me.LabelInfo9 Is Nothing Then Me.LabelInfo9 = ""
    If Me.LabelInfo10 Is Nothing Then Me.LabelInfo10 = ""
    If Me.LabelInfo11 Is Nothing Then Me.LabelInfo11 = ""
    If Me.LabelInfo12 Is Nothing Then Me.LabelInfo12 = ""
    If Me.LabelInfo13 Is Nothing Then Me.LabelInfo13 = ""
    If Me.LabelInfo14 Is Nothing Then Me.LabelInfo14 = ""
    If Me.LabelInfo15 Is Nothing Then Me.LabelInfo15 = ""
    If Me.LabelInfo16 Is Nothing Then Me.LabelInfo16 = ""
    If Me.CreateFMAFile Is Nothing Then Me.CreateFMAFile = False
    If Me.NestMode Is Nothing Then Me.NestMode = 0
    If Me.StockDisplayFilter Is Nothing Then Me.StockDisplayFilter = 0
    ' EnableNestingTaskSummary is the one Boolean here that defaults to True, so a record that
    ' never stored it has the summary turned on.
    If Me.EnableNestingTaskSummary Is Nothing Then Me.EnableNestingTaskSummary = True
  End Sub


#Region " properties not managed by Entity Framework "

#Region "SMXDimension"

  ''' <summary>
  ''' Declared Decimal? so it can hold Nothing until VerifyNullValues sets it to 0. The setter
  ''' stores any value, negative or Nothing, without checks.
  ''' </summary>
  Public Property SMXDimension As Decimal?
    Get
      Return _SMXDimension
    End Get
    Set(value As Decimal?)
      _SMXDimension = value
    End Set
  End Property


#End Region ' "SMXDimension"

#Region "FillerPackingControl"

  ''' <summary>
  ''' A plain Boolean, so it defaults to False and VerifyNullValues never touches it. Assigning it
  ''' does not mark the record dirty.
  ''' </summary>
  Public Property FillerPackingControl As Boolean
    Get
      Return _FillerPackingControl
    End Get
    Set(value As Boolean)
      _FillerPackingControl = value
    End Set
  End Property

#End Region ' "FillerPackingControl"

#Region "SKMinimumX"

  ''' <summary>
  ''' Nullable, and VerifyNullValues fills it with 25 when unset; an explicit Nothing assigned after
  ''' that call stays Nothing.
  ''' </summary>
  Public Property SKMinimumX As Decimal?
    Get
      Return _SKMinimumX
    End Get
    Set(value As Decimal?)
      _SKMinimumX = value
    End Set
  End Property

#End Region ' "SKMinimumX"

#Region "SKMinimumY"

  Public Property SKMinimumY As Decimal?
    Get
      Return _SKMinimumY
    End Get
    Set(value As Decimal?)
      _SKMinimumY = value
    End Set
  End Property

#End Region ' "SKMinimumY"

#Region "SKCutoffControl"

  ''' <summary>
  ''' A plain Boolean like FillerPackingControl: False unless set, and outside VerifyNullValues.
  ''' </summary>
  Public Property SKCutoffControl As Boolean
    Get
      Return _SKCutoffControl
    End Get
    Set(value As Boolean)
      _SKCutoffControl = value
    End Set
  End Property

#End Region ' "SKCutoffControl"

#Region "PinTrimAmountX"

  ''' <summary>
  ''' Holds text, not a number; VerifyNullValues defaults it to "EDGE", and any string is accepted
  ''' as is.
  ''' </summary>
  Public Property PinTrimAmountX As String
    Get
      Return _PinTrimAmountX
    End Get
    Set(value As String)
      _PinTrimAmountX = value
    End Set
  End Property

#End Region ' "PinTrimAmountX"

#Region "EnableMaterialTypeStacking"

  ''' <summary>
  ''' A plain Boolean, False by default, with no dirty tracking on assignment.
  ''' </summary>
  Public Property EnableMaterialTypeStacking As Boolean
    Get
      Return _EnableMaterialTypeStacking
    End Get
    Set(value As Boolean)
      _EnableMaterialTypeStacking = value
    End Set
  End Property

#End Region ' "EnableMaterialTypeStacking"

#Region "BridgeRadius"

  Public Property BridgeRadius As Decimal?
    Get
      Return _BridgeRadius
    End Get
    Set(value As Decimal?)
      _BridgeRadius = value
    End Set
  End Property

#End Region ' "BridgeRadius"

#Region "ISMLArea"

  Public Property ISMLArea As Decimal?
    Get
      Return _ISMLArea
    End Get
    Set(value As Decimal?)
      _ISMLArea = value
    End Set
  End Property

#End Region ' "ISMLArea"

#Region "ISMLDimension"

  Public Property ISMLDimension As Decimal?
    Get
      Return _ISMLDimension
    End Get
    Set(value As Decimal?)
      _ISMLDimension = value
    End Set
  End Property

#End Region ' "ISMLDimension"

#Region "ISMXArea"

  Public Property ISMXArea As Decimal?
    Get
      Return _ISMXArea
    End Get
    Set(value As Decimal?)
      _ISMXArea = value
    End Set
  End Property

#End Region ' "ISMXArea"

#Region "ISMXDimension"

  Public Property ISMXDimension As Decimal?
    Get
      Return _ISMXDimension
    End Get
    Set(value As Decimal?)
      _ISMXDimension = value
    End Set
  End Property

#End Region ' "ISMXDimension"

#Region "RenameInsideLayers"

  ''' <summary>
  ''' Nullable Boolean: Nothing until VerifyNullValues turns it into False, so callers reading it
  ''' earlier must allow for three states.
  ''' </summary>
  Public Property RenameInsideLayers As Boolean?
    Get
      Return _RenameInsideLayers
    End Get
    Set(value As Boolean?)
      _RenameInsideLayers = value
    End Set
  End Property

#End Region ' "RenameInsideLayers"

#Region "LabelInfo9"

  ''' <summary>
  ''' LabelInfo9 to LabelInfo16 are plain string slots. Each becomes "" under VerifyNullValues and
  ''' otherwise stores whatever it is given, Nothing included.
  ''' </summary>
  Public Property LabelInfo9 As String
    Get
      Return _LabelInfo9
    End Get
    Set(value As String)
      _LabelInfo9 = value
    End Set
  End Property

#End Region ' "LabelInfo9"

#Region "LabelInfo10"

  Public Property LabelInfo10 As String
    Get
      Return _LabelInfo10
    End Get
    Set(value As String)
      _LabelInfo10 = value
    End Set
  End Property

#End Region ' "LabelInfo10"

#Region "LabelInfo11"

  Public Property LabelInfo11 As String
    Get
      Return _LabelInfo11
    End Get
    Set(value As String)
      _LabelInfo11 = value
    End Set
  End Property

#End Region ' "LabelInfo11"

#Region "LabelInfo12"

  Public Property LabelInfo12 As String
    Get
      Return _LabelInfo12
    End Get
    Set(value As String)
      _LabelInfo12 = value
    End Set
  End Property

#End Region ' "LabelInfo12"

#Region "LabelInfo13"

  Public Property LabelInfo13 As String
    Get
      Return _LabelInfo13
    End Get
    Set(value As String)
      _LabelInfo13 = value
    End Set
  End Property

#End Region ' "LabelInfo13"

#Region "LabelInfo14"

  Public Property LabelInfo14 As String
    Get
      Return _LabelInfo14
    End Get
    Set(value As String)
      _LabelInfo14 = value
    End Set
  End Property

#End Region ' "LabelInfo14"

#Region "LabelInfo15"

  Public Property LabelInfo15 As String
    Get
      Return _LabelInfo15
    End Get
    Set(value As String)
      _LabelInfo15 = value
    End Set
  End Property

#End Region ' "LabelInfo15"

#Region "LabelInfo16"

  Public Property LabelInfo16 As String
    Get
      Return _LabelInfo16
    End Get
    Set(value As String)
      _LabelInfo16 = value
    End Set
  End Property

#End Region ' "LabelInfo16"

#Region "CreateFMAFile"

  ''' <summary>
  ''' Nullable Boolean that VerifyNullValues sets to False when unset.
  ''' </summary>
  Public Property CreateFMAFile As Boolean?
    Get
      Return _CreateFMAFile
    End Get
    Set(value As Boolean?)
      _CreateFMAFile = value
    End Set
  End Property

#End Region ' "CreateFMAFile"

#Region "NestMode"

  ''' <summary>
  ''' Nullable integer; VerifyNullValues turns Nothing into 0. The setter accepts any Int32, with no
  ''' range check.
  ''' </summary>
  Public Property NestMode As Int32?
    Get
      Return _NestMode
    End Get
    Set(value As Int32?)
      _NestMode = value
    End Set
  End Property

#End Region ' "NestMode"

#Region "StockDisplayFilter"

  ''' <summary>
  ''' Nullable integer filled with 0 by VerifyNullValues, the same as NestMode.
  ''' </summary>
  Public Property StockDisplayFilter As Int32?
    Get
      Return _StockDisplayFilter
    End Get
    Set(value As Int32?)
      _StockDisplayFilter = value
    End Set
  End Property

#End Region ' "StockDisplayFilter"

#Region "EnableNestingTaskSummary"

  ''' <summary>
  ''' Nullable Boolean; unlike the other Booleans here, VerifyNullValues fills it with True.
  ''' </summary>
  Public Property EnableNestingTaskSummary As Boolean?
    Get
      Return _EnableNestingTaskSummary
    End Get
    Set(value As Boolean?)
      _EnableNestingTaskSummary = value
    End Set
  End Property

#End Region ' "EnableNestingTaskSummary"

  ''' <summary>
  ''' VerifyNullValues does not touch this collection, so it can still be Nothing after that call,
  ''' and callers must check before enumerating or adding. The setter keeps the reference it is
  ''' given.
  ''' </summary>
  Public Overridable Property DynVars As ICollection(Of DynVar)
    Get
      Return _DynVars
    End Get
    Set(value As ICollection(Of DynVar))
      _DynVars = value
    End Set
  End Property

  ''' <summary>
  ''' Like DynVars, this collection is left as is by VerifyNullValues and may be Nothing.
  ''' Overridable lets a derived type replace the accessor.
  ''' </summary>
  Public Overridable Property PartRecords As ICollection(Of PartRecord)
    Get
      Return _PartRecords
    End Get
    Set(value As ICollection(Of PartRecord))
      _PartRecords = value
    End Set
  End Property

#End Region ' properties not managed by Entity Framework

#Region "INotifyPropertyChanged"

  ''' <summary>
  ''' Raised only from SetDirtyIfPossible, with the property name passed to it, and never while
  ''' InitialPopulation is True.
  ''' </summary>
  Public Event RecordModified As RecordModifiedEventHandler

  ''' <summary>
  ''' Required by INotifyPropertyChanged so data binding can subscribe. Nothing in this file raises
  ''' it, so the accessors shown here send no change notice to bound views.
  ''' </summary>
  Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#End Region

#Region "Dirty"

  ''' <summary>
  ''' Indicates whether or not any properties of this record have changed,
  ''' and should be saved to the database.
  ''' </summary>
  ''' <value>
  ''' True = this record has been changed since it was populated or read from the DB.
  ''' False = this record has not been changed since it was populated or saved to the DB.
  ''' </value>
  ''' <returns>
  ''' True = this record has been changed since it was populated or read from the DB.
  ''' False = this record has not been changed since it was populated or saved to the DB.
  ''' </returns>
  Public Property Dirty As Boolean
    Get
      ' In this file only SetDirtyIfPossible sets the flag to True, and nothing here sets it back
      ' to False; whatever saves the record has to clear it through the setter.
      Return _dirty
    End Get
    Set(value As Boolean)
      _dirty = value
    End Set
  End Property

  ''' <summary>
  ''' While True, SetDirtyIfPossible does nothing at all. Set it before loading values and clear it
  ''' afterwards, so that filling the record does not count as a change.
  ''' </summary>
  Public Property InitialPopulation As Boolean
    Get
      Return _InitialPopulation
    End Get
    Set(value As Boolean)
      _InitialPopulation = value
    End Set
  End Property

  ''' <summary>
  ''' Nothing in this file calls this private method. Other setters of the class have to call it for
  ''' their changes to be tracked.
  ''' </summary>
  Private Sub SetDirtyIfPossible(psPropertyName As String)
    ' The event is raised before Dirty is set, so a handler still sees the old flag. Example: with
    ' InitialPopulation False and Dirty False, a call passing "JobName" raises
    ' RecordModified("JobName"). The handler reads Dirty as False, and the flag becomes True only
    ' after the handler returns.
    If Not InitialPopulation Then
      ' Trigger any subscribed event handlers 
      RaiseEvent RecordModified(psPropertyName)

      ' Mark this record as dirty
      Me.Dirty = True
    End If
  End Sub

#End Region 'Dirty

#Region "AbandonChanges()"

  ''' <summary>
  ''' A plain flag, False by default. Nothing in this file reads it, and setting it neither clears
  ''' Dirty nor restores any values.
  ''' </summary>
  Public Property AbandonChanges As Boolean
    Get
      Return _AbandonChanges
    End Get
    Set(value As Boolean)
      _AbandonChanges = value
    End Set
  End Property

#End Region 'AbandonChanges()

End Class
