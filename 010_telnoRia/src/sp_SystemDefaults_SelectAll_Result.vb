' Holds one set of system default settings as auto-implemented properties, with no logic of its
' own beyond what it inherits from clsReturnValueBase. Callers set and read the properties
' directly. Nothing here checks values or requires the properties to be set in any order. Most
' value-type settings are Nullable, so an unset entry stays distinct from a real value.
Imports rcGlobalExceptionHandler.ExceptionHandler

''' <summary>
''' Because it inherits from clsReturnValueBase, an instance can be passed anywhere that base type
''' is expected.
''' </summary>
Public Class sp_SystemDefaults_SelectAll_Result
    Inherits clsReturnValueBase

    ''' <summary>
    ''' A non-nullable Long, so it reads 0 when never assigned, unlike the Nullable properties,
    ''' which start as Nothing.
    ''' </summary>
    Property SysPrefID() As Long
    Property AcadLoc() As String
    Property ZalrelioLoc() As String
    Property KnwDwgDir() As String
    Property DOITFileDir() As String
    Property GCodeFileDir() As String
    Property DefaultSCNDir() As String
    Property DefaultDWGDir() As String
    Property DefaultDXFDir() As String
    Property OutsideNestLayers() As String
    Property DOITLayers() As String
    Property StartPointShiftLayers() As String
    Property M2CPath() As String
    Property M2CVersion() As String
    Property M2CFullVersion() As String
    Property DataBasePath() As String
    Property LabelFile() As String
    ''' <summary>
    ''' Declared as a String, not a number, so any numeric use must parse it first and handle text
    ''' that does not parse.
    ''' </summary>
    Property SmallArea() As String
    Property GCodeExt() As String
    ''' <summary>
    ''' Nullable(Of Boolean) has three states, True, False and Nothing, so an unset flag is not the
    ''' same as False; GetValueOrDefault turns Nothing into False.
    ''' </summary>
    Property IsOldFormat() As Nullable(Of Boolean)
    Property ScrapManagement() As Nullable(Of Boolean)
    Property WmfFile() As Nullable(Of Boolean)
    Property RenameLayers() As Nullable(Of Boolean)
    Property MeasurementSystem() As Nullable(Of Integer)
    Property DefaultMaterial() As String
    Property DefaultInQueue() As String
    Property DefaultOutQueue() As String
    Property DefaultStaticQueue() As String
    Property DefaultQty() As Nullable(Of Integer)
    ''' <summary>
    ''' Reading .Value on any of these five while it is Nothing throws InvalidOperationException, so
    ''' check HasValue first.
    ''' </summary>
    Property NameSpace1() As Nullable(Of Integer)
    Property NameSpace2() As Nullable(Of Integer)
    Property NameSpace3() As Nullable(Of Integer)
    Property NameSpace4() As Nullable(Of Integer)
    Property NameSpace5() As Nullable(Of Integer)
    Property AxesIdentifier() As Nullable(Of Boolean)
    Property UseDelimiter() As Nullable(Of Boolean)
    Property DelimiterStandard() As Nullable(Of Integer)
    Property DelimiterOther() As String
    Property MatAttrib1() As String
    Property MatAttrib2() As String
    Property MatAttrib3() As String
    Property MatAttrib4() As String
    Property MatAttrib5() As String
    Property MatAttrib6() As String
    Property MatAttrib7() As String
    Property MatAttrib8() As String
    Property MatAttrib9() As String
    Property MatAttrib10() As String
    Property TurnOffThoughtBubbleHelp() As Nullable(Of Boolean)
    Property ShapeDoneFolder() As String
    Property ShapeDone() As Nullable(Of Boolean)
    Property AutoNestPartsPath() As String
    Property OutsideLayerPrefix() As Nullable(Of Boolean)
    Property EnableTiaraSS() As Nullable(Of Boolean)
    Property EnableMaterialHandling() As Nullable(Of Boolean)
    Property EnableGCodeScanning() As Nullable(Of Boolean)
    Property DefaultPrinter() As String
    Property AutoPrintLimitCheckRpt() As Nullable(Of Boolean)
    Property IncludeDynVars() As Nullable(Of Boolean)
    Property EnablePartPreview() As Nullable(Of Boolean)
    Property MatDescCode() As Nullable(Of Long)
    ''' <summary>
    ''' Window and layout sizes are Nullable(Of Long), so Nothing means no stored size rather than
    ''' zero.
    ''' </summary>
    Property WindowWidth() As Nullable(Of Long)
    Property WindowHeight() As Nullable(Of Long)
    Property lvJobsHeight() As Nullable(Of Long)
    Property dgPartsHeight() As Nullable(Of Long)
    Property SplitContainerDistance() As Nullable(Of Long)
    Property PAGMaterials() As Nullable(Of Long)
    Property ContinuousJobId() As Nullable(Of Boolean)
    Property SubfolderCodeSingleDWGs() As Nullable(Of Boolean)
    Property SubfolderLabels() As Nullable(Of Boolean)
    Property SubfolderNestedDWGS() As Nullable(Of Boolean)
    Property SubfolderReports() As Nullable(Of Boolean)
    Property DefaultImpWizard() As String
    Property ShowPartProperties() As Nullable(Of Boolean)
    Property TouchNPrintLabel() As String
    ''' <summary>
    ''' Like every String property here, it stays Nothing until assigned.
    ''' </summary>
    Property DefMatNewMaterials() As String
End Class
