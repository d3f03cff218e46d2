''' <summary>
''' Holds the job-wide results of a nesting run: the system settings and job record it was created
''' for, aggregate area, quantity, scrap and cost figures, and one NestedMaterial entry per material
''' in Materials. Every total is a plain stored value that starts at zero. No member here adds up
''' the materials or derives one figure from another, so whatever code fills the materials must also
''' write these totals.
''' </summary>
Public Class NestedJob
    Private _SystemDefault As SystemDefault
    ''' <summary>
    ''' ByRef has no effect beyond plain assignment here, because both arguments are only copied
    ''' into fields and never reassigned; the settings cannot be replaced later, since SystemDefault
    ''' has no setter.
    ''' </summary>
    Sub New(ByRef systemSettings As SystemDefault, ByRef jobRec As JobRecord)
        _SystemDefault = systemSettings
        _jobRecord = jobRec
    End Sub
    Public ReadOnly Property SystemDefault As SystemDefault
        Get
            Return _SystemDefault
        End Get
    End Property
    ''' <summary>
    ''' The sheet count is stored on its own and is not derived from the stock lists held by the
    ''' materials.
    ''' </summary>
    Private _totalSheetsInJob As Integer = 0
    Public Property TotalSheetsInJob As Integer
        Get
            Return _totalSheetsInJob
        End Get
        Set(ByVal value As Integer)
            _totalSheetsInJob = value
        End Set
    End Property
    ''' <summary>
    ''' Set by the constructor and replaceable through JobRecord; it has no initializer, so the
    ''' field initializers that run before the constructor body leave the assigned record alone.
    ''' </summary>
    Private _jobRecord As JobRecord
    Private _totalNestedArea As Double = 0
    Private _totalStockArea As Double = 0
    Private _totalPartArea As Double = 0
    Private _TotalPartPerimeter As Double = 0

    Private _totalNestedQty As Integer = 0
    Private _totalStockUsedAvg As Double = 0
    Private _totalStockYieldAvg As Double = 0
    Private _totalScrapArea As Double = 0

    Private _totalSheetCostAvg As Double = 0
    Private _totalYieldCostAvg As Double = 0
    Private _totalScrapCostAvg As Double = 0

    Private _totalAvgPerPart As Double = 0

    Private _totalQuantity As Integer = 0
    ''' <summary>
    ''' Created with the object, so Materials is never Nothing unless a caller assigns Nothing
    ''' through its setter; NestedMaterial stores a reference back to its job, but adding it to this
    ''' list is left to the caller.
    ''' </summary>
    Private _materials As New List(Of NestedMaterial)

    Public Property totalNestedArea As Double
        Get
            Return _totalNestedArea
        End Get
        Set(ByVal value As Double)
            _totalNestedArea = value
        End Set
    End Property

    Public Property totalStockArea As Double
        Get
            Return _totalStockArea
        End Get
        Set(ByVal value As Double)
            _totalStockArea = value
        End Set
    End Property

    Public Property totalPartArea As Double
        Get
            Return _totalPartArea
        End Get
        Set(ByVal value As Double)
            _totalPartArea = value
        End Set
    End Property

    ''' <summary>
    ''' The job-level perimeter is stored independently of the TotalPartPerimeter on each
    ''' NestedMaterial; neither is computed from the other here.
    ''' </summary>
    Public Property TotalPartPerimeter As Double
        Get
            Return _TotalPartPerimeter
        End Get
        Set(value As Double)
            _TotalPartPerimeter = value
        End Set
    End Property

    Public Property totalNestedQty As Integer
        Get
            Return _totalNestedQty
        End Get
        Set(ByVal value As Integer)
            _totalNestedQty = value
        End Set
    End Property

    ''' <summary>
    ''' The Avg properties hold whatever figures the caller supplies; no averaging over materials or
    ''' sheets happens in this class.
    ''' </summary>
    Public Property totalStockUsedAvg As Double
        Get
            Return _totalStockUsedAvg
        End Get
        Set(ByVal value As Double)
            _totalStockUsedAvg = value
        End Set
    End Property

    Public Property totalStockYieldAvg As Double
        Get
            Return _totalStockYieldAvg
        End Get
        Set(ByVal value As Double)
            _totalStockYieldAvg = value
        End Set
    End Property

    Public Property totalScrapArea As Double
        Get
            Return _totalScrapArea
        End Get
        Set(ByVal value As Double)
            _totalScrapArea = value
        End Set
    End Property

    Public Property totalSheetCostAvg As Double
        Get
            Return _totalSheetCostAvg
        End Get
        Set(ByVal value As Double)
            _totalSheetCostAvg = value
        End Set
    End Property

    Public Property totalYieldCostAvg As Double
        Get
            Return _totalYieldCostAvg
        End Get
        Set(ByVal value As Double)
            _totalYieldCostAvg = value
        End Set
    End Property

    Public Property totalScrapCostAvg As Double
        Get
            Return _totalScrapCostAvg
        End Get
        Set(ByVal value As Double)
            _totalScrapCostAvg = value
        End Set
    End Property

    Public Property totalAvgPerPart As Double
        Get
            Return _totalAvgPerPart
        End Get
        Set(ByVal value As Double)
            _totalAvgPerPart = value
        End Set
    End Property

    Public Property JobRecord As JobRecord
        Get
            Return _jobRecord
        End Get
        Set(ByVal value As JobRecord)
            _jobRecord = value
        End Set
    End Property

    Public Property Materials As List(Of NestedMaterial)
        Get
            Return _materials
        End Get
        Set(ByVal value As List(Of NestedMaterial))
            _materials = value
        End Set
    End Property
End Class
