''' <summary>
''' Describes one sheet of stock produced by nesting: its material and size, enclosing-rectangle
''' figures, yield and scrap costs and areas, the parts placed on it, the code file names and data
''' generated for it, and several sheet-numbering counters. Each stock is created for a
''' NestedMaterial. Through that material, CurrentSheetIndex reads the job settings to decide which
''' counter serves as this sheet's number. Apart from that property, the members store what callers
''' give them with no validation. The collections and CodeFileData start as empty objects rather
''' than Nothing, so callers can add to them straight away.
''' </summary>
Public Class NestedStock
    ''' <summary>
    ''' Tells where the sheet came from. A new stock reports Original, because an unset enum field
    ''' holds 0, which is the first member.
    ''' </summary>
    Enum StockType
        Original
        Alternate
        Scrap
        IRStock
    End Enum

    Private _StockID As String = ""
    Private _MaterialDesc As String = ""
    Private _MaterialCode As String = ""
    Private _Size As String = ""

    Private _TotalPartArea As Double = 0
    Private _stockUsedPercent As Double = 0
    Private _partYieldPercent As Double = 0
    Private _YieldCost As Double = 0
    Private _ScrapCost As Double = 0
    Private _AveragePartCost As Double = 0
    Private _ScrapArea As Double = 0
    Private _ScrapBin As String = ""
    Private _ScrapDimensions As String = ""
    Private _NestedQty As Integer = 0
    Private _EnclRectLBPt As String = ""
    Private _EnclRectLength As Double = 0
    Private _EnclRectWidth As Double = 0
    Private _StockUsed As Integer = 0
    Private _Area As Double = 0
    Private _EnclRectSize As String = ""
    Private _EnclRectArea As Double = 0
    ''' <summary>
    ''' These ratios are kept as text, unlike the Double area fields, so they cannot be summed or
    ''' compared numerically without parsing.
    ''' </summary>
    Private _EnclRectStockArea As String = ""
    Private _PartAreaEnclRect As String = ""
    Private _PartAreaStock As String = ""
    Private _TotalPartPerimeter As Double = 0
    Private _SubTotal As Integer = 0
    Private _StockBalance As Integer = 0
    ''' <summary>
    ''' Exposed as Cost, and held as Single while the other money figures are Double.
    ''' </summary>
    Private _StockCost As Single = 0
    Private _stockType As StockType
    ''' <summary>
    ''' Starts at -1 rather than 0, so an unassigned stock can be told apart from one given
    ''' identifier 0.
    ''' </summary>
    Private _ScrapIdentifier As Integer = -1
    Private _PreSheet As Boolean = False
    ''' <summary>
    ''' A list, so one sheet can carry more than one NC code file name.
    ''' </summary>
    Private _NCCodeFileName As New List(Of String)

    Public Property StockBalance() As Integer
        Get
            Return _StockBalance
        End Get
        Set(ByVal Value As Integer)
            _StockBalance = Value
        End Set
    End Property

    ''' <summary>
    ''' Four of these counters are candidates for CurrentSheetIndex. MaterialSheetIndex,
    ''' ScheduleFileIndex and tmpNestId are only stored and returned by their properties.
    ''' </summary>
    Private _CNCFileIndex As Integer = 0
    Private _ContinuousJobIDIndex As Integer = 0
    Private _MaterialSheetIndex As Integer = 0
    Private _totalSheetIndex As Integer = 0
    Private _ScheduleFileIndex As Integer = 0
    Private _SheetNumberPersistIndex As Integer = 0
    Private _tmpNestId As Integer = 0
    ''' <summary>
    ''' Material must end up referring to a NestedMaterial whose Job is set, because
    ''' CurrentSheetIndex dereferences Material.Job with no Nothing check. Although the parameter is
    ''' ByRef, the constructor only reads it.
    ''' </summary>
    Public Sub New(ByRef nestedMaterial As NestedMaterial)
        _Material = nestedMaterial
    End Sub
    ''' <summary>
    ''' Keyed by string, and kept separate from Parts: adding a record to one collection does not
    ''' add it to the other.
    ''' </summary>
    Private _UniquePartDictionary As New Dictionary(Of String, NestedPartRecord)
    Private _parts As New List(Of NestedPartRecord)
    Private _codeFileData As New JobData.CodeFileData
    Private _Material As NestedMaterial
    ''' <summary>
    ''' Has no initializer, unlike CodeFileData, so it holds its type's default until SetupData is
    ''' assigned.
    ''' </summary>
    Private _SheetSetupData As JobData.SetupData.SheetData

    Public Property Material() As NestedMaterial
        Get
            Return _Material
        End Get
        Set(ByVal Value As NestedMaterial)
            _Material = Value
        End Set
    End Property
    Public Property SetupData() As JobData.SetupData.SheetData
        Get
            Return _SheetSetupData
        End Get
        Set(ByVal Value As JobData.SetupData.SheetData)
            _SheetSetupData = Value
        End Set
    End Property
    Public Property CodeFileData() As JobData.CodeFileData
        Get
            Return _codeFileData
        End Get
        Set(ByVal Value As JobData.CodeFileData)
            _codeFileData = Value
        End Set
    End Property
    ''' <summary>
    ''' The setter swaps in the caller's list object itself. Code still holding the old list will
    ''' not see parts added afterwards.
    ''' </summary>
    Public Property Parts() As List(Of NestedPartRecord)
        Get
            Return _parts
        End Get
        Set(ByVal Value As List(Of NestedPartRecord))
            _parts = Value
        End Set
    End Property

    Public Property Cost() As Single
        Get
            Return _StockCost
        End Get
        Set(ByVal Value As Single)
            _StockCost = Value
        End Set
    End Property

    Public Property Type() As StockType
        Get
            Return _stockType
        End Get
        Set(ByVal Value As StockType)
            _stockType = Value
        End Set
    End Property

    Public Property ScrapIdentifier() As Integer
        Get
            Return _ScrapIdentifier
        End Get
        Set(ByVal Value As Integer)
            _ScrapIdentifier = Value
        End Set
    End Property

    Public Property PreSheet() As Boolean
        Get
            Return _PreSheet
        End Get
        Set(ByVal Value As Boolean)
            _PreSheet = Value
        End Set
    End Property

    ''' <summary>
    ''' As with Parts, the setter replaces the list reference rather than copying the names into it.
    ''' </summary>
    Public Property NCCodeFileName() As List(Of String)
        Get
            Return _NCCodeFileName
        End Get
        Set(ByVal Value As List(Of String))
            _NCCodeFileName = Value
        End Set
    End Property

    Public Property CNCFileCounterIndex() As Integer
        Get
            Return _CNCFileIndex
        End Get
        Set(ByVal Value As Integer)
            _CNCFileIndex = Value
        End Set
    End Property

    Public Property ScheduleFileIndex() As Integer
        Get
            Return _ScheduleFileIndex
        End Get
        Set(ByVal Value As Integer)
            _ScheduleFileIndex = Value
        End Set
    End Property

    Public Property ContinuousJobIDIndex() As Integer
        Get
            Return _ContinuousJobIDIndex
        End Get
        Set(ByVal Value As Integer)
            _ContinuousJobIDIndex = Value
        End Set
    End Property

    Public Property MaterialSheetCounterIndex() As Integer
        Get
            Return _MaterialSheetIndex
        End Get
        Set(ByVal Value As Integer)
            _MaterialSheetIndex = Value
        End Set
    End Property

    Public Property SheetNumberPersistIndex() As Integer
        Get
            Return _SheetNumberPersistIndex
        End Get
        Set(ByVal Value As Integer)
            _SheetNumberPersistIndex = Value
        End Set
    End Property


    Public Property TotalSheetCountIndex() As Integer
        Get
            Return _totalSheetIndex
        End Get
        Set(ByVal Value As Integer)
            _totalSheetIndex = Value
        End Set
    End Property

    Public Property TmpNestID() As Integer
        Get
            Return _tmpNestId
        End Get
        Set(ByVal Value As Integer)
            _tmpNestId = Value
        End Set
    End Property

    ''' <summary>
    ''' Picks the sheet number by checking the job settings in a fixed priority order. Continuous
    ''' job IDs count only when sheet-number persistence is off. Persistence wins next. After that,
    ''' the RepeatedLayout flag chooses between the CNC file counter and the total sheet count. For
    ''' example, with ContinuousJobId on and SheetNumberPersist on, the result is
    ''' SheetNumberPersistIndex, not ContinuousJobIDIndex.
    ''' </summary>
    Public ReadOnly Property CurrentSheetIndex() As Integer
        Get
            ' Uses And rather than AndAlso, so both Boolean settings are read every time. The
            ' result is the same as a short-circuit test.
            If (Material.Job.SystemDefault.ContinuousJobId) And (Not Material.Job.JobRecord.SheetNumberPersist) Then
                Return ContinuousJobIDIndex
            ElseIf (Material.Job.JobRecord.SheetNumberPersist = True) Then
                Return SheetNumberPersistIndex
            ElseIf (Material.Job.JobRecord.RepeatedLayout = False) Then
                Return CNCFileCounterIndex
            Else
                Return TotalSheetCountIndex
            End If
        End Get
    End Property
    Public Property StockID() As String
        Get
            Return _StockID
        End Get
        Set(ByVal Value As String)
            _StockID = Value
        End Set
    End Property

    Public Property MaterialDesc() As String
        Get
            Return _MaterialDesc
        End Get
        Set(ByVal Value As String)
            _MaterialDesc = Value
        End Set
    End Property

    Public Property MaterialCode() As String
        Get
            Return _MaterialCode
        End Get
        Set(ByVal Value As String)
            _MaterialCode = Value
        End Set
    End Property


    Public Property StockUsed() As Integer
        Get
            Return _StockUsed
        End Get
        Set(ByVal Value As Integer)
            _StockUsed = Value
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

    Public Property EnclRectSize() As String
        Get
            Return _EnclRectSize
        End Get
        Set(ByVal Value As String)
            _EnclRectSize = Value
        End Set
    End Property

    Public Property EnclRectArea() As Double
        Get
            Return _EnclRectArea
        End Get
        Set(ByVal Value As Double)
            _EnclRectArea = Value
        End Set
    End Property

    Public Property EnclRectStockArea() As String
        Get
            Return _EnclRectStockArea
        End Get
        Set(ByVal Value As String)
            _EnclRectStockArea = Value
        End Set
    End Property

    Public Property PartAreaEnclRect() As String
        Get
            Return _PartAreaEnclRect
        End Get
        Set(ByVal Value As String)
            _PartAreaEnclRect = Value
        End Set
    End Property

    Public Property PartAreaStock() As String
        Get
            Return _PartAreaStock
        End Get
        Set(ByVal Value As String)
            _PartAreaStock = Value
        End Set
    End Property

    Public Property TotalPartPerimeter() As Double
        Get
            Return _TotalPartPerimeter
        End Get
        Set(ByVal Value As Double)
            _TotalPartPerimeter = Value
        End Set
    End Property

    Public Property SubTotal() As Integer
        Get
            Return _SubTotal
        End Get
        Set(ByVal Value As Integer)
            _SubTotal = Value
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

    Public Property Size() As String
        Get
            Return _Size
        End Get
        Set(ByVal Value As String)
            _Size = Value
        End Set
    End Property

    Public Property EnclRectLBPt() As String
        Get
            Return _EnclRectLBPt
        End Get
        Set(ByVal Value As String)
            _EnclRectLBPt = Value
        End Set
    End Property

    Public Property EnclRectLength() As Double
        Get
            Return _EnclRectLength
        End Get
        Set(ByVal Value As Double)
            _EnclRectLength = Value
        End Set
    End Property

    Public Property EnclRectWidth() As Double
        Get
            Return _EnclRectWidth
        End Get
        Set(ByVal Value As Double)
            _EnclRectWidth = Value
        End Set
    End Property

    Public Property TotalPartArea() As Double
        Get
            Return _TotalPartArea
        End Get
        Set(ByVal Value As Double)
            _TotalPartArea = Value
        End Set
    End Property

    Public Property StockUsedPercent() As Double
        Get
            Return _stockUsedPercent
        End Get
        Set(ByVal Value As Double)
            _stockUsedPercent = Value
        End Set
    End Property

    Public Property PartYieldPercent() As Double
        Get
            Return _partYieldPercent
        End Get
        Set(ByVal Value As Double)
            _partYieldPercent = Value
        End Set
    End Property

    Public Property YieldCost() As Double
        Get
            Return _YieldCost
        End Get
        Set(ByVal Value As Double)
            _YieldCost = Value
        End Set
    End Property

    Public Property ScrapCost() As Double
        Get
            Return _ScrapCost
        End Get
        Set(ByVal Value As Double)
            _ScrapCost = Value
        End Set
    End Property

    Public Property ScrapArea() As Double
        Get
            Return _ScrapArea
        End Get
        Set(ByVal Value As Double)
            _ScrapArea = Value
        End Set
    End Property

    Public Property ScrapBin() As String
        Get
            Return _ScrapBin
        End Get
        Set(ByVal Value As String)
            _ScrapBin = Value
        End Set
    End Property

    Public Property ScrapDimensions() As String
        Get
            Return _ScrapDimensions
        End Get
        Set(ByVal Value As String)
            _ScrapDimensions = Value
        End Set
    End Property

    Public Property AveragePartCost() As Double
        Get
            Return _AveragePartCost
        End Get
        Set(ByVal Value As Double)
            _AveragePartCost = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter replaces the whole dictionary, so lookups by other holders of the old instance
    ''' drift from this stock's view.
    ''' </summary>
    Public Property UniquePartDictionary() As Dictionary(Of String, NestedPartRecord)
        Get
            Return _UniquePartDictionary
        End Get
        Set(ByVal Value As Dictionary(Of String, NestedPartRecord))
            _UniquePartDictionary = Value
        End Set
    End Property

End Class
