' Client-side proxy methods that call operations on a SOAP web service: each operation's arguments
' are packed into an object array and sent as a document/literal, wrapped request whose action and
' namespaces come from the method's SoapDocumentMethodAttribute. Most operations come as a group
' of four members: a blocking function that returns element 0 of the Invoke results, a short async
' overload that forwards a Nothing user state, a full async overload that caches a completion
' delegate and calls InvokeAsync, and a private handler that raises the matching Completed event.
' The state these members share is one cached callback delegate per operation plus each event's
' backing field, all held on this client instance. An event handler has to be attached before an
' async call finishes, because the completion handlers drop the result when nothing is subscribed.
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
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateProductItemRequiresProductSerialOff", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateProductItemRequiresProductSerialOff(ByVal psGUID As String) As ReturnValue
            ' Invoke serializes psGUID as the only child of the wrapped request element and blocks
            ' until the response arrives. It then returns the deserialized output values. SOAP
            ' faults and transport failures are thrown from this line as exceptions rather than
            ' being encoded in the return value.
            Dim results() As Object = Me.Invoke("UpdateProductItemRequiresProductSerialOff", New Object() {psGUID})
            ' Element 0 of the results array is the operation's return value; any out parameters
            ' would follow at later indexes. CType throws if the response element deserialized to
            ' some other type.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateProductItemRequiresProductSerialOffAsync(ByVal psGUID As String)
            ' Passes Nothing as the user state. Completion args for calls started through this
            ' overload therefore carry UserState Nothing and cannot be matched to a particular
            ' request by state.
            Me.UpdateProductItemRequiresProductSerialOffAsync(psGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateProductItemRequiresProductSerialOffAsync(ByVal psGUID As String, ByVal userState As Object)
            ' The delegate is created on the first async call only and reused by every later call
            ' on this instance, so repeated calls do not allocate a new callback each time.
            If (Me.UpdateProductItemRequiresProductSerialOffOperationCompleted Is Nothing) Then
                ' The delegate targets this instance's private handler below. InvokeAsync hands it
                ' the untyped completion argument that the handler converts into the typed event.
                Me.UpdateProductItemRequiresProductSerialOffOperationCompleted = AddressOf Me.OnUpdateProductItemRequiresProductSerialOffOperationCompleted
            End If
            ' InvokeAsync returns at once while the request runs in the background. On completion
            ' it posts the cached callback through the synchronization context captured at this
            ' call, so a UI caller's handler runs on that caller's thread.
            Me.InvokeAsync("UpdateProductItemRequiresProductSerialOff", New Object() {psGUID}, Me.UpdateProductItemRequiresProductSerialOffOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Adapts the base class's single-argument callback to the strongly typed Completed event
        ''' exposed to callers.
        ''' </summary>
        Private Sub OnUpdateProductItemRequiresProductSerialOffOperationCompleted(ByVal arg As Object)
            ' The event's compiler-generated backing field is Nothing while no handler is
            ' attached. In that case the result, including any error, is discarded without notice.
            If (Not (Me.UpdateProductItemRequiresProductSerialOffCompletedEvent) Is Nothing) Then
                ' The argument is the InvokeCompletedEventArgs built by the base class for the
                ' call started above. It carries the raw results array together with the error,
                ' cancellation and user-state values.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied unchanged into the typed
                ' args. A failed or cancelled call reaches subscribers through Error or Cancelled
                ' instead of as an exception, so the results should only be read when both show
                ' success.
                RaiseEvent UpdateProductItemRequiresProductSerialOffCompleted(Me, New UpdateProductItemRequiresProductSerialOffCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateProductItemRequiresAutonestSerialOn", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateProductItemRequiresAutonestSerialOn(ByVal psGUID As String) As ReturnValue
            ' Same request shape as the other single-GUID operations: one string parameter,
            ' wrapped in an element named after the operation.
            Dim results() As Object = Me.Invoke("UpdateProductItemRequiresAutonestSerialOn", New Object() {psGUID})
            ' The reply is cast to ReturnValue, the shared result type that most of these
            ' operations return.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateProductItemRequiresAutonestSerialOnAsync(ByVal psGUID As String)
            ' Forwards with a Nothing user state, like the other short async overloads.
            Me.UpdateProductItemRequiresAutonestSerialOnAsync(psGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateProductItemRequiresAutonestSerialOnAsync(ByVal psGUID As String, ByVal userState As Object)
            ' The delegate is cached lazily per operation, so every async call to this operation
            ' shares one callback instance.
            If (Me.UpdateProductItemRequiresAutonestSerialOnOperationCompleted Is Nothing) Then
                Me.UpdateProductItemRequiresAutonestSerialOnOperationCompleted = AddressOf Me.OnUpdateProductItemRequiresAutonestSerialOnOperationCompleted
            End If
            ' The operation name string must match the one in the attribute and the synchronous
            ' method, since the base class uses it to find the method's SOAP metadata.
            Me.InvokeAsync("UpdateProductItemRequiresAutonestSerialOn", New Object() {psGUID}, Me.UpdateProductItemRequiresAutonestSerialOnOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for the async call above. It runs on the context captured when
        ''' InvokeAsync was called.
        ''' </summary>
        Private Sub OnUpdateProductItemRequiresAutonestSerialOnOperationCompleted(ByVal arg As Object)
            ' Without a subscriber the completion is ignored, so callers must attach the handler
            ' before the response can arrive.
            If (Not (Me.UpdateProductItemRequiresAutonestSerialOnCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args class receives the raw results array, from which element 0 holds
                ' the ReturnValue.
                RaiseEvent UpdateProductItemRequiresAutonestSerialOnCompleted(Me, New UpdateProductItemRequiresAutonestSerialOnCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateProductItemRequiresAutonestSerialOff", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateProductItemRequiresAutonestSerialOff(ByVal psGUID As String) As ReturnValue
            ' A blocking call that throws on fault or network failure. Use the Async overloads to
            ' avoid blocking a UI thread.
            Dim results() As Object = Me.Invoke("UpdateProductItemRequiresAutonestSerialOff", New Object() {psGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateProductItemRequiresAutonestSerialOffAsync(ByVal psGUID As String)
            ' Delegates to the full overload with Nothing as state.
            Me.UpdateProductItemRequiresAutonestSerialOffAsync(psGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateProductItemRequiresAutonestSerialOffAsync(ByVal psGUID As String, ByVal userState As Object)
            ' Lazy one-time creation of the completion delegate for this operation.
            If (Me.UpdateProductItemRequiresAutonestSerialOffOperationCompleted Is Nothing) Then
                Me.UpdateProductItemRequiresAutonestSerialOffOperationCompleted = AddressOf Me.OnUpdateProductItemRequiresAutonestSerialOffOperationCompleted
            End If
            ' Queues the request and returns immediately; the result is delivered only through the
            ' Completed event.
            Me.InvokeAsync("UpdateProductItemRequiresAutonestSerialOff", New Object() {psGUID}, Me.UpdateProductItemRequiresAutonestSerialOffOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Converts the base-class callback into the typed event for this operation.
        ''' </summary>
        Private Sub OnUpdateProductItemRequiresAutonestSerialOffOperationCompleted(ByVal arg As Object)
            ' A missing subscriber means the completion is dropped.
            If (Not (Me.UpdateProductItemRequiresAutonestSerialOffCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled are passed straight through, so a failed call raises this
                ' event rather than throwing.
                RaiseEvent UpdateProductItemRequiresAutonestSerialOffCompleted(Me, New UpdateProductItemRequiresAutonestSerialOffCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateProductItemIsAdvancedNest", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateProductItemIsAdvancedNest(ByVal psGUID As String) As ReturnValue
            ' Sends the GUID as the single wrapped argument and waits for the response.
            Dim results() As Object = Me.Invoke("UpdateProductItemIsAdvancedNest", New Object() {psGUID})
            ' Element 0 is the operation's return value.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateProductItemIsAdvancedNestAsync(ByVal psGUID As String)
            ' Short overload; its completions arrive with UserState Nothing.
            Me.UpdateProductItemIsAdvancedNestAsync(psGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateProductItemIsAdvancedNestAsync(ByVal psGUID As String, ByVal userState As Object)
            ' Creates the callback on first use only; later calls reuse it.
            If (Me.UpdateProductItemIsAdvancedNestOperationCompleted Is Nothing) Then
                Me.UpdateProductItemIsAdvancedNestOperationCompleted = AddressOf Me.OnUpdateProductItemIsAdvancedNestOperationCompleted
            End If
            ' Starts the request without blocking and routes completion to the handler below.
            Me.InvokeAsync("UpdateProductItemIsAdvancedNest", New Object() {psGUID}, Me.UpdateProductItemIsAdvancedNestOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the async request above finishes.
        ''' </summary>
        Private Sub OnUpdateProductItemIsAdvancedNestOperationCompleted(ByVal arg As Object)
            ' Raises nothing if no handler is attached.
            If (Not (Me.UpdateProductItemIsAdvancedNestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the raw completion data in this operation's own args type.
                RaiseEvent UpdateProductItemIsAdvancedNestCompleted(Me, New UpdateProductItemIsAdvancedNestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateProductItemIsNotAdvancedNest", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateProductItemIsNotAdvancedNest(ByVal psGUID As String) As ReturnValue
            ' Blocking call to the counterpart of the operation above. It takes the same single
            ' GUID argument and returns the same result type.
            Dim results() As Object = Me.Invoke("UpdateProductItemIsNotAdvancedNest", New Object() {psGUID})
            ' Casts element 0, the return value, to ReturnValue.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateProductItemIsNotAdvancedNestAsync(ByVal psGUID As String)
            ' Uses Nothing as the user state.
            Me.UpdateProductItemIsNotAdvancedNestAsync(psGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateProductItemIsNotAdvancedNestAsync(ByVal psGUID As String, ByVal userState As Object)
            ' One delegate per operation is cached on the instance.
            If (Me.UpdateProductItemIsNotAdvancedNestOperationCompleted Is Nothing) Then
                Me.UpdateProductItemIsNotAdvancedNestOperationCompleted = AddressOf Me.OnUpdateProductItemIsNotAdvancedNestOperationCompleted
            End If
            ' Completion is posted back through the captured synchronization context.
            Me.InvokeAsync("UpdateProductItemIsNotAdvancedNest", New Object() {psGUID}, Me.UpdateProductItemIsNotAdvancedNestOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Adapts the untyped callback to the typed event.
        ''' </summary>
        Private Sub OnUpdateProductItemIsNotAdvancedNestOperationCompleted(ByVal arg As Object)
            ' Skips the event when no subscriber exists, dropping the result.
            If (Not (Me.UpdateProductItemIsNotAdvancedNestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The original user state is carried through, so the handler can tell overlapping
                ' calls apart when distinct states were passed.
                RaiseEvent UpdateProductItemIsNotAdvancedNestCompleted(Me, New UpdateProductItemIsNotAdvancedNestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertMaintRunMaster", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertMaintRunMaster(ByVal psMaintMaster As stMaintRunMaster) As stMaintRunMaster
            ' The whole stMaintRunMaster is sent as one parameter, serialized by the XML
            ' serializer from its public members.
            Dim results() As Object = Me.Invoke("InsertMaintRunMaster", New Object() {psMaintMaster})
            ' The returned stMaintRunMaster is a new object deserialized from the response, not
            ' the instance passed in. Values the service fills in or changes appear only on the
            ' returned object.
            Return CType(results(0),stMaintRunMaster)
        End Function
        
        '''<remarks/>
        Public Overloads Sub InsertMaintRunMasterAsync(ByVal psMaintMaster As stMaintRunMaster)
            ' Forwards with Nothing as the user state.
            Me.InsertMaintRunMasterAsync(psMaintMaster, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub InsertMaintRunMasterAsync(ByVal psMaintMaster As stMaintRunMaster, ByVal userState As Object)
            ' Lazy, one-time creation of this operation's completion delegate.
            If (Me.InsertMaintRunMasterOperationCompleted Is Nothing) Then
                Me.InsertMaintRunMasterOperationCompleted = AddressOf Me.OnInsertMaintRunMasterOperationCompleted
            End If
            ' The record is serialized when the request is sent. Changes made to psMaintMaster
            ' after this call are not guaranteed to be excluded from, or included in, the request.
            Me.InvokeAsync("InsertMaintRunMaster", New Object() {psMaintMaster}, Me.InsertMaintRunMasterOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for the async insert.
        ''' </summary>
        Private Sub OnInsertMaintRunMasterOperationCompleted(ByVal arg As Object)
            ' No subscriber means the inserted record returned by the service is discarded.
            If (Not (Me.InsertMaintRunMasterCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args carry the raw results, whose element 0 is the stMaintRunMaster
                ' returned by the service.
                RaiseEvent InsertMaintRunMasterCompleted(Me, New InsertMaintRunMasterCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateMaintRunMaster", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateMaintRunMaster(ByVal psMaintMaster As stMaintRunMaster) As stMaintRunMaster
            ' Same shape as the insert: the full record goes out and a full record comes back.
            Dim results() As Object = Me.Invoke("UpdateMaintRunMaster", New Object() {psMaintMaster})
            ' The caller should use this returned object rather than the one it sent if it needs
            ' the service's version of the record.
            Return CType(results(0),stMaintRunMaster)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateMaintRunMasterAsync(ByVal psMaintMaster As stMaintRunMaster)
            ' Delegates with Nothing as the user state.
            Me.UpdateMaintRunMasterAsync(psMaintMaster, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateMaintRunMasterAsync(ByVal psMaintMaster As stMaintRunMaster, ByVal userState As Object)
            ' Creates the callback only on the first async update.
            If (Me.UpdateMaintRunMasterOperationCompleted Is Nothing) Then
                Me.UpdateMaintRunMasterOperationCompleted = AddressOf Me.OnUpdateMaintRunMasterOperationCompleted
            End If
            ' Sends the update in the background; the outcome arrives only through the Completed
            ' event.
            Me.InvokeAsync("UpdateMaintRunMaster", New Object() {psMaintMaster}, Me.UpdateMaintRunMasterOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Routes completion of the async update to its typed event.
        ''' </summary>
        Private Sub OnUpdateMaintRunMasterOperationCompleted(ByVal arg As Object)
            ' Without a handler the response, including any error, is ignored.
            If (Not (Me.UpdateMaintRunMasterCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled are passed through unchanged for the handler to inspect.
                RaiseEvent UpdateMaintRunMasterCompleted(Me, New UpdateMaintRunMasterCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetMaintRunMaster", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetMaintRunMaster(ByVal psPrGUID As String) As stMaintRunMaster
            ' The lookup takes a single GUID string and returns a stMaintRunMaster deserialized
            ' from the response.
            Dim results() As Object = Me.Invoke("GetMaintRunMaster", New Object() {psPrGUID})
            ' Element 0 is the record returned by the service.
            Return CType(results(0),stMaintRunMaster)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetMaintRunMasterAsync(ByVal psPrGUID As String)
            ' Uses Nothing as the user state.
            Me.GetMaintRunMasterAsync(psPrGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetMaintRunMasterAsync(ByVal psPrGUID As String, ByVal userState As Object)
            ' Caches the callback on the first async lookup.
            If (Me.GetMaintRunMasterOperationCompleted Is Nothing) Then
                Me.GetMaintRunMasterOperationCompleted = AddressOf Me.OnGetMaintRunMasterOperationCompleted
            End If
            ' Runs the lookup without blocking the caller.
            Me.InvokeAsync("GetMaintRunMaster", New Object() {psPrGUID}, Me.GetMaintRunMasterOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for the async lookup.
        ''' </summary>
        Private Sub OnGetMaintRunMasterOperationCompleted(ByVal arg As Object)
            ' No subscriber means the fetched record is discarded.
            If (Not (Me.GetMaintRunMasterCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The record is reached through the typed args built from the raw results array.
                RaiseEvent GetMaintRunMasterCompleted(Me, New GetMaintRunMasterCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCurrentActiveMaintRunMaster", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCurrentActiveMaintRunMaster() As stMaintRunMaster
            ' New Object(-1) {} is a zero-length array (upper bound -1), so the request contains
            ' only the empty wrapper element and no arguments.
            Dim results() As Object = Me.Invoke("GetCurrentActiveMaintRunMaster", New Object(-1) {})
            ' Element 0 holds the record returned by the service.
            Return CType(results(0),stMaintRunMaster)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetCurrentActiveMaintRunMasterAsync()
            ' Parameterless short overload, which passes Nothing as the state.
            Me.GetCurrentActiveMaintRunMasterAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetCurrentActiveMaintRunMasterAsync(ByVal userState As Object)
            ' Lazy creation of this operation's callback delegate.
            If (Me.GetCurrentActiveMaintRunMasterOperationCompleted Is Nothing) Then
                Me.GetCurrentActiveMaintRunMasterOperationCompleted = AddressOf Me.OnGetCurrentActiveMaintRunMasterOperationCompleted
            End If
            ' Sends the same empty argument array as the synchronous version.
            Me.InvokeAsync("GetCurrentActiveMaintRunMaster", New Object(-1) {}, Me.GetCurrentActiveMaintRunMasterOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for the async parameterless call.
        ''' </summary>
        Private Sub OnGetCurrentActiveMaintRunMasterOperationCompleted(ByVal arg As Object)
            ' The result is dropped when no handler is attached.
            If (Not (Me.GetCurrentActiveMaintRunMasterCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args wrap the raw results and completion status.
                RaiseEvent GetCurrentActiveMaintRunMasterCompleted(Me, New GetCurrentActiveMaintRunMasterCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CloseMaintRunMaster", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CloseMaintRunMaster(ByVal psPrimGUID As String) As ReturnValue
            ' Sends the GUID and blocks until a ReturnValue comes back.
            Dim results() As Object = Me.Invoke("CloseMaintRunMaster", New Object() {psPrimGUID})
            ' Element 0 is the operation's return value.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CloseMaintRunMasterAsync(ByVal psPrimGUID As String)
            ' Forwards with Nothing as the state.
            Me.CloseMaintRunMasterAsync(psPrimGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CloseMaintRunMasterAsync(ByVal psPrimGUID As String, ByVal userState As Object)
            ' The delegate is created once and reused by later calls.
            If (Me.CloseMaintRunMasterOperationCompleted Is Nothing) Then
                Me.CloseMaintRunMasterOperationCompleted = AddressOf Me.OnCloseMaintRunMasterOperationCompleted
            End If
            ' Non-blocking version; the result arrives through the Completed event.
            Me.InvokeAsync("CloseMaintRunMaster", New Object() {psPrimGUID}, Me.CloseMaintRunMasterOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Adapts the untyped callback to the typed event for this operation.
        ''' </summary>
        Private Sub OnCloseMaintRunMasterOperationCompleted(ByVal arg As Object)
            ' Nothing is raised when no handler is subscribed.
            If (Not (Me.CloseMaintRunMasterCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error or Cancelled signal a failed or abandoned call to the handler.
                RaiseEvent CloseMaintRunMasterCompleted(Me, New CloseMaintRunMasterCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SetPopulatedStatusMaintRunMaster", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetPopulatedStatusMaintRunMaster(ByVal psPopulated As Boolean, ByVal psGUID As String) As ReturnValue
            ' The array order {psPopulated, psGUID} matches the parameter order of this method.
            ' Invoke pairs array entries with the method's parameters by position, so the two
            ' arrays here and in the async overload must stay in this order.
            Dim results() As Object = Me.Invoke("SetPopulatedStatusMaintRunMaster", New Object() {psPopulated, psGUID})
            ' Element 0 is the operation's return value.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SetPopulatedStatusMaintRunMasterAsync(ByVal psPopulated As Boolean, ByVal psGUID As String)
            ' Keeps the Boolean-then-GUID argument order when forwarding with Nothing as the
            ' state.
            Me.SetPopulatedStatusMaintRunMasterAsync(psPopulated, psGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetPopulatedStatusMaintRunMasterAsync(ByVal psPopulated As Boolean, ByVal psGUID As String, ByVal userState As Object)
            ' Lazy one-time creation of this operation's callback.
            If (Me.SetPopulatedStatusMaintRunMasterOperationCompleted Is Nothing) Then
                Me.SetPopulatedStatusMaintRunMasterOperationCompleted = AddressOf Me.OnSetPopulatedStatusMaintRunMasterOperationCompleted
            End If
            ' Same positional argument array as the synchronous call, sent without blocking.
            Me.InvokeAsync("SetPopulatedStatusMaintRunMaster", New Object() {psPopulated, psGUID}, Me.SetPopulatedStatusMaintRunMasterOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for the async status change.
        ''' </summary>
        Private Sub OnSetPopulatedStatusMaintRunMasterOperationCompleted(ByVal arg As Object)
            ' The result is ignored if no handler is attached.
            If (Not (Me.SetPopulatedStatusMaintRunMasterCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the raw completion data through to the typed args unchanged.
                RaiseEvent SetPopulatedStatusMaintRunMasterCompleted(Me, New SetPopulatedStatusMaintRunMasterCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteMaintRunMasterPopulation", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteMaintRunMasterPopulation(ByVal psMaintMasterGUID As String) As ReturnValue
            ' Sends the single GUID argument and waits for the reply.
            Dim results() As Object = Me.Invoke("DeleteMaintRunMasterPopulation", New Object() {psMaintMasterGUID})
            ' Element 0 is the operation's return value.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DeleteMaintRunMasterPopulationAsync(ByVal psMaintMasterGUID As String)
            ' Forwards with a Nothing user state.
            Me.DeleteMaintRunMasterPopulationAsync(psMaintMasterGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteMaintRunMasterPopulationAsync(ByVal psMaintMasterGUID As String, ByVal userState As Object)
            ' Caches the completion delegate on first use.
            If (Me.DeleteMaintRunMasterPopulationOperationCompleted Is Nothing) Then
                Me.DeleteMaintRunMasterPopulationOperationCompleted = AddressOf Me.OnDeleteMaintRunMasterPopulationOperationCompleted
            End If
            ' Background call; the outcome is reported only through the event.
            Me.InvokeAsync("DeleteMaintRunMasterPopulation", New Object() {psMaintMasterGUID}, Me.DeleteMaintRunMasterPopulationOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for the async call above.
        ''' </summary>
        Private Sub OnDeleteMaintRunMasterPopulationOperationCompleted(ByVal arg As Object)
            ' Without a subscriber, errors from this call go unseen.
            If (Not (Me.DeleteMaintRunMasterPopulationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Copies results, error, cancellation flag and user state into the typed args.
                RaiseEvent DeleteMaintRunMasterPopulationCompleted(Me, New DeleteMaintRunMasterPopulationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteMaintRunMaster", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteMaintRunMaster(ByVal psPrimGUID As String) As ReturnValue
            ' Blocking call taking one GUID string argument.
            Dim results() As Object = Me.Invoke("DeleteMaintRunMaster", New Object() {psPrimGUID})
            ' Element 0 is the operation's return value.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DeleteMaintRunMasterAsync(ByVal psPrimGUID As String)
            ' Delegates with Nothing as the state.
            Me.DeleteMaintRunMasterAsync(psPrimGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteMaintRunMasterAsync(ByVal psPrimGUID As String, ByVal userState As Object)
            ' The delegate is created once per client instance.
            If (Me.DeleteMaintRunMasterOperationCompleted Is Nothing) Then
                Me.DeleteMaintRunMasterOperationCompleted = AddressOf Me.OnDeleteMaintRunMasterOperationCompleted
            End If
            ' Sends the request asynchronously with the caller's state attached.
            Me.InvokeAsync("DeleteMaintRunMaster", New Object() {psPrimGUID}, Me.DeleteMaintRunMasterOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Adapts the base-class callback to this operation's typed event.
        ''' </summary>
        Private Sub OnDeleteMaintRunMasterOperationCompleted(ByVal arg As Object)
            ' Drops the completion when no handler exists.
            If (Not (Me.DeleteMaintRunMasterCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled tell the handler whether the call succeeded.
                RaiseEvent DeleteMaintRunMasterCompleted(Me, New DeleteMaintRunMasterCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/PopulateMaintRunMaster", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PopulateMaintRunMaster(ByVal psMaintMasterGUID As String, ByVal psEndDate As Date, ByVal psStartDate As Date) As ReturnValue
            ' The end date is placed before the start date, matching the signature. Because both
            ' are Date values and Invoke matches the array to parameters by position, reordering
            ' one list without the other would silently send the dates swapped rather than
            ' failing.
            Dim results() As Object = Me.Invoke("PopulateMaintRunMaster", New Object() {psMaintMasterGUID, psEndDate, psStartDate})
            ' Element 0 is the operation's return value.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub PopulateMaintRunMasterAsync(ByVal psMaintMasterGUID As String, ByVal psEndDate As Date, ByVal psStartDate As Date)
            ' Forwards the three arguments in the same end-then-start order, with Nothing as the
            ' state.
            Me.PopulateMaintRunMasterAsync(psMaintMasterGUID, psEndDate, psStartDate, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PopulateMaintRunMasterAsync(ByVal psMaintMasterGUID As String, ByVal psEndDate As Date, ByVal psStartDate As Date, ByVal userState As Object)
            ' Lazy, one-time creation of this operation's callback.
            If (Me.PopulateMaintRunMasterOperationCompleted Is Nothing) Then
                Me.PopulateMaintRunMasterOperationCompleted = AddressOf Me.OnPopulateMaintRunMasterOperationCompleted
            End If
            ' The argument array mirrors the synchronous call's order exactly.
            Me.InvokeAsync("PopulateMaintRunMaster", New Object() {psMaintMasterGUID, psEndDate, psStartDate}, Me.PopulateMaintRunMasterOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for the async population call.
        ''' </summary>
        Private Sub OnPopulateMaintRunMasterOperationCompleted(ByVal arg As Object)
            ' The result is discarded when nothing is subscribed.
            If (Not (Me.PopulateMaintRunMasterCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the raw results and completion status for subscribers.
                RaiseEvent PopulateMaintRunMasterCompleted(Me, New PopulateMaintRunMasterCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetFullMaintenanceReport", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFullMaintenanceReport() As ReturnValue
            ' Parameterless call; the zero-length array sends no arguments.
            Dim results() As Object = Me.Invoke("GetFullMaintenanceReport", New Object(-1) {})
            ' Element 0 is the operation's return value.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetFullMaintenanceReportAsync()
            ' Passes Nothing as the state.
            Me.GetFullMaintenanceReportAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetFullMaintenanceReportAsync(ByVal userState As Object)
            ' Creates the callback once and reuses it afterwards.
            If (Me.GetFullMaintenanceReportOperationCompleted Is Nothing) Then
                Me.GetFullMaintenanceReportOperationCompleted = AddressOf Me.OnGetFullMaintenanceReportOperationCompleted
            End If
            ' Sends the empty argument array without blocking.
            Me.InvokeAsync("GetFullMaintenanceReport", New Object(-1) {}, Me.GetFullMaintenanceReportOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for the async parameterless call.
        ''' </summary>
        Private Sub OnGetFullMaintenanceReportOperationCompleted(ByVal arg As Object)
            ' No subscriber means the result is dropped.
            If (Not (Me.GetFullMaintenanceReportCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Copies the raw completion data into the typed args.
                RaiseEvent GetFullMaintenanceReportCompleted(Me, New GetFullMaintenanceReportCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetFrank1", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFrank1(ByVal psEndDate As Date) As ReturnValue
            ' Sends one Date argument and blocks until the response arrives.
            Dim results() As Object = Me.Invoke("GetFrank1", New Object() {psEndDate})
            ' Element 0 is the operation's return value.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetFrank1Async(ByVal psEndDate As Date)
            ' Forwards the date with Nothing as the user state to the overload that also takes a
            ' state argument.
            Me.GetFrank1Async(psEndDate, Nothing)
        End Sub
        
    End Class
    
End Namespace
