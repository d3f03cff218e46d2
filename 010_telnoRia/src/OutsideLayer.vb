''' <summary>
''' Holds one layer's name, priority and lock details, plus a row revision byte array, on top of
''' clsReturnValueBase. Every property only reads or writes its backing field, with no checks.
''' VerifyNullValues fills in defaults for fields that are still Nothing.
''' </summary>
Public Class OutsideLayer
    Inherits clsReturnValueBase

    Private _OutsideLayerGUID As [String]
    Private _LayerName As String
    Private _Priority As Long?
    Private _RecordLocked As Boolean
    Private _LockedBy As String
    Private _LockedAtTimeStamp As DateTime?
    Private _RowRevision As Byte()
    Public Property OutsideLayerGUID() As [String]
        Get
            Return _OutsideLayerGUID
        End Get
        Set(ByVal value As [String])
            _OutsideLayerGUID = value
        End Set
    End Property
    Public Property LayerName() As String
        Get
            Return _LayerName
        End Get
        Set(ByVal value As String)
            _LayerName = value
        End Set
    End Property
    Public Property Priority() As Long?
        Get
            Return _Priority
        End Get
        Set(ByVal value As Long?)
            _Priority = value
        End Set
    End Property
    Public Property RecordLocked() As Boolean
        Get
            Return _RecordLocked
        End Get
        Set(ByVal value As Boolean)
            _RecordLocked = value
        End Set
    End Property
    Public Property LockedBy() As String
        Get
            Return _LockedBy
        End Get
        Set(ByVal value As String)
            _LockedBy = value
        End Set
    End Property
    Public Property LockedAtTimeStamp() As DateTime?
        Get
            Return _LockedAtTimeStamp
        End Get
        Set(ByVal value As DateTime?)
            _LockedAtTimeStamp = value
        End Set
    End Property
    Public Property RowRevision() As Byte()
        Get
            Return _RowRevision
        End Get
        Set(ByVal value As Byte())
            _RowRevision = value
        End Set
    End Property

    ''' <summary>
    ''' Declared Shadows, so a call made through a clsReturnValueBase-typed reference does not reach
    ''' this version. RecordLocked and RowRevision are left untouched, so RowRevision can still be
    ''' Nothing afterwards.
    ''' </summary>
    Public Shadows Sub VerifyNullValues()
        If Me.OutsideLayerGUID Is Nothing Then
            Me.OutsideLayerGUID = ""
        End If
        If Me.LayerName Is Nothing Then
            Me.LayerName = ""
        End If
        ' A missing priority becomes 0, so afterwards a stored zero can't be told apart from an
        ' unset priority.
        If Priority Is Nothing Then
            Me.Priority = 0
        End If
        If Me.LockedBy Is Nothing Then
            Me.LockedBy = ""
        End If
        ' An unset lock time becomes the local clock reading at the moment of this call, so the
        ' value depends on when the method runs.
        If Me.LockedAtTimeStamp Is Nothing Then
            Me.LockedAtTimeStamp = Now
        End If
    End Sub
End Class
