' Holds one row of values as a flat set of auto-implemented properties, with no methods,
' validation or conversion of its own, so each value is returned exactly as it was assigned.
' Nullable types let the boolean, integer, long and date fields be absent, which is distinct from
' False or zero, while string fields can hold Nothing. Because the class is Partial, other
' declarations of the same class may add members to it.
Partial Public Class sp_JobRecord_DoesJobHaveAssembly_Result
    Public Property PartGUID As String
    Public Property JobGUID As String
    Public Property PartName As String
    Public Property PartMaterial As String
    ''' <summary>
    ''' Dimensions are stored as strings, so any numeric use needs parsing by the caller; nothing
    ''' here rejects non-numeric text.
    ''' </summary>
    Public Property XDim As String
    Public Property YDim As String
    Public Property ZDim As String
    ''' <summary>
    ''' Qty is text, while FillerQty below is Nullable(Of Long), so the two quantities need
    ''' different handling.
    ''' </summary>
    Public Property Qty As String
    Public Property Description As String
    ''' <summary>
    ''' Nothing means unset, not False; reading .Value on an unset Nullable throws
    ''' InvalidOperationException, so use HasValue or GetValueOrDefault.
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
    ''' <summary>
    ''' No range is enforced, so a negative angle or one above 360 is kept as assigned.
    ''' </summary>
    Public Property RotateAngle As Nullable(Of Integer)
    Public Property PassedPartName As String
    Public Property PartNum As Nullable(Of Long)
    ''' <summary>
    ''' Origin coordinates are strings, unlike the typed nullable fields, and need parsing before
    ''' use.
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
    ''' An absent date is Nothing rather than Date.MinValue.
    ''' </summary>
    Public Property times As Nullable(Of Date)
    Public Property ShapeDone As Nullable(Of Boolean)
    Public Property LabelInfo5 As String
    Public Property LabelInfo6 As String
    Public Property LabelInfo7 As String
    Public Property LabelInfo8 As String
    ''' <summary>
    ''' MaterialID and the PartMaterial text are independent properties; this class keeps no link
    ''' between them.
    ''' </summary>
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
