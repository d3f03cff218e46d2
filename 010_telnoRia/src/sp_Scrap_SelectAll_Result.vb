'''---------------------------------------------------------------------------------------
''' <summary>
''' database object for table :
''' </summary>
'''---------------------------------------------------------------------------------------
Public Class sp_Scrap_SelectAll_Result
    Inherits clsReturnValueBase

#Region " ENTITY DATA OBJECT PROPERTIES "

    ''' <summary>
    ''' ScrapID defaults to 0 because Long cannot be Nothing, so 0 gives no sign of whether the key
    ''' was actually filled.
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
    ''' MaterialID may be Nothing. Use HasValue or GetValueOrDefault, because .Value on an empty
    ''' Nullable throws InvalidOperationException.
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
    ''' YDim and XDim store dimensions as strings, so they sort lexically ("10" before "9") unless
    ''' converted first. An unassigned field is Nothing.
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
    ''' Qty and Priority are nullable integers. VB comparisons on a Nothing value produce Nothing,
    ''' which If reads as False, so such rows quietly fail every numeric test.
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
    ''' Cost is text, not a numeric type. Sums and comparisons require parsing, and the setter
    ''' accepts Nothing or any string unchanged.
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
