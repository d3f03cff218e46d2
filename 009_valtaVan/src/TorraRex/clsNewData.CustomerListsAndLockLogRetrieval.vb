' Client-side SOAP calls to a remote service for customer lists, customer comparison and cleaning,
' machine-to-customer lookup, lock logs, canned stored-procedure queries and custom reports. They
' live in one part of a partial class derived from SoapHttpClientProtocol. Each operation has a
' blocking function that passes its arguments to Invoke and casts the first result, plus two Async
' overloads; the shorter overload forwards Nothing as userState to the longer one. The longer
' overload creates its completion callback once, keeps it in a per-operation field and hands it to
' InvokeAsync. When the call ends, the matching private On...OperationCompleted method wraps the
' raw InvokeCompletedEventArgs in a typed args object and raises that operation's Completed event.
' Synchronous outcomes come back as return values or thrown exceptions, while asynchronous
' outcomes reach callers only through those events, so handlers must be attached before the reply
' is processed.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TorraRex
    
    Partial Public Class clsNewData
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callback for asynchronous SearchCompanyClean calls. InvokeAsync delivers it
        ''' through the SynchronizationContext captured when the call began, or on a pool thread if
        ''' there was none. A call started from a UI thread therefore raises its event back on that
        ''' thread.
        ''' </summary>
        Private Sub OnSearchCompanyCleanOperationCompleted(ByVal arg As Object)
            ' SearchCompanyCleanCompletedEvent is the hidden delegate field Visual Basic creates
            ' for the SearchCompanyCleanCompleted event. Testing it skips building the typed args
            ' when nobody has subscribed. The outcome is stored nowhere else, so a result or error
            ' that arrives with no handler attached is lost.
            If (Not (Me.SearchCompanyCleanCompletedEvent) Is Nothing) Then
                ' The library passes InvokeCompletedEventArgs to callbacks registered through
                ' InvokeAsync. Calling this method directly with any other object would throw
                ' InvalidCastException here.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' All four values are forwarded unchanged. Results holds the reply values with the
                ' return value at index 0. Error carries a fault or transport exception instead of
                ' throwing it. Cancelled is set after CancelAsync with this call's userState.
                ' UserState tells handlers which call finished.
                RaiseEvent SearchCompanyCleanCompleted(Me, New SearchCompanyCleanCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCustomerCompareListClean", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCustomerCompareListClean(ByVal psName As String, ByVal psGUID As String, ByVal psAddress As String, ByVal psCity As String, ByVal psZip As String, ByVal psType As Integer) As ReturnValue
            ' Invoke finds the operation by this name among the client's methods that carry the
            ' SOAP attribute, so the string must match the function name. The array must follow
            ' the declared parameter order: psName first and the boxed Integer psType sixth. In
            ' the wrapped literal style each argument becomes a child element named after its
            ' parameter, so renaming a parameter changes the XML the service receives.
            Dim results() As Object = Me.Invoke("GetCustomerCompareListClean", New Object() {psName, psGUID, psAddress, psCity, psZip, psType})
            ' Invoke's array holds the return value at index 0, followed by any ByRef values. The
            ' call blocks until the reply arrives or Timeout expires. A SOAP fault surfaces here
            ' as a SoapException, never as a ReturnValue.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetCustomerCompareListCleanAsync(ByVal psName As String, ByVal psGUID As String, ByVal psAddress As String, ByVal psCity As String, ByVal psZip As String, ByVal psType As Integer)
            ' With Nothing as userState, this call cannot be targeted by CancelAsync. Its handler
            ' also cannot tell it apart from other stateless calls to the same operation.
            Me.GetCustomerCompareListCleanAsync(psName, psGUID, psAddress, psCity, psZip, psType, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetCustomerCompareListCleanAsync(ByVal psName As String, ByVal psGUID As String, ByVal psAddress As String, ByVal psCity As String, ByVal psZip As String, ByVal psType As Integer, ByVal userState As Object)
            ' The callback delegate is built on first use and reused by every later asynchronous
            ' call to this operation. The check is not locked, but two racing threads would only
            ' each assign an equivalent delegate.
            If (Me.GetCustomerCompareListCleanOperationCompleted Is Nothing) Then
                Me.GetCustomerCompareListCleanOperationCompleted = AddressOf Me.OnGetCustomerCompareListCleanOperationCompleted
            End If
            ' InvokeAsync returns immediately, with the same argument order as the blocking
            ' function. The outcome, including any exception, arrives only through
            ' OnGetCustomerCompareListCleanOperationCompleted and the
            ' GetCustomerCompareListCleanCompleted event.
            Me.InvokeAsync("GetCustomerCompareListClean", New Object() {psName, psGUID, psAddress, psCity, psZip, psType}, Me.GetCustomerCompareListCleanOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs once per finished GetCustomerCompareListClean request. It does nothing unless a
        ''' handler is subscribed at the moment the reply is processed.
        ''' </summary>
        Private Sub OnGetCustomerCompareListCleanOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCustomerCompareListCleanCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers should check Error and Cancelled before reading the result. A failed or
                ' cancelled call brings no reply values in Results.
                RaiseEvent GetCustomerCompareListCleanCompleted(Me, New GetCustomerCompareListCleanCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetFullCustomerPickNameCompare", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFullCustomerPickNameCompare(ByVal psGUID As String) As ReturnValue
            ' psGUID goes out as the only wrapped element. The client does no checking of its own,
            ' so an empty or Nothing value is handed to the serializer and judged by the service.
            Dim results() As Object = Me.Invoke("GetFullCustomerPickNameCompare", New Object() {psGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetFullCustomerPickNameCompareAsync(ByVal psGUID As String)
            ' Forwards to the stateful overload, so all asynchronous calls for this operation
            ' share one code path and one callback.
            Me.GetFullCustomerPickNameCompareAsync(psGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetFullCustomerPickNameCompareAsync(ByVal psGUID As String, ByVal userState As Object)
            If (Me.GetFullCustomerPickNameCompareOperationCompleted Is Nothing) Then
                Me.GetFullCustomerPickNameCompareOperationCompleted = AddressOf Me.OnGetFullCustomerPickNameCompareOperationCompleted
            End If
            ' The one-element array must mirror the synchronous call exactly. A mismatch here
            ' would give different wire content for the same operation depending on how it was
            ' called.
            Me.InvokeAsync("GetFullCustomerPickNameCompare", New Object() {psGUID}, Me.GetFullCustomerPickNameCompareOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetFullCustomerPickNameCompareOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetFullCustomerPickNameCompareCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised on the captured context, so handler code runs there rather than on the
                ' thread that received the reply.
                RaiseEvent GetFullCustomerPickNameCompareCompleted(Me, New GetFullCustomerPickNameCompareCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ResetCleanStatus", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ResetCleanStatus(ByVal nInt As Integer) As ReturnValue
            ' nInt is boxed into the argument array and serialized as an integer element. Its
            ' meaning is defined by the service; the client adds no range check.
            Dim results() As Object = Me.Invoke("ResetCleanStatus", New Object() {nInt})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ResetCleanStatusAsync(ByVal nInt As Integer)
            ' Calls started through this overload all share Nothing as their state, so their
            ' Completed events can only be matched by order or content.
            Me.ResetCleanStatusAsync(nInt, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ResetCleanStatusAsync(ByVal nInt As Integer, ByVal userState As Object)
            If (Me.ResetCleanStatusOperationCompleted Is Nothing) Then
                Me.ResetCleanStatusOperationCompleted = AddressOf Me.OnResetCleanStatusOperationCompleted
            End If
            ' As in the other operations, the callback field is filled before InvokeAsync. Passing
            ' Nothing as the callback would leave the outcome with nowhere to go.
            Me.InvokeAsync("ResetCleanStatus", New Object() {nInt}, Me.ResetCleanStatusOperationCompleted, userState)
        End Sub
        
        Private Sub OnResetCleanStatusOperationCompleted(ByVal arg As Object)
            If (Not (Me.ResetCleanStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The reply for ResetCleanStatus reaches callers only through this event when
                ' started asynchronously.
                RaiseEvent ResetCleanStatusCompleted(Me, New ResetCleanStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCustomerGUIDfromMachine", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCustomerGUIDfromMachine(ByVal psMachineGUID As String) As ReturnValue
            ' Takes a machine identifier and returns a ReturnValue. Any customer identifier the
            ' service sends back must be read from that object.
            Dim results() As Object = Me.Invoke("GetCustomerGUIDfromMachine", New Object() {psMachineGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetCustomerGUIDfromMachineAsync(ByVal psMachineGUID As String)
            ' Forwards with no state object, like every shorter Async overload in this class.
            Me.GetCustomerGUIDfromMachineAsync(psMachineGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetCustomerGUIDfromMachineAsync(ByVal psMachineGUID As String, ByVal userState As Object)
            If (Me.GetCustomerGUIDfromMachineOperationCompleted Is Nothing) Then
                Me.GetCustomerGUIDfromMachineOperationCompleted = AddressOf Me.OnGetCustomerGUIDfromMachineOperationCompleted
            End If
            ' The machine GUID is captured in the array at the time of the call, so reassigning
            ' the caller's variable afterward does not change what is sent.
            Me.InvokeAsync("GetCustomerGUIDfromMachine", New Object() {psMachineGUID}, Me.GetCustomerGUIDfromMachineOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetCustomerGUIDfromMachineOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCustomerGUIDfromMachineCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Errors from this lookup surface as the Error property on the event args, not as
                ' exceptions in the caller.
                RaiseEvent GetCustomerGUIDfromMachineCompleted(Me, New GetCustomerGUIDfromMachineCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCustomerListAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCustomerListAll() As ReturnValue
            ' New Object(-1) {} is an array with upper bound -1, meaning zero elements. This
            ' matches an operation without parameters, and the request body still carries the
            ' empty wrapper element named after the operation.
            Dim results() As Object = Me.Invoke("GetCustomerListAll", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetCustomerListAllAsync()
            ' The parameterless list calls still need a state overload because userState is the
            ' only way to tell concurrent calls apart.
            Me.GetCustomerListAllAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetCustomerListAllAsync(ByVal userState As Object)
            If (Me.GetCustomerListAllOperationCompleted Is Nothing) Then
                Me.GetCustomerListAllOperationCompleted = AddressOf Me.OnGetCustomerListAllOperationCompleted
            End If
            ' The same zero-length array is used on the asynchronous path so both paths send
            ' identical requests.
            Me.InvokeAsync("GetCustomerListAll", New Object(-1) {}, Me.GetCustomerListAllOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetCustomerListAllOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCustomerListAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results(0) of a successful call holds the deserialized list reply that the typed
                ' args expose.
                RaiseEvent GetCustomerListAllCompleted(Me, New GetCustomerListAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCustomerListAllConnectedData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCustomerListAllConnectedData(ByVal psGUID As String) As ReturnValue
            ' Unlike GetCustomerListAll, this variant sends a single GUID argument and is a
            ' separate SOAP action on the server.
            Dim results() As Object = Me.Invoke("GetCustomerListAllConnectedData", New Object() {psGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetCustomerListAllConnectedDataAsync(ByVal psGUID As String)
            Me.GetCustomerListAllConnectedDataAsync(psGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetCustomerListAllConnectedDataAsync(ByVal psGUID As String, ByVal userState As Object)
            If (Me.GetCustomerListAllConnectedDataOperationCompleted Is Nothing) Then
                Me.GetCustomerListAllConnectedDataOperationCompleted = AddressOf Me.OnGetCustomerListAllConnectedDataOperationCompleted
            End If
            ' The argument order and the callback field are specific to this operation. Reusing
            ' another operation's field would route its replies to the wrong event.
            Me.InvokeAsync("GetCustomerListAllConnectedData", New Object() {psGUID}, Me.GetCustomerListAllConnectedDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetCustomerListAllConnectedDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCustomerListAllConnectedDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCustomerListAllConnectedDataCompleted(Me, New GetCustomerListAllConnectedDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCustomerListWithTickets", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCustomerListWithTickets() As ReturnValue
            ' No arguments are sent, so the whole reply is read and deserialized before Invoke
            ' returns, and larger replies block the caller longer.
            Dim results() As Object = Me.Invoke("GetCustomerListWithTickets", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetCustomerListWithTicketsAsync()
            Me.GetCustomerListWithTicketsAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetCustomerListWithTicketsAsync(ByVal userState As Object)
            If (Me.GetCustomerListWithTicketsOperationCompleted Is Nothing) Then
                Me.GetCustomerListWithTicketsOperationCompleted = AddressOf Me.OnGetCustomerListWithTicketsOperationCompleted
            End If
            ' A zero-element argument array, matching the synchronous call.
            Me.InvokeAsync("GetCustomerListWithTickets", New Object(-1) {}, Me.GetCustomerListWithTicketsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetCustomerListWithTicketsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCustomerListWithTicketsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCustomerListWithTicketsCompleted(Me, New GetCustomerListWithTicketsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProspectList", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProspectList() As ReturnValue
            ' Another parameterless list call with the same blocking and deserialization behaviour
            ' as the other list functions.
            Dim results() As Object = Me.Invoke("GetProspectList", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProspectListAsync()
            Me.GetProspectListAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProspectListAsync(ByVal userState As Object)
            If (Me.GetProspectListOperationCompleted Is Nothing) Then
                Me.GetProspectListOperationCompleted = AddressOf Me.OnGetProspectListOperationCompleted
            End If
            ' Prospect list requests started here complete through
            ' OnGetProspectListOperationCompleted.
            Me.InvokeAsync("GetProspectList", New Object(-1) {}, Me.GetProspectListOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProspectListOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProspectListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProspectListCompleted(Me, New GetProspectListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RetrieveCustomerLockLogAllWithCount", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RetrieveCustomerLockLogAllWithCount(ByVal psCustGUID As String, ByVal psReturnRecordCount As Integer) As ReturnValue
            ' psReturnRecordCount is an Integer even though the ps prefix is also used for
            ' strings. It is sent as the second wrapped element, after the customer GUID.
            Dim results() As Object = Me.Invoke("RetrieveCustomerLockLogAllWithCount", New Object() {psCustGUID, psReturnRecordCount})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub RetrieveCustomerLockLogAllWithCountAsync(ByVal psCustGUID As String, ByVal psReturnRecordCount As Integer)
            Me.RetrieveCustomerLockLogAllWithCountAsync(psCustGUID, psReturnRecordCount, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub RetrieveCustomerLockLogAllWithCountAsync(ByVal psCustGUID As String, ByVal psReturnRecordCount As Integer, ByVal userState As Object)
            If (Me.RetrieveCustomerLockLogAllWithCountOperationCompleted Is Nothing) Then
                Me.RetrieveCustomerLockLogAllWithCountOperationCompleted = AddressOf Me.OnRetrieveCustomerLockLogAllWithCountOperationCompleted
            End If
            ' Two arguments in the order GUID then count. Swapping them would not compile-fail
            ' under Option Strict Off if the GUID string held digits, but the service would then
            ' receive wrong values.
            Me.InvokeAsync("RetrieveCustomerLockLogAllWithCount", New Object() {psCustGUID, psReturnRecordCount}, Me.RetrieveCustomerLockLogAllWithCountOperationCompleted, userState)
        End Sub
        
        Private Sub OnRetrieveCustomerLockLogAllWithCountOperationCompleted(ByVal arg As Object)
            If (Not (Me.RetrieveCustomerLockLogAllWithCountCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RetrieveCustomerLockLogAllWithCountCompleted(Me, New RetrieveCustomerLockLogAllWithCountCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RetrieveCustomerLockLogAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RetrieveCustomerLockLogAll(ByVal psCustGUID As String) As ReturnValue
            ' Single-GUID form of the lock log retrieval. No count is sent, so how many records
            ' come back depends on the service.
            Dim results() As Object = Me.Invoke("RetrieveCustomerLockLogAll", New Object() {psCustGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub RetrieveCustomerLockLogAllAsync(ByVal psCustGUID As String)
            Me.RetrieveCustomerLockLogAllAsync(psCustGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub RetrieveCustomerLockLogAllAsync(ByVal psCustGUID As String, ByVal userState As Object)
            If (Me.RetrieveCustomerLockLogAllOperationCompleted Is Nothing) Then
                Me.RetrieveCustomerLockLogAllOperationCompleted = AddressOf Me.OnRetrieveCustomerLockLogAllOperationCompleted
            End If
            ' Shares nothing with the WithCount variant except the argument position of the GUID;
            ' each has its own callback field and event.
            Me.InvokeAsync("RetrieveCustomerLockLogAll", New Object() {psCustGUID}, Me.RetrieveCustomerLockLogAllOperationCompleted, userState)
        End Sub
        
        Private Sub OnRetrieveCustomerLockLogAllOperationCompleted(ByVal arg As Object)
            If (Not (Me.RetrieveCustomerLockLogAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RetrieveCustomerLockLogAllCompleted(Me, New RetrieveCustomerLockLogAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RetrieveCustomerLockLog_RecordCount", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RetrieveCustomerLockLog_RecordCount(ByVal psCustGUID As String, ByVal psRecordCount As Integer) As ReturnValue
            ' Same two-argument shape as RetrieveCustomerLockLogAllWithCount but a different SOAP
            ' action and parameter name. The element names on the wire differ, so the two
            ' functions are not interchangeable.
            Dim results() As Object = Me.Invoke("RetrieveCustomerLockLog_RecordCount", New Object() {psCustGUID, psRecordCount})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub RetrieveCustomerLockLog_RecordCountAsync(ByVal psCustGUID As String, ByVal psRecordCount As Integer)
            Me.RetrieveCustomerLockLog_RecordCountAsync(psCustGUID, psRecordCount, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub RetrieveCustomerLockLog_RecordCountAsync(ByVal psCustGUID As String, ByVal psRecordCount As Integer, ByVal userState As Object)
            If (Me.RetrieveCustomerLockLog_RecordCountOperationCompleted Is Nothing) Then
                Me.RetrieveCustomerLockLog_RecordCountOperationCompleted = AddressOf Me.OnRetrieveCustomerLockLog_RecordCountOperationCompleted
            End If
            ' psRecordCount is boxed and sent second, matching the synchronous function's order.
            Me.InvokeAsync("RetrieveCustomerLockLog_RecordCount", New Object() {psCustGUID, psRecordCount}, Me.RetrieveCustomerLockLog_RecordCountOperationCompleted, userState)
        End Sub
        
        Private Sub OnRetrieveCustomerLockLog_RecordCountOperationCompleted(ByVal arg As Object)
            If (Not (Me.RetrieveCustomerLockLog_RecordCountCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RetrieveCustomerLockLog_RecordCountCompleted(Me, New RetrieveCustomerLockLog_RecordCountCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RetrieveEntireLockLog", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RetrieveEntireLockLog() As ReturnValue
            ' Nothing narrows this request on the client side. The full reply is deserialized into
            ' one ReturnValue, so memory use and the time needed within Timeout both grow with the
            ' size of the log.
            Dim results() As Object = Me.Invoke("RetrieveEntireLockLog", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub RetrieveEntireLockLogAsync()
            Me.RetrieveEntireLockLogAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub RetrieveEntireLockLogAsync(ByVal userState As Object)
            If (Me.RetrieveEntireLockLogOperationCompleted Is Nothing) Then
                Me.RetrieveEntireLockLogOperationCompleted = AddressOf Me.OnRetrieveEntireLockLogOperationCompleted
            End If
            ' For a large reply, the asynchronous form keeps the calling thread free while the log
            ' is transferred and deserialized.
            Me.InvokeAsync("RetrieveEntireLockLog", New Object(-1) {}, Me.RetrieveEntireLockLogOperationCompleted, userState)
        End Sub
        
        Private Sub OnRetrieveEntireLockLogOperationCompleted(ByVal arg As Object)
            If (Not (Me.RetrieveEntireLockLogCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RetrieveEntireLockLogCompleted(Me, New RetrieveEntireLockLogCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetExtendedLockLogByLock", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetExtendedLockLogByLock(ByVal psLockSerial As String, ByVal psCustGUID As String) As ReturnValue
            ' The lock serial comes first and the customer GUID second, the reverse of the lock
            ' log calls above. Swapping them still compiles but sends each value in the other's
            ' element.
            Dim results() As Object = Me.Invoke("GetExtendedLockLogByLock", New Object() {psLockSerial, psCustGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetExtendedLockLogByLockAsync(ByVal psLockSerial As String, ByVal psCustGUID As String)
            Me.GetExtendedLockLogByLockAsync(psLockSerial, psCustGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetExtendedLockLogByLockAsync(ByVal psLockSerial As String, ByVal psCustGUID As String, ByVal userState As Object)
            If (Me.GetExtendedLockLogByLockOperationCompleted Is Nothing) Then
                Me.GetExtendedLockLogByLockOperationCompleted = AddressOf Me.OnGetExtendedLockLogByLockOperationCompleted
            End If
            ' The same serial-then-GUID order must be kept here as in the blocking function.
            Me.InvokeAsync("GetExtendedLockLogByLock", New Object() {psLockSerial, psCustGUID}, Me.GetExtendedLockLogByLockOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetExtendedLockLogByLockOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetExtendedLockLogByLockCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetExtendedLockLogByLockCompleted(Me, New GetExtendedLockLogByLockCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ExecuteCannedQuery", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExecuteCannedQuery(ByVal psStoredProcedureName As String, ByVal psContextIndicator As Integer) As ReturnValue
            ' The procedure name is sent as a plain string, and the client only forwards it. Which
            ' names are accepted and what psContextIndicator selects are decided by the service.
            Dim results() As Object = Me.Invoke("ExecuteCannedQuery", New Object() {psStoredProcedureName, psContextIndicator})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ExecuteCannedQueryAsync(ByVal psStoredProcedureName As String, ByVal psContextIndicator As Integer)
            Me.ExecuteCannedQueryAsync(psStoredProcedureName, psContextIndicator, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ExecuteCannedQueryAsync(ByVal psStoredProcedureName As String, ByVal psContextIndicator As Integer, ByVal userState As Object)
            If (Me.ExecuteCannedQueryOperationCompleted Is Nothing) Then
                Me.ExecuteCannedQueryOperationCompleted = AddressOf Me.OnExecuteCannedQueryOperationCompleted
            End If
            ' userState is especially useful here, since several different canned queries may be
            ' in flight at once and all raise the same ExecuteCannedQueryCompleted event.
            Me.InvokeAsync("ExecuteCannedQuery", New Object() {psStoredProcedureName, psContextIndicator}, Me.ExecuteCannedQueryOperationCompleted, userState)
        End Sub
        
        Private Sub OnExecuteCannedQueryOperationCompleted(ByVal arg As Object)
            If (Not (Me.ExecuteCannedQueryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ExecuteCannedQueryCompleted(Me, New ExecuteCannedQueryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertCustomReport", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertCustomReport(ByVal psCustomReport As stCustomReport) As stCustomReport
            ' Index 0 is cast to stCustomReport in the same expression rather than to ReturnValue.
            ' The returned object is newly deserialized from the reply, so values sent back by the
            ' service appear only there and psCustomReport itself is not updated.
            Return CType(Me.Invoke("InsertCustomReport", New Object() {psCustomReport})(0),stCustomReport)
        End Function
        
        '''<remarks/>
        Public Overloads Sub InsertCustomReportAsync(ByVal psCustomReport As stCustomReport)
            Me.InsertCustomReportAsync(psCustomReport, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub InsertCustomReportAsync(ByVal psCustomReport As stCustomReport, ByVal userState As Object)
            If (Me.InsertCustomReportOperationCompleted Is Nothing) Then
                Me.InsertCustomReportOperationCompleted = AddressOf Me.OnInsertCustomReportOperationCompleted
            End If
            ' The stCustomReport instance is placed in the argument array as is and serialized by
            ' the library when the request is written.
            Me.InvokeAsync("InsertCustomReport", New Object() {psCustomReport}, Me.InsertCustomReportOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertCustomReportOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertCustomReportCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args wrap the raw Results, from which a handler obtains the
                ' stCustomReport returned by the service.
                RaiseEvent InsertCustomReportCompleted(Me, New InsertCustomReportCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateCustomReport", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateCustomReport(ByVal psCustomReport As stCustomReport) As stCustomReport
            ' As with InsertCustomReport, callers must use the returned object to see the
            ' service's version of the report.
            Return CType(Me.Invoke("UpdateCustomReport", New Object() {psCustomReport})(0),stCustomReport)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateCustomReportAsync(ByVal psCustomReport As stCustomReport)
            Me.UpdateCustomReportAsync(psCustomReport, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateCustomReportAsync(ByVal psCustomReport As stCustomReport, ByVal userState As Object)
            If (Me.UpdateCustomReportOperationCompleted Is Nothing) Then
                Me.UpdateCustomReportOperationCompleted = AddressOf Me.OnUpdateCustomReportOperationCompleted
            End If
            ' Completion is routed through OnUpdateCustomReportOperationCompleted, following the
            ' same lazily created callback pattern as every other operation in this class.
            Me.InvokeAsync("UpdateCustomReport", New Object() {psCustomReport}, Me.UpdateCustomReportOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
