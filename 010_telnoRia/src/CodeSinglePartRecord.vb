''' <summary>
''' A part cut on its own rather than nested, with its code file, size, material, setup data and a
''' cost report.
''' </summary>
Public Class CodeSinglePartRecord
    Inherits ResultsPartRecord
    ''' <summary>
    ''' A flat holder for the single-part cost report. Nothing here computes or checks the figures,
    ''' so totals such as TotalCost or CostPerParts hold only what the caller stored. Counts are
    ''' Integer; times, rates and costs are Single; all start at 0.
    ''' </summary>
    Public Class SinglePartReport

#Region "Declarations"
        ''' <summary>
        ''' MachineName and PostName start as empty strings, so reading them before they are set
        ''' gives "" rather than Nothing. The setters do no checks, though, so a caller can still
        ''' store Nothing.
        ''' </summary>
        Private _MachineName As String = ""
        Private _PostName As String = ""
        ''' <summary>
        ''' These planned quantities are only stored. Nothing in this class uses them to fill
        ''' TotalParts, HrsToCompYearly or any other figure in the report.
        ''' </summary>
        Private _EstQtyPerRun As Integer = 0
        Private _EstYearlyQty As Integer = 0

        ''' <summary>
        ''' Skid counts are Integer, while the per-piece figures below are Single. A fractional
        ''' result must be converted before it is stored, and VB's Integer conversion rounds to the
        ''' nearest whole number instead of truncating.
        ''' </summary>
        Private _PCSSkid As Integer = 0
        Private _HandlingSkid As Integer = 0
        Private _SetupTime As Single = 0

        ''' <summary>
        ''' These rate, time and cost fields are independent of one another. Changing MachineRate or
        ''' MachineHrs does not change TotalCost or CostPerParts, so whoever builds the report must
        ''' store every dependent figure again.
        ''' </summary>
        Private _PCSOperation As Single = 0
        Private _PCSHr As Single = 0
        Private _PCS7HRShift As Single = 0
        Private _HrsToCompYearly As Single = 0
        Private _CycleTime As Single = 0
        Private _MachineHrs As Single = 0
        Private _MachineRate As Single = 0
        Private _ToolingCost As Single = 0
        Private _MaterialCost As Single = 0
        Private _TotalCost As Single = 0
        Private _TotalParts As Integer = 0
        Private _CostPerParts As Single = 0

        ''' <summary>
        ''' MRDT10 and PFD10 work like the other Single figures. They start at 0, are reached only
        ''' through their properties, and take whatever value the caller assigns.
        ''' </summary>
        Private _MRDT10 As Single = 0
        Private _PCSPerCycle As Single = 0
        Private _TimePerPC As Single = 0
        Private _TotalTime As Single = 0
        Private _HandlingPerPC As Single = 0
        Private _PFD10 As Single = 0

        ''' <summary>
        ''' Stored apart from SetupTime, and nothing here derives it from SetupTime and a quantity.
        ''' </summary>
        Private _SetupTimePerPart As Single = 0

#End Region

#Region "Public Accessors"
        ''' <summary>
        ''' Every property in this report is a plain pass-through to its field. Negative, zero or
        ''' very large values are stored as given.
        ''' </summary>
        Public Property MachineName() As String
            Get
                Return _MachineName
            End Get
            Set(ByVal Value As String)
                _MachineName = Value
            End Set
        End Property

        Public Property PostName() As String
            Get
                Return _PostName
            End Get
            Set(ByVal Value As String)
                _PostName = Value
            End Set
        End Property
        Public Property EstQtyPerRun() As Integer
            Get
                Return _EstQtyPerRun
            End Get
            Set(ByVal Value As Integer)
                _EstQtyPerRun = Value
            End Set
        End Property

        Public Property EstYearlyQty() As Integer
            Get
                Return _EstYearlyQty
            End Get
            Set(ByVal Value As Integer)
                _EstYearlyQty = Value
            End Set
        End Property

        Public Property PCSSkid() As Integer
            Get
                Return _PCSSkid
            End Get
            Set(ByVal Value As Integer)
                _PCSSkid = Value
            End Set
        End Property

        Public Property HandlingSkid() As Integer
            Get
                Return _HandlingSkid
            End Get
            Set(ByVal Value As Integer)
                _HandlingSkid = Value
            End Set
        End Property

        Public Property PCSOperation() As Single
            Get
                Return _PCSOperation
            End Get
            Set(ByVal Value As Single)
                _PCSOperation = Value
            End Set
        End Property

        ''' <summary>
        ''' Assigning a new SetupTime leaves SetupTimePerPart unchanged. The two must be set
        ''' separately to stay consistent.
        ''' </summary>
        Public Property SetupTime() As Single
            Get
                Return _SetupTime
            End Get
            Set(ByVal Value As Single)
                _SetupTime = Value
            End Set
        End Property

        Public Property PCSHr() As Single
            Get
                Return _PCSHr
            End Get
            Set(ByVal Value As Single)
                _PCSHr = Value
            End Set
        End Property

        Public Property PCS7HRShift() As Single
            Get
                Return _PCS7HRShift
            End Get
            Set(ByVal Value As Single)
                _PCS7HRShift = Value
            End Set
        End Property


        Public Property HrsToCompYearly() As Single
            Get
                Return _HrsToCompYearly
            End Get
            Set(ByVal Value As Single)
                _HrsToCompYearly = Value
            End Set
        End Property

        Public Property CycleTime() As Single
            Get
                Return _CycleTime
            End Get
            Set(ByVal Value As Single)
                _CycleTime = Value
            End Set
        End Property

        Public Property MachineHrs() As Single
            Get
                Return _MachineHrs
            End Get
            Set(ByVal Value As Single)
                _MachineHrs = Value
            End Set
        End Property

        Public Property MachineRate() As Single
            Get
                Return _MachineRate
            End Get
            Set(ByVal Value As Single)
                _MachineRate = Value
            End Set
        End Property

        Public Property ToolingCost() As Single
            Get
                Return _ToolingCost
            End Get
            Set(ByVal Value As Single)
                _ToolingCost = Value
            End Set
        End Property

        Public Property MaterialCost() As Single
            Get
                Return _MaterialCost
            End Get
            Set(ByVal Value As Single)
                _MaterialCost = Value
            End Set
        End Property

        ''' <summary>
        ''' TotalCost is not the sum of MaterialCost, ToolingCost and machine cost here. It returns
        ''' only the last value assigned.
        ''' </summary>
        Public Property TotalCost() As Single
            Get
                Return _TotalCost
            End Get
            Set(ByVal Value As Single)
                _TotalCost = Value
            End Set
        End Property

        Public Property TotalParts() As Integer
            Get
                Return _TotalParts
            End Get
            Set(ByVal Value As Integer)
                _TotalParts = Value
            End Set
        End Property

        ''' <summary>
        ''' No division takes place in this class, so a TotalParts of 0 raises no error here. Any
        ''' per-part figure must be worked out before it is assigned.
        ''' </summary>
        Public Property CostPerParts() As Single
            Get
                Return _CostPerParts
            End Get
            Set(ByVal Value As Single)
                _CostPerParts = Value
            End Set
        End Property

        Public Property TotalTime() As Single
            Get
                Return _TotalTime
            End Get
            Set(ByVal Value As Single)
                _TotalTime = Value
            End Set
        End Property

        Public Property MRDT10() As Single
            Get
                Return _MRDT10
            End Get
            Set(ByVal Value As Single)
                _MRDT10 = Value
            End Set
        End Property
        Public Property PCSPerCycle() As Single
            Get
                Return _PCSPerCycle
            End Get
            Set(ByVal Value As Single)
                _PCSPerCycle = Value
            End Set
        End Property

        Public Property TimePerPC() As Single
            Get
                Return _TimePerPC
            End Get
            Set(ByVal Value As Single)
                _TimePerPC = Value
            End Set
        End Property

        Public Property HandlingPerPC() As Single
            Get
                Return _HandlingPerPC
            End Get
            Set(ByVal Value As Single)
                _HandlingPerPC = Value
            End Set
        End Property

        Public Property PFD10() As Single
            Get
                Return _PFD10
            End Get
            Set(ByVal Value As Single)
                _PFD10 = Value
            End Set
        End Property

        Public Property SetupTimePerPart() As Single
            Get
                Return _SetupTimePerPart
            End Get
            Set(ByVal Value As Single)
                _SetupTimePerPart = Value
            End Set
        End Property

#End Region
    End Class

    ''' <summary>
    ''' CodeFileName starts as an empty string. A record that has not been given a code file
    ''' therefore returns "" rather than Nothing.
    ''' </summary>
    Private _CodeFileName As String = ""
    ''' <summary>
    ''' This is separate from NestedPartRecord.RunningTotal; the two classes share only what
    ''' ResultsPartRecord defines.
    ''' </summary>
    Private _RunningTotal As Integer = 0
    ''' <summary>
    ''' Size is kept as free text, not as a number. The class does no parsing or unit handling on
    ''' it.
    ''' </summary>
    Private _Size As String = ""
    ''' <summary>
    ''' Each record starts with its own setup data and report objects, so these properties are not
    ''' Nothing unless a caller sets them so.
    ''' </summary>
    Private _SetupData As New JobData.SetupData
    ''' <summary>
    ''' SinglePartReport is a class, so PartCostReport returns this same instance. Assigning through
    ''' it, as in PartCostReport.TotalCost = 12.5, changes the report held by this record.
    ''' </summary>
    Private _PartCostReport As New SinglePartReport
    ''' <summary>
    ''' There is no initializer, so Material is Nothing until assigned.
    ''' </summary>
    Private _material As Material

    ''' <summary>
    ''' There is no parameterless constructor, so every record goes through the results
    ''' initialization, which assigns a new GUID and sets TotalQty.
    ''' </summary>
    Public Sub New(ByRef jobRecord As JobRecord, ByVal newRecord As PartRecord)
        ' In VB, field initializers run after the MyBase.New call. The new SetupData and
        ' SinglePartReport objects therefore do not exist yet while the base constructor runs.
        MyBase.New(jobRecord, newRecord)

    End Sub

    ''' <summary>
    ''' This overload also passes parentRecord to the base constructor. This class stores nothing of
    ''' its own from any of the three arguments.
    ''' </summary>
    Public Sub New(ByRef jobRecord As JobRecord, ByVal newRecord As PartRecord, ByVal parentRecord As PartRecord)
        MyBase.New(jobRecord, newRecord, parentRecord)
    End Sub

    ''' <summary>
    ''' The setter accepts Nothing. Code that reads Material members must handle a record whose
    ''' material was never assigned or was cleared.
    ''' </summary>
    Public Property Material() As Material
        Get
            Return _material
        End Get
        Set(ByVal Value As Material)
            _material = Value
        End Set
    End Property
    ''' <summary>
    ''' With no access modifier, a property in a class is Public.
    ''' </summary>
    Property Size() As String
        Get
            Return _Size
        End Get
        Set(ByVal Value As String)
            _Size = Value
        End Set
    End Property
    Public Property CodeFileName() As String
        Get
            Return _CodeFileName
        End Get
        Set(ByVal Value As String)
            _CodeFileName = Value
        End Set
    End Property

    ''' <summary>
    ''' Nothing in this class increments or resets RunningTotal. It changes only when a caller
    ''' assigns it.
    ''' </summary>
    Public Property RunningTotal() As Integer
        Get
            Return _RunningTotal
        End Get
        Set(ByVal Value As Integer)
            _RunningTotal = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter accepts Nothing. After that, an access such as PartCostReport.TotalCost throws a
    ''' NullReferenceException instead of returning 0.
    ''' </summary>
    Public Property PartCostReport() As SinglePartReport
        Get
            Return _PartCostReport
        End Get
        Set(ByVal Value As SinglePartReport)
            _PartCostReport = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter replaces the whole setup object held by the record. It does no merging with the
    ''' earlier value and no checks.
    ''' </summary>
    Public Property SetupData() As JobData.SetupData
        Get
            Return _SetupData
        End Get
        Set(ByVal Value As JobData.SetupData)
            _SetupData = Value
        End Set
    End Property

End Class
