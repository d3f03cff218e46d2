'''---------------------------------------------------------------------------------------
''' <summary>
''' database object for table :
''' </summary>
'''---------------------------------------------------------------------------------------
Public Class sp_Scrap_SelectRow_Result
    Inherits clsReturnValueBase

#Region " ENTITY DATA OBJECT PROPERTIES "

    ''' <summary>
    ''' ScrapID is a non-nullable Long that reads 0 when the row key was never assigned.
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
    ''' MaterialID is Nothing when no material value is present. Reading .Value then throws
    ''' InvalidOperationException, so test HasValue before using it.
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
    ''' YDim and XDim hold dimensions as text. Direct comparison is lexical, so "10" ranks below "9"
    ''' until the values are parsed.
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
    ''' Qty and Priority are Nullable(Of Integer). A lifted comparison such as Qty &gt; 0 yields
    ''' Nothing when Qty is Nothing, and If treats that as False.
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
    ''' Cost is a string that the setter stores without validation. Convert it before arithmetic and
    ''' allow for Nothing or non-numeric text.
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
