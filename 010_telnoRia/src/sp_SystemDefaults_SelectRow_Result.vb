''' <summary>
''' Carries a single settings row as plain auto-properties, added to whatever members
''' clsReturnValueBase supplies. It has no logic of its own, so callers only set and read values.
''' Any String property may be Nothing, and every value-typed property except SysPrefID is wrapped
''' in Nullable. That keeps a missing value distinct from zero or False.
''' </summary>
Public Class sp_SystemDefaults_SelectRow_Result
Inherits clsReturnValueBase
  ''' <summary>
  ''' This is the only value property that is not Nullable, so a fresh instance reads 0 here rather
  ''' than Nothing.
  ''' </summary>
  Public Property SysPrefID As Long
  Public Property AcadLoc As String
  Public Property ZalrelioLoc As String
  Public Property KnwDwgDir As String
  Public Property DOITFileDir As String
  Public Property GCodeFileDir As String
  Public Property DefaultSCNDir As String
  Public Property DefaultDWGDir As String
  Public Property DefaultDXFDir As String
  Public Property OutsideNestLayers As String
  Public Property DOITLayers As String
  Public Property StartPointShiftLayers As String
  Public Property M2CPath As String
  Public Property M2CVersion As String
  Public Property M2CFullVersion As String
  Public Property DataBasePath As String
  Public Property LabelFile As String
  Public Property SmallArea As String
  Public Property GCodeExt As String
  ''' <summary>
  ''' Like the other Nullable(Of Boolean) flags here, this has three states. Code that must tell
  ''' unset apart from False should check HasValue, because reading Value on an empty one throws
  ''' InvalidOperationException.
  ''' </summary>
  Public Property IsOldFormat As Nullable(Of Boolean)
  Public Property ScrapManagement As Nullable(Of Boolean)
  Public Property WmfFile As Nullable(Of Boolean)
  Public Property RenameLayers As Nullable(Of Boolean)
  ''' <summary>
  ''' Nothing and 0 are different states here, and GetValueOrDefault() turns an unset value into 0.
  ''' </summary>
  Public Property MeasurementSystem As Nullable(Of Integer)
  Public Property DefaultMaterial As String
  Public Property DefaultInQueue As String
  Public Property DefaultOutQueue As String
  Public Property DefaultStaticQueue As String
  Public Property DefaultQty As Nullable(Of Integer)
  ''' <summary>
  ''' NameSpace1 to NameSpace5 are five separate properties, not an array, so code that walks them
  ''' in turn must name each one.
  ''' </summary>
  Public Property NameSpace1 As Nullable(Of Integer)
  Public Property NameSpace2 As Nullable(Of Integer)
  Public Property NameSpace3 As Nullable(Of Integer)
  Public Property NameSpace4 As Nullable(Of Integer)
  Public Property NameSpace5 As Nullable(Of Integer)
  Public Property AxesIdentifier As Nullable(Of Boolean)
  Public Property UseDelimiter As Nullable(Of Boolean)
  Public Property DelimiterStandard As Nullable(Of Integer)
  Public Property DelimiterOther As String
  ''' <summary>
  ''' MatAttrib1 to MatAttrib10 are likewise ten independent String properties, and any of them may
  ''' be Nothing.
  ''' </summary>
  Public Property MatAttrib1 As String
  Public Property MatAttrib2 As String
  Public Property MatAttrib3 As String
  Public Property MatAttrib4 As String
  Public Property MatAttrib5 As String
  Public Property MatAttrib6 As String
  Public Property MatAttrib7 As String
  Public Property MatAttrib8 As String
  Public Property MatAttrib9 As String
  Public Property MatAttrib10 As String
  Public Property TurnOffThoughtBubbleHelp As Nullable(Of Boolean)
  Public Property ShapeDoneFolder As String
  Public Property ShapeDone As Nullable(Of Boolean)
  Public Property AutoNestPartsPath As String
  Public Property OutsideLayerPrefix As Nullable(Of Boolean)
  Public Property EnableTiaraSS As Nullable(Of Boolean)
  Public Property EnableMaterialHandling As Nullable(Of Boolean)
  Public Property EnableGCodeScanning As Nullable(Of Boolean)
  Public Property DefaultPrinter As String
  Public Property AutoPrintLimitCheckRpt As Nullable(Of Boolean)
  Public Property IncludeDynVars As Nullable(Of Boolean)
  Public Property EnablePartPreview As Nullable(Of Boolean)
  Public Property MatDescCode As Nullable(Of Long)
  ''' <summary>
  ''' The size and splitter values from here on are Nullable(Of Long). Assigning one to an Integer
  ''' control property needs an explicit narrowing conversion, which throws OverflowException for
  ''' values outside Integer range.
  ''' </summary>
  Public Property WindowWidth As Nullable(Of Long)
  Public Property WindowHeight As Nullable(Of Long)
  Public Property lvJobsHeight As Nullable(Of Long)
  Public Property dgPartsHeight As Nullable(Of Long)
  Public Property SplitContainerDistance As Nullable(Of Long)
  Public Property PAGMaterials As Nullable(Of Long)
  Public Property ContinuousJobId As Nullable(Of Boolean)
  Public Property SubfolderCodeSingleDWGs As Nullable(Of Boolean)
  Public Property SubfolderLabels As Nullable(Of Boolean)
  Public Property SubfolderNestedDWGS As Nullable(Of Boolean)
  Public Property SubfolderReports As Nullable(Of Boolean)
  Public Property DefaultImpWizard As String
  Public Property ShowPartProperties As Nullable(Of Boolean)
  Public Property TouchNPrintLabel As String
  Public Property DefMatNewMaterials As String
End Class
