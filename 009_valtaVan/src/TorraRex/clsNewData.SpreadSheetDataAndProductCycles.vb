' Exposes a set of remote SOAP operations on spreadsheet records and product cycles as local
' calls, most of them offered in a blocking form and an event-based form. A blocking method packs
' its arguments into an object array in the order of its own parameters, calls the inherited
' Invoke, and casts the first element of the returned array to the expected type. An asynchronous
' method lazily stores a completion callback in a per-operation field, hands the same arguments
' and a userState token to InvokeAsync, and returns at once. When the request finishes, that
' callback wraps the base class's InvokeCompletedEventArgs in a typed args object and raises the
' matching Completed event, but only if a handler is attached.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TorraRex
    
    Partial Public Class clsNewData
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        Public Overloads Sub GetLockLogAllExtendedDetailByAnchoredWrongLockAsync(ByVal psStartDate As Date, ByVal psEndDate As Date, ByVal userState As Object)
            ' The callback delegate is built once per client instance and then reused for every
            ' later call of this operation. Testing for Nothing instead of assigning on each call
            ' avoids a new delegate per request, and if the field were ever cleared it would
            ' simply be rebuilt here.
            If (Me.GetLockLogAllExtendedDetailByAnchoredWrongLockOperationCompleted Is Nothing) Then
                Me.GetLockLogAllExtendedDetailByAnchoredWrongLockOperationCompleted = AddressOf Me.OnGetLockLogAllExtendedDetailByAnchoredWrongLockOperationCompleted
            End If
            ' The dates are sent by position, start then end, and the XML serializer writes them
            ' as dateTime values, so their order in the array must match this method's parameter
            ' order. InvokeAsync returns immediately; a SOAP fault, timeout or network failure
            ' does not throw here but shows up later in the Error property of the completion
            ' arguments. The base class tracks pending calls by userState, so a non-Nothing token
            ' still in use by another pending call on this client is rejected.
            Me.InvokeAsync("GetLockLogAllExtendedDetailByAnchoredWrongLock", New Object() {psStartDate, psEndDate}, Me.GetLockLogAllExtendedDetailByAnchoredWrongLockOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Called by the base class when the request ends; arg is the InvokeCompletedEventArgs it
        ''' built. The call is posted through the synchronization context captured when the request
        ''' started, so in a UI application the event is raised on that UI thread.
        ''' </summary>
        Private Sub OnGetLockLogAllExtendedDetailByAnchoredWrongLockOperationCompleted(ByVal arg As Object)
            ' The test runs at completion time, so a handler attached after the request began but
            ' before it finished still gets the result. With no handler attached, the outcome,
            ' including any error, is dropped without notice.
            If (Not (Me.GetLockLogAllExtendedDetailByAnchoredWrongLockCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed on unchanged, so handlers
                ' should look at Error and Cancelled before reading any result.
                RaiseEvent GetLockLogAllExtendedDetailByAnchoredWrongLockCompleted(Me, New GetLockLogAllExtendedDetailByAnchoredWrongLockCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSpreadSheetData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSpreadSheetData(ByVal primGUID As String) As stSpreadSheetData
            ' Invoke blocks the calling thread until the response is parsed or the client's
            ' Timeout elapses. A SOAP fault returned by the service surfaces here as a
            ' SoapException. The single argument still goes in an array because the wrapped
            ' parameter style sends every parameter as a child element of one request element
            ' named after the operation.
            Dim results() As Object = Me.Invoke("GetSpreadSheetData", New Object() {primGUID})
            ' Element 0 holds the operation's return value. CType throws InvalidCastException if
            ' the deserialized object is not an stSpreadSheetData.
            Return CType(results(0),stSpreadSheetData)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetSpreadSheetDataAsync(ByVal primGUID As String)
            ' Passing Nothing as userState gives the request no token of its own. A caller running
            ' several of these requests at once can then tell the completions apart only by what
            ' they contain, not by UserState.
            Me.GetSpreadSheetDataAsync(primGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetSpreadSheetDataAsync(ByVal primGUID As String, ByVal userState As Object)
            ' The field is shared by both overloads of this operation, so it is initialized here
            ' whichever overload the caller used.
            If (Me.GetSpreadSheetDataOperationCompleted Is Nothing) Then
                Me.GetSpreadSheetDataOperationCompleted = AddressOf Me.OnGetSpreadSheetDataOperationCompleted
            End If
            ' The name string is looked up among this class's methods to find the SOAP action and
            ' message layout, which come from the attribute on GetSpreadSheetData. Renaming that
            ' function without changing this string would break the asynchronous path while the
            ' blocking path kept working.
            Me.InvokeAsync("GetSpreadSheetData", New Object() {primGUID}, Me.GetSpreadSheetDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSpreadSheetDataOperationCompleted(ByVal arg As Object)
            ' Compares the event's backing delegate with Nothing, which tells whether any handler
            ' is attached to GetSpreadSheetDataCompleted.
            If (Not (Me.GetSpreadSheetDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args carry the raw Results array together with the error, cancellation
                ' flag and caller token of this particular request.
                RaiseEvent GetSpreadSheetDataCompleted(Me, New GetSpreadSheetDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertSpreadSheetData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertSpreadSheetData(ByVal psProject As stSpreadSheetData) As stSpreadSheetData
            ' The whole stSpreadSheetData value is serialized as a single element of the request,
            ' and the reply is deserialized into a new object. Any field the service fills in
            ' appears only in the returned value, never in psProject, so callers must keep the
            ' return value.
            Dim results() As Object = Me.Invoke("InsertSpreadSheetData", New Object() {psProject})
            Return CType(results(0),stSpreadSheetData)
        End Function
        
        '''<remarks/>
        Public Overloads Sub InsertSpreadSheetDataAsync(ByVal psProject As stSpreadSheetData)
            ' Forwards with no token; the completion can then be matched to its request only by
            ' its contents.
            Me.InsertSpreadSheetDataAsync(psProject, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub InsertSpreadSheetDataAsync(ByVal psProject As stSpreadSheetData, ByVal userState As Object)
            ' Same lazy, once-per-instance setup of the completion delegate as for the other
            ' operations; the delegate is kept for later inserts.
            If (Me.InsertSpreadSheetDataOperationCompleted Is Nothing) Then
                Me.InsertSpreadSheetDataOperationCompleted = AddressOf Me.OnInsertSpreadSheetDataOperationCompleted
            End If
            ' The record is queued for sending as it stands at this moment; the operation string
            ' must equal the name of the blocking InsertSpreadSheetData so that the same SOAP
            ' metadata is used.
            Me.InvokeAsync("InsertSpreadSheetData", New Object() {psProject}, Me.InsertSpreadSheetDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertSpreadSheetDataOperationCompleted(ByVal arg As Object)
            ' If no handler is attached to InsertSpreadSheetDataCompleted, an insert that failed
            ' on the service side goes unreported.
            If (Not (Me.InsertSpreadSheetDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args are created fresh on each completion, so handlers may keep them
                ' without later requests overwriting their contents.
                RaiseEvent InsertSpreadSheetDataCompleted(Me, New InsertSpreadSheetDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EditSpreadSheetData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EditSpreadSheetData(ByVal psSpreadSheetData As stSpreadSheetData) As stSpreadSheetData
            ' Same shape as InsertSpreadSheetData, but the request goes to the EditSpreadSheetData
            ' operation; the two differ only in their operation names, so a wrong name string
            ' would send an edit as an insert or the reverse.
            Dim results() As Object = Me.Invoke("EditSpreadSheetData", New Object() {psSpreadSheetData})
            ' The reply is a new stSpreadSheetData that reflects the service's result rather than
            ' the argument that was sent.
            Return CType(results(0),stSpreadSheetData)
        End Function
        
        '''<remarks/>
        Public Overloads Sub EditSpreadSheetDataAsync(ByVal psSpreadSheetData As stSpreadSheetData)
            ' Forwards to the full overload with no caller token.
            Me.EditSpreadSheetDataAsync(psSpreadSheetData, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub EditSpreadSheetDataAsync(ByVal psSpreadSheetData As stSpreadSheetData, ByVal userState As Object)
            ' The delegate is stored in a field rather than created per call, so all edit requests
            ' on this client share one callback.
            If (Me.EditSpreadSheetDataOperationCompleted Is Nothing) Then
                Me.EditSpreadSheetDataOperationCompleted = AddressOf Me.OnEditSpreadSheetDataOperationCompleted
            End If
            ' Arguments, callback and token are handed over together; the callback below runs
            ' later, once for each request.
            Me.InvokeAsync("EditSpreadSheetData", New Object() {psSpreadSheetData}, Me.EditSpreadSheetDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnEditSpreadSheetDataOperationCompleted(ByVal arg As Object)
            ' The check happens when the request completes, not when it was sent.
            If (Not (Me.EditSpreadSheetDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the base class's outcome through without interpreting it; any success or
                ' failure reported by the service lies in the Results or Error it carries.
                RaiseEvent EditSpreadSheetDataCompleted(Me, New EditSpreadSheetDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSpreadSheetDataByCust", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSpreadSheetDataByCust(ByVal psCustGUID As String) As ReturnValue
            ' Unlike the single-record getter, this operation returns a ReturnValue rather than an
            ' stSpreadSheetData, so its result is read through whatever ReturnValue holds.
            Dim results() As Object = Me.Invoke("GetSpreadSheetDataByCust", New Object() {psCustGUID})
            ' CType throws InvalidCastException if the deserialized reply is not a ReturnValue.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetSpreadSheetDataByCustAsync(ByVal psCustGUID As String)
            ' Uses Nothing as the token, as the other short overloads do.
            Me.GetSpreadSheetDataByCustAsync(psCustGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetSpreadSheetDataByCustAsync(ByVal psCustGUID As String, ByVal userState As Object)
            ' Built on first use and reused by every later request of this operation.
            If (Me.GetSpreadSheetDataByCustOperationCompleted Is Nothing) Then
                Me.GetSpreadSheetDataByCustOperationCompleted = AddressOf Me.OnGetSpreadSheetDataByCustOperationCompleted
            End If
            ' The customer identifier is the only element of the wrapped request.
            Me.InvokeAsync("GetSpreadSheetDataByCust", New Object() {psCustGUID}, Me.GetSpreadSheetDataByCustOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSpreadSheetDataByCustOperationCompleted(ByVal arg As Object)
            ' With nothing subscribed, the reply is discarded.
            If (Not (Me.GetSpreadSheetDataByCustCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args are built from the four values of the base class's completion
                ' arguments.
                RaiseEvent GetSpreadSheetDataByCustCompleted(Me, New GetSpreadSheetDataByCustCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSpreadSheetDataUnAssigned", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSpreadSheetDataUnAssigned() As ReturnValue
            ' New Object(-1) {} builds a zero-length array (its upper bound is -1), which is how
            ' an operation with no parameters is invoked; the request element is then sent with no
            ' children.
            Dim results() As Object = Me.Invoke("GetSpreadSheetDataUnAssigned", New Object(-1) {})
            ' The value comes back wrapped in a ReturnValue, like the other list queries here.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetSpreadSheetDataUnAssignedAsync()
            ' The parameterless form only adds a Nothing token.
            Me.GetSpreadSheetDataUnAssignedAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetSpreadSheetDataUnAssignedAsync(ByVal userState As Object)
            ' The delegate is stored per operation, so this field is separate from the ones used
            ' by the assigned and all-records queries.
            If (Me.GetSpreadSheetDataUnAssignedOperationCompleted Is Nothing) Then
                Me.GetSpreadSheetDataUnAssignedOperationCompleted = AddressOf Me.OnGetSpreadSheetDataUnAssignedOperationCompleted
            End If
            ' The same empty argument array as the blocking call is used, since the operation
            ' takes no parameters.
            Me.InvokeAsync("GetSpreadSheetDataUnAssigned", New Object(-1) {}, Me.GetSpreadSheetDataUnAssignedOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSpreadSheetDataUnAssignedOperationCompleted(ByVal arg As Object)
            ' Skipped entirely when no handler is attached to
            ' GetSpreadSheetDataUnAssignedCompleted.
            If (Not (Me.GetSpreadSheetDataUnAssignedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised on the context captured at the start of the request, as for the other
                ' events.
                RaiseEvent GetSpreadSheetDataUnAssignedCompleted(Me, New GetSpreadSheetDataUnAssignedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteSpreadSheetData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteSpreadSheetData(ByVal psProjectID As String) As ReturnValue
            ' The single string identifier is the whole request; the service's verdict comes back
            ' as a ReturnValue.
            Dim results() As Object = Me.Invoke("DeleteSpreadSheetData", New Object() {psProjectID})
            ' Element 0 is cast to ReturnValue; InvalidCastException is thrown if the reply holds
            ' any other type.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DeleteSpreadSheetDataAsync(ByVal psProjectID As String)
            ' No token, so a delete cannot be cancelled or matched by UserState.
            Me.DeleteSpreadSheetDataAsync(psProjectID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteSpreadSheetDataAsync(ByVal psProjectID As String, ByVal userState As Object)
            ' Initialized once and shared by every delete request on this client.
            If (Me.DeleteSpreadSheetDataOperationCompleted Is Nothing) Then
                Me.DeleteSpreadSheetDataOperationCompleted = AddressOf Me.OnDeleteSpreadSheetDataOperationCompleted
            End If
            ' Any failure of the delete arrives only through the completion event, never as an
            ' exception at this point.
            Me.InvokeAsync("DeleteSpreadSheetData", New Object() {psProjectID}, Me.DeleteSpreadSheetDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteSpreadSheetDataOperationCompleted(ByVal arg As Object)
            ' A delete whose completion nobody handles leaves the caller with no sign of success
            ' or failure.
            If (Not (Me.DeleteSpreadSheetDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args carry the ReturnValue reply inside Results, unchanged.
                RaiseEvent DeleteSpreadSheetDataCompleted(Me, New DeleteSpreadSheetDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSpreadSheetDataAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSpreadSheetDataAll() As ReturnValue
            ' Takes no parameters, so it sends the same empty argument array as the other
            ' parameterless queries.
            Dim results() As Object = Me.Invoke("GetSpreadSheetDataAll", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetSpreadSheetDataAllAsync()
            ' Adds the Nothing token and forwards.
            Me.GetSpreadSheetDataAllAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetSpreadSheetDataAllAsync(ByVal userState As Object)
            ' Kept apart from the fields of the other list queries, so their completions never
            ' cross over.
            If (Me.GetSpreadSheetDataAllOperationCompleted Is Nothing) Then
                Me.GetSpreadSheetDataAllOperationCompleted = AddressOf Me.OnGetSpreadSheetDataAllOperationCompleted
            End If
            ' The operation string selects the metadata of GetSpreadSheetDataAll and must stay
            ' identical to that method's name.
            Me.InvokeAsync("GetSpreadSheetDataAll", New Object(-1) {}, Me.GetSpreadSheetDataAllOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSpreadSheetDataAllOperationCompleted(ByVal arg As Object)
            ' Checked once per completion.
            If (Not (Me.GetSpreadSheetDataAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised once per completed request.
                RaiseEvent GetSpreadSheetDataAllCompleted(Me, New GetSpreadSheetDataAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateSpreadSheetDataRecStatus", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateSpreadSheetDataRecStatus(ByVal psGUID As String, ByVal ProdRec As Boolean, ByVal AnestRec As Boolean, ByVal psCustGUID As String) As ReturnValue
            ' The array must list psGUID, ProdRec, AnestRec and psCustGUID in the order of this
            ' method's parameters, because the serializer maps array positions to the parameter
            ' elements declared by the signature. The Booleans are boxed into the array, so
            ' swapping ProdRec and AnestRec would compile but send each flag in the other's
            ' element.
            Dim results() As Object = Me.Invoke("UpdateSpreadSheetDataRecStatus", New Object() {psGUID, ProdRec, AnestRec, psCustGUID})
            ' The status outcome is read from a ReturnValue, like the other update and delete
            ' operations.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateSpreadSheetDataRecStatusAsync(ByVal psGUID As String, ByVal ProdRec As Boolean, ByVal AnestRec As Boolean, ByVal psCustGUID As String)
            ' Forwards all four values in unchanged order, with Nothing as the token.
            Me.UpdateSpreadSheetDataRecStatusAsync(psGUID, ProdRec, AnestRec, psCustGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateSpreadSheetDataRecStatusAsync(ByVal psGUID As String, ByVal ProdRec As Boolean, ByVal AnestRec As Boolean, ByVal psCustGUID As String, ByVal userState As Object)
            ' Created once and reused for every status update on this client.
            If (Me.UpdateSpreadSheetDataRecStatusOperationCompleted Is Nothing) Then
                Me.UpdateSpreadSheetDataRecStatusOperationCompleted = AddressOf Me.OnUpdateSpreadSheetDataRecStatusOperationCompleted
            End If
            ' Carries the same four values in the same order as the blocking call; a change to the
            ' parameter list must be made in all three methods.
            Me.InvokeAsync("UpdateSpreadSheetDataRecStatus", New Object() {psGUID, ProdRec, AnestRec, psCustGUID}, Me.UpdateSpreadSheetDataRecStatusOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateSpreadSheetDataRecStatusOperationCompleted(ByVal arg As Object)
            ' When no handler is attached, a status update that failed on the service side goes
            ' unreported.
            If (Not (Me.UpdateSpreadSheetDataRecStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args receive the base class's outcome unchanged.
                RaiseEvent UpdateSpreadSheetDataRecStatusCompleted(Me, New UpdateSpreadSheetDataRecStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSpreadSheetDataAssigned", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSpreadSheetDataAssigned() As ReturnValue
            ' A parameterless query sent with an empty argument array.
            Dim results() As Object = Me.Invoke("GetSpreadSheetDataAssigned", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetSpreadSheetDataAssignedAsync()
            ' Forwards with a Nothing token.
            Me.GetSpreadSheetDataAssignedAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetSpreadSheetDataAssignedAsync(ByVal userState As Object)
            ' Same lazy delegate setup as for the other operations.
            If (Me.GetSpreadSheetDataAssignedOperationCompleted Is Nothing) Then
                Me.GetSpreadSheetDataAssignedOperationCompleted = AddressOf Me.OnGetSpreadSheetDataAssignedOperationCompleted
            End If
            ' The string must match GetSpreadSheetDataAssigned exactly so that its SOAP attribute
            ' is the one used.
            Me.InvokeAsync("GetSpreadSheetDataAssigned", New Object(-1) {}, Me.GetSpreadSheetDataAssignedOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSpreadSheetDataAssignedOperationCompleted(ByVal arg As Object)
            ' The completion is dropped when there is no subscriber.
            If (Not (Me.GetSpreadSheetDataAssignedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results still holds the ReturnValue as element 0 of the array.
                RaiseEvent GetSpreadSheetDataAssignedCompleted(Me, New GetSpreadSheetDataAssignedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateSpreadSheetDataMarkAsValid", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateSpreadSheetDataMarkAsValid(ByVal psGUID As String) As ReturnValue
            ' This method and UpdateSpreadSheetDataMarkAsNotValid have the same signature and
            ' differ only in the operation name. A copied name string here would silently send the
            ' opposite operation.
            Dim results() As Object = Me.Invoke("UpdateSpreadSheetDataMarkAsValid", New Object() {psGUID})
            ' The reply is cast to ReturnValue; an unexpected type throws InvalidCastException.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateSpreadSheetDataMarkAsValidAsync(ByVal psGUID As String)
            ' Forwards with no token.
            Me.UpdateSpreadSheetDataMarkAsValidAsync(psGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateSpreadSheetDataMarkAsValidAsync(ByVal psGUID As String, ByVal userState As Object)
            ' This field is separate from the not-valid operation's field, so the two completions
            ' cannot be confused.
            If (Me.UpdateSpreadSheetDataMarkAsValidOperationCompleted Is Nothing) Then
                Me.UpdateSpreadSheetDataMarkAsValidOperationCompleted = AddressOf Me.OnUpdateSpreadSheetDataMarkAsValidOperationCompleted
            End If
            ' The name string, not the method being called, decides which operation the service
            ' receives.
            Me.InvokeAsync("UpdateSpreadSheetDataMarkAsValid", New Object() {psGUID}, Me.UpdateSpreadSheetDataMarkAsValidOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateSpreadSheetDataMarkAsValidOperationCompleted(ByVal arg As Object)
            ' Checked at completion time.
            If (Not (Me.UpdateSpreadSheetDataMarkAsValidCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised through the captured context with the base class's outcome.
                RaiseEvent UpdateSpreadSheetDataMarkAsValidCompleted(Me, New UpdateSpreadSheetDataMarkAsValidCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateSpreadSheetDataMarkAsNotValid", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateSpreadSheetDataMarkAsNotValid(ByVal psGUID As String) As ReturnValue
            ' The mirror of UpdateSpreadSheetDataMarkAsValid; only the operation name sent to the
            ' service differs.
            Dim results() As Object = Me.Invoke("UpdateSpreadSheetDataMarkAsNotValid", New Object() {psGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateSpreadSheetDataMarkAsNotValidAsync(ByVal psGUID As String)
            ' Forwards with a Nothing token.
            Me.UpdateSpreadSheetDataMarkAsNotValidAsync(psGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateSpreadSheetDataMarkAsNotValidAsync(ByVal psGUID As String, ByVal userState As Object)
            ' Initialized on first use and reused afterwards.
            If (Me.UpdateSpreadSheetDataMarkAsNotValidOperationCompleted Is Nothing) Then
                Me.UpdateSpreadSheetDataMarkAsNotValidOperationCompleted = AddressOf Me.OnUpdateSpreadSheetDataMarkAsNotValidOperationCompleted
            End If
            ' Must name UpdateSpreadSheetDataMarkAsNotValid; using the valid operation's name here
            ' would send the opposite request.
            Me.InvokeAsync("UpdateSpreadSheetDataMarkAsNotValid", New Object() {psGUID}, Me.UpdateSpreadSheetDataMarkAsNotValidOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateSpreadSheetDataMarkAsNotValidOperationCompleted(ByVal arg As Object)
            ' Nothing is raised when no handler is attached.
            If (Not (Me.UpdateSpreadSheetDataMarkAsNotValidCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args wrap the ReturnValue reply unchanged.
                RaiseEvent UpdateSpreadSheetDataMarkAsNotValidCompleted(Me, New UpdateSpreadSheetDataMarkAsNotValidCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertProductCycle", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertProductCycle(ByVal psProductCycleData As stProductCycle) As stProductCycle
            ' The whole stProductCycle is sent as one element, and a new stProductCycle is built
            ' from the reply; values the service sets are found only in the return value.
            Dim results() As Object = Me.Invoke("InsertProductCycle", New Object() {psProductCycleData})
            ' Throws InvalidCastException if element 0 is not an stProductCycle.
            Return CType(results(0),stProductCycle)
        End Function
        
        '''<remarks/>
        Public Overloads Sub InsertProductCycleAsync(ByVal psProductCycleData As stProductCycle)
            ' No token is supplied for this insert.
            Me.InsertProductCycleAsync(psProductCycleData, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub InsertProductCycleAsync(ByVal psProductCycleData As stProductCycle, ByVal userState As Object)
            ' Created once per client and shared by every product-cycle insert.
            If (Me.InsertProductCycleOperationCompleted Is Nothing) Then
                Me.InsertProductCycleOperationCompleted = AddressOf Me.OnInsertProductCycleOperationCompleted
            End If
            ' The record is serialized when the request is sent, not at this call, so changing it
            ' before the request goes out may change what is sent.
            Me.InvokeAsync("InsertProductCycle", New Object() {psProductCycleData}, Me.InsertProductCycleOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertProductCycleOperationCompleted(ByVal arg As Object)
            ' The completion is dropped if no handler is attached.
            If (Not (Me.InsertProductCycleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes Results, Error, Cancelled and UserState through unchanged.
                RaiseEvent InsertProductCycleCompleted(Me, New InsertProductCycleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateProductCycle", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateProductCycle(ByVal psProductCycleData As stProductCycle) As stProductCycle
            ' Same message shape as InsertProductCycle; only the operation name differs, so the
            ' name string is what tells an update from an insert.
            Dim results() As Object = Me.Invoke("UpdateProductCycle", New Object() {psProductCycleData})
            ' The returned stProductCycle is a new object built from the reply.
            Return CType(results(0),stProductCycle)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateProductCycleAsync(ByVal psProductCycleData As stProductCycle)
            ' Forwards with a Nothing token.
            Me.UpdateProductCycleAsync(psProductCycleData, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateProductCycleAsync(ByVal psProductCycleData As stProductCycle, ByVal userState As Object)
            ' A field of its own, separate from the insert's, so insert and update completions
            ' raise different events.
            If (Me.UpdateProductCycleOperationCompleted Is Nothing) Then
                Me.UpdateProductCycleOperationCompleted = AddressOf Me.OnUpdateProductCycleOperationCompleted
            End If
            ' Errors show up only in the completion event's Error property.
            Me.InvokeAsync("UpdateProductCycle", New Object() {psProductCycleData}, Me.UpdateProductCycleOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateProductCycleOperationCompleted(ByVal arg As Object)
            ' Checked once per finished request.
            If (Not (Me.UpdateProductCycleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised with the base class's outcome, unchanged.
                RaiseEvent UpdateProductCycleCompleted(Me, New UpdateProductCycleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProductCycleData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProductCycleData(ByVal psPrGUID As String) As stProductCycle
            ' The one string argument is the whole request; the reply is deserialized into an
            ' stProductCycle.
            Dim results() As Object = Me.Invoke("GetProductCycleData", New Object() {psPrGUID})
            ' CType throws InvalidCastException if element 0 holds any other type.
            Return CType(results(0),stProductCycle)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProductCycleDataAsync(ByVal psPrGUID As String)
            ' Forwards with no token.
            Me.GetProductCycleDataAsync(psPrGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProductCycleDataAsync(ByVal psPrGUID As String, ByVal userState As Object)
            ' Built on first use and kept for later reads.
            If (Me.GetProductCycleDataOperationCompleted Is Nothing) Then
                Me.GetProductCycleDataOperationCompleted = AddressOf Me.OnGetProductCycleDataOperationCompleted
            End If
            ' The string must equal GetProductCycleData so that the same SOAP action is used.
            Me.InvokeAsync("GetProductCycleData", New Object() {psPrGUID}, Me.GetProductCycleDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProductCycleDataOperationCompleted(ByVal arg As Object)
            ' A read nobody handles is discarded.
            If (Not (Me.GetProductCycleDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args hold the raw Results array, with the stProductCycle reply as
                ' element 0.
                RaiseEvent GetProductCycleDataCompleted(Me, New GetProductCycleDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProductCycleListAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProductCycleListAll() As ReturnValue
            ' A parameterless list query, returned as a ReturnValue like the spreadsheet list
            ' queries.
            Dim results() As Object = Me.Invoke("GetProductCycleListAll", New Object(-1) {})
            ' Element 0 is cast to ReturnValue.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProductCycleListAllAsync()
            ' Forwards with a Nothing token.
            Me.GetProductCycleListAllAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProductCycleListAllAsync(ByVal userState As Object)
            ' Same once-per-instance delegate setup.
            If (Me.GetProductCycleListAllOperationCompleted Is Nothing) Then
                Me.GetProductCycleListAllOperationCompleted = AddressOf Me.OnGetProductCycleListAllOperationCompleted
            End If
            ' Sends the empty argument array under the GetProductCycleListAll name.
            Me.InvokeAsync("GetProductCycleListAll", New Object(-1) {}, Me.GetProductCycleListAllOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProductCycleListAllOperationCompleted(ByVal arg As Object)
            ' Checked at completion time.
            If (Not (Me.GetProductCycleListAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised once per completed list request.
                RaiseEvent GetProductCycleListAllCompleted(Me, New GetProductCycleListAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProductCycleListPopulateCombo", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProductCycleListPopulateCombo() As ReturnValue
            ' Takes no parameters and returns a ReturnValue; it sends a zero-length argument array
            ' like the other parameterless calls.
            Dim results() As Object = Me.Invoke("GetProductCycleListPopulateCombo", New Object(-1) {})
            ' Throws InvalidCastException if the reply is not a ReturnValue.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProductCycleListPopulateComboAsync()
            ' Supplies Nothing as the token, so concurrent requests of this operation cannot be
            ' told apart by UserState.
            Me.GetProductCycleListPopulateComboAsync(Nothing)
        End Sub
        
    End Class
    
End Namespace
