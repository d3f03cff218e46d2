''' <summary>
''' Holds one layer's identity and lock state (who locked it, when, and a row revision byte array)
''' on top of the shared return-value base. The properties are plain wrappers over private fields.
''' VerifyNullValues replaces Nothing text fields with empty strings and a missing lock time with
''' the current time, so callers can read them without null checks.
''' </summary>
Public Class InterferenceCheckLayers
    Inherits telnoRia.clsReturnValueBase

    Private _LayerGUID As String
    Private _LayerName As String
    Private _RecordLocked As Boolean
    Private _LockedBy As String
    Private _LockedAtTimeStamp As Nullable(Of DateTime)
    Private _RowRevision As Byte()

    ''' <summary>
    ''' RecordLocked and RowRevision are left untouched, so RowRevision can still be Nothing after
    ''' this call.
    ''' </summary>
    Public Sub VerifyNullValues()
        If LayerGUID Is Nothing Then
            LayerGUID = ""
        End If

        If LayerName Is Nothing Then
            LayerName = ""
        End If

        If LockedBy Is Nothing Then
            LockedBy = ""
        End If

        If LockedAtTimeStamp Is Nothing Then
            ' Now is local time, so an unset lock time reads as the moment of the check.
            LockedAtTimeStamp = Now
        End If
    End Sub

    Public Property LayerGUID As String
        Get

            Return _LayerGUID
        End Get
        Set(Value As String)

            _LayerGUID = Value
        End Set
    End Property

    Public Property LayerName As String
        Get

            Return _LayerName
        End Get
        Set(Value As String)

            _LayerName = Value
        End Set
    End Property

    Public Property RecordLocked As Boolean
        Get

            Return _RecordLocked
        End Get
        Set(Value As Boolean)

            _RecordLocked = Value
        End Set
    End Property

    Public Property LockedBy As String
        Get

            Return _LockedBy
        End Get
        Set(Value As String)

            _LockedBy = Value
        End Set
    End Property

    Public Property LockedAtTimeStamp As Nullable(Of DateTime)
        Get

            Return _LockedAtTimeStamp
        End Get
        Set(Value As Nullable(Of DateTime))

            _LockedAtTimeStamp = Value
        End Set
    End Property

    Public Property RowRevision As Byte()
        Get

            Return _RowRevision
        End Get
        Set(Value As Byte())

            _RowRevision = Value
        End Set
    End Property

End Class
