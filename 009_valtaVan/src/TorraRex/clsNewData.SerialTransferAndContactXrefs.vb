' Exposes remote SOAP operations on serial numbers, tokens, seeds and contact cross-reference
' records as typed methods of the client proxy class. Each operation has a blocking form and an
' Async form. The blocking form hands an operation name and an argument array to the inherited
' Invoke, then casts the first element of the reply. The Async form passes the same name and array
' to InvokeAsync, using a completion delegate that is built once per operation and then reused.
' When a reply arrives, the callback wraps the outcome in an operation-specific event argument
' object and raises the matching Completed event, so handlers must be attached before the Async
' call.
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports rcGlobalExceptionHandler

Namespace TorraRex
Partial Public Class clsNewData
    Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CopyRemoteAuthToToken", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function CopyRemoteAuthToToken() As ReturnValue
        ' Invoke finds the SOAP metadata through this method name, so the string must match the
        ' name of the method that carries the attribute; renaming one without the other breaks the
        ' call at run time. New Object(-1) {} is an empty array (upper bound -1) because this
        ' operation takes no parameters. The call blocks until the reply arrives, and a server
        ' fault is raised as SoapException instead of being returned.
        Dim results() As Object = Me.Invoke("CopyRemoteAuthToToken", New Object(-1) {})
        ' Element 0 of the reply array is the operation's return value; ByRef or out values, if an
        ' operation had any, would follow it. The cast throws InvalidCastException if the
        ' deserialized object is not a ReturnValue.
        Return CType(results(0),ReturnValue)
    End Function
    
    '''<remarks/>
    Public Overloads Sub CopyRemoteAuthToTokenAsync()
        ' Forwards Nothing as userState, so overlapping calls of this operation cannot be told
        ' apart by state; callers that start several at once should use the overload that takes a
        ' distinct userState.
        Me.CopyRemoteAuthToTokenAsync(Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub CopyRemoteAuthToTokenAsync(ByVal userState As Object)
        ' The completion delegate is created on the first async call and kept, so later calls
        ' reuse one callback instead of building a new delegate each time.
        If (Me.CopyRemoteAuthToTokenOperationCompleted Is Nothing) Then
            Me.CopyRemoteAuthToTokenOperationCompleted = AddressOf Me.OnCopyRemoteAuthToTokenOperationCompleted
        End If
        ' InvokeAsync returns at once. The protocol later posts the completion to
        ' OnCopyRemoteAuthToTokenOperationCompleted on the synchronization context captured here,
        ' which in a UI application is the calling thread. userState travels unchanged into the
        ' event arguments and is also the key for cancelling this call through CancelAsync.
        Me.InvokeAsync("CopyRemoteAuthToToken", New Object(-1) {}, Me.CopyRemoteAuthToTokenOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Completion callback that turns the protocol's generic completion data into the public
    ''' CopyRemoteAuthToTokenCompleted event.
    ''' </summary>
    Private Sub OnCopyRemoteAuthToTokenOperationCompleted(ByVal arg As Object)
        ' CopyRemoteAuthToTokenCompletedEvent is the delegate Visual Basic keeps behind the event.
        ' It is Nothing when no handler is attached, and in that case the reply, any error and the
        ' cancellation flag are dropped without notice.
        If (Not (Me.CopyRemoteAuthToTokenCompletedEvent) Is Nothing) Then
            ' The protocol hands its completion data over as Object, and the cast to
            ' InvokeCompletedEventArgs recovers Results, Error, Cancelled and UserState.
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Error and Cancelled are passed on so handlers can check them before touching the
            ' result; when Error is set, Results holds no usable reply.
            RaiseEvent CopyRemoteAuthToTokenCompleted(Me, New CopyRemoteAuthToTokenCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTokenizedDataBySerial", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetTokenizedDataBySerial(ByVal sSerial As String) As stTokenData
        ' The serial string is the only element of the argument array. Invoke maps array elements
        ' to SOAP parameters by position, so the order must follow the method's parameter list.
        Dim results() As Object = Me.Invoke("GetTokenizedDataBySerial", New Object() {sSerial})
        ' The first reply element is the stTokenData the service produced for that serial, cast
        ' from Object.
        Return CType(results(0),stTokenData)
    End Function
    
    '''<remarks/>
    Public Overloads Sub GetTokenizedDataBySerialAsync(ByVal sSerial As String)
        ' Passes Nothing as userState, so the reply can be matched to this call only through the
        ' event it raises.
        Me.GetTokenizedDataBySerialAsync(sSerial, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub GetTokenizedDataBySerialAsync(ByVal sSerial As String, ByVal userState As Object)
        ' Builds the GetTokenizedDataBySerial callback delegate on first use and reuses it
        ' afterwards.
        If (Me.GetTokenizedDataBySerialOperationCompleted Is Nothing) Then
            Me.GetTokenizedDataBySerialOperationCompleted = AddressOf Me.OnGetTokenizedDataBySerialOperationCompleted
        End If
        ' The serial goes into the same one-element array as in the blocking form, so both paths
        ' send an identical request.
        Me.InvokeAsync("GetTokenizedDataBySerial", New Object() {sSerial}, Me.GetTokenizedDataBySerialOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Runs when the token lookup finishes and forwards its outcome to subscribers.
    ''' </summary>
    Private Sub OnGetTokenizedDataBySerialOperationCompleted(ByVal arg As Object)
        ' With no handler attached, nothing is raised and the returned token data is lost, so
        ' subscribe to GetTokenizedDataBySerialCompleted before calling the Async form.
        If (Not (Me.GetTokenizedDataBySerialCompletedEvent) Is Nothing) Then
            ' Recovers the protocol's completion record from the untyped callback argument.
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The event argument object receives the raw Results array; the typed stTokenData
            ' value is read from it there, not in this method.
            RaiseEvent GetTokenizedDataBySerialCompleted(Me, New GetTokenizedDataBySerialCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSerialNumberByGUID", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetSerialNumberByGUID(ByVal psGUID As String) As ReturnValue
        ' The GUID is sent as a plain string in whatever text form the caller supplies, and it is
        ' neither parsed nor checked on this side.
        Dim results() As Object = Me.Invoke("GetSerialNumberByGUID", New Object() {psGUID})
        ' The answer comes back wrapped in ReturnValue rather than as a bare string, so callers
        ' read it through that type.
        Return CType(results(0),ReturnValue)
    End Function
    
    '''<remarks/>
    Public Overloads Sub GetSerialNumberByGUIDAsync(ByVal psGUID As String)
        ' Convenience overload that forwards the GUID with no state object.
        Me.GetSerialNumberByGUIDAsync(psGUID, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub GetSerialNumberByGUIDAsync(ByVal psGUID As String, ByVal userState As Object)
        ' One delegate per operation: this field serves only GetSerialNumberByGUID completions, so
        ' replies of different operations never reach the wrong event.
        If (Me.GetSerialNumberByGUIDOperationCompleted Is Nothing) Then
            Me.GetSerialNumberByGUIDOperationCompleted = AddressOf Me.OnGetSerialNumberByGUIDOperationCompleted
        End If
        ' Same single-element argument array as the blocking GetSerialNumberByGUID call.
        Me.InvokeAsync("GetSerialNumberByGUID", New Object() {psGUID}, Me.GetSerialNumberByGUIDOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Completion handler for the GUID-to-serial lookup.
    ''' </summary>
    Private Sub OnGetSerialNumberByGUIDOperationCompleted(ByVal arg As Object)
        ' Skips raising when no subscriber exists; a failed call then also goes unreported.
        If (Not (Me.GetSerialNumberByGUIDCompletedEvent) Is Nothing) Then
            ' Recovers Results, Error, Cancelled and UserState from the callback argument.
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The sender is this proxy instance, so one handler can serve several proxies and
            ' still tell which one replied.
            RaiseEvent GetSerialNumberByGUIDCompleted(Me, New GetSerialNumberByGUIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ReturnNextSerialSeed", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function ReturnNextSerialSeed(ByVal psSeed As String) As String
        ' psSeed is the only parameter, and the next seed is computed by the service rather than
        ' locally.
        Dim results() As Object = Me.Invoke("ReturnNextSerialSeed", New Object() {psSeed})
        ' CType from Object to String returns Nothing when the reply element is Nothing, so
        ' callers get Nothing and not an empty string in that case.
        Return CType(results(0),String)
    End Function
    
    '''<remarks/>
    Public Overloads Sub ReturnNextSerialSeedAsync(ByVal psSeed As String)
        ' Forwards psSeed with Nothing as userState.
        Me.ReturnNextSerialSeedAsync(psSeed, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub ReturnNextSerialSeedAsync(ByVal psSeed As String, ByVal userState As Object)
        ' Creates the ReturnNextSerialSeed completion delegate once and reuses it afterwards.
        If (Me.ReturnNextSerialSeedOperationCompleted Is Nothing) Then
            Me.ReturnNextSerialSeedOperationCompleted = AddressOf Me.OnReturnNextSerialSeedOperationCompleted
        End If
        ' Queues the seed request and returns before the service answers; the result arrives only
        ' through ReturnNextSerialSeedCompleted.
        Me.InvokeAsync("ReturnNextSerialSeed", New Object() {psSeed}, Me.ReturnNextSerialSeedOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Turns the finished seed request into the ReturnNextSerialSeedCompleted event.
    ''' </summary>
    Private Sub OnReturnNextSerialSeedOperationCompleted(ByVal arg As Object)
        ' Nothing happens here unless at least one handler is attached.
        If (Not (Me.ReturnNextSerialSeedCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The string result stays inside Results until the event argument class extracts it.
            RaiseEvent ReturnNextSerialSeedCompleted(Me, New ReturnNextSerialSeedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/TransferSerialNumber", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function TransferSerialNumber(ByVal sCustGUID As String, ByVal sSerialGUID As String) As stSerialNumbers
        ' The array holds the customer GUID first and the serial GUID second. Swapping them would
        ' send each value under the other parameter's name, because Invoke pairs elements with
        ' parameters by position.
        Dim results() As Object = Me.Invoke("TransferSerialNumber", New Object() {sCustGUID, sSerialGUID})
        ' The reply is deserialized as stSerialNumbers and cast from the first element.
        Return CType(results(0),stSerialNumbers)
    End Function
    
    '''<remarks/>
    Public Overloads Sub TransferSerialNumberAsync(ByVal sCustGUID As String, ByVal sSerialGUID As String)
        ' Forwards both GUIDs unchanged with no state object.
        Me.TransferSerialNumberAsync(sCustGUID, sSerialGUID, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub TransferSerialNumberAsync(ByVal sCustGUID As String, ByVal sSerialGUID As String, ByVal userState As Object)
        ' Sets up the TransferSerialNumber callback delegate on the first async transfer.
        If (Me.TransferSerialNumberOperationCompleted Is Nothing) Then
            Me.TransferSerialNumberOperationCompleted = AddressOf Me.OnTransferSerialNumberOperationCompleted
        End If
        ' Keeps the same customer-then-serial order as the blocking form, so both paths send
        ' identical requests.
        Me.InvokeAsync("TransferSerialNumber", New Object() {sCustGUID, sSerialGUID}, Me.TransferSerialNumberOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Completion handler for the asynchronous transfer.
    ''' </summary>
    Private Sub OnTransferSerialNumberOperationCompleted(ByVal arg As Object)
        ' With no subscriber, the stSerialNumbers reply and any transfer error are discarded.
        If (Not (Me.TransferSerialNumberCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The transfer's Results, Error, Cancelled flag and caller state are bundled for the
            ' TransferSerialNumberCompleted handlers.
            RaiseEvent TransferSerialNumberCompleted(Me, New TransferSerialNumberCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DoesSerialExistLocal", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function DoesSerialExistLocal(ByVal psSerial As String) As Boolean
        ' Sends the serial as the only parameter and blocks for a yes or no answer.
        Dim results() As Object = Me.Invoke("DoesSerialExistLocal", New Object() {psSerial})
        ' In Visual Basic, CType of Nothing to Boolean yields False, so a missing value in the
        ' reply reads as False instead of raising an error.
        Return CType(results(0),Boolean)
    End Function
    
    '''<remarks/>
    Public Overloads Sub DoesSerialExistLocalAsync(ByVal psSerial As String)
        ' Forwards psSerial with Nothing as userState.
        Me.DoesSerialExistLocalAsync(psSerial, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub DoesSerialExistLocalAsync(ByVal psSerial As String, ByVal userState As Object)
        ' Creates the DoesSerialExistLocal completion delegate once.
        If (Me.DoesSerialExistLocalOperationCompleted Is Nothing) Then
            Me.DoesSerialExistLocalOperationCompleted = AddressOf Me.OnDoesSerialExistLocalOperationCompleted
        End If
        ' Queues the existence check; the Boolean answer is delivered only through
        ' DoesSerialExistLocalCompleted.
        Me.InvokeAsync("DoesSerialExistLocal", New Object() {psSerial}, Me.DoesSerialExistLocalOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Raises DoesSerialExistLocalCompleted from the protocol's completion record.
    ''' </summary>
    Private Sub OnDoesSerialExistLocalOperationCompleted(ByVal arg As Object)
        ' Without a handler, the answer is dropped.
        If (Not (Me.DoesSerialExistLocalCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The Boolean stays boxed in Results; the event argument class unboxes it.
            RaiseEvent DoesSerialExistLocalCompleted(Me, New DoesSerialExistLocalCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DoesSerialExistReturnCustGUID", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function DoesSerialExistReturnCustGUID(ByVal psSerial As String) As ReturnValue
        ' Same single-serial request as DoesSerialExistLocal, but the reply is a ReturnValue
        ' rather than a Boolean.
        Dim results() As Object = Me.Invoke("DoesSerialExistReturnCustGUID", New Object() {psSerial})
        ' The first reply element is cast to ReturnValue.
        Return CType(results(0),ReturnValue)
    End Function
    
    '''<remarks/>
    Public Overloads Sub DoesSerialExistReturnCustGUIDAsync(ByVal psSerial As String)
        ' Forwards psSerial with no state object.
        Me.DoesSerialExistReturnCustGUIDAsync(psSerial, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub DoesSerialExistReturnCustGUIDAsync(ByVal psSerial As String, ByVal userState As Object)
        ' Initializes the callback delegate for this operation on first use.
        If (Me.DoesSerialExistReturnCustGUIDOperationCompleted Is Nothing) Then
            Me.DoesSerialExistReturnCustGUIDOperationCompleted = AddressOf Me.OnDoesSerialExistReturnCustGUIDOperationCompleted
        End If
        ' Queues the request with the serial as the sole parameter.
        Me.InvokeAsync("DoesSerialExistReturnCustGUID", New Object() {psSerial}, Me.DoesSerialExistReturnCustGUIDOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Completion handler for DoesSerialExistReturnCustGUID.
    ''' </summary>
    Private Sub OnDoesSerialExistReturnCustGUIDOperationCompleted(ByVal arg As Object)
        ' Raises the event only when someone has subscribed.
        If (Not (Me.DoesSerialExistReturnCustGUIDCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Packs the reply, error, cancellation flag and caller state into
            ' DoesSerialExistReturnCustGUIDCompletedEventArgs.
            RaiseEvent DoesSerialExistReturnCustGUIDCompleted(Me, New DoesSerialExistReturnCustGUIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSerialsWithCustomer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetSerialsWithCustomer() As ReturnValue
        ' Parameterless operation, so an empty argument array is sent; any filtering is done by
        ' the service.
        Dim results() As Object = Me.Invoke("GetSerialsWithCustomer", New Object(-1) {})
        ' The list comes back inside a single ReturnValue at element 0.
        Return CType(results(0),ReturnValue)
    End Function
    
    '''<remarks/>
    Public Overloads Sub GetSerialsWithCustomerAsync()
        ' Forwards Nothing as userState.
        Me.GetSerialsWithCustomerAsync(Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub GetSerialsWithCustomerAsync(ByVal userState As Object)
        ' Builds the GetSerialsWithCustomer callback once and keeps it for later calls.
        If (Me.GetSerialsWithCustomerOperationCompleted Is Nothing) Then
            Me.GetSerialsWithCustomerOperationCompleted = AddressOf Me.OnGetSerialsWithCustomerOperationCompleted
        End If
        ' Sends the same empty argument array as the blocking form.
        Me.InvokeAsync("GetSerialsWithCustomer", New Object(-1) {}, Me.GetSerialsWithCustomerOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Converts the finished request into GetSerialsWithCustomerCompleted.
    ''' </summary>
    Private Sub OnGetSerialsWithCustomerOperationCompleted(ByVal arg As Object)
        ' Silently ends when the event has no handlers.
        If (Not (Me.GetSerialsWithCustomerCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The event argument object receives the unchanged Results array.
            RaiseEvent GetSerialsWithCustomerCompleted(Me, New GetSerialsWithCustomerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetDuplicateSerials", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetDuplicateSerials() As ReturnValue
        ' No parameters: the empty array sends a request with an empty wrapper element.
        Dim results() As Object = Me.Invoke("GetDuplicateSerials", New Object(-1) {})
        ' Casts the single reply element to ReturnValue.
        Return CType(results(0),ReturnValue)
    End Function
    
    '''<remarks/>
    Public Overloads Sub GetDuplicateSerialsAsync()
        ' Forwards with no state object.
        Me.GetDuplicateSerialsAsync(Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub GetDuplicateSerialsAsync(ByVal userState As Object)
        ' Lazily creates the completion delegate for GetDuplicateSerials.
        If (Me.GetDuplicateSerialsOperationCompleted Is Nothing) Then
            Me.GetDuplicateSerialsOperationCompleted = AddressOf Me.OnGetDuplicateSerialsOperationCompleted
        End If
        ' Queues the parameterless request and returns immediately.
        Me.InvokeAsync("GetDuplicateSerials", New Object(-1) {}, Me.GetDuplicateSerialsOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Completion handler for the duplicate-serial query.
    ''' </summary>
    Private Sub OnGetDuplicateSerialsOperationCompleted(ByVal arg As Object)
        ' No handler means no event and no error report.
        If (Not (Me.GetDuplicateSerialsCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Wraps the outcome for GetDuplicateSerialsCompleted handlers.
            RaiseEvent GetDuplicateSerialsCompleted(Me, New GetDuplicateSerialsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertXREF_ContactItem", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function InsertXREF_ContactItem(ByVal psContact As stXREF_Contact) As stXREF_Contact
        ' The stXREF_Contact argument is written into the request by XmlSerializer, so only its
        ' public read/write fields and properties reach the service.
        Dim results() As Object = Me.Invoke("InsertXREF_ContactItem", New Object() {psContact})
        ' The returned stXREF_Contact is a new deserialized value, separate from psContact, so
        ' anything the service filled in is visible only in the return value.
        Return CType(results(0),stXREF_Contact)
    End Function
    
    '''<remarks/>
    Public Overloads Sub InsertXREF_ContactItemAsync(ByVal psContact As stXREF_Contact)
        ' Forwards the contact record with Nothing as userState.
        Me.InsertXREF_ContactItemAsync(psContact, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub InsertXREF_ContactItemAsync(ByVal psContact As stXREF_Contact, ByVal userState As Object)
        ' Sets up the InsertXREF_ContactItem callback delegate on first use.
        If (Me.InsertXREF_ContactItemOperationCompleted Is Nothing) Then
            Me.InsertXREF_ContactItemOperationCompleted = AddressOf Me.OnInsertXREF_ContactItemOperationCompleted
        End If
        ' The record is serialized when the request is sent, so changing psContact before the send
        ' begins may change what the service receives.
        Me.InvokeAsync("InsertXREF_ContactItem", New Object() {psContact}, Me.InsertXREF_ContactItemOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Turns the finished insert into InsertXREF_ContactItemCompleted.
    ''' </summary>
    Private Sub OnInsertXREF_ContactItemOperationCompleted(ByVal arg As Object)
        ' Without subscribers, the record returned by the service is lost.
        If (Not (Me.InsertXREF_ContactItemCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Hands the raw reply and status to the insert-specific event arguments.
            RaiseEvent InsertXREF_ContactItemCompleted(Me, New InsertXREF_ContactItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateXREF_ContactItem", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function UpdateXREF_ContactItem(ByVal psContact As stXREF_Contact) As stXREF_Contact
        ' Same request shape as the insert, sent as a single serialized stXREF_Contact.
        Dim results() As Object = Me.Invoke("UpdateXREF_ContactItem", New Object() {psContact})
        ' Returns the service's copy of the record, which is separate from the argument passed in.
        Return CType(results(0),stXREF_Contact)
    End Function
    
    '''<remarks/>
    Public Overloads Sub UpdateXREF_ContactItemAsync(ByVal psContact As stXREF_Contact)
        ' Forwards psContact with no state object.
        Me.UpdateXREF_ContactItemAsync(psContact, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub UpdateXREF_ContactItemAsync(ByVal psContact As stXREF_Contact, ByVal userState As Object)
        ' Creates the update completion delegate once.
        If (Me.UpdateXREF_ContactItemOperationCompleted Is Nothing) Then
            Me.UpdateXREF_ContactItemOperationCompleted = AddressOf Me.OnUpdateXREF_ContactItemOperationCompleted
        End If
        ' Queues the update with the record as the only array element.
        Me.InvokeAsync("UpdateXREF_ContactItem", New Object() {psContact}, Me.UpdateXREF_ContactItemOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Completion handler for the asynchronous update.
    ''' </summary>
    Private Sub OnUpdateXREF_ContactItemOperationCompleted(ByVal arg As Object)
        ' Nothing is raised unless a handler is attached.
        If (Not (Me.UpdateXREF_ContactItemCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Bundles the updated record's reply for UpdateXREF_ContactItemCompleted.
            RaiseEvent UpdateXREF_ContactItemCompleted(Me, New UpdateXREF_ContactItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetXREF_ContactItem", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetXREF_ContactItem(ByVal psPrGUID As String) As stXREF_Contact
        ' Looks up a single record by the GUID string passed as the only parameter.
        Dim results() As Object = Me.Invoke("GetXREF_ContactItem", New Object() {psPrGUID})
        ' The reply is cast to stXREF_Contact.
        Return CType(results(0),stXREF_Contact)
    End Function
    
    '''<remarks/>
    Public Overloads Sub GetXREF_ContactItemAsync(ByVal psPrGUID As String)
        ' Forwards psPrGUID with Nothing as userState.
        Me.GetXREF_ContactItemAsync(psPrGUID, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub GetXREF_ContactItemAsync(ByVal psPrGUID As String, ByVal userState As Object)
        ' Builds the GetXREF_ContactItem callback on the first async lookup.
        If (Me.GetXREF_ContactItemOperationCompleted Is Nothing) Then
            Me.GetXREF_ContactItemOperationCompleted = AddressOf Me.OnGetXREF_ContactItemOperationCompleted
        End If
        ' Queues the lookup with the GUID as the sole argument.
        Me.InvokeAsync("GetXREF_ContactItem", New Object() {psPrGUID}, Me.GetXREF_ContactItemOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Raises GetXREF_ContactItemCompleted when the lookup ends.
    ''' </summary>
    Private Sub OnGetXREF_ContactItemOperationCompleted(ByVal arg As Object)
        ' Skips everything when no handler is present.
        If (Not (Me.GetXREF_ContactItemCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Passes the Results array through to the event arguments unchanged.
            RaiseEvent GetXREF_ContactItemCompleted(Me, New GetXREF_ContactItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteXREF_ContactItem", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function DeleteXREF_ContactItem(ByVal psGUID As String) As ReturnValue
        ' Deletes by GUID string; the outcome comes back as a ReturnValue rather than as the
        ' removed record.
        Dim results() As Object = Me.Invoke("DeleteXREF_ContactItem", New Object() {psGUID})
        ' Casts the first reply element to ReturnValue.
        Return CType(results(0),ReturnValue)
    End Function
    
    '''<remarks/>
    Public Overloads Sub DeleteXREF_ContactItemAsync(ByVal psGUID As String)
        ' Forwards psGUID with no state object.
        Me.DeleteXREF_ContactItemAsync(psGUID, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub DeleteXREF_ContactItemAsync(ByVal psGUID As String, ByVal userState As Object)
        ' Initializes the delete completion delegate on first use.
        If (Me.DeleteXREF_ContactItemOperationCompleted Is Nothing) Then
            Me.DeleteXREF_ContactItemOperationCompleted = AddressOf Me.OnDeleteXREF_ContactItemOperationCompleted
        End If
        ' Queues the delete request and returns before it is carried out.
        Me.InvokeAsync("DeleteXREF_ContactItem", New Object() {psGUID}, Me.DeleteXREF_ContactItemOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Completion handler for the asynchronous delete.
    ''' </summary>
    Private Sub OnDeleteXREF_ContactItemOperationCompleted(ByVal arg As Object)
        ' With no handler, a failed delete goes unnoticed by the caller.
        If (Not (Me.DeleteXREF_ContactItemCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Wraps the delete's outcome for DeleteXREF_ContactItemCompleted.
            RaiseEvent DeleteXREF_ContactItemCompleted(Me, New DeleteXREF_ContactItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetXREF_GetFirstContactXREFRecord", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetXREF_GetFirstContactXREFRecord(ByVal psCustGUID As String) As stXREF_Contact
        ' Sends the customer GUID and receives one stXREF_Contact instead of a list.
        Dim results() As Object = Me.Invoke("GetXREF_GetFirstContactXREFRecord", New Object() {psCustGUID})
        ' The single record is taken from element 0 of the reply.
        Return CType(results(0),stXREF_Contact)
    End Function
    
    '''<remarks/>
    Public Overloads Sub GetXREF_GetFirstContactXREFRecordAsync(ByVal psCustGUID As String)
        ' Forwards psCustGUID with Nothing as userState.
        Me.GetXREF_GetFirstContactXREFRecordAsync(psCustGUID, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub GetXREF_GetFirstContactXREFRecordAsync(ByVal psCustGUID As String, ByVal userState As Object)
        ' Creates this operation's callback delegate once.
        If (Me.GetXREF_GetFirstContactXREFRecordOperationCompleted Is Nothing) Then
            Me.GetXREF_GetFirstContactXREFRecordOperationCompleted = AddressOf Me.OnGetXREF_GetFirstContactXREFRecordOperationCompleted
        End If
        ' Queues the first-record request keyed by customer GUID.
        Me.InvokeAsync("GetXREF_GetFirstContactXREFRecord", New Object() {psCustGUID}, Me.GetXREF_GetFirstContactXREFRecordOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Converts the finished request into GetXREF_GetFirstContactXREFRecordCompleted.
    ''' </summary>
    Private Sub OnGetXREF_GetFirstContactXREFRecordOperationCompleted(ByVal arg As Object)
        ' Returns without raising when no subscriber exists.
        If (Not (Me.GetXREF_GetFirstContactXREFRecordCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Packs reply, error, cancellation and state into the operation's event arguments.
            RaiseEvent GetXREF_GetFirstContactXREFRecordCompleted(Me, New GetXREF_GetFirstContactXREFRecordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetXREF_ContactGetAllByCust", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetXREF_ContactGetAllByCust(ByVal psCustGUID As String) As ReturnValue
        ' Sends the customer GUID; the matching records come back as one ReturnValue.
        Dim results() As Object = Me.Invoke("GetXREF_ContactGetAllByCust", New Object() {psCustGUID})
        ' Casts the reply element to ReturnValue.
        Return CType(results(0),ReturnValue)
    End Function
    
    '''<remarks/>
    Public Overloads Sub GetXREF_ContactGetAllByCustAsync(ByVal psCustGUID As String)
        ' Forwards psCustGUID with no state object.
        Me.GetXREF_ContactGetAllByCustAsync(psCustGUID, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub GetXREF_ContactGetAllByCustAsync(ByVal psCustGUID As String, ByVal userState As Object)
        ' Lazily builds the GetXREF_ContactGetAllByCust callback delegate.
        If (Me.GetXREF_ContactGetAllByCustOperationCompleted Is Nothing) Then
            Me.GetXREF_ContactGetAllByCustOperationCompleted = AddressOf Me.OnGetXREF_ContactGetAllByCustOperationCompleted
        End If
        ' Queues the per-customer request with the GUID as the only element.
        Me.InvokeAsync("GetXREF_ContactGetAllByCust", New Object() {psCustGUID}, Me.GetXREF_ContactGetAllByCustOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Completion handler for the per-customer query.
    ''' </summary>
    Private Sub OnGetXREF_ContactGetAllByCustOperationCompleted(ByVal arg As Object)
        ' Without a handler, the records are discarded.
        If (Not (Me.GetXREF_ContactGetAllByCustCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Hands the raw results to GetXREF_ContactGetAllByCustCompletedEventArgs.
            RaiseEvent GetXREF_ContactGetAllByCustCompleted(Me, New GetXREF_ContactGetAllByCustCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetXREF_ContactGetAllByContact", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetXREF_ContactGetAllByContact(ByVal psContactGUID As String) As ReturnValue
        ' Mirrors GetXREF_ContactGetAllByCust, but the query is keyed by a contact GUID instead of
        ' a customer GUID.
        Dim results() As Object = Me.Invoke("GetXREF_ContactGetAllByContact", New Object() {psContactGUID})
        ' Returns the ReturnValue at element 0 of the reply.
        Return CType(results(0),ReturnValue)
    End Function
    
    '''<remarks/>
    Public Overloads Sub GetXREF_ContactGetAllByContactAsync(ByVal psContactGUID As String)
        ' Forwards psContactGUID with Nothing as userState.
        Me.GetXREF_ContactGetAllByContactAsync(psContactGUID, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub GetXREF_ContactGetAllByContactAsync(ByVal psContactGUID As String, ByVal userState As Object)
        ' Creates the per-contact callback delegate on first use.
        If (Me.GetXREF_ContactGetAllByContactOperationCompleted Is Nothing) Then
            Me.GetXREF_ContactGetAllByContactOperationCompleted = AddressOf Me.OnGetXREF_ContactGetAllByContactOperationCompleted
        End If
        ' Queues the request keyed by contact GUID.
        Me.InvokeAsync("GetXREF_ContactGetAllByContact", New Object() {psContactGUID}, Me.GetXREF_ContactGetAllByContactOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Raises GetXREF_ContactGetAllByContactCompleted when the query finishes.
    ''' </summary>
    Private Sub OnGetXREF_ContactGetAllByContactOperationCompleted(ByVal arg As Object)
        ' Nothing is raised if no handler is attached.
        If (Not (Me.GetXREF_ContactGetAllByContactCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Wraps the per-contact reply and its status for subscribers.
            RaiseEvent GetXREF_ContactGetAllByContactCompleted(Me, New GetXREF_ContactGetAllByContactCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetContactPhoneType", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetContactPhoneType() As ReturnValue
        ' Parameterless lookup, sent with an empty argument array.
        Dim results() As Object = Me.Invoke("GetContactPhoneType", New Object(-1) {})
        ' The reply arrives as a single ReturnValue.
        Return CType(results(0),ReturnValue)
    End Function
    
    '''<remarks/>
    Public Overloads Sub GetContactPhoneTypeAsync()
        ' Forwards Nothing as userState to the overload that accepts a state object.
        Me.GetContactPhoneTypeAsync(Nothing)
    End Sub
    
End Class

End Namespace
