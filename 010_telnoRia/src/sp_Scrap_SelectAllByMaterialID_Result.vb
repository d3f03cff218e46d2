'''---------------------------------------------------------------------------------------
''' <summary>
''' database object for table :
''' </summary>
'''---------------------------------------------------------------------------------------
Public Class sp_Scrap_SelectAllByMaterialID_Result
    Inherits clsReturnValueBase

#Region " ENTITY DATA OBJECT PROPERTIES "

    ''' <summary>
    ''' ScrapID is a non-nullable Long that holds 0 until assigned, so a zero key and an unset key
    ''' look the same.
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
    ''' MaterialID is Nullable(Of Long), and Nothing marks an absent material. Accessing .Value in
    ''' that state throws InvalidOperationException, so check HasValue first.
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
    ''' YDim and XDim are text fields. Comparing them directly orders "10" before "9", so parse them
    ''' before any size check.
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
    ''' Qty and Priority are Nullable(Of Integer). A comparison such as Priority = 1 evaluates to
    ''' Nothing when Priority is Nothing, and an If treats that as False.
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
    ''' Cost is kept as a string, and the setter performs no check. Arithmetic needs conversion, and
    ''' callers must handle Nothing or non-numeric values.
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
