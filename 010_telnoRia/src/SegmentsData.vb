''' <summary>
''' Keeps a post-processor name and machine acceleration, index rate, maximum angle and move-type
''' values as private fields.
''' </summary>
Public Class SegmentsData
#Region "Variables"

    Private _PostProcessor As String
    Private _MachineAccelerationRate As Double
    Private _IndexRate As Integer
    Private _MaxMachineAngle As Double
    Private _MoveType As Object

#End Region

End Class
