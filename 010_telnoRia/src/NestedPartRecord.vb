''' <summary>
''' Holds one part as placed on a nested sheet: its position, rotation, display and layer values,
''' its nested, basic and filler quantities, its area totals, and the NestedStock it sits on,
''' layered over the total quantity and tool and time results kept by ResultsPartRecord. The
''' constructors that take a PartRecord go through ResultsPartRecord.Initialize, so the record
''' already has a fresh part GUID and a scaled TotalQty before any nesting values are filled in.
''' Every other member is a plain stored value with no checks. Copy is the only method that moves
''' data between records, and it runs the base-class copy before this class's fields.
''' </summary>
Public Class NestedPartRecord
    Inherits ResultsPartRecord

    Private _NestName As String = ""
    Private _RunningTotal As Integer = 0
    ''' <summary>
    ''' Points from this placement to its sheet. NestedStock.Parts and UniquePartDictionary point
    ''' the other way, and nothing in these classes keeps the two directions in step.
    ''' </summary>
    Private _stock As NestedStock
    ''' <summary>
    ''' Declared as Object but exposed through an Integer property, so each read converts the boxed
    ''' value back to Integer. It starts as a boxed 0.
    ''' </summary>
    Private _QtyOnSheet As Object = 0
    ''' <summary>
    ''' Of the constructors here, only the three-argument one sets this.
    ''' </summary>
    Private _CodeSingleFileName As String = ""

    Private _Name As String = ""
    Private _XCoord As Double = 0
    Private _YCoord As Double = 0
    Private _Angle As Double = 0
    Private _DisplayColor As Integer = 0
    Private _HoleNo As Integer = 0
    Private _Layer As Integer = 0
    Private _NestedQty As Integer = 0
    ''' <summary>
    ''' Kept as text while the other quantities are Integer, so it must be converted before any
    ''' arithmetic.
    ''' </summary>
    Private _BasicQty As String = ""
    Private _NestedBasicQty As Integer = 0
    Private _FillerQty As Integer = 0
    Private _NestedFillerQty As Integer = 0
    Private _Area As Double = 0
    Private _TotalArea As Double = 0
    Private _TotalPerimeter As Double = 0

    Public Property Stock() As NestedStock
        Get
            Return _stock
        End Get
        Set(ByVal Value As NestedStock)
            _stock = Value
        End Set
    End Property

    Public Property NestName() As String
        Get
            Return _NestName
        End Get
        Set(ByVal Value As String)
            _NestName = Value
        End Set
    End Property

    Public Property RunningTotal() As Integer
        Get
            Return _RunningTotal
        End Get
        Set(ByVal Value As Integer)
            _RunningTotal = Value
        End Set
    End Property


    Public Property QtyOnSheet() As Integer
        Get
            Return _QtyOnSheet
        End Get
        Set(ByVal Value As Integer)
            _QtyOnSheet = Value
        End Set
    End Property

    Public Property CodeSingleFileName() As String
        Get
            Return _CodeSingleFileName
        End Get
        Set(ByVal Value As String)
            _CodeSingleFileName = Value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal Value As String)
            _Name = Value
        End Set
    End Property

    Public Property XCoord() As Double
        Get
            Return _XCoord
        End Get
        Set(ByVal Value As Double)
            _XCoord = Value
        End Set
    End Property

    Public Property YCoord() As Double
        Get
            Return _YCoord
        End Get
        Set(ByVal Value As Double)
            _YCoord = Value
        End Set
    End Property


    Public Property Angle() As Double
        Get
            Return _Angle
        End Get
        Set(ByVal Value As Double)
            _Angle = Value
        End Set
    End Property


    Public Property DisplayColor() As Integer
        Get
            Return _DisplayColor
        End Get
        Set(ByVal Value As Integer)
            _DisplayColor = Value
        End Set
    End Property

    Public Property HoleNo() As Integer
        Get
            Return _HoleNo
        End Get
        Set(ByVal Value As Integer)
            _HoleNo = Value
        End Set
    End Property

    Public Property Layer() As Integer
        Get
            Return _Layer
        End Get
        Set(ByVal Value As Integer)
            _Layer = Value
        End Set
    End Property

    Public Property NestedQty() As Integer
        Get
            Return _NestedQty
        End Get
        Set(ByVal Value As Integer)
            _NestedQty = Value
        End Set
    End Property

    Public Property BasicQty() As String
        Get
            Return _BasicQty
        End Get
        Set(ByVal Value As String)
            _BasicQty = Value
        End Set
    End Property

    Public Property NestedBasicQty() As Integer
        Get
            Return _NestedBasicQty
        End Get
        Set(ByVal Value As Integer)
            _NestedBasicQty = Value
        End Set
    End Property

    Public Property FillerQty() As Integer
        Get
            Return _FillerQty
        End Get
        Set(ByVal Value As Integer)
            _FillerQty = Value
        End Set
    End Property

    Public Property NestedFillerQty() As Integer
        Get
            Return _NestedFillerQty
        End Get
        Set(ByVal Value As Integer)
            _NestedFillerQty = Value
        End Set
    End Property

    Public Property Area() As Double
        Get
            Return _Area
        End Get
        Set(ByVal Value As Double)
            _Area = Value
        End Set
    End Property

    Public Property TotalArea() As Double
        Get
            Return _TotalArea
        End Get
        Set(ByVal Value As Double)
            _TotalArea = Value
        End Set
    End Property


    Public Property TotalPerimeter() As Double
        Get
            Return _TotalPerimeter
        End Get
        Set(ByVal Value As Double)
            _TotalPerimeter = Value
        End Set
    End Property

    ''' <summary>
    ''' Does not call Initialize, so no quantity scaling takes place and TotalQty stays at its field
    ''' default of 0.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' No parent record is passed, so Initialize scales newRecord.Qty by the job's part multiplier
    ''' when that is enabled. For example, Qty 5 with multiplier 3 gives TotalQty 15.
    ''' </summary>
    Public Sub New(ByRef jobRecord As JobRecord, ByVal newRecord As PartRecord)
        MyBase.New(jobRecord, newRecord)
    End Sub

    ''' <summary>
    ''' With a parent, TotalQty becomes the child Qty times the parent Qty, and the job multiplier
    ''' is not applied: 2 per assembly times 4 assemblies gives 8. The file name is stored only
    ''' after the base initialization has finished.
    ''' </summary>
    Public Sub New(ByRef jobRecord As JobRecord, ByVal newRecord As PartRecord, ByVal parentRecord As PartRecord, Optional codesinglecodefile As String = "")
        MyBase.New(jobRecord, newRecord, parentRecord)
        CodeSingleFileName = codesinglecodefile
    End Sub

    ''' <summary>
    ''' Runs the ResultsPartRecord copy first, so the shared part data, TotalQty and results come
    ''' across, and then reads the source's private fields directly. Stock is a class reference that
    ''' is assigned, not cloned, so both records share one NestedStock afterwards.
    ''' CodeSingleFileName is not among the copied fields, so the target keeps its own value.
    ''' </summary>
    Public Overloads Sub Copy(ByVal copyPart As NestedPartRecord)
        MyBase.Copy(copyPart)
        _NestName = copyPart._NestName
        _RunningTotal = copyPart._RunningTotal
        _stock = copyPart.Stock
        _QtyOnSheet = copyPart._QtyOnSheet
        _Name = copyPart._Name
        _XCoord = copyPart._XCoord
        _YCoord = copyPart._YCoord
        _Angle = copyPart._Angle
        _DisplayColor = copyPart._DisplayColor
        _HoleNo = copyPart._HoleNo
        _Layer = copyPart._Layer
        _NestedQty = copyPart._NestedQty
        ' Goes through the property rather than the field, but the setter only stores the value,
        ' so the effect is the same as the other lines.
        BasicQty = copyPart.BasicQty
        _NestedBasicQty = copyPart._NestedBasicQty
        _FillerQty = copyPart._FillerQty
        _NestedFillerQty = copyPart._NestedFillerQty
        _Area = copyPart._Area
        _TotalArea = copyPart._TotalArea
        _TotalPerimeter = copyPart._TotalPerimeter
    End Sub

End Class
