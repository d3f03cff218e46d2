''' <summary>
''' Plain holder for assembly label data. No setter checks its value, so any property may hold
''' Nothing.
''' </summary>
Public Class AssemblyData

    ''' <summary>
    ''' String fields start as Nothing, not an empty string, until assigned.
    ''' </summary>
    Private mvarAssemblyGUID As String
    ''' <summary>
    ''' Backs AssemblyName; it is declared after the GUID field, though the properties below list
    ''' the name first, so field order here says nothing about use.
    ''' </summary>
    Private mvarAssemblyName As String

    ''' <summary>
    ''' Sixteen fixed label slots with no array or indexer; another label needs its own field and
    ''' property.
    ''' </summary>
    Private mvarLabel1 As String
    ''' <summary>
    ''' Each Label field is read and written only by the Label property with the same number, so
    ''' LabelN always returns what was last assigned to LabelN.
    ''' </summary>
    Private mvarLabel2 As String
    Private mvarLabel3 As String
    Private mvarLabel4 As String
    Private mvarLabel5 As String
    Private mvarLabel6 As String
    Private mvarLabel7 As String
    Private mvarLabel8 As String
    Private mvarLabel9 As String
    Private mvarLabel10 As String
    Private mvarLabel11 As String
    Private mvarLabel12 As String
    Private mvarLabel13 As String
    Private mvarLabel14 As String
    Private mvarLabel15 As String
    Private mvarLabel16 As String

    ''' <summary>
    ''' MaterialID is a 64-bit Long and reads 0 until set.
    ''' </summary>
    Private mvarMaterialID As Long

    ''' <summary>
    ''' Assigning to the property name sets the getter's result, the same as Return in the Label
    ''' properties.
    ''' </summary>
    Public Property AssemblyName() As String
        Get
            ' Returns Nothing until a value is assigned, so a caller that calls a String method on
            ' the result before any assignment gets a NullReferenceException.
            AssemblyName = mvarAssemblyName
        End Get
        Set(ByVal Value As String)
            ' .NET strings are immutable, so storing the reference is enough; reassigning the
            ' caller's variable later does not change the value held here.
            mvarAssemblyName = Value
        End Set
    End Property

    ''' <summary>
    ''' Kept as a String, not a System.Guid, so no parsing or format check happens and any text,
    ''' even an empty string, is stored as given.
    ''' </summary>
    Public Property AssemblyGUID() As String
        Get
            AssemblyGUID = mvarAssemblyGUID
        End Get
        Set(ByVal Value As String)
            mvarAssemblyGUID = Value
        End Set
    End Property

    ''' <summary>
    ''' Label1 through Label16 share this exact shape; when adding or editing one, its getter and
    ''' setter must both name the field with the same number, or two labels would end up sharing
    ''' storage.
    ''' </summary>
    Public Property Label1() As String
        Get
            Return mvarLabel1
        End Get
        Set(ByVal value As String)
            mvarLabel1 = value
        End Set
    End Property

    Public Property Label2() As String
        Get
            Return mvarLabel2
        End Get
        Set(ByVal value As String)
            mvarLabel2 = value
        End Set
    End Property

    Public Property Label3() As String
        Get
            Return mvarLabel3
        End Get
        Set(ByVal value As String)
            mvarLabel3 = value
        End Set
    End Property

    Public Property Label4() As String
        Get
            Return mvarLabel4
        End Get
        Set(ByVal value As String)
            mvarLabel4 = value
        End Set
    End Property

    Public Property Label5() As String
        Get
            Return mvarLabel5
        End Get
        Set(ByVal value As String)
            mvarLabel5 = value
        End Set
    End Property

    Public Property Label6() As String
        Get
            Return mvarLabel6
        End Get
        Set(ByVal value As String)
            mvarLabel6 = value
        End Set
    End Property

    Public Property Label7() As String
        Get
            Return mvarLabel7
        End Get
        Set(ByVal value As String)
            mvarLabel7 = value
        End Set
    End Property

    Public Property Label8() As String
        Get
            Return mvarLabel8
        End Get
        Set(ByVal value As String)
            mvarLabel8 = value
        End Set
    End Property

    Public Property Label9() As String
        Get
            Return mvarLabel9
        End Get
        Set(ByVal value As String)
            mvarLabel9 = value
        End Set
    End Property

    Public Property Label10() As String
        Get
            Return mvarLabel10
        End Get
        Set(ByVal value As String)
            mvarLabel10 = value
        End Set
    End Property

    Public Property Label11() As String
        Get
            Return mvarLabel11
        End Get
        Set(ByVal value As String)
            mvarLabel11 = value
        End Set
    End Property

    Public Property Label12() As String
        Get
            Return mvarLabel12
        End Get
        Set(ByVal value As String)
            mvarLabel12 = value
        End Set
    End Property

    Public Property Label13() As String
        Get
            Return mvarLabel13
        End Get
        Set(ByVal value As String)
            mvarLabel13 = value
        End Set
    End Property

    Public Property Label14() As String
        Get
            Return mvarLabel14
        End Get
        Set(ByVal value As String)
            mvarLabel14 = value
        End Set
    End Property

    Public Property Label15() As String
        Get
            Return mvarLabel15
        End Get
        Set(ByVal value As String)
            mvarLabel15 = value
        End Set
    End Property

    ''' <summary>
    ''' Label16 is the last slot; nothing enumerates the labels, so code that reads all of them must
    ''' name each property in turn.
    ''' </summary>
    Public Property Label16() As String
        Get
            Return mvarLabel16
        End Get
        Set(ByVal value As String)
            mvarLabel16 = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the String properties, MaterialID cannot hold Nothing: assigning Nothing to a Long
    ''' stores 0.
    ''' </summary>
    Public Property MaterialID() As Long
        Get
            ' Because the field starts at 0, a read of 0 cannot tell an unset ID from one
            ' explicitly set to 0.
            MaterialID = mvarMaterialID
        End Get
        Set(ByVal Value As Long)
            ' Any Long is accepted, negative values included, with no range check.
            mvarMaterialID = Value
        End Set
    End Property

End Class
