' Client-side calls for a SOAP web service handling product list items, installed software
' records, customer email addresses and user to-do lists, added to clsNewData as part of a partial
' class built on SoapHttpClientProtocol. Each operation has a blocking method that sends the
' request through Invoke and casts the first element of the returned array. It also has a pair of
' Async overloads; the one without userState forwards Nothing to the other. The full overload
' caches a callback delegate in a per-operation field and hands the arguments, callback and
' userState to InvokeAsync, and a private On...Completed handler later raises the matching
' Completed event. The string passed to Invoke and InvokeAsync must match the method name on this
' class, because the base class looks up the SOAP metadata by that name.
Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TorraRex
    
    Partial Public Class clsNewData
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Document/literal, wrapped: the request body is one element named after the operation,
        ''' with each parameter as a child element named after the parameter, so psGUID travels as
        ''' an element of that name. The first attribute argument is sent as the SOAPAction header.
        ''' Every blocking method below carries the same attribute shape, and only the action name
        ''' differs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteProductListItem", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteProductListItem(ByVal psGUID As String) As ReturnValue
            ' Invoke blocks until the reply is read and returns the response values as an object
            ' array. A SOAP fault or transport failure surfaces here as an exception, not as a
            ' ReturnValue.
            Dim results() As Object = Me.Invoke("DeleteProductListItem", New Object() {psGUID})
            ' Element 0 holds the operation's return value. CType throws InvalidCastException if
            ' the deserialized object is not a ReturnValue.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Convenience overload: with userState left as Nothing, a Completed handler cannot tell
        ''' this call apart from any other started the same way.
        ''' </summary>
        Public Overloads Sub DeleteProductListItemAsync(ByVal psGUID As String)
            Me.DeleteProductListItemAsync(psGUID, Nothing)
        End Sub
        
        Public Overloads Sub DeleteProductListItemAsync(ByVal psGUID As String, ByVal userState As Object)
            ' The delegate is created on first use and cached in the field, so later calls reuse
            ' the same callback instead of allocating one per call.
            If (Me.DeleteProductListItemOperationCompleted Is Nothing) Then
                Me.DeleteProductListItemOperationCompleted = AddressOf Me.OnDeleteProductListItemOperationCompleted
            End If
            ' InvokeAsync returns at once. When the call finishes, the base class calls the cached
            ' delegate with an InvokeCompletedEventArgs. userState comes back unchanged in those
            ' args, and it is the value CancelAsync takes to cancel this pending call.
            Me.InvokeAsync("DeleteProductListItem", New Object() {psGUID}, Me.DeleteProductListItemOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for the asynchronous delete. arg is typed Object only to fit the
        ''' delegate signature; the base class passes an InvokeCompletedEventArgs, which the cast
        ''' below relies on.
        ''' </summary>
        Private Sub OnDeleteProductListItemOperationCompleted(ByVal arg As Object)
            ' DeleteProductListItemCompletedEvent is the hidden backing field VB creates for the
            ' DeleteProductListItemCompleted event. When nobody has subscribed, this test is false
            ' and the reply, including any error, is dropped without notice.
            If (Not (Me.DeleteProductListItemCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed through as received, so a
                ' failed call reaches subscribers as an Error on the args rather than as a thrown
                ' exception.
                RaiseEvent DeleteProductListItemCompleted(Me, New DeleteProductListItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same wrapped literal shape as DeleteProductListItem, but the only argument is psSOWName
        ''' rather than a GUID, serialized as a child element of that name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteProductListItembySOW", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteProductListItembySOW(ByVal psSOWName As String) As ReturnValue
            Dim results() As Object = Me.Invoke("DeleteProductListItembySOW", New Object() {psSOWName})
            ' As in the other ReturnValue calls, a reply whose first element is not a ReturnValue
            ' makes this cast throw.
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub DeleteProductListItembySOWAsync(ByVal psSOWName As String)
            ' Passing Nothing keeps this overload's behaviour identical to the two-argument form,
            ' minus the ability to correlate or cancel by state.
            Me.DeleteProductListItembySOWAsync(psSOWName, Nothing)
        End Sub
        
        Public Overloads Sub DeleteProductListItembySOWAsync(ByVal psSOWName As String, ByVal userState As Object)
            ' Per-operation cache: each operation has its own delegate field, so the callbacks of
            ' different operations never share a field.
            If (Me.DeleteProductListItembySOWOperationCompleted Is Nothing) Then
                Me.DeleteProductListItembySOWOperationCompleted = AddressOf Me.OnDeleteProductListItembySOWOperationCompleted
            End If
            ' The single-element argument array must match the one parameter of the blocking
            ' method in position and meaning.
            Me.InvokeAsync("DeleteProductListItembySOW", New Object() {psSOWName}, Me.DeleteProductListItembySOWOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteProductListItembySOWOperationCompleted(ByVal arg As Object)
            ' The event is raised only if a handler is attached at the moment the reply arrives,
            ' not when the call started.
            If (Not (Me.DeleteProductListItembySOWCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteProductListItembySOWCompleted(Me, New DeleteProductListItembySOWCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes and returns a whole stInstalledSoftwareData. The argument is serialized into the
        ''' request, and the reply is deserialized into a new instance. The returned value is
        ''' therefore a separate object from the one passed in, and callers who want the stored
        ''' state should keep the returned one.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateInstalledSoftwareData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateInstalledSoftwareData(ByVal psInstalledSoftwareData As stInstalledSoftwareData) As stInstalledSoftwareData
            ' One-element argument array; the service sees it as a single child element named
            ' psInstalledSoftwareData.
            Dim results() As Object = Me.Invoke("UpdateInstalledSoftwareData", New Object() {psInstalledSoftwareData})
            ' Casts to stInstalledSoftwareData rather than ReturnValue, because this operation
            ' echoes the record type back.
            Return CType(results(0),stInstalledSoftwareData)
        End Function
        
        Public Overloads Sub UpdateInstalledSoftwareDataAsync(ByVal psInstalledSoftwareData As stInstalledSoftwareData)
            ' Forwards to the stateful overload with Nothing as userState.
            Me.UpdateInstalledSoftwareDataAsync(psInstalledSoftwareData, Nothing)
        End Sub
        
        Public Overloads Sub UpdateInstalledSoftwareDataAsync(ByVal psInstalledSoftwareData As stInstalledSoftwareData, ByVal userState As Object)
            ' Same lazy delegate caching as the other operations; the field is filled on the first
            ' asynchronous update and reused after that.
            If (Me.UpdateInstalledSoftwareDataOperationCompleted Is Nothing) Then
                Me.UpdateInstalledSoftwareDataOperationCompleted = AddressOf Me.OnUpdateInstalledSoftwareDataOperationCompleted
            End If
            ' The record object is captured in the argument array when the call starts. Reading it
            ' back from the Completed event args yields the deserialized reply, not the object
            ' sent.
            Me.InvokeAsync("UpdateInstalledSoftwareData", New Object() {psInstalledSoftwareData}, Me.UpdateInstalledSoftwareDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateInstalledSoftwareDataOperationCompleted(ByVal arg As Object)
            ' Without a subscriber, the updated record returned by the service is lost; nothing
            ' else stores it.
            If (Not (Me.UpdateInstalledSoftwareDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateInstalledSoftwareDataCompleted(Me, New UpdateInstalledSoftwareDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Parameterless operation: the wrapper element in the request is sent with no child
        ''' elements.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetAllInstalledSoftwareData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAllInstalledSoftwareData() As ReturnValue
            ' New Object(-1) {} is a zero-length array (upper bound -1), which is how an operation
            ' with no parameters is invoked.
            Dim results() As Object = Me.Invoke("GetAllInstalledSoftwareData", New Object(-1) {})
            ' The whole set comes back inside one ReturnValue rather than as an array of
            ' stInstalledSoftwareData.
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetAllInstalledSoftwareDataAsync()
            ' Two of these started together without userState both carry Nothing, so their
            ' completions cannot be matched to their calls.
            Me.GetAllInstalledSoftwareDataAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetAllInstalledSoftwareDataAsync(ByVal userState As Object)
            If (Me.GetAllInstalledSoftwareDataOperationCompleted Is Nothing) Then
                Me.GetAllInstalledSoftwareDataOperationCompleted = AddressOf Me.OnGetAllInstalledSoftwareDataOperationCompleted
            End If
            ' Same empty argument array as the blocking call; only the callback and userState are
            ' added.
            Me.InvokeAsync("GetAllInstalledSoftwareData", New Object(-1) {}, Me.GetAllInstalledSoftwareDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAllInstalledSoftwareDataOperationCompleted(ByVal arg As Object)
            ' The handler casts arg only after confirming a subscriber exists, so unobserved
            ' completions cost no allocation of event args.
            If (Not (Me.GetAllInstalledSoftwareDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAllInstalledSoftwareDataCompleted(Me, New GetAllInstalledSoftwareDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Unlike the other deletes, this operation has no return value, so success is shown only
        ''' by Invoke finishing without throwing.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteInstalledSoftwareData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub DeleteInstalledSoftwareData(ByVal psGUID As String)
            ' The array Invoke returns is discarded because there is no return value to read from
            ' it.
            Me.Invoke("DeleteInstalledSoftwareData", New Object() {psGUID})
        End Sub
        
        Public Overloads Sub DeleteInstalledSoftwareDataAsync(ByVal psGUID As String)
            ' Forwards with Nothing as userState, as the other short overloads do.
            Me.DeleteInstalledSoftwareDataAsync(psGUID, Nothing)
        End Sub
        
        Public Overloads Sub DeleteInstalledSoftwareDataAsync(ByVal psGUID As String, ByVal userState As Object)
            If (Me.DeleteInstalledSoftwareDataOperationCompleted Is Nothing) Then
                Me.DeleteInstalledSoftwareDataOperationCompleted = AddressOf Me.OnDeleteInstalledSoftwareDataOperationCompleted
            End If
            ' The GUID is the only argument; the callback and userState follow the same pattern as
            ' the operations with results.
            Me.InvokeAsync("DeleteInstalledSoftwareData", New Object() {psGUID}, Me.DeleteInstalledSoftwareDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteInstalledSoftwareDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteInstalledSoftwareDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' With no result to carry, plain AsyncCompletedEventArgs is used, and subscribers
                ' receive only Error, Cancelled and UserState.
                RaiseEvent DeleteInstalledSoftwareDataCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Fetches one stInstalledSoftwareData by primGUID. GetAllInstalledSoftwareData instead
        ''' wraps its records in a ReturnValue.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetInstalledSoftwareData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetInstalledSoftwareData(ByVal primGUID As String) As stInstalledSoftwareData
            Dim results() As Object = Me.Invoke("GetInstalledSoftwareData", New Object() {primGUID})
            ' Casts element 0 to stInstalledSoftwareData; a reply of another type makes the cast
            ' throw.
            Return CType(results(0),stInstalledSoftwareData)
        End Function
        
        Public Overloads Sub GetInstalledSoftwareDataAsync(ByVal primGUID As String)
            Me.GetInstalledSoftwareDataAsync(primGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetInstalledSoftwareDataAsync(ByVal primGUID As String, ByVal userState As Object)
            ' Lazy creation of this operation's callback delegate; the field is shared by every
            ' asynchronous call of this operation on the same instance.
            If (Me.GetInstalledSoftwareDataOperationCompleted Is Nothing) Then
                Me.GetInstalledSoftwareDataOperationCompleted = AddressOf Me.OnGetInstalledSoftwareDataOperationCompleted
            End If
            ' primGUID is the sole element of the argument array and is sent as a child element
            ' named primGUID.
            Me.InvokeAsync("GetInstalledSoftwareData", New Object() {primGUID}, Me.GetInstalledSoftwareDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetInstalledSoftwareDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetInstalledSoftwareDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetInstalledSoftwareDataCompleted(Me, New GetInstalledSoftwareDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Looks up one stCustomerEmails by primGUID. GetCustEmailAddressByCustomer, keyed by
        ''' psCustGUID, returns a ReturnValue instead.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCustEmailAddress", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCustEmailAddress(ByVal primGUID As String) As stCustomerEmails
            Dim results() As Object = Me.Invoke("GetCustEmailAddress", New Object() {primGUID})
            ' Element 0 must deserialize to stCustomerEmails or the cast throws.
            Return CType(results(0),stCustomerEmails)
        End Function
        
        Public Overloads Sub GetCustEmailAddressAsync(ByVal primGUID As String)
            Me.GetCustEmailAddressAsync(primGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetCustEmailAddressAsync(ByVal primGUID As String, ByVal userState As Object)
            ' Same pattern: the delegate is stored once per instance, then passed to every later
            ' InvokeAsync of this operation.
            If (Me.GetCustEmailAddressOperationCompleted Is Nothing) Then
                Me.GetCustEmailAddressOperationCompleted = AddressOf Me.OnGetCustEmailAddressOperationCompleted
            End If
            ' The completion handler receives this call's userState back, so callers running
            ' several lookups at once should pass a distinct state per call to tell replies apart.
            Me.InvokeAsync("GetCustEmailAddress", New Object() {primGUID}, Me.GetCustEmailAddressOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetCustEmailAddressOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCustEmailAddressCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCustEmailAddressCompleted(Me, New GetCustEmailAddressCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a whole stCustomerEmails and receives one back. The returned object is a fresh
        ''' deserialized instance, so callers should keep it rather than the argument.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertCustEmailAddress", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertCustEmailAddress(ByVal psEmailAddress As stCustomerEmails) As stCustomerEmails
            Dim results() As Object = Me.Invoke("InsertCustEmailAddress", New Object() {psEmailAddress})
            ' Cast to stCustomerEmails, the same type as the argument.
            Return CType(results(0),stCustomerEmails)
        End Function
        
        Public Overloads Sub InsertCustEmailAddressAsync(ByVal psEmailAddress As stCustomerEmails)
            Me.InsertCustEmailAddressAsync(psEmailAddress, Nothing)
        End Sub
        
        Public Overloads Sub InsertCustEmailAddressAsync(ByVal psEmailAddress As stCustomerEmails, ByVal userState As Object)
            ' Delegate field specific to the insert operation, created on first use.
            If (Me.InsertCustEmailAddressOperationCompleted Is Nothing) Then
                Me.InsertCustEmailAddressOperationCompleted = AddressOf Me.OnInsertCustEmailAddressOperationCompleted
            End If
            ' The record is wrapped in a one-element array that the base class serializes as
            ' psEmailAddress.
            Me.InvokeAsync("InsertCustEmailAddress", New Object() {psEmailAddress}, Me.InsertCustEmailAddressOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertCustEmailAddressOperationCompleted(ByVal arg As Object)
            ' Skips raising when no handler is attached, so the inserted record returned by the
            ' service is then discarded.
            If (Not (Me.InsertCustEmailAddressCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertCustEmailAddressCompleted(Me, New InsertCustEmailAddressCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Two string parameters, each sent as its own child element named after the parameter.
        ''' Unlike InsertCustEmailAddress, only the GUID and the new address travel, not a whole
        ''' record.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EditCustEmailAddress", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EditCustEmailAddress(ByVal psGUID As String, ByVal psEmailAddress As String) As stCustomerEmails
            ' The array order must match the parameter order, psGUID first then psEmailAddress.
            ' Because both are String, swapping them compiles but sends each value under the wrong
            ' element.
            Dim results() As Object = Me.Invoke("EditCustEmailAddress", New Object() {psGUID, psEmailAddress})
            ' The reply is a full stCustomerEmails, although only two strings were sent.
            Return CType(results(0),stCustomerEmails)
        End Function
        
        Public Overloads Sub EditCustEmailAddressAsync(ByVal psGUID As String, ByVal psEmailAddress As String)
            ' Forwards both strings in the same order, adding Nothing as userState.
            Me.EditCustEmailAddressAsync(psGUID, psEmailAddress, Nothing)
        End Sub
        
        Public Overloads Sub EditCustEmailAddressAsync(ByVal psGUID As String, ByVal psEmailAddress As String, ByVal userState As Object)
            If (Me.EditCustEmailAddressOperationCompleted Is Nothing) Then
                Me.EditCustEmailAddressOperationCompleted = AddressOf Me.OnEditCustEmailAddressOperationCompleted
            End If
            ' Same two-element array as the blocking call; the argument order here must stay in
            ' step with the blocking method's parameter list.
            Me.InvokeAsync("EditCustEmailAddress", New Object() {psGUID, psEmailAddress}, Me.EditCustEmailAddressOperationCompleted, userState)
        End Sub
        
        Private Sub OnEditCustEmailAddressOperationCompleted(ByVal arg As Object)
            ' Raises the edit event only when subscribed; otherwise the returned record is not
            ' kept.
            If (Not (Me.EditCustEmailAddressCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent EditCustEmailAddressCompleted(Me, New EditCustEmailAddressCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Queries by psCustGUID and returns a ReturnValue, in contrast to GetCustEmailAddress,
        ''' which returns a single stCustomerEmails for primGUID.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCustEmailAddressByCustomer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCustEmailAddressByCustomer(ByVal psCustGUID As String) As ReturnValue
            Dim results() As Object = Me.Invoke("GetCustEmailAddressByCustomer", New Object() {psCustGUID})
            ' Element 0 is cast to ReturnValue; what it holds is defined by that type, not here.
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetCustEmailAddressByCustomerAsync(ByVal psCustGUID As String)
            Me.GetCustEmailAddressByCustomerAsync(psCustGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetCustEmailAddressByCustomerAsync(ByVal psCustGUID As String, ByVal userState As Object)
            ' Creates and stores this operation's delegate on the first asynchronous request.
            If (Me.GetCustEmailAddressByCustomerOperationCompleted Is Nothing) Then
                Me.GetCustEmailAddressByCustomerOperationCompleted = AddressOf Me.OnGetCustEmailAddressByCustomerOperationCompleted
            End If
            ' psCustGUID is sent as the only child element of the request wrapper.
            Me.InvokeAsync("GetCustEmailAddressByCustomer", New Object() {psCustGUID}, Me.GetCustEmailAddressByCustomerOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetCustEmailAddressByCustomerOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCustEmailAddressByCustomerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCustEmailAddressByCustomerCompleted(Me, New GetCustEmailAddressByCustomerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Parameterless listing operation whose result comes back inside a ReturnValue.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCustEmailAddressAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCustEmailAddressAll() As ReturnValue
            ' Zero-length argument array, as for the other calls without parameters.
            Dim results() As Object = Me.Invoke("GetCustEmailAddressAll", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetCustEmailAddressAllAsync()
            ' Nothing as userState; concurrent calls started this way cannot be told apart on
            ' completion.
            Me.GetCustEmailAddressAllAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetCustEmailAddressAllAsync(ByVal userState As Object)
            If (Me.GetCustEmailAddressAllOperationCompleted Is Nothing) Then
                Me.GetCustEmailAddressAllOperationCompleted = AddressOf Me.OnGetCustEmailAddressAllOperationCompleted
            End If
            ' No arguments travel; only the callback and userState are supplied to the base class.
            Me.InvokeAsync("GetCustEmailAddressAll", New Object(-1) {}, Me.GetCustEmailAddressAllOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetCustEmailAddressAllOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCustEmailAddressAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCustEmailAddressAllCompleted(Me, New GetCustEmailAddressAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns a ReturnValue, unlike DeleteInstalledSoftwareData, which returns nothing, so
        ''' callers get a value to inspect after the delete.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteCustEmailAddress", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteCustEmailAddress(ByVal psGUID As String) As ReturnValue
            Dim results() As Object = Me.Invoke("DeleteCustEmailAddress", New Object() {psGUID})
            ' A reply of any other type than ReturnValue makes this cast throw.
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub DeleteCustEmailAddressAsync(ByVal psGUID As String)
            Me.DeleteCustEmailAddressAsync(psGUID, Nothing)
        End Sub
        
        Public Overloads Sub DeleteCustEmailAddressAsync(ByVal psGUID As String, ByVal userState As Object)
            ' Delegate for the email delete, cached per instance like the other operations'
            ' callbacks.
            If (Me.DeleteCustEmailAddressOperationCompleted Is Nothing) Then
                Me.DeleteCustEmailAddressOperationCompleted = AddressOf Me.OnDeleteCustEmailAddressOperationCompleted
            End If
            ' The GUID is the only argument in the array handed to InvokeAsync.
            Me.InvokeAsync("DeleteCustEmailAddress", New Object() {psGUID}, Me.DeleteCustEmailAddressOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteCustEmailAddressOperationCompleted(ByVal arg As Object)
            ' Subscribers receive the ReturnValue through
            ' DeleteCustEmailAddressCompletedEventArgs, with any error passed along instead of
            ' thrown.
            If (Not (Me.DeleteCustEmailAddressCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteCustEmailAddressCompleted(Me, New DeleteCustEmailAddressCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Only psGUID is sent; no other value travels with the request. The outcome is returned as
        ''' a ReturnValue.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MarkAsValideCustEmailAddress", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MarkAsValideCustEmailAddress(ByVal psGUID As String) As ReturnValue
            ' One-element argument array, serialized as a psGUID child element.
            Dim results() As Object = Me.Invoke("MarkAsValideCustEmailAddress", New Object() {psGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub MarkAsValideCustEmailAddressAsync(ByVal psGUID As String)
            Me.MarkAsValideCustEmailAddressAsync(psGUID, Nothing)
        End Sub
        
        Public Overloads Sub MarkAsValideCustEmailAddressAsync(ByVal psGUID As String, ByVal userState As Object)
            ' Lazily assigns the completion delegate on first use.
            If (Me.MarkAsValideCustEmailAddressOperationCompleted Is Nothing) Then
                Me.MarkAsValideCustEmailAddressOperationCompleted = AddressOf Me.OnMarkAsValideCustEmailAddressOperationCompleted
            End If
            ' userState is returned unchanged in the completion args for correlation or
            ' CancelAsync.
            Me.InvokeAsync("MarkAsValideCustEmailAddress", New Object() {psGUID}, Me.MarkAsValideCustEmailAddressOperationCompleted, userState)
        End Sub
        
        Private Sub OnMarkAsValideCustEmailAddressOperationCompleted(ByVal arg As Object)
            If (Not (Me.MarkAsValideCustEmailAddressCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent MarkAsValideCustEmailAddressCompleted(Me, New MarkAsValideCustEmailAddressCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Parameterless listing call that returns its records inside a ReturnValue.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCustEmailAddressNotValidated", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCustEmailAddressNotValidated() As ReturnValue
            ' New Object(-1) {} gives the empty argument list an operation without parameters
            ' needs.
            Dim results() As Object = Me.Invoke("GetCustEmailAddressNotValidated", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetCustEmailAddressNotValidatedAsync()
            Me.GetCustEmailAddressNotValidatedAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetCustEmailAddressNotValidatedAsync(ByVal userState As Object)
            ' Cached delegate for this listing, created the first time the asynchronous form runs.
            If (Me.GetCustEmailAddressNotValidatedOperationCompleted Is Nothing) Then
                Me.GetCustEmailAddressNotValidatedOperationCompleted = AddressOf Me.OnGetCustEmailAddressNotValidatedOperationCompleted
            End If
            ' Sends no arguments; the reply is delivered only through the Completed event.
            Me.InvokeAsync("GetCustEmailAddressNotValidated", New Object(-1) {}, Me.GetCustEmailAddressNotValidatedOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetCustEmailAddressNotValidatedOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCustEmailAddressNotValidatedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCustEmailAddressNotValidatedCompleted(Me, New GetCustEmailAddressNotValidatedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Fetches one stUserToDoList by primGUID, following the same single-GUID lookup shape as
        ''' GetInstalledSoftwareData.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUserToDoListData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserToDoListData(ByVal primGUID As String) As stUserToDoList
            Dim results() As Object = Me.Invoke("GetUserToDoListData", New Object() {primGUID})
            ' Cast to stUserToDoList; a reply of another type makes it throw.
            Return CType(results(0),stUserToDoList)
        End Function
        
        Public Overloads Sub GetUserToDoListDataAsync(ByVal primGUID As String)
            Me.GetUserToDoListDataAsync(primGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetUserToDoListDataAsync(ByVal primGUID As String, ByVal userState As Object)
            ' Creates the to-do lookup callback once and keeps it in its field.
            If (Me.GetUserToDoListDataOperationCompleted Is Nothing) Then
                Me.GetUserToDoListDataOperationCompleted = AddressOf Me.OnGetUserToDoListDataOperationCompleted
            End If
            ' primGUID is the only argument sent.
            Me.InvokeAsync("GetUserToDoListData", New Object() {primGUID}, Me.GetUserToDoListDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUserToDoListDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetUserToDoListDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetUserToDoListDataCompleted(Me, New GetUserToDoListDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a whole stUserToDoList and returns one. The result is a new deserialized object,
        ''' distinct from psToDoList.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertUserToDoList", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertUserToDoList(ByVal psToDoList As stUserToDoList) As stUserToDoList
            Dim results() As Object = Me.Invoke("InsertUserToDoList", New Object() {psToDoList})
            ' Element 0 must be an stUserToDoList.
            Return CType(results(0),stUserToDoList)
        End Function
        
        Public Overloads Sub InsertUserToDoListAsync(ByVal psToDoList As stUserToDoList)
            Me.InsertUserToDoListAsync(psToDoList, Nothing)
        End Sub
        
        Public Overloads Sub InsertUserToDoListAsync(ByVal psToDoList As stUserToDoList, ByVal userState As Object)
            ' First asynchronous insert fills the delegate field; later inserts reuse it.
            If (Me.InsertUserToDoListOperationCompleted Is Nothing) Then
                Me.InsertUserToDoListOperationCompleted = AddressOf Me.OnInsertUserToDoListOperationCompleted
            End If
            ' The record is wrapped in a one-element array and serialized as psToDoList.
            Me.InvokeAsync("InsertUserToDoList", New Object() {psToDoList}, Me.InsertUserToDoListOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertUserToDoListOperationCompleted(ByVal arg As Object)
            ' The event fires only with a subscriber attached; otherwise the returned record is
            ' discarded.
            If (Not (Me.InsertUserToDoListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertUserToDoListCompleted(Me, New InsertUserToDoListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends the whole stUserToDoList record, unlike EditCustEmailAddress, which sends only a
        ''' GUID and an address string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EditUserToDoList", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EditUserToDoList(ByVal psToDoList As stUserToDoList) As stUserToDoList
            ' One-element argument array holding the full record.
            Dim results() As Object = Me.Invoke("EditUserToDoList", New Object() {psToDoList})
            ' The reply is cast to stUserToDoList and is a separate instance from the argument.
            Return CType(results(0),stUserToDoList)
        End Function
        
        Public Overloads Sub EditUserToDoListAsync(ByVal psToDoList As stUserToDoList)
            ' Forwards with Nothing as userState.
            Me.EditUserToDoListAsync(psToDoList, Nothing)
        End Sub
        
        Public Overloads Sub EditUserToDoListAsync(ByVal psToDoList As stUserToDoList, ByVal userState As Object)
            ' Same lazy caching of the completion delegate as every other operation.
            If (Me.EditUserToDoListOperationCompleted Is Nothing) Then
                Me.EditUserToDoListOperationCompleted = AddressOf Me.OnEditUserToDoListOperationCompleted
            End If
            ' Hands the record, the cached callback and userState to InvokeAsync, which returns
            ' before the reply arrives.
            Me.InvokeAsync("EditUserToDoList", New Object() {psToDoList}, Me.EditUserToDoListOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
