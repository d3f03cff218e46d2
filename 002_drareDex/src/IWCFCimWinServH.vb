' Defines a duplex, session-required WCF contract through which a client asks the service host for
' machine figures: product, physical and logical drive statistics, network state, CPU use and
' memory, plus start, end and elapsed times. The host pushes notifications back over
' IWCFCimWinServHCallbacks. The callback channel rides on the client's session, so both directions
' need a binding that supports sessions.
Imports System.ServiceModel

''' <summary>
''' Interface for Cim Windows Service Host
''' </summary>
<ServiceContract(Name:="CimWinServHContract", Namespace:="CimWinServH", SessionMode:=SessionMode.Required, CallbackContract:=GetType(IWCFCimWinServHCallbacks))> _
Public Interface IWCFCimWinServH
    Inherits IWCFBase

    <OperationContract()> Function GetProductStatistics(product As BraviNorProductEnum) As List(Of ProductStatistics)
    <OperationContract()> Function GetPhysicalDriveStatistics() As List(Of PhysicalDriveStatistics)
    <OperationContract()> Function GetLogicalDriveStatistics() As List(Of LogicalDriveStatistics)
    <OperationContract()> Function IsNetworkConnected() As Boolean
    <OperationContract()> Function CPUUsage() As Single
    <OperationContract()> Function MemoryStatistics() As RAMStatistics
    <OperationContract()> Function StartTime() As DateTime
    <OperationContract()> Function EndTime() As DateTime
    <OperationContract()> Function ElapsedTime() As TimeSpan

End Interface

Public Interface IWCFCimWinServHCallbacks

    <OperationContract(IsOneWay:=True)> Sub HeartBeatReceived()
    <OperationContract(IsOneWay:=True)> Sub ContactReceived(userMessage As String)
    <OperationContract(IsOneWay:=True)> Sub SendingErrorData(sMessage As String)
    <OperationContract(IsOneWay:=True)> Sub SendingMessage(sMessage As String)
    <OperationContract(IsOneWay:=True)> Sub ContactConfirmed(bConfirmed As Boolean)
    ''' <summary>
    ''' This is the one callback in this interface that is not one-way, so the host waits for the
    ''' client's string reply before it goes on.
    ''' </summary>
    <OperationContract()> Function ReturnString(psInputString As String) As String
    <OperationContract(IsOneWay:=True)> Sub HostInitiatedShutdown()

End Interface
