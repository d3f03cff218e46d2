'''---------------------------------------------------------------------------------------
''' <summary>
''' database object for table :
''' </summary>
'''---------------------------------------------------------------------------------------
Public Class sp_Scrap_SelectAllByMaterialID_ForJobRun_Result

#Region " ENTITY DATA OBJECT PROPERTIES "

    ''' <summary>
    ''' ScrapID is a non-nullable Long defaulting to 0, so an unset key cannot be told apart from a
    ''' real 0.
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
    ''' MaterialID can be Nothing. Reading .Value then throws InvalidOperationException, so guard
    ''' with HasValue.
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
    ''' YDim and XDim hold dimensions as text, so their ordering is lexical ("10" before "9") until
    ''' they are parsed.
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
    ''' Qty and Priority may be Nothing. A lifted VB comparison against Nothing gives Nothing, which
    ''' If treats as False, so rows without a quantity fail both Qty &gt; 0 and Qty &lt;= 0.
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
    ''' Cost is a string. Totals need each value parsed, and the setter accepts Nothing or any text
    ''' unchanged.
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

    ''' <summary>
    ''' RecordLocked is a plain Boolean, so missing lock data shows as False, the same as an
    ''' unlocked row.
    ''' </summary>
    Private _RecordLocked As Boolean


    Public Property RecordLocked() As Boolean
        Get
            Return _RecordLocked
        End Get
        Set(ByVal Value As Boolean)
            _RecordLocked = Value
        End Set
    End Property

    ''' <summary>
    ''' LockedBy defaults to Nothing and is set independently of RecordLocked. Nothing in this class
    ''' keeps the two values consistent.
    ''' </summary>
    Private _LockedBy As String


    Public Property LockedBy() As String
        Get
            Return _LockedBy
        End Get
        Set(ByVal Value As String)
            _LockedBy = Value
        End Set
    End Property

    ''' <summary>
    ''' LockedAtTimeStamp is nullable, so a missing time is Nothing instead of DateTime.MinValue.
    ''' </summary>
    Private _LockedAtTimeStamp As System.Nullable(Of DateTime)


    Public Property LockedAtTimeStamp() As System.Nullable(Of DateTime)
        Get
            Return _LockedAtTimeStamp
        End Get
        Set(ByVal Value As System.Nullable(Of DateTime))
            _LockedAtTimeStamp = Value
        End Set
    End Property

    ''' <summary>
    ''' RowRevision keeps the caller's array reference as is. The getter returns the same instance,
    ''' so changing its bytes outside this object changes the stored value.
    ''' </summary>
    Private _RowRevision As byte()


    Public Property RowRevision() As byte()
        Get
            Return _RowRevision
        End Get
        Set(ByVal Value As byte())
            _RowRevision = Value
        End Set
    End Property

#End Region

End Class
