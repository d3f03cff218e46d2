' Holds the data for one part as a plain property bag. Each property is an auto-implemented
' get/set with no validation or conversion, so values are stored exactly as assigned. Dimensions,
' quantity and origin coordinates are kept as strings, so callers must parse them before doing
' arithmetic. Links to the owning JobRecord and its TagVar collection sit beside the scalar
' fields, and the type declares the INotifyPropertyChanged event.
Imports System.ComponentModel

Partial Public Class PartRecord
    Inherits clsReturnValueBase
    Implements INotifyPropertyChanged


    Public Property PartGUID As String
    ''' <summary>
    ''' JobGUID and the JobRecord property below both point at the owning job, but nothing in this
    ''' class keeps the two in step.
    ''' </summary>
    Public Property JobGUID As String
    Public Property PartName As String
    Public Property PartMaterial As String
    ''' <summary>
    ''' Stored as text, so a value such as "600" is not a number until it is parsed; an empty or
    ''' Nothing string is accepted as it is.
    ''' </summary>
    Public Property XDim As String
    Public Property YDim As String
    Public Property ZDim As String
    Public Property Qty As String
    Public Property Description As String
    ''' <summary>
    ''' Plain Boolean flags like this one start as False on a new record and can't be left unset.
    ''' </summary>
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
    ''' Nullable, so Nothing means no value was given, which is distinct from 0.
    ''' </summary>
    Public Property NumberOfVars As System.Nullable(Of Long)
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
    Public Property RotateAngle As System.Nullable(Of Integer)
    Public Property PassedPartName As String
    ''' <summary>
    ''' A plain Long, so an unset record reads 0 rather than Nothing.
    ''' </summary>
    Public Property PartNum As Long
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
    ''' <summary>
    ''' Nullable Date, so Nothing means no timestamp has been recorded.
    ''' </summary>
    Public Property times As System.Nullable(Of Date)
    Public Property ShapeDone As Boolean
    Public Property LabelInfo5 As String
    Public Property LabelInfo6 As String
    Public Property LabelInfo7 As String
    Public Property LabelInfo8 As String
    Public Property MaterialID As System.Nullable(Of Long)
    Public Property NestPartRotation As String
    Public Property FillerQty As System.Nullable(Of Long)
    Public Property OpenCartControlKey As String
    Public Property Mirror As Boolean
    Public Property MirrorType As String
    Public Property ClusterName As String
    Public Property ClusterLocationPoint As String
    Public Property ClusterNormalVector As String
    Public Property ClusterRotation As String
    Public Property ClusterExpansion1 As String
    Public Property ClusterExpansion2 As String
    ''' <summary>
    ''' Tri-state: True, False or Nothing, unlike the plain Boolean flags.
    ''' </summary>
    Public Property OutputToSaw As System.Nullable(Of Boolean)
    Public Property LabelInfo9 As String
    Public Property LabelInfo10 As String
    Public Property LabelInfo11 As String
    Public Property LabelInfo12 As String
    Public Property LabelInfo13 As String
    Public Property LabelInfo14 As String
    Public Property LabelInfo15 As String
    Public Property LabelInfo16 As String

    ''' <summary>
    ''' Overridable, so a derived class may replace how the related job is got or set; it starts as
    ''' Nothing.
    ''' </summary>
    Public Overridable Property JobRecord As JobRecord

    ''' <summary>
    ''' Starts as Nothing, so callers must assign a collection before adding TagVar items to it.
    ''' </summary>
    Public Overridable Property TagVars As ICollection(Of TagVar)

    ''' <summary>
    ''' Subscribers are told of a change only when some code raises this event; the auto-implemented
    ''' setters above do not raise it.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

End Class
