''' <summary>
''' Holds one log record built on clsReturnValueBase: two string identifiers, a type, a date and
''' free text, each exposed through a plain pass-through property with no checks. LogType and
''' LogDate are nullable, so an entry can lack a type or date and report HasValue as False, instead
''' of showing 0 or DateTime.MinValue. Nothing is initialised, so the strings start as Nothing until
''' a caller assigns them.
''' </summary>
Public Class LogEntry
    Inherits clsReturnValueBase

    Private _LogGUID As String
    Public Property LogGUID As String
        Get
            Return _LogGUID
        End Get
        Set(value As String)
            _LogGUID = value
        End Set
    End Property

    Private _JobGUID As String
    Public Property JobGUID As String
        Get
            Return _JobGUID
        End Get
        Set(value As String)
            _JobGUID = value
        End Set
    End Property

    Private _LogType As Nullable(Of Integer)
    Public Property LogType As Nullable(Of Integer)
        Get
            Return _LogType
        End Get
        Set(value As Nullable(Of Integer))
            _LogType = value
        End Set
    End Property

    Private _LogDate As Nullable(Of DateTime)
    Public Property LogDate As Nullable(Of DateTime)
        Get
            Return _LogDate
        End Get
        Set(value As Nullable(Of DateTime))
            _LogDate = value
        End Set
    End Property

    Private _LogText As String
    Public Property LogText As String
        Get
            Return _LogText
        End Get
        Set(value As String)
            _LogText = value
        End Set
    End Property

End Class
