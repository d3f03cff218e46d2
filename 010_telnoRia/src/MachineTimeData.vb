Imports System.ComponentModel
''' <summary>
''' MachineList is a plain List, so adding or removing machines raises no change events. Only edits
''' to a TimeData's properties do.
''' </summary>
Public Class MachineTimeData
    ' To create time based tooling - within the tool configuration you can define the process and time required
    ' for any given tool. But running a tool has nothing to do with processes. So we need to create a data structure
    ' that can intelligently work inside time data - but also tie into the existing tooling configuration.

    ' We create a data structure from tooling and labour rate data within an existing tool.
    ' The machine time data structure should therefore include the following structure;
    ' MachiningTimeList
    '   ``Machine name
    '   ``QtyPerRun (estimated quantity to be run on the machine)
    '   ``SetupTime per run   (total setup time - depending on SetupType)
    '   ``PCSOperation  (Time per run to complete one PCS)
    '   ``Machine Rate   (Cost rate per minute of run time)
    '   ``MaterialCost (material cost for running this job - based on material size and price)
    '   ``Post  (Name of any post processor used for this machine such as ncTrace or eVault)

    Public MachineList As New List(Of TimeData)


    ''' <summary>
    ''' Each setter raises PropertyChanged on every assignment, even when the value does not change.
    ''' A new instance starts at 100 per run, 1000 yearly, 50 per skid, 2 handling, 10 setup, 1 per
    ''' piece, rate 125 and material cost 0.
    ''' </summary>
    Public Class TimeData
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged
        ' Class to create instance of this data
        Private _Active As Boolean = False
        Private _MachineName As String = ""
        ''' <summary>
        ''' Has no initializer, so PostName starts as Nothing, while MachineName starts as "".
        ''' </summary>
        Private _PostName As String
        Private _EstQtyPerRun As Integer = 100
        Private _EstYearlyQty As Integer = 1000
        Private _PCSSkid As Integer = 50
        Private _HandlingSkid As Integer = 2
        ''' <summary>
        ''' The # suffix makes Double literals that are narrowed to Single. These values convert
        ''' exactly.
        ''' </summary>
        Private _SetupTimePerRun As Single = 10.0#
        Private _PCSOperation As Single = 1.0#
        Private _MachineRate As Single = 125.0#
        Private _MaterialCost As Single = 0.0#

        Private Sub NotifyPropertyChanged(ByVal info As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
        End Sub


        Public Property Active As Boolean
            Get
                Return _Active
            End Get

            Set(value As Boolean)
                _Active = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Active"))
            End Set
        End Property


        Public Property MachineName As String
            Get
                Return _MachineName
            End Get

            Set(value As String)
                _MachineName = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("MachineName"))
            End Set
        End Property

        Public Property PostName As String
            Get
                Return _PostName
            End Get

            Set(value As String)
                _PostName = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("PostName"))
            End Set
        End Property


        Public Property EstQtyPerRun As Integer
            Get
                Return _EstQtyPerRun
            End Get

            Set(value As Integer)
                _EstQtyPerRun = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("EstQtyPerRun"))
            End Set
        End Property

        Public Property EstYearlyQty As Integer
            Get
                Return _EstYearlyQty
            End Get

            Set(value As Integer)
                _EstYearlyQty = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("EstYearlyQty"))
            End Set
        End Property

        Public Property PCSSkid As Integer
            Get
                Return _PCSSkid
            End Get

            Set(value As Integer)
                _PCSSkid = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("PCSSkid"))
            End Set
        End Property

        Public Property HandlingSkid As Integer
            Get
                Return _HandlingSkid
            End Get

            Set(value As Integer)
                _HandlingSkid = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("HandlingSkid"))
            End Set
        End Property

        Public Property PCSOperation As Single
            Get
                Return _PCSOperation
            End Get

            Set(value As Single)
                _PCSOperation = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("PCSOperation"))
            End Set
        End Property

        Public Property SetupTimePerRun As Single
            Get
                Return _SetupTimePerRun
            End Get

            Set(value As Single)
                _SetupTimePerRun = value
                ' Raised under the property name SetupTimePerRun and also under "SetupTime". A handler
                ' that filters on PropertyName may match either string.
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SetupTime"))
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SetupTimePerRun"))
            End Set
        End Property

        Public Property MachineRate As Single
            Get
                Return _MachineRate
            End Get

            Set(value As Single)
                _MachineRate = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("MachineRate"))
            End Set
        End Property


        Public Property MaterialCost As Single
            Get
                Return _MaterialCost
            End Get

            Set(value As Single)
                _MaterialCost = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("MaterialCost"))
            End Set
        End Property
    End Class

End Class
