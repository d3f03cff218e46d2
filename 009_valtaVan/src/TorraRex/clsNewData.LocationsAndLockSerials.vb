' Exposes web operations on locations, lock serials and product list items as methods of a
' SoapHttpClientProtocol proxy. Every operation follows one pattern: a blocking method passes its
' arguments to Invoke and casts the first element of the returned array, while a pair of Async
' overloads starts the same call with InvokeAsync and later routes the outcome through a private
' callback that raises a Completed event. The callback delegate for each operation is held in a
' field, created on the first async call and reused after that. The operation name strings given
' to Invoke and InvokeAsync must match the names of the methods carrying the SOAP attributes,
' because the base class finds each call's serialization metadata by that name.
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
        Public Overloads Sub EditLocationAsync(ByVal psLocation As stLocations)
            ' Passing Nothing as the user state leaves the completion handler no way to tell this
            ' call apart from another EditLocation call still in flight. Use the two-argument
            ' overload when calls may overlap.
            Me.EditLocationAsync(psLocation, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub EditLocationAsync(ByVal psLocation As stLocations, ByVal userState As Object)
            ' The callback is built on the first async call and then stored, so later EditLocation
            ' async calls reuse the same delegate instead of creating a new one each time.
            If (Me.EditLocationOperationCompleted Is Nothing) Then
                Me.EditLocationOperationCompleted = AddressOf Me.OnEditLocationOperationCompleted
            End If
            ' The argument array must list values in the web method's parameter order. userState
            ' is not sent to the server; it comes back unchanged as the completion event's
            ' UserState.
            Me.InvokeAsync("EditLocation", New Object() {psLocation}, Me.EditLocationOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' InvokeAsync calls this when the request finishes. The base class passes an
        ''' InvokeCompletedEventArgs typed as Object, which is why the cast below is needed. The
        ''' call is normally marshalled back to the synchronization context that was current when
        ''' the async call started, such as a UI thread.
        ''' </summary>
        Private Sub OnEditLocationOperationCompleted(ByVal arg As Object)
            ' EditLocationCompletedEvent is the hidden backing field of the EditLocationCompleted
            ' event. It is Nothing while no handler is attached, and in that case the outcome,
            ' including any error, is dropped without notice.
            If (Not (Me.EditLocationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A fault or transport failure arrives here in Error rather than as an exception
                ' thrown to whoever called EditLocationAsync, so handlers must check Error and
                ' Cancelled before using the results.
                RaiseEvent EditLocationCompleted(Me, New EditLocationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetLocationsByCustomer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLocationsByCustomer(ByVal psCustGUID As String) As ReturnValue
            ' Invoke blocks the calling thread until the response arrives. Because the parameter
            ' style is Wrapped, psCustGUID is serialized inside an element named after the
            ' operation, in the tempuri.org request namespace. A SOAP fault from the server is
            ' raised here as an exception.
            Dim results() As Object = Me.Invoke("GetLocationsByCustomer", New Object() {psCustGUID})
            ' Invoke returns the operation's return value as element 0 of the results array. Any
            ' out or ByRef values would follow it, and this operation has none.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetLocationsByCustomerAsync(ByVal psCustGUID As String)
            ' This is a convenience overload that starts the call with no user state and leaves
            ' correlation to the caller.
            Me.GetLocationsByCustomerAsync(psCustGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetLocationsByCustomerAsync(ByVal psCustGUID As String, ByVal userState As Object)
            ' The delegate is created lazily here in the same way as for the other operations, so
            ' no completion callback exists until the first GetLocationsByCustomer async call.
            If (Me.GetLocationsByCustomerOperationCompleted Is Nothing) Then
                Me.GetLocationsByCustomerOperationCompleted = AddressOf Me.OnGetLocationsByCustomerOperationCompleted
            End If
            ' InvokeAsync returns right away. The result is delivered only through
            ' OnGetLocationsByCustomerOperationCompleted and the GetLocationsByCustomerCompleted
            ' event.
            Me.InvokeAsync("GetLocationsByCustomer", New Object() {psCustGUID}, Me.GetLocationsByCustomerOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetLocationsByCustomerOperationCompleted(ByVal arg As Object)
            ' With no subscriber attached, the returned ReturnValue is never surfaced, so a
            ' handler must be attached before the call completes to receive it.
            If (Not (Me.GetLocationsByCustomerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw Results array is passed on whole. The typed event args class decides how
                ' it exposes element 0 to the handler.
                RaiseEvent GetLocationsByCustomerCompleted(Me, New GetLocationsByCustomerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetLocationsAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLocationsAll() As ReturnValue
            ' New Object(-1) {} declares an array whose upper bound is -1, which means it has zero
            ' elements. That matches GetLocationsAll taking no parameters, so the wrapped request
            ' element is sent empty.
            Dim results() As Object = Me.Invoke("GetLocationsAll", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetLocationsAllAsync()
            ' Forwards to the userState overload with Nothing, as the other single-call overloads
            ' do.
            Me.GetLocationsAllAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetLocationsAllAsync(ByVal userState As Object)
            ' This field is separate from the per-operation fields used by the other calls, so
            ' each operation's callback routes to its own completion event.
            If (Me.GetLocationsAllOperationCompleted Is Nothing) Then
                Me.GetLocationsAllOperationCompleted = AddressOf Me.OnGetLocationsAllOperationCompleted
            End If
            ' The same empty argument array is used here as in the blocking GetLocationsAll,
            ' because both must describe the same parameterless web method.
            Me.InvokeAsync("GetLocationsAll", New Object(-1) {}, Me.GetLocationsAllOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetLocationsAllOperationCompleted(ByVal arg As Object)
            ' The handler check happens when the call completes, not when it starts, so a handler
            ' attached after GetLocationsAllAsync is called but before the response arrives still
            ' receives the result.
            If (Not (Me.GetLocationsAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetLocationsAllCompleted(Me, New GetLocationsAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteLocation", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub DeleteLocation(ByVal psLocationGUID As String)
            ' DeleteLocation is a Sub, so the results array returned by Invoke is ignored. Success
            ' is signalled only by the call returning without an exception.
            Me.Invoke("DeleteLocation", New Object() {psLocationGUID})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteLocationAsync(ByVal psLocationGUID As String)
            ' No user state is attached, so concurrent DeleteLocation calls cannot be told apart
            ' in the completion handler.
            Me.DeleteLocationAsync(psLocationGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteLocationAsync(ByVal psLocationGUID As String, ByVal userState As Object)
            ' The delegate is created once and then reused for every later DeleteLocationAsync
            ' call on this proxy.
            If (Me.DeleteLocationOperationCompleted Is Nothing) Then
                Me.DeleteLocationOperationCompleted = AddressOf Me.OnDeleteLocationOperationCompleted
            End If
            ' psLocationGUID is the only value sent. The server response carries no return value
            ' for the completion path to pass on.
            Me.InvokeAsync("DeleteLocation", New Object() {psLocationGUID}, Me.DeleteLocationOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteLocationOperationCompleted(ByVal arg As Object)
            ' Checks whether any handler is attached to DeleteLocationCompleted before building
            ' event args.
            If (Not (Me.DeleteLocationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Because the web method returns nothing, this uses the plain
                ' AsyncCompletedEventArgs. It carries the error, the cancellation flag and the
                ' user state, but has no result property, and invokeArgs.Results is not forwarded.
                RaiseEvent DeleteLocationCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetLockSerialData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLockSerialData(ByVal primGUID As String) As stLockSerial
            ' primGUID is sent as the single wrapped parameter. Unlike the list queries, this
            ' operation is declared to return one stLockSerial rather than a ReturnValue.
            Dim results() As Object = Me.Invoke("GetLockSerialData", New Object() {primGUID})
            ' The first result is cast to stLockSerial, so any change to the server's declared
            ' return type would fail at this cast.
            Return CType(results(0),stLockSerial)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetLockSerialDataAsync(ByVal primGUID As String)
            ' Starts the lookup with no user state.
            Me.GetLockSerialDataAsync(primGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetLockSerialDataAsync(ByVal primGUID As String, ByVal userState As Object)
            ' The delegate is created on the first GetLockSerialDataAsync call and shared by later
            ' ones.
            If (Me.GetLockSerialDataOperationCompleted Is Nothing) Then
                Me.GetLockSerialDataOperationCompleted = AddressOf Me.OnGetLockSerialDataOperationCompleted
            End If
            ' The argument and operation name mirror the blocking GetLockSerialData, so both paths
            ' send identical requests.
            Me.InvokeAsync("GetLockSerialData", New Object() {primGUID}, Me.GetLockSerialDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetLockSerialDataOperationCompleted(ByVal arg As Object)
            ' Completion is reported only if GetLockSerialDataCompleted has at least one handler.
            If (Not (Me.GetLockSerialDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args receive the full Results array together with Error, Cancelled and
                ' UserState from the finished call.
                RaiseEvent GetLockSerialDataCompleted(Me, New GetLockSerialDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertLockSerial", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertLockSerial(ByVal psLockSerial As stLockSerial) As stLockSerial
            ' The whole psLockSerial object is serialized into the request, and the response is
            ' deserialized into a new stLockSerial. Anything the server changes is therefore
            ' visible only in the returned object, not in the argument the caller passed.
            Dim results() As Object = Me.Invoke("InsertLockSerial", New Object() {psLockSerial})
            ' The returned stLockSerial comes from element 0 of the results array, as with the
            ' other single-value operations.
            Return CType(results(0),stLockSerial)
        End Function
        
        '''<remarks/>
        Public Overloads Sub InsertLockSerialAsync(ByVal psLockSerial As stLockSerial)
            ' Passes Nothing for the user state, so the handler receives UserState = Nothing.
            Me.InsertLockSerialAsync(psLockSerial, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub InsertLockSerialAsync(ByVal psLockSerial As stLockSerial, ByVal userState As Object)
            ' This is the first-use setup of the InsertLockSerial completion callback.
            If (Me.InsertLockSerialOperationCompleted Is Nothing) Then
                Me.InsertLockSerialOperationCompleted = AddressOf Me.OnInsertLockSerialOperationCompleted
            End If
            ' The stLockSerial is serialized at the time of sending, so edits made to psLockSerial
            ' after this call may or may not be included depending on when serialization happens.
            ' Treat the object as in use until completion.
            Me.InvokeAsync("InsertLockSerial", New Object() {psLockSerial}, Me.InsertLockSerialOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertLockSerialOperationCompleted(ByVal arg As Object)
            ' No handler means the inserted record returned by the server is discarded.
            If (Not (Me.InsertLockSerialCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The outcome is wrapped in InsertLockSerialCompletedEventArgs for the
                ' InsertLockSerialCompleted event.
                RaiseEvent InsertLockSerialCompleted(Me, New InsertLockSerialCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EditlockSerial", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EditlockSerial(ByVal psLockSerial As stLockSerial) As stLockSerial
            ' The operation name keeps the lowercase l of EditlockSerial. It must match the method
            ' name exactly, because that string is how the base class locates the SOAP metadata
            ' declared above.
            Dim results() As Object = Me.Invoke("EditlockSerial", New Object() {psLockSerial})
            ' The edited record comes back as a fresh stLockSerial taken from element 0.
            Return CType(results(0),stLockSerial)
        End Function
        
        '''<remarks/>
        Public Overloads Sub EditlockSerialAsync(ByVal psLockSerial As stLockSerial)
            ' Forwards to the userState overload with Nothing.
            Me.EditlockSerialAsync(psLockSerial, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub EditlockSerialAsync(ByVal psLockSerial As stLockSerial, ByVal userState As Object)
            ' Creates and caches the callback for the EditlockSerial operation, spelled exactly as
            ' the method name.
            If (Me.EditlockSerialOperationCompleted Is Nothing) Then
                Me.EditlockSerialOperationCompleted = AddressOf Me.OnEditlockSerialOperationCompleted
            End If
            ' The name string here must match the one used by the blocking EditlockSerial. A
            ' mismatch would make InvokeAsync fail to find the method.
            Me.InvokeAsync("EditlockSerial", New Object() {psLockSerial}, Me.EditlockSerialOperationCompleted, userState)
        End Sub
        
        Private Sub OnEditlockSerialOperationCompleted(ByVal arg As Object)
            ' Skips raising the event when no handler is attached to EditlockSerialCompleted.
            If (Not (Me.EditlockSerialCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed through unchanged to
                ' EditlockSerialCompletedEventArgs.
                RaiseEvent EditlockSerialCompleted(Me, New EditlockSerialCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetLockSerialByCustomerDistinct", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLockSerialByCustomerDistinct(ByVal psCustGUID As String) As ReturnValue
            ' psCustGUID is the only input. Whatever the server returns is cast to ReturnValue,
            ' the same container type used by GetLockSerialByCustomer.
            Dim results() As Object = Me.Invoke("GetLockSerialByCustomerDistinct", New Object() {psCustGUID})
            ' Takes element 0 of the results as the ReturnValue.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetLockSerialByCustomerDistinctAsync(ByVal psCustGUID As String)
            ' Starts the distinct query without a user state.
            Me.GetLockSerialByCustomerDistinctAsync(psCustGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetLockSerialByCustomerDistinctAsync(ByVal psCustGUID As String, ByVal userState As Object)
            ' Creates the callback for this operation on the first async call.
            If (Me.GetLockSerialByCustomerDistinctOperationCompleted Is Nothing) Then
                Me.GetLockSerialByCustomerDistinctOperationCompleted = AddressOf Me.OnGetLockSerialByCustomerDistinctOperationCompleted
            End If
            ' The request is identical to the blocking form, sending only psCustGUID.
            Me.InvokeAsync("GetLockSerialByCustomerDistinct", New Object() {psCustGUID}, Me.GetLockSerialByCustomerDistinctOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetLockSerialByCustomerDistinctOperationCompleted(ByVal arg As Object)
            ' The result is raised only to attached handlers.
            If (Not (Me.GetLockSerialByCustomerDistinctCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Builds GetLockSerialByCustomerDistinctCompletedEventArgs from the finished
                ' call's data.
                RaiseEvent GetLockSerialByCustomerDistinctCompleted(Me, New GetLockSerialByCustomerDistinctCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetLockSerialByCustomer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLockSerialByCustomer(ByVal psCustGUID As String) As ReturnValue
            ' This sends the same single customer argument as the Distinct variant. The two
            ' operations differ only in the server-side method they name.
            Dim results() As Object = Me.Invoke("GetLockSerialByCustomer", New Object() {psCustGUID})
            ' The first result element is returned as the ReturnValue.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetLockSerialByCustomerAsync(ByVal psCustGUID As String)
            ' Forwards with Nothing as the user state.
            Me.GetLockSerialByCustomerAsync(psCustGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetLockSerialByCustomerAsync(ByVal psCustGUID As String, ByVal userState As Object)
            ' Lazily assigns the shared completion delegate for GetLockSerialByCustomer.
            If (Me.GetLockSerialByCustomerOperationCompleted Is Nothing) Then
                Me.GetLockSerialByCustomerOperationCompleted = AddressOf Me.OnGetLockSerialByCustomerOperationCompleted
            End If
            ' InvokeAsync returns right away, and the result comes back only through
            ' GetLockSerialByCustomerCompleted.
            Me.InvokeAsync("GetLockSerialByCustomer", New Object() {psCustGUID}, Me.GetLockSerialByCustomerOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetLockSerialByCustomerOperationCompleted(ByVal arg As Object)
            ' Checks the event's backing field before building any event args.
            If (Not (Me.GetLockSerialByCustomerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The wrapped args expose the server's ReturnValue along with the error and
                ' cancellation state.
                RaiseEvent GetLockSerialByCustomerCompleted(Me, New GetLockSerialByCustomerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetLockSerialBySerial", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLockSerialBySerial(ByVal psSerial As String) As stLockSerial
            ' psSerial is sent as the lookup key, and the result is a single stLockSerial rather
            ' than a ReturnValue list.
            Dim results() As Object = Me.Invoke("GetLockSerialBySerial", New Object() {psSerial})
            ' The first result element is cast to stLockSerial.
            Return CType(results(0),stLockSerial)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetLockSerialBySerialAsync(ByVal psSerial As String)
            ' Starts the serial lookup with no user state.
            Me.GetLockSerialBySerialAsync(psSerial, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetLockSerialBySerialAsync(ByVal psSerial As String, ByVal userState As Object)
            ' Creates the callback for GetLockSerialBySerial once and reuses it afterwards.
            If (Me.GetLockSerialBySerialOperationCompleted Is Nothing) Then
                Me.GetLockSerialBySerialOperationCompleted = AddressOf Me.OnGetLockSerialBySerialOperationCompleted
            End If
            ' Sends psSerial under the same operation name used by the blocking lookup.
            Me.InvokeAsync("GetLockSerialBySerial", New Object() {psSerial}, Me.GetLockSerialBySerialOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetLockSerialBySerialOperationCompleted(ByVal arg As Object)
            ' The outcome is dropped when GetLockSerialBySerialCompleted has no subscribers.
            If (Not (Me.GetLockSerialBySerialCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the call's results and status to GetLockSerialBySerialCompletedEventArgs.
                RaiseEvent GetLockSerialBySerialCompleted(Me, New GetLockSerialBySerialCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Lock_Serial_CleanUpSerialNumber", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Lock_Serial_CleanUpSerialNumber(ByVal psSerial As String) As ReturnValue
            ' Only psSerial is sent. Any processing of the serial happens on the server, and this
            ' method passes through whatever ReturnValue comes back.
            Dim results() As Object = Me.Invoke("Lock_Serial_CleanUpSerialNumber", New Object() {psSerial})
            ' Element 0 of the results holds the ReturnValue.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub Lock_Serial_CleanUpSerialNumberAsync(ByVal psSerial As String)
            ' Forwards to the overload with a user state, passing Nothing.
            Me.Lock_Serial_CleanUpSerialNumberAsync(psSerial, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub Lock_Serial_CleanUpSerialNumberAsync(ByVal psSerial As String, ByVal userState As Object)
            ' Assigns the completion delegate on the first use of this async operation.
            If (Me.Lock_Serial_CleanUpSerialNumberOperationCompleted Is Nothing) Then
                Me.Lock_Serial_CleanUpSerialNumberOperationCompleted = AddressOf Me.OnLock_Serial_CleanUpSerialNumberOperationCompleted
            End If
            ' The operation name, with its underscores, must match the method name
            ' Lock_Serial_CleanUpSerialNumber exactly.
            Me.InvokeAsync("Lock_Serial_CleanUpSerialNumber", New Object() {psSerial}, Me.Lock_Serial_CleanUpSerialNumberOperationCompleted, userState)
        End Sub
        
        Private Sub OnLock_Serial_CleanUpSerialNumberOperationCompleted(ByVal arg As Object)
            ' Raises the event only if Lock_Serial_CleanUpSerialNumberCompleted has a handler.
            If (Not (Me.Lock_Serial_CleanUpSerialNumberCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the results and status in
                ' Lock_Serial_CleanUpSerialNumberCompletedEventArgs.
                RaiseEvent Lock_Serial_CleanUpSerialNumberCompleted(Me, New Lock_Serial_CleanUpSerialNumberCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DoesLockSerialExist", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DoesLockSerialExist(ByVal psSerial As String) As ReturnValue
            ' The existence check returns a ReturnValue rather than a Boolean, so callers must
            ' read the answer from that object.
            Dim results() As Object = Me.Invoke("DoesLockSerialExist", New Object() {psSerial})
            ' The ReturnValue is taken from element 0 of the response.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DoesLockSerialExistAsync(ByVal psSerial As String)
            ' Starts the existence check with Nothing as the user state.
            Me.DoesLockSerialExistAsync(psSerial, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DoesLockSerialExistAsync(ByVal psSerial As String, ByVal userState As Object)
            ' Creates the DoesLockSerialExist callback once and keeps it.
            If (Me.DoesLockSerialExistOperationCompleted Is Nothing) Then
                Me.DoesLockSerialExistOperationCompleted = AddressOf Me.OnDoesLockSerialExistOperationCompleted
            End If
            ' Sends psSerial without blocking. The answer arrives through
            ' DoesLockSerialExistCompleted.
            Me.InvokeAsync("DoesLockSerialExist", New Object() {psSerial}, Me.DoesLockSerialExistOperationCompleted, userState)
        End Sub
        
        Private Sub OnDoesLockSerialExistOperationCompleted(ByVal arg As Object)
            ' With no handler attached, the existence result is not delivered anywhere.
            If (Not (Me.DoesLockSerialExistCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Builds DoesLockSerialExistCompletedEventArgs from the completion data.
                RaiseEvent DoesLockSerialExistCompleted(Me, New DoesLockSerialExistCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteLockSerial", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteLockSerial(ByVal psRemoteAuthGUID As String) As ReturnValue
            ' psRemoteAuthGUID is the only identifier sent. Unlike DeleteLocation, this delete
            ' returns the server's reply as a ReturnValue instead of discarding it.
            Dim results() As Object = Me.Invoke("DeleteLockSerial", New Object() {psRemoteAuthGUID})
            ' The server's ReturnValue is element 0 of the results.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DeleteLockSerialAsync(ByVal psRemoteAuthGUID As String)
            ' Forwards with no user state.
            Me.DeleteLockSerialAsync(psRemoteAuthGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteLockSerialAsync(ByVal psRemoteAuthGUID As String, ByVal userState As Object)
            ' Initialises the shared delegate for DeleteLockSerial on the first async call.
            If (Me.DeleteLockSerialOperationCompleted Is Nothing) Then
                Me.DeleteLockSerialOperationCompleted = AddressOf Me.OnDeleteLockSerialOperationCompleted
            End If
            ' Sends psRemoteAuthGUID in a one-element array, just as the blocking DeleteLockSerial
            ' does.
            Me.InvokeAsync("DeleteLockSerial", New Object() {psRemoteAuthGUID}, Me.DeleteLockSerialOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteLockSerialOperationCompleted(ByVal arg As Object)
            ' The reply is surfaced only when DeleteLockSerialCompleted has subscribers.
            If (Not (Me.DeleteLockSerialCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Unlike the DeleteLocation path, this one uses typed args that carry Results,
                ' because the operation returns a value.
                RaiseEvent DeleteLockSerialCompleted(Me, New DeleteLockSerialCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetLockSerialByCustomerUnAssigned", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLockSerialByCustomerUnAssigned(ByVal psCustGUID As String, ByVal psprimGUID As String) As ReturnValue
            ' Two arguments are sent in the order psCustGUID, psprimGUID. The Wrapped style names
            ' each element after the parameter at that position, so swapping them would send each
            ' value under the other's name.
            Dim results() As Object = Me.Invoke("GetLockSerialByCustomerUnAssigned", New Object() {psCustGUID, psprimGUID})
            ' The ReturnValue is read from element 0.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetLockSerialByCustomerUnAssignedAsync(ByVal psCustGUID As String, ByVal psprimGUID As String)
            ' Passes both identifiers through unchanged and adds Nothing as the user state.
            Me.GetLockSerialByCustomerUnAssignedAsync(psCustGUID, psprimGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetLockSerialByCustomerUnAssignedAsync(ByVal psCustGUID As String, ByVal psprimGUID As String, ByVal userState As Object)
            ' Creates the GetLockSerialByCustomerUnAssigned callback once and reuses it.
            If (Me.GetLockSerialByCustomerUnAssignedOperationCompleted Is Nothing) Then
                Me.GetLockSerialByCustomerUnAssignedOperationCompleted = AddressOf Me.OnGetLockSerialByCustomerUnAssignedOperationCompleted
            End If
            ' The array order must match the blocking form, customer first and then psprimGUID.
            Me.InvokeAsync("GetLockSerialByCustomerUnAssigned", New Object() {psCustGUID, psprimGUID}, Me.GetLockSerialByCustomerUnAssignedOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetLockSerialByCustomerUnAssignedOperationCompleted(ByVal arg As Object)
            ' Skips raising the event when it has no handler.
            If (Not (Me.GetLockSerialByCustomerUnAssignedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the completion data in
                ' GetLockSerialByCustomerUnAssignedCompletedEventArgs.
                RaiseEvent GetLockSerialByCustomerUnAssignedCompleted(Me, New GetLockSerialByCustomerUnAssignedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetLockSerialAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLockSerialAll() As ReturnValue
            ' Sends a zero-length argument array because this query takes no parameters.
            Dim results() As Object = Me.Invoke("GetLockSerialAll", New Object(-1) {})
            ' The full result set comes back inside the single ReturnValue in element 0.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetLockSerialAllAsync()
            ' Starts the unfiltered query with no user state.
            Me.GetLockSerialAllAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetLockSerialAllAsync(ByVal userState As Object)
            ' Sets up the GetLockSerialAll callback on the first async call.
            If (Me.GetLockSerialAllOperationCompleted Is Nothing) Then
                Me.GetLockSerialAllOperationCompleted = AddressOf Me.OnGetLockSerialAllOperationCompleted
            End If
            ' Uses the same empty argument array as the blocking call.
            Me.InvokeAsync("GetLockSerialAll", New Object(-1) {}, Me.GetLockSerialAllOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetLockSerialAllOperationCompleted(ByVal arg As Object)
            ' Results are delivered only to attached handlers.
            If (Not (Me.GetLockSerialAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the full completion data to GetLockSerialAllCompletedEventArgs.
                RaiseEvent GetLockSerialAllCompleted(Me, New GetLockSerialAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetLockSerialAllDistinct", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLockSerialAllDistinct() As ReturnValue
            ' This is the parameterless counterpart of GetLockSerialByCustomerDistinct, also sent
            ' with an empty argument array.
            Dim results() As Object = Me.Invoke("GetLockSerialAllDistinct", New Object(-1) {})
            ' Element 0 holds the ReturnValue.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetLockSerialAllDistinctAsync()
            ' Forwards with Nothing as the user state.
            Me.GetLockSerialAllDistinctAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetLockSerialAllDistinctAsync(ByVal userState As Object)
            ' Creates the GetLockSerialAllDistinct callback once and caches it.
            If (Me.GetLockSerialAllDistinctOperationCompleted Is Nothing) Then
                Me.GetLockSerialAllDistinctOperationCompleted = AddressOf Me.OnGetLockSerialAllDistinctOperationCompleted
            End If
            ' Sends no arguments, and the name string must match the method name exactly.
            Me.InvokeAsync("GetLockSerialAllDistinct", New Object(-1) {}, Me.GetLockSerialAllDistinctOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetLockSerialAllDistinctOperationCompleted(ByVal arg As Object)
            ' When no handler is attached, the completion is not reported.
            If (Not (Me.GetLockSerialAllDistinctCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the completion data in GetLockSerialAllDistinctCompletedEventArgs.
                RaiseEvent GetLockSerialAllDistinctCompleted(Me, New GetLockSerialAllDistinctCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdatelockSerialWithProductSerial", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdatelockSerialWithProductSerial(ByVal psLockGUID As String, ByVal psSerialGUID As String) As ReturnValue
            ' Sends psLockGUID first and psSerialGUID second. Position decides which parameter
            ' element each value is written into, so the two GUID strings must not be swapped.
            Dim results() As Object = Me.Invoke("UpdatelockSerialWithProductSerial", New Object() {psLockGUID, psSerialGUID})
            ' The ReturnValue is read from element 0.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdatelockSerialWithProductSerialAsync(ByVal psLockGUID As String, ByVal psSerialGUID As String)
            ' Keeps the two GUIDs in the same order and adds Nothing as the user state.
            Me.UpdatelockSerialWithProductSerialAsync(psLockGUID, psSerialGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdatelockSerialWithProductSerialAsync(ByVal psLockGUID As String, ByVal psSerialGUID As String, ByVal userState As Object)
            ' Creates the callback for UpdatelockSerialWithProductSerial on first use. Note the
            ' lowercase l, which matches the method name.
            If (Me.UpdatelockSerialWithProductSerialOperationCompleted Is Nothing) Then
                Me.UpdatelockSerialWithProductSerialOperationCompleted = AddressOf Me.OnUpdatelockSerialWithProductSerialOperationCompleted
            End If
            ' The argument order must match the blocking UpdatelockSerialWithProductSerial.
            Me.InvokeAsync("UpdatelockSerialWithProductSerial", New Object() {psLockGUID, psSerialGUID}, Me.UpdatelockSerialWithProductSerialOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdatelockSerialWithProductSerialOperationCompleted(ByVal arg As Object)
            ' Raises UpdatelockSerialWithProductSerialCompleted only when it has a handler.
            If (Not (Me.UpdatelockSerialWithProductSerialCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the results, error, cancellation flag and user state on to the typed
                ' event args.
                RaiseEvent UpdatelockSerialWithProductSerialCompleted(Me, New UpdatelockSerialWithProductSerialCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertProductListItem", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertProductListItem(ByVal psProductlist As stProductList) As stProductList
            ' The stProductList is serialized whole into the request. Any values the server
            ' assigns appear only in the object returned, not in psProductlist.
            Dim results() As Object = Me.Invoke("InsertProductListItem", New Object() {psProductlist})
            ' The inserted item comes back as the stProductList in element 0 of the results.
            Return CType(results(0),stProductList)
        End Function
        
    End Class
    
End Namespace
