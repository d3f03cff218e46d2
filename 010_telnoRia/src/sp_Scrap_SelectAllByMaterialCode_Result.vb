'''---------------------------------------------------------------------------------------
''' <summary>
''' database object for table :
''' </summary>
'''---------------------------------------------------------------------------------------
Public Class sp_Scrap_SelectAllByMaterialCode_Result
    Inherits clsReturnValueBase

#Region " ENTITY DATA OBJECT PROPERTIES "

    ''' <summary>
    ''' Backing field for ScrapID. As a non-nullable Long it reads 0 until assigned, so a zero here
    ''' cannot be told apart from a row whose key was never set.
    ''' </summary>
    Private _ScrapID As long


    Public Property ScrapID() As long
        Get
            Return _ScrapID
        End Get
        Set(ByVal Value As long)
            _ScrapID = Value
        End Set
    End Property


    ''' <summary>
    ''' MaterialID is Nullable(Of Long), so Nothing stands for a missing material link. Reading
    ''' .Value while HasValue is False throws InvalidOperationException, so callers should check
    ''' HasValue first.
    ''' </summary>
    Private _MaterialID As System.Nullable(Of long)


    Public Property MaterialID() As System.Nullable(Of long)
        Get
            Return _MaterialID
        End Get
        Set(ByVal Value As System.Nullable(Of long))
            _MaterialID = Value
        End Set
    End Property


    ''' <summary>
    ''' YDim and XDim hold the dimensions as text, so they sort and compare as strings unless parsed
    ''' first; for example "10" orders before "9". An unassigned field stays Nothing, not an empty
    ''' string.
    ''' </summary>
    Private _YDim As String


    Public Property YDim() As String
        Get
            Return _YDim
        End Get
        Set(ByVal Value As String)
            _YDim = Value
        End Set
    End Property


    Private _XDim As String


    Public Property XDim() As String
        Get
            Return _XDim
        End Get
        Set(ByVal Value As String)
            _XDim = Value
        End Set
    End Property


    ''' <summary>
    ''' Qty and Priority are Nullable(Of Integer). In VB, comparing a Nothing value with = yields
    ''' Nothing, and an If treats that as False; for example, when Qty is Nothing the test Qty = 0
    ''' takes the False branch.
    ''' </summary>
    Private _Qty As System.Nullable(Of Integer)


    Public Property Qty() As System.Nullable(Of Integer)
        Get
            Return _Qty
        End Get
        Set(ByVal Value As System.Nullable(Of Integer))
            _Qty = Value
        End Set
    End Property


    Private _Priority As System.Nullable(Of Integer)


    Public Property Priority() As System.Nullable(Of Integer)
        Get
            Return _Priority
        End Get
        Set(ByVal Value As System.Nullable(Of Integer))
            _Priority = Value
        End Set
    End Property


    Private _Description As String


    Public Property Description() As String
        Get
            Return _Description
        End Get
        Set(ByVal Value As String)
            _Description = Value
        End Set
    End Property


    Private _MaterialCode As String


    Public Property MaterialCode() As String
        Get
            Return _MaterialCode
        End Get
        Set(ByVal Value As String)
            _MaterialCode = Value
        End Set
    End Property


    Private _StockType As String


    Public Property StockType() As String
        Get
            Return _StockType
        End Get
        Set(ByVal Value As String)
            _StockType = Value
        End Set
    End Property


    ''' <summary>
    ''' Cost is kept as a string, not a number. Summing two rows therefore needs each value
    ''' converted first, and the caller must handle Nothing or non-numeric text because the setter
    ''' accepts any string.
    ''' </summary>
    Private _Cost As String


    Public Property Cost() As String
        Get
            Return _Cost
        End Get
        Set(ByVal Value As String)
            _Cost = Value
        End Set
    End Property

#End Region

End Class
