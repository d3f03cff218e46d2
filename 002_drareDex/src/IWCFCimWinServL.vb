Imports System.ServiceModel

''' <summary>
''' Contract of the low service's host: the base operations, with IWCFCimWinServLCallbacks as the
''' callback contract (named as IWCFCimWinServH is).
''' </summary>
<ServiceContract(Name:="CimWinServLContract", Namespace:="CimWinServL", SessionMode:=SessionMode.Required, CallbackContract:=GetType(IWCFCimWinServLCallbacks))> _
Public Interface IWCFCimWinServL
    Inherits IWCFBase

End Interface
