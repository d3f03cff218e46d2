''' <summary>
''' Two data-holder classes carry one row of values each: a part record with its sizes, label text,
''' file choices, inherit flags and cluster placement, and a scrap entry with its size, quantity,
''' priority and cost. Both inherit clsReturnValueBase and add only auto-implemented properties,
''' with no logic or checks. Columns that may lack a value use Nullable types, so Nothing stays
''' distinct from False or 0, while text columns are plain String.
''' </summary>
Public Class sp_PartRecord_SelectRow_Result
    Inherits clsReturnValueBase
    Public Property PartGUID As String
    Public Property JobGUID As String
    Public Property PartName As String
    Public Property PartMaterial As String
    ''' <summary>
    ''' The sizes are text, so a caller must parse them before doing any arithmetic or comparison.
    ''' </summary>
    Public Property XDim As String
    Public Property YDim As String
    Public Property ZDim As String
    ''' <summary>
    ''' Qty is a String here, whereas the scrap class types its Qty as a nullable Integer, so the
    ''' two cannot be compared directly without a conversion.
    ''' </summary>
    Public Property Qty As String
    Public Property Description As String
    ''' <summary>
    ''' Each Nullable(Of Boolean) has three states: True, False, or Nothing when no value was set.
    ''' </summary>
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
    Public Property PartNum As Nullable(Of Long)
    ''' <summary>
    ''' The origin coordinates are text like the sizes, so the same parsing applies before use.
    ''' </summary>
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
    ''' <summary>
    ''' A nullable Date, so Nothing means that no time was recorded.
    ''' </summary>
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

Public Class sp_Scrap_SelectAllByMaterialCodeAlternate_Result
    Inherits clsReturnValueBase
    ''' <summary>
    ''' ScrapID is the only non-nullable property here, so a new instance reads 0 until it is
    ''' assigned.
    ''' </summary>
    Public Property ScrapID As Long
    Public Property MaterialID As Nullable(Of Long)
    Public Property YDim As String
    Public Property XDim As String
    Public Property Qty As Nullable(Of Integer)
    Public Property Priority As Nullable(Of Integer)
    Public Property Description As String
    Public Property MaterialCode As String
    Public Property StockType As String
    ''' <summary>
    ''' Cost is text, so a caller must parse it before any sum or sort.
    ''' </summary>
    Public Property Cost As String
End Class
