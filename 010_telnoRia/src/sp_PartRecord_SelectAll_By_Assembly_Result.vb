''' <summary>
''' Holds one part record as a plain set of auto-implemented read/write properties, with no logic,
''' validation or methods. Each value is whatever a caller assigns. Unassigned members keep their
''' type's default: Nothing for String and Nullable members, False for Boolean, and 0 for PartNum.
''' </summary>
Public Class sp_PartRecord_SelectAll_By_Assembly_Result

    Public Property PartGUID As String

    Public Property JobGUID As String

    Public Property PartName As String

    Public Property PartMaterial As String

    ''' <summary>
    ''' The dimensions are stored as text, so nothing here checks that they parse as numbers; any
    ''' conversion is left to the code that reads them.
    ''' </summary>
    Public Property XDim As String

    Public Property YDim As String

    Public Property ZDim As String

    Public Property Qty As String

    Public Property Description As String

    Public Property IgnorePanel As Boolean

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

    ''' <summary>
    ''' Being Nullable, a missing count stays Nothing instead of reading as 0.
    ''' </summary>
    Public Property NumberOfVars As Nullable(Of Long)

    Public Property PartType As String

    Public Property IsAssembly As Boolean

    Public Property AssemblyGUID As String

    Public Property DOITFilePrimary As String

    Public Property DOITFileSEcondary As String

    Public Property KnowDrawPrim As String

    Public Property KnowDrawSec As String

    Public Property PostPrim As String

    Public Property PostSec As String

    Public Property RotatePart As Boolean

    ''' <summary>
    ''' This can be Nothing even when RotatePart is True, because the class does not link the two.
    ''' </summary>
    Public Property RotateAngle As Nullable(Of Integer)

    Public Property PassedPartName As String

    ''' <summary>
    ''' Unlike the nullable counts, this is a plain Long, so it reads 0 when never set.
    ''' </summary>
    Public Property PartNum As Long

    ''' <summary>
    ''' Like the dimensions, the origin coordinates are strings and are not parsed here.
    ''' </summary>
    Public Property OrginX As String

    Public Property OrginY As String

    Public Property OrginZ As String

    Public Property UseSecKnow As Boolean

    Public Property UseSecPost As Boolean

    Public Property UseSecDOIT As Boolean

    Public Property InheritJobKnw As Boolean

    Public Property StartPointLong As Boolean

    Public Property InheritLabelData As Boolean

    Public Property CNCFileNameComponent As String

    Public Property InheritPrimDOIT As Boolean

    Public Property InheritPrimKnow As Boolean

    Public Property InheritPrimPost As Boolean

    Public Property InheritSecDOIT As Boolean

    Public Property InheritSecKnow As Boolean

    Public Property InheritSecPost As Boolean

    Public Property times As Nullable(Of Date)

    Public Property ShapeDone As Boolean

    Public Property LabelInfo5 As String

    Public Property LabelInfo6 As String

    Public Property LabelInfo7 As String

    Public Property LabelInfo8 As String

    ''' <summary>
    ''' MaterialID and PartMaterial are independent members, and nothing here keeps them consistent.
    ''' </summary>
    Public Property MaterialID As Nullable(Of Long)

    Public Property NestPartRotation As String

    Public Property FillerQty As Nullable(Of Long)

    Public Property OpenCartControlKey As String

    ''' <summary>
    ''' Mirror and MirrorType are set separately, so a MirrorType value may be present while Mirror
    ''' is False.
    ''' </summary>
    Public Property Mirror As Boolean

    Public Property MirrorType As String

    Public Property ClusterName As String

    ''' <summary>
    ''' The location, normal vector and rotation are each held as a single string whose format is
    ''' not checked here.
    ''' </summary>
    Public Property ClusterLocationPoint As String

    Public Property ClusterNormalVector As String

    Public Property ClusterRotation As String

    Public Property ClusterExpansion1 As String

    Public Property ClusterExpansion2 As String

End Class
