''' <summary>
''' Carries one result record as seven independent string properties on top of whatever
''' clsReturnValueBase provides, and each accessor only stores or returns its private field, with no
''' parsing, validation or defaulting. Because LineNum, EffectiveValue, LowerLimit and UpperLimit
''' are held as text, no numeric comparison happens here, and any caller that checks EffectiveValue
''' against the two limits must convert them first. Unset properties read back as Nothing, and any
''' string, including an empty or non-numeric one, is kept exactly as assigned.
''' </summary>
Public Class LimitCheckerResult
    Inherits clsReturnValueBase

    Private _LimitGUID As String
    Public Property LimitGUID As String
        Get
            Return _LimitGUID
        End Get
        Set(value As String)
            _LimitGUID = value
        End Set
    End Property

    Private _CodeFile As String
    Public Property CodeFile As String
        Get
            Return _CodeFile
        End Get
        Set(value As String)
            _CodeFile = value
        End Set
    End Property

    Private _LineNum As String
    Public Property LineNum As String
        Get
            Return _LineNum
        End Get
        Set(value As String)
            _LineNum = value
        End Set
    End Property

    Private _Axis As String
    Public Property Axis As String
        Get
            Return _Axis
        End Get
        Set(value As String)
            _Axis = value
        End Set
    End Property

    Private _EffectiveValue As String
    Public Property EffectiveValue As String
        Get
            Return _EffectiveValue
        End Get
        Set(value As String)
            _EffectiveValue = value
        End Set
    End Property

    Private _LowerLimit As String
    Public Property LowerLimit As String
        Get
            Return _LowerLimit
        End Get
        Set(value As String)
            _LowerLimit = value
        End Set
    End Property

    Private _UpperLimit As String
    Public Property UpperLimit As String
        Get
            Return _UpperLimit
        End Get
        Set(value As String)
            _UpperLimit = value
        End Set
    End Property


End Class
