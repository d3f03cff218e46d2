''' <summary>
''' Every sheet field is a string, so sizes, trims, price and quantity pass through as text with no
''' parsing or range check here. No VerifyNullValues override is declared here, so unset fields stay
''' Nothing.
''' </summary>
Public Class Ardis_Export
    Inherits telnoRia.clsReturnValueBase
    Private _SheetMat As String
    Private _SheetRef As String
    Private _SheetThick As String
    ''' <summary>
    ''' VB ignores case in member names, but reflection and serializers that match by exact name see
    ''' SheetrestmL, SheetrestmW and SheettrimMinBottom spelled as they stand.
    ''' </summary>
    Private _SheetrestmL As String
    Private _SheetW As String
    Private _SheetL As String
    Private _SheetRef1 As String
    Private _SheetRemark As String
    Private _SheetTrimMinLeft As String
    Private _SheetTrimMinRight As String
    Private _SheetTrimMinUpper As String
    Private _SheettrimMinBottom As String
    Private _SheetPrice As String
    Private _SheetQty As String
    Private _SheetPri As String
    Private _SheetrestmW As String

    ''' <summary>
    ''' The getter hands back exactly what the last set stored, so a blank "" and a never-set
    ''' Nothing stay distinguishable only by comparing against Nothing.
    ''' </summary>
    Public Property SheetMat As String
        Get
            Return _SheetMat
        End Get
        Set(ByVal Value As String)
            ' Strings in .NET are immutable, so keeping the caller's reference is enough;
            ' reassigning the caller's variable later does not change SheetMat.
            _SheetMat = Value
        End Set
    End Property
    Public Property SheetRef As String
        Get
            Return _SheetRef
        End Get
        Set(ByVal Value As String)
            _SheetRef = Value
        End Set
    End Property
    Public Property SheetThick As String
        Get
            Return _SheetThick
        End Get
        Set(ByVal Value As String)
            _SheetThick = Value
        End Set
    End Property
    ''' <summary>
    ''' The rest length is stored as given and is never compared with SheetL, so a value of "3000"
    ''' is kept even when SheetL holds "2500".
    ''' </summary>
    Public Property SheetrestmL As String
        Get
            Return _SheetrestmL
        End Get
        Set(ByVal Value As String)
            _SheetrestmL = Value
        End Set
    End Property
    Public Property SheetW As String
        Get
            Return _SheetW
        End Get
        Set(ByVal Value As String)
            _SheetW = Value
        End Set
    End Property
    Public Property SheetL As String
        Get
            Return _SheetL
        End Get
        Set(ByVal Value As String)
            _SheetL = Value
        End Set
    End Property
    ''' <summary>
    ''' SheetRef and SheetRef1 have separate backing fields, so writing one leaves the other
    ''' unchanged.
    ''' </summary>
    Public Property SheetRef1 As String
        Get
            Return _SheetRef1
        End Get
        Set(ByVal Value As String)
            _SheetRef1 = Value
        End Set
    End Property
    Public Property SheetRemark As String
        Get
            Return _SheetRemark
        End Get
        Set(ByVal Value As String)
            _SheetRemark = Value
        End Set
    End Property
    ''' <summary>
    ''' The four minimum trims (left, right, upper and bottom) are independent values, so assigning
    ''' one side neither fills in nor alters the others.
    ''' </summary>
    Public Property SheetTrimMinLeft As String
        Get
            Return _SheetTrimMinLeft
        End Get
        Set(ByVal Value As String)
            _SheetTrimMinLeft = Value
        End Set
    End Property
    Public Property SheetTrimMinRight As String
        Get
            Return _SheetTrimMinRight
        End Get
        Set(ByVal Value As String)
            _SheetTrimMinRight = Value
        End Set
    End Property
    Public Property SheetTrimMinUpper As String
        Get
            Return _SheetTrimMinUpper
        End Get
        Set(ByVal Value As String)
            _SheetTrimMinUpper = Value
        End Set
    End Property
    Public Property SheettrimMinBottom As String
        Get
            Return _SheettrimMinBottom
        End Get
        Set(ByVal Value As String)
            _SheettrimMinBottom = Value
        End Set
    End Property
    ''' <summary>
    ''' SheetPrice and SheetPri store into distinct fields, so a value written through one is not
    ''' visible through the other.
    ''' </summary>
    Public Property SheetPrice As String
        Get
            Return _SheetPrice
        End Get
        Set(ByVal Value As String)
            _SheetPrice = Value
        End Set
    End Property
    Public Property SheetQty As String
        Get
            Return _SheetQty
        End Get
        Set(ByVal Value As String)
            ' Quantity is kept as text exactly as passed, so "3" and " 3 " are stored as different
            ' strings, spaces included.
            _SheetQty = Value
        End Set
    End Property
    Public Property SheetPri As String
        Get
            Return _SheetPri
        End Get
        Set(ByVal Value As String)
            _SheetPri = Value
        End Set
    End Property
    ''' <summary>
    ''' The rest width pairs with SheetrestmL, but the two are set one at a time, and neither setter
    ''' fills in the other.
    ''' </summary>
    Public Property SheetrestmW As String
        Get
            Return _SheetrestmW
        End Get
        Set(ByVal Value As String)
            ' Like every setter here, it stores the value without a trim, a null test or any
            ' conversion.
            _SheetrestmW = Value
        End Set
    End Property
End Class
