''' <summary>
''' Describes one record built on clsReturnValueBase, with pass-through properties that store and
''' return their backing fields unchanged. CrossRefID is a plain Long, so a new instance reports 0
''' until it is assigned, and 0 is indistinguishable from a real zero. MaterialID is nullable, so an
''' absent material stays Nothing. PostFile, KnowDrawing and MatDesc are unvalidated strings that
''' start as Nothing.
''' </summary>
Public Class MatCrossRef
    Inherits clsReturnValueBase

    Private _CrossRefID As Long
    Public Property CrossRefID As Long
        Get
            Return _CrossRefID
        End Get
        Set(value As Long)
            _CrossRefID = value
        End Set
    End Property

    Private _MaterialID As Nullable(Of Long)
    Public Property MaterialID As Nullable(Of Long)
        Get
            Return _MaterialID
        End Get
        Set(value As Nullable(Of Long))
            _MaterialID = value
        End Set
    End Property

    Private _PostFile As String
    Public Property PostFile As String
        Get
            Return _PostFile
        End Get
        Set(value As String)
            _PostFile = value
        End Set
    End Property

    Private _KnowDrawing As String
    Public Property KnowDrawing As String
        Get
            Return _KnowDrawing
        End Get
        Set(value As String)
            _KnowDrawing = value
        End Set
    End Property

    Private _MatDesc As String
    Public Property MatDesc As String
        Get
            Return _MatDesc
        End Get
        Set(value As String)
            _MatDesc = value
        End Set
    End Property

End Class
