''' <summary>
''' Holds one label's caption text as a flat record: a numeric id, part fields (name, material,
''' quantity, three dimensions, description) and sixteen numbered job-information strings, each
''' behind a plain get/set property. The class inherits from clsReturnValueBase, so an instance can
''' be passed wherever that base type is expected. String fields start as Nothing until assigned,
''' and VerifyNullValues turns each such field into an empty string while leaving the id alone. Call
''' it after the record is filled if later code needs every text field to be non-null.
''' </summary>
Public Class LabelCaption
    Inherits clsReturnValueBase

    ''' <summary>
    ''' As a Long, the id defaults to 0 rather than Nothing, which is why VerifyNullValues has no
    ''' line for it.
    ''' </summary>
    Private _id As Long
    Private _PartName As String
    Private _PartMaterial As String
    ''' <summary>
    ''' Quantity is kept as text, so nothing here parses it or rejects non-numeric or negative
    ''' values; any conversion is left to the code that reads it.
    ''' </summary>
    Private _Quantity As String
    ''' <summary>
    ''' The three dimensions are also stored as unparsed strings, one per axis, with no unit or
    ''' format enforced here.
    ''' </summary>
    Private _XDIM As String
    Private _YDIM As String
    Private _ZDIM As String
    Private _PartDesc As String
    ''' <summary>
    ''' JobInfo1 to JobInfo16 are sixteen independent slots that nothing here orders or validates;
    ''' an unused slot stays Nothing until VerifyNullValues blanks it.
    ''' </summary>
    Private _JobInfo1 As String
    Private _JobInfo2 As String
    Private _JobInfo3 As String
    Private _JobInfo4 As String
    Private _JobInfo5 As String
    Private _JobInfo6 As String
    Private _JobInfo7 As String
    Private _JobInfo8 As String
    Private _JobInfo9 As String
    Private _JobInfo10 As String
    Private _JobInfo11 As String
    Private _JobInfo12 As String
    Private _JobInfo13 As String
    Private _JobInfo14 As String
    Private _JobInfo15 As String
    Private _JobInfo16 As String


    ''' <summary>
    ''' Like every property in this class, id only reads and writes its backing field with no
    ''' validation, so any value, including 0 or a negative number, is accepted.
    ''' </summary>
    Public Property id() As Long
        Get
            Return _id
        End Get
        Set(ByVal value As Long)
            _id = value
        End Set
    End Property
    Public Property PartName() As String
        Get
            Return _PartName
        End Get
        Set(ByVal value As String)
            _PartName = value
        End Set
    End Property
    Public Property PartMaterial() As String
        Get
            Return _PartMaterial
        End Get
        Set(ByVal value As String)
            _PartMaterial = value
        End Set
    End Property
    Public Property Quantity() As String
        Get
            Return _Quantity
        End Get
        Set(ByVal value As String)
            _Quantity = value
        End Set
    End Property
    Public Property XDIM() As String
        Get
            Return _XDIM
        End Get
        Set(ByVal value As String)
            _XDIM = value
        End Set
    End Property
    Public Property YDIM() As String
        Get
            Return _YDIM
        End Get
        Set(ByVal value As String)
            _YDIM = value
        End Set
    End Property
    Public Property ZDIM() As String
        Get
            Return _ZDIM
        End Get
        Set(ByVal value As String)
            _ZDIM = value
        End Set
    End Property
    Public Property PartDesc() As String
        Get
            Return _PartDesc
        End Get
        Set(ByVal value As String)
            _PartDesc = value
        End Set
    End Property
    Public Property JobInfo1() As String
        Get
            Return _JobInfo1
        End Get
        Set(ByVal value As String)
            _JobInfo1 = value
        End Set
    End Property
    Public Property JobInfo2() As String
        Get
            Return _JobInfo2
        End Get
        Set(ByVal value As String)
            _JobInfo2 = value
        End Set
    End Property
    Public Property JobInfo3() As String
        Get
            Return _JobInfo3
        End Get
        Set(ByVal value As String)
            _JobInfo3 = value
        End Set
    End Property
    Public Property JobInfo4() As String
        Get
            Return _JobInfo4
        End Get
        Set(ByVal value As String)
            _JobInfo4 = value
        End Set
    End Property
    Public Property JobInfo5() As String
        Get
            Return _JobInfo5
        End Get
        Set(ByVal value As String)
            _JobInfo5 = value
        End Set
    End Property
    Public Property JobInfo6() As String
        Get
            Return _JobInfo6
        End Get
        Set(ByVal value As String)
            _JobInfo6 = value
        End Set
    End Property
    Public Property JobInfo7() As String
        Get
            Return _JobInfo7
        End Get
        Set(ByVal value As String)
            _JobInfo7 = value
        End Set
    End Property
    Public Property JobInfo8() As String
        Get
            Return _JobInfo8
        End Get
        Set(ByVal value As String)
            _JobInfo8 = value
        End Set
    End Property
    Public Property JobInfo9() As String
        Get
            Return _JobInfo9
        End Get
        Set(ByVal value As String)
            _JobInfo9 = value
        End Set
    End Property
    Public Property JobInfo10() As String
        Get
            Return _JobInfo10
        End Get
        Set(ByVal value As String)
            _JobInfo10 = value
        End Set
    End Property
    Public Property JobInfo11() As String
        Get
            Return _JobInfo11
        End Get
        Set(ByVal value As String)
            _JobInfo11 = value
        End Set
    End Property
    Public Property JobInfo12() As String
        Get
            Return _JobInfo12
        End Get
        Set(ByVal value As String)
            _JobInfo12 = value
        End Set
    End Property
    Public Property JobInfo13() As String
        Get
            Return _JobInfo13
        End Get
        Set(ByVal value As String)
            _JobInfo13 = value
        End Set
    End Property
    Public Property JobInfo14() As String
        Get
            Return _JobInfo14
        End Get
        Set(ByVal value As String)
            _JobInfo14 = value
        End Set
    End Property
    Public Property JobInfo15() As String
        Get
            Return _JobInfo15
        End Get
        Set(ByVal value As String)
            _JobInfo15 = value
        End Set
    End Property
    Public Property JobInfo16() As String
        Get
            Return _JobInfo16
        End Get
        Set(ByVal value As String)
            _JobInfo16 = value
        End Set
    End Property

    'verifies if there are any null values and replaces them with an empty value.
    Public Shadows Sub VerifyNullValues()
        ' Because the method is declared Shadows, it hides a base member of the same name instead
        ' of overriding it: a call made through a clsReturnValueBase reference runs the base
        ' version, not this one. Each check goes through the property and replaces only Nothing,
        ' so a field already holding "" or " " keeps its value. For example, with PartName =
        ' Nothing and XDIM = " ", the call leaves PartName = "" and XDIM = " ".
        If PartName Is Nothing Then PartName = ""
        If PartMaterial Is Nothing Then PartMaterial = ""
        If Quantity Is Nothing Then Quantity = ""
        If XDIM Is Nothing Then XDIM = ""
        If YDIM Is Nothing Then YDIM = ""
        If ZDIM Is Nothing Then ZDIM = ""
        If PartDesc Is Nothing Then PartDesc = ""
        ' The sixteen job-information checks follow the same pattern. Each check only writes "",
        ' so running the method twice gives the same result as running it once, and the order of
        ' the lines does not matter.
        If JobInfo1 Is Nothing Then JobInfo1 = ""
        If JobInfo2 Is Nothing Then JobInfo2 = ""
        If JobInfo3 Is Nothing Then JobInfo3 = ""
        If JobInfo4 Is Nothing Then JobInfo4 = ""
        If JobInfo5 Is Nothing Then JobInfo5 = ""
        If JobInfo6 Is Nothing Then JobInfo6 = ""
        If JobInfo7 Is Nothing Then JobInfo7 = ""
        If JobInfo8 Is Nothing Then JobInfo8 = ""
        If JobInfo9 Is Nothing Then JobInfo9 = ""
        If JobInfo10 Is Nothing Then JobInfo10 = ""
        If JobInfo11 Is Nothing Then JobInfo11 = ""
        If JobInfo12 Is Nothing Then JobInfo12 = ""
        If JobInfo13 Is Nothing Then JobInfo13 = ""
        If JobInfo14 Is Nothing Then JobInfo14 = ""
        If JobInfo15 Is Nothing Then JobInfo15 = ""
        ' Any new String field added to the class needs a matching line here, or that field can
        ' still be Nothing after this method returns.
        If JobInfo16 Is Nothing Then JobInfo16 = ""
    End Sub

End Class
