'''---------------------------------------------------------------------------------------
''' <summary>
''' database object for table :
''' </summary>
'''---------------------------------------------------------------------------------------
Public Class sp_Scrap_SelectScrapByIDWithWinstoreData_Result

#Region " ENTITY DATA OBJECT PROPERTIES "

    ''' <summary>
    ''' Attribute4 and Bin are plain strings that stay Nothing until assigned. The setters store
    ''' exactly what they receive, with no trimming or checks.
    ''' </summary>
    Private _Attribute4 As String


    Public Property Attribute4() As String
        Get
            Return _Attribute4
        End Get
        Set(ByVal Value As String)
            _Attribute4 = Value
        End Set
    End Property

    Private _Bin As String


    Public Property Bin() As String
        Get
            Return _Bin
        End Get
        Set(ByVal Value As String)
            _Bin = Value
        End Set
    End Property

    ''' <summary>
    ''' ScrapID is a non-nullable Long. It is 0 until set, so 0 cannot signal a missing key.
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
    ''' Thickness, XDim and YDim are all text, so comparing them directly is lexical: "10" sorts
    ''' before "9". Parse them before any numeric use.
    ''' </summary>
    Private _Thickness As String


    Public Property Thickness() As String
        Get
            Return _Thickness
        End Get
        Set(ByVal Value As String)
            _Thickness = Value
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

    Private _YDim As String


    Public Property YDim() As String
        Get
            Return _YDim
        End Get
        Set(ByVal Value As String)
            _YDim = Value
        End Set
    End Property

    ''' <summary>
    ''' MatCode and MatDesc are stored independently as given. The class does no lookup or
    ''' consistency check between the code and its description.
    ''' </summary>
    Private _MatCode As String


    Public Property MatCode() As String
        Get
            Return _MatCode
        End Get
        Set(ByVal Value As String)
            _MatCode = Value
        End Set
    End Property

    Private _MatDesc As String


    Public Property MatDesc() As String
        Get
            Return _MatDesc
        End Get
        Set(ByVal Value As String)
            _MatDesc = Value
        End Set
    End Property

#End Region

End Class
