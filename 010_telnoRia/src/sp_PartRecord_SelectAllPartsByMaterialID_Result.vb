''' <summary>
''' Holds one row of part data as public auto-properties that callers can read and set, with no
''' logic, validation, shared state or required call order. Many numeric-looking values, such as
''' XDim, YDim, ZDim, Qty and OrginX through OrginZ, are stored as String, so any arithmetic needs
''' the caller to parse them and handle text that fails to convert. Flags, counts, RotateAngle and
''' times are Nullable, so an unset value stays Nothing rather than False or zero. PartNum is the
''' only non-nullable value type, so a new instance starts with PartNum at 0 while every other
''' property starts as Nothing.
''' </summary>
Public Class sp_PartRecord_SelectAllPartsByMaterialID_Result

    Public Property PartGUID As String
    Public Property JobGUID As String
    Public Property PartName As String
    Public Property PartMaterial As String
    Public Property XDim As String
    Public Property YDim As String
    Public Property ZDim As String
    Public Property Qty As String
    Public Property Description As String
    Public Property IgnorePanel As Nullable(Of Boolean)
    Public Property Backside As String
    Public Property LabelInfo1 As String
    Public Property LabelInfo2 As String
    Public Property LabelInfo3 As String
    Public Property LabelInfo4 As String
    Public Property CabVisOrCbware As String
    Public Property ManualOrgin As String
    Public Property Expansion3 As String
    Public Property Expansion4 As String
    Public Property Expansion5 As String
    Public Property Expansion6 As String
    Public Property Expansion7 As String
    Public Property Expansion8 As String
    Public Property Expansion9 As String
    Public Property Expansion10 As String
    Public Property NumberOfVars As Nullable(Of Long)
    Public Property PartType As String
    Public Property IsAssembly As Nullable(Of Boolean)
    Public Property AssemblyGUID As String
    Public Property DOITFilePrimary As String
    Public Property DOITFileSEcondary As String
    Public Property KnowDrawPrim As String
    Public Property KnowDrawSec As String
    Public Property PostPrim As String
    Public Property PostSec As String
    Public Property RotatePart As Nullable(Of Boolean)
    Public Property RotateAngle As Nullable(Of Integer)
    Public Property PassedPartName As String
    Public Property PartNum As Long
    Public Property OrginX As String
    Public Property OrginY As String
    Public Property OrginZ As String
    Public Property UseSecKnow As Nullable(Of Boolean)
    Public Property UseSecPost As Nullable(Of Boolean)
    Public Property UseSecDOIT As Nullable(Of Boolean)
    Public Property InheritJobKnw As Nullable(Of Boolean)
    Public Property StartPointLong As Nullable(Of Boolean)
    Public Property InheritLabelData As Nullable(Of Boolean)
    Public Property CNCFileNameComponent As String
    Public Property InheritPrimDOIT As Nullable(Of Boolean)
    Public Property InheritPrimKnow As Nullable(Of Boolean)
    Public Property InheritPrimPost As Nullable(Of Boolean)
    Public Property InheritSecDOIT As Nullable(Of Boolean)
    Public Property InheritSecKnow As Nullable(Of Boolean)
    Public Property InheritSecPost As Nullable(Of Boolean)
    Public Property times As Nullable(Of Date)
    Public Property ShapeDone As Nullable(Of Boolean)
    Public Property LabelInfo5 As String
    Public Property LabelInfo6 As String
    Public Property LabelInfo7 As String
    Public Property LabelInfo8 As String
    Public Property MaterialID As Nullable(Of Long)
    Public Property NestPartRotation As String
    Public Property FillerQty As Nullable(Of Long)
    Public Property OpenCartControlKey As String
    Public Property Mirror As Nullable(Of Boolean)
    Public Property MirrorType As String
    Public Property ClusterName As String
    Public Property ClusterLocationPoint As String
    Public Property ClusterNormalVector As String
    Public Property ClusterRotation As String
    Public Property ClusterExpansion1 As String
    Public Property ClusterExpansion2 As String

End Class
