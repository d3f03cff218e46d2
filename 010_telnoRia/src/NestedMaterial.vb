''' <summary>
''' Records the outcome of nesting one material within a NestedJob: counters from the sym results,
''' output file details, tool and time results, summary report rows for stock and parts, and the
''' lists of ordinary and IR stocks used. It keeps a reference to its owning job, so code holding
''' only the material can reach the job and its settings. The constructor only stores that reference
''' and does not add the instance to the job's Materials list, so the caller must do both to keep
''' the two sides consistent. All collections and result objects are created with the instance and
''' are not Nothing unless replaced through a setter.
''' </summary>
Public Class NestedMaterial
    Private _job As NestedJob

    ''' <summary>
    ''' ByRef changes nothing for the caller here, because the argument is only stored and never
    ''' reassigned.
    ''' </summary>
    Sub New(ByRef nestedjob As NestedJob)
        _job = nestedjob
    End Sub

    Public Property Job As NestedJob
        Get
            Return _job
        End Get
        Set(ByVal value As NestedJob)
            _job = value
        End Set
    End Property

    Public Property Material As Material
        Get
            Return _material
        End Get
        Set(ByVal value As Material)
            _material = value
        End Set
    End Property
    ''' <summary>
    ''' Declared after its property, which Visual Basic allows; it is Nothing until Material is set.
    ''' </summary>
    Private _material As Material


    ''' <summary>
    ''' These counters share names with the totals on GeometricInsertionResults, but nothing in this
    ''' class copies values across; they hold whatever the caller assigns.
    ''' </summary>
    Public Property SymFileName As String = ""
    Public Property DistinctPartNum As Integer = 0
    Public Property TotalPartNested As Integer = 0
    Public Property TotalStockUsed As Integer = 0
    Public Property TotalIRStockUsed As Integer = 0
    Public Property CycleTimeUniqueNests As Single = 0
    Public Property CycleTimeAllNests As Single = 0
    Public Property NestNameBase As String = ""
    Private _codeFile As String = ""
    Private _fileExtension As String = ""
    Private _prn As String = ""
    Private _drawingName As String = ""
    Private _user As String = ""
    Private _dateTime As String = ""
    ''' <summary>
    ''' ToolResults and TimeResults are created eagerly, so callers can fill their members without
    ''' first checking for Nothing.
    ''' </summary>
    Private _ToolResults As New ToolResults
    Private _TimeResults As New TimeResults
    Public Property ToolResults As ToolResults
        Get
            Return _ToolResults
        End Get
        Set(ByVal value As ToolResults)
            _ToolResults = value
        End Set
    End Property
    Public Property CodeFile() As String
        Get
            Return _codeFile
        End Get
        Set(ByVal value As String)
            _codeFile = value
        End Set
    End Property
    Public Property FileExtension() As String
        Get
            Return _fileExtension
        End Get
        Set(ByVal value As String)
            _fileExtension = value
        End Set
    End Property
    Public Property User() As String
        Get
            Return _user
        End Get
        Set(ByVal value As String)
            _user = value
        End Set
    End Property
    Public Property DrawingName() As String
        Get
            Return _drawingName
        End Get
        Set(ByVal value As String)
            _drawingName = value
        End Set
    End Property
    Public Property PRNFile() As String
        Get
            Return _prn
        End Get
        Set(ByVal value As String)
            _prn = value
        End Set
    End Property
    ''' <summary>
    ''' Inside this class the bare name DateTime resolves to this String property, so the framework
    ''' date type must be written as System.DateTime here.
    ''' </summary>
    Public Property DateTime() As String
        Get
            Return _dateTime
        End Get
        Set(ByVal value As String)
            _dateTime = value
        End Set
    End Property

    Public Property TimeResults As TimeResults
        Get
            Return _TimeResults
        End Get
        Set(ByVal value As TimeResults)
            _TimeResults = value
        End Set
    End Property

#Region "Stock Summary Report"
    Private _stockSumReport As New List(Of NestingSummaryReport.SummaryReport.SummaryRptStock)
    Private _partSumReport As New List(Of NestingSummaryReport.SummaryReport.SummaryRptPart)


    Public Property StockUsageRpts As List(Of NestingSummaryReport.SummaryReport.SummaryRptStock)
        Get
            Return _stockSumReport
        End Get
        Set(ByVal value As List(Of NestingSummaryReport.SummaryReport.SummaryRptStock))
            _stockSumReport = value
        End Set
    End Property


    Public Property PartUsageRpts As List(Of NestingSummaryReport.SummaryReport.SummaryRptPart)
        Get
            Return _partSumReport
        End Get
        Set(ByVal value As List(Of NestingSummaryReport.SummaryReport.SummaryRptPart))
            _partSumReport = value
        End Set
    End Property

    ''' <summary>
    ''' The basic and filler quantities are kept as text, not numbers, and have no initializer, so
    ''' they read as Nothing until assigned.
    ''' </summary>
    Private _TotalNestedBasicQty As String
    Private _TotalNestedFillerQty As String
    Private _TotalAreaOfNestedParts As Double
    ''' <summary>
    ''' Material-level perimeter, kept separate from NestedJob.TotalPartPerimeter.
    ''' </summary>
    Private _TotalPartPerimeter As Double

    Public Property TotalNestedBasicQty As String
        Get
            Return _TotalNestedBasicQty
        End Get
        Set(ByVal value As String)
            _TotalNestedBasicQty = value
        End Set
    End Property

    Public Property TotalNestedFillerQty As String
        Get
            Return _TotalNestedFillerQty
        End Get
        Set(ByVal value As String)
            _TotalNestedFillerQty = value
        End Set
    End Property

    Public Property TotalAreaOfNestedParts As Double
        Get
            Return _TotalAreaOfNestedParts
        End Get
        Set(ByVal value As Double)
            _TotalAreaOfNestedParts = value
        End Set
    End Property

    Public Property TotalPartPerimeter As Double
        Get
            Return _TotalPartPerimeter
        End Get
        Set(ByVal value As Double)
            _TotalPartPerimeter = value
        End Set
    End Property

#End Region

    Private _TaskName As String = ""
    Private _Units As String = ""
    Private _stocks As New List(Of NestedStock)
    ''' <summary>
    ''' IR stocks use the same NestedStock type as ordinary stocks, so only the list an entry sits
    ''' in tells which kind it is.
    ''' </summary>
    Private _IRStocks As New List(Of NestedStock)

    Public Property IRStocks As List(Of NestedStock)
        Get
            Return _IRStocks
        End Get
        Set(ByVal value As List(Of NestedStock))
            _IRStocks = value
        End Set
    End Property

    Public Property Stocks As List(Of NestedStock)
        Get
            Return _stocks
        End Get
        Set(ByVal value As List(Of NestedStock))
            _stocks = value
        End Set
    End Property


End Class
