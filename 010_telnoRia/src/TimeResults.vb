''' <summary>
''' Holds the timing breakdown of a job: a total cycle time, a movement summary of type
''' JobData.ToolSummaryData, and an ordered list of numbered tool operations, each holding its own
''' list of moves. A move records its kind, distance, feed rate and time. These classes only store
''' values and compute nothing, so whatever fills them must keep the cycle time consistent with the
''' per-move times.
''' </summary>
Public Class TimeResults
    Private _CycleTime As Double = 0
    ''' <summary>
    ''' Starts as an empty list rather than Nothing, so callers can add operations at once; the
    ''' Operations setter swaps in the given list reference instead of copying it.
    ''' </summary>
    Private _Operations As New System.Collections.Generic.List(Of ToolOperation)
    Private _MovementSummary As JobData.ToolSummaryData
    Public Property CycleTime As Double
        Get
            Return _CycleTime
        End Get
        Set(value As Double)
            _CycleTime = value
        End Set
    End Property
    Public Property MovementSummary() As JobData.ToolSummaryData
        Get
            Return _MovementSummary
        End Get
        Set(ByVal value As JobData.ToolSummaryData)
            _MovementSummary = value
        End Set
    End Property
    Public Property Operations As List(Of ToolOperation)
        Get
            Return _Operations
        End Get
        Set(ByVal value As List(Of ToolOperation))
            _Operations = value
        End Set
    End Property
    ''' <summary>
    ''' Explicit values fix the integer behind each kind, so CType(2, ToolMoveType) gives Feed.
    ''' </summary>
    Enum ToolMoveType
        ToolChange = 0
        Position = 1
        Feed = 2
    End Enum


    Class ToolOperation
        ''' <summary>
        ''' The public field and the Moves property share one storage slot, so writing either
        ''' changes the same list, which begins empty.
        ''' </summary>
        Public _moves As New System.Collections.Generic.List(Of ToolMove)
        Public _number As Integer
        Public Property Moves As List(Of ToolMove)
            Get
                Return _moves
            End Get
            Set(ByVal value As List(Of ToolMove))
                _moves = value
            End Set
        End Property
        Public Property Number As Integer
            Get
                Return _number
            End Get
            Set(ByVal value As Integer)
                _number = value
            End Set
        End Property
    End Class

    Class ToolMove
        Public _ToolMoveType As ToolMoveType
        Public _Distance As Double
        Public _FeedRate As Double
        Public _Time As Double
        Public Property Distance As Double
            Get
                Return _Distance
            End Get
            Set(ByVal value As Double)
                _Distance = value
            End Set
        End Property
        Public Property FeedRate As Double
            Get
                Return _FeedRate
            End Get
            Set(ByVal value As Double)
                _FeedRate = value
            End Set
        End Property
        Public Property Time As Double
            Get
                Return _Time
            End Get
            Set(ByVal value As Double)
                _Time = value
            End Set
        End Property
        Public Property ToolMoveType As ToolMoveType
            Get
                Return _ToolMoveType
            End Get
            Set(ByVal value As ToolMoveType)
                _ToolMoveType = value
            End Set
        End Property
    End Class

End Class
