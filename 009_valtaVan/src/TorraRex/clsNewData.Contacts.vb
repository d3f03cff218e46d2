' Exposes remote contact operations as methods on a SOAP client class built on
' SoapHttpClientProtocol. Most operations come as a synchronous function that calls Invoke and
' casts element 0 of the reply, two Async overloads that pass the same operation name and
' arguments to InvokeAsync, and a private callback that turns the completion data into a typed
' Completed event. Each operation keeps its own delegate field, filled on the first async call and
' reused afterwards. An async result reaches callers only through the matching event, so a handler
' must be attached before the call finishes or the result is lost.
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
        ''' Starts GetContactPhoneType without blocking and with no request parameters. The
        ''' userState object comes back unchanged in the completed event args, so a handler can tell
        ''' apart calls started from different places. InvokeAsync looks up the operation's SOAP
        ''' settings through the method named by the string, so that string must name a method of
        ''' this class that carries the SOAP method attribute.
        ''' </summary>
        Public Overloads Sub GetContactPhoneTypeAsync(ByVal userState As Object)
            ' The callback delegate is built only on the first async call and kept in the field,
            ' so later calls reuse one delegate instead of creating a new one each time.
            If (Me.GetContactPhoneTypeOperationCompleted Is Nothing) Then
                Me.GetContactPhoneTypeOperationCompleted = AddressOf Me.OnGetContactPhoneTypeOperationCompleted
            End If
            ' New Object(-1) {} has upper bound -1, which means zero elements, so the request body
            ' holds the operation element with no parameters inside it.
            Me.InvokeAsync("GetContactPhoneType", New Object(-1) {}, Me.GetContactPhoneTypeOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the asynchronous call finishes. InvokeAsync posts it through
        ''' AsyncOperationManager to the context that was current when the call started, so on a UI
        ''' thread handlers run on that thread. It converts the untyped completion data into this
        ''' operation's own event args.
        ''' </summary>
        Private Sub OnGetContactPhoneTypeOperationCompleted(ByVal arg As Object)
            ' GetContactPhoneTypeCompletedEvent is the backing delegate Visual Basic creates for
            ' the GetContactPhoneTypeCompleted event. When nothing is subscribed, the reply and
            ' any error are dropped without notice.
            If (Not (Me.GetContactPhoneTypeCompletedEvent) Is Nothing) Then
                ' The base class passes InvokeCompletedEventArgs to this callback. Results holds
                ' the deserialized reply values, Error is set when the call failed, and Cancelled
                ' is set after CancelAsync.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The sender is this client instance, so one handler can serve several clients and
                ' still tell which one finished.
                RaiseEvent GetContactPhoneTypeCompleted(Me, New GetContactPhoneTypeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Document/literal wrapped binding: the request body is a single element named after the
        ''' operation, with each VB parameter as a child element of the same name. Renaming the
        ''' method or a parameter therefore changes the XML the service receives. The first
        ''' attribute argument is sent as the SOAPAction header.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetContactAddressType", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetContactAddressType() As ReturnValue
            ' Invoke serializes the empty argument array, sends the request, blocks until the
            ' reply arrives, and throws on a SOAP fault or transport error. It returns the reply
            ' values with the return value at index 0.
            Dim results() As Object = Me.Invoke("GetContactAddressType", New Object(-1) {})
            ' The element arrives typed as Object. If it holds anything other than a ReturnValue,
            ' this conversion throws InvalidCastException rather than returning a partial value.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as user state, so a handler of GetContactAddressTypeCompleted cannot tell
        ''' this call apart from other stateless calls.
        ''' </summary>
        Public Overloads Sub GetContactAddressTypeAsync()
            Me.GetContactAddressTypeAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetContactAddressTypeAsync(ByVal userState As Object)
            ' The same lazy pattern as the other operations, with a delegate field owned by this
            ' operation alone. Sharing one field between operations would send completions to the
            ' wrong event.
            If (Me.GetContactAddressTypeOperationCompleted Is Nothing) Then
                Me.GetContactAddressTypeOperationCompleted = AddressOf Me.OnGetContactAddressTypeOperationCompleted
            End If
            ' The operation name string, not the .NET method, selects the SOAP action and reply
            ' type. Copying this block for a new operation without changing the string would call
            ' the old operation.
            Me.InvokeAsync("GetContactAddressType", New Object(-1) {}, Me.GetContactAddressTypeOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetContactAddressTypeOperationCompleted(ByVal arg As Object)
            ' Without a subscriber to GetContactAddressTypeCompleted, a failed call goes
            ' unnoticed, because Error is only surfaced through the event args.
            If (Not (Me.GetContactAddressTypeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed on unchanged; the typed args
                ' class decides how its result is read.
                RaiseEvent GetContactAddressTypeCompleted(Me, New GetContactAddressTypeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The binding matches the address-type operation above; only the operation element name
        ''' and SOAPAction differ.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetContactEmailType", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetContactEmailType() As ReturnValue
            ' This is a blocking call with no parameters. The caller's thread waits for the full
            ' round trip, so calling it from a UI thread freezes the UI until the reply or
            ' timeout.
            Dim results() As Object = Me.Invoke("GetContactEmailType", New Object(-1) {})
            ' This is the same index-0 conversion as the other ReturnValue operations; a reply of
            ' another type throws here.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Delegates to the overload below with a Nothing user state, keeping all async logic in
        ''' one place.
        ''' </summary>
        Public Overloads Sub GetContactEmailTypeAsync()
            Me.GetContactEmailTypeAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetContactEmailTypeAsync(ByVal userState As Object)
            ' The completion delegate is created on first use and then reused for every later
            ' GetContactEmailType call on this instance.
            If (Me.GetContactEmailTypeOperationCompleted Is Nothing) Then
                Me.GetContactEmailTypeOperationCompleted = AddressOf Me.OnGetContactEmailTypeOperationCompleted
            End If
            ' The call returns right away; the reply is delivered later through
            ' OnGetContactEmailTypeOperationCompleted.
            Me.InvokeAsync("GetContactEmailType", New Object(-1) {}, Me.GetContactEmailTypeOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetContactEmailTypeOperationCompleted(ByVal arg As Object)
            ' Raising the event is skipped when no handler is attached to
            ' GetContactEmailTypeCompleted.
            If (Not (Me.GetContactEmailTypeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetContactEmailTypeCompleted(Me, New GetContactEmailTypeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' A single parameter named psContact is written as a child element of the
        ''' InsertContactItem element. The stContacts value is serialized by XmlSerializer, so only
        ''' its public serializable members reach the service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertContactItem", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertContactItem(ByVal psContact As stContacts) As stContacts
            ' The one-element array order matches the method's parameter list, which Invoke uses
            ' to pair values with element names.
            Dim results() As Object = Me.Invoke("InsertContactItem", New Object() {psContact})
            ' The returned stContacts is deserialized from the reply XML, so it is a new object.
            ' The psContact argument is not updated from the reply; callers must read the result
            ' to see what the service sent back.
            Return CType(results(0),stContacts)
        End Function
        
        ''' <summary>
        ''' Starts the insert without a user state and forwards to the two-argument overload.
        ''' </summary>
        Public Overloads Sub InsertContactItemAsync(ByVal psContact As stContacts)
            Me.InsertContactItemAsync(psContact, Nothing)
        End Sub
        
        ''' <summary>
        ''' The contact is placed in the argument array by reference and serialized when the request
        ''' is written, so the caller should not change it while the call is in flight.
        ''' </summary>
        Public Overloads Sub InsertContactItemAsync(ByVal psContact As stContacts, ByVal userState As Object)
            ' The insert delegate field is filled once and reused across calls.
            If (Me.InsertContactItemOperationCompleted Is Nothing) Then
                Me.InsertContactItemOperationCompleted = AddressOf Me.OnInsertContactItemOperationCompleted
            End If
            ' This sends the same request as the synchronous InsertContactItem, but the reply
            ' arrives only through InsertContactItemCompleted.
            Me.InvokeAsync("InsertContactItem", New Object() {psContact}, Me.InsertContactItemOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertContactItemOperationCompleted(ByVal arg As Object)
            ' With no handler attached to InsertContactItemCompleted, the caller never learns
            ' whether the insert succeeded.
            If (Not (Me.InsertContactItemCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args carry the deserialized reply in Results, or the failure in Error.
                RaiseEvent InsertContactItemCompleted(Me, New InsertContactItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This takes and returns a full stContacts under the UpdateContactItem element. The wire
        ''' shape is the same as the insert, but the SOAP action differs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateContactItem", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateContactItem(ByVal psContact As stContacts) As stContacts
            ' The full stContacts value is serialized, so every serializable member in it is sent
            ' to the service.
            Dim results() As Object = Me.Invoke("UpdateContactItem", New Object() {psContact})
            ' The reply is a fresh stContacts rather than the argument, and this conversion throws
            ' if the reply element is of another type.
            Return CType(results(0),stContacts)
        End Function
        
        ''' <summary>
        ''' Forwards to the overload below with Nothing as user state.
        ''' </summary>
        Public Overloads Sub UpdateContactItemAsync(ByVal psContact As stContacts)
            Me.UpdateContactItemAsync(psContact, Nothing)
        End Sub
        
        Public Overloads Sub UpdateContactItemAsync(ByVal psContact As stContacts, ByVal userState As Object)
            ' UpdateContactItem has its own delegate field, so update completions never fire the
            ' insert event.
            If (Me.UpdateContactItemOperationCompleted Is Nothing) Then
                Me.UpdateContactItemOperationCompleted = AddressOf Me.OnUpdateContactItemOperationCompleted
            End If
            ' The arguments and operation name mirror the synchronous UpdateContactItem above.
            Me.InvokeAsync("UpdateContactItem", New Object() {psContact}, Me.UpdateContactItemOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateContactItemOperationCompleted(ByVal arg As Object)
            ' The UpdateContactItemCompleted backing delegate is tested before the args are built,
            ' so no work is done when nobody listens.
            If (Not (Me.UpdateContactItemCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Cancelled is true only when CancelAsync was called with this call's user state
                ' before the call finished.
                RaiseEvent UpdateContactItemCompleted(Me, New UpdateContactItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This works with stContactShort in both directions. The update sends only what that
        ''' smaller type serializes, not a full stContacts.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateContactItemFirstLastName", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateContactItemFirstLastName(ByVal psContact As stContactShort) As stContactShort
            ' Only the members of stContactShort go into the request, under the element psContact.
            Dim results() As Object = Me.Invoke("UpdateContactItemFirstLastName", New Object() {psContact})
            ' The reply must deserialize as stContactShort; a different type throws
            ' InvalidCastException here.
            Return CType(results(0),stContactShort)
        End Function
        
        ''' <summary>
        ''' Forwards to the overload below with Nothing as user state.
        ''' </summary>
        Public Overloads Sub UpdateContactItemFirstLastNameAsync(ByVal psContact As stContactShort)
            Me.UpdateContactItemFirstLastNameAsync(psContact, Nothing)
        End Sub
        
        Public Overloads Sub UpdateContactItemFirstLastNameAsync(ByVal psContact As stContactShort, ByVal userState As Object)
            ' The delegate for the first-and-last-name update is created on the first async call.
            If (Me.UpdateContactItemFirstLastNameOperationCompleted Is Nothing) Then
                Me.UpdateContactItemFirstLastNameOperationCompleted = AddressOf Me.OnUpdateContactItemFirstLastNameOperationCompleted
            End If
            ' The short contact is passed by reference in the argument array until it is
            ' serialized.
            Me.InvokeAsync("UpdateContactItemFirstLastName", New Object() {psContact}, Me.UpdateContactItemFirstLastNameOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateContactItemFirstLastNameOperationCompleted(ByVal arg As Object)
            ' No handler on UpdateContactItemFirstLastNameCompleted means the reply is discarded.
            If (Not (Me.UpdateContactItemFirstLastNameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw completion data is wrapped in the operation's own typed args.
                RaiseEvent UpdateContactItemFirstLastNameCompleted(Me, New UpdateContactItemFirstLastNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Two string parameters become sibling elements psContactGUID and psXREFGUID, in that
        ''' order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetContactItemData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetContactItemData(ByVal psContactGUID As String, ByVal psXREFGUID As String) As stContacts
            ' The array order must match the parameter order. For example, passing {"c1","x1"}
            ' sends c1 as psContactGUID and x1 as psXREFGUID; swapping them would send each value
            ' under the other element name.
            Dim results() As Object = Me.Invoke("GetContactItemData", New Object() {psContactGUID, psXREFGUID})
            ' The reply element is converted to stContacts; a mismatch throws.
            Return CType(results(0),stContacts)
        End Function
        
        ''' <summary>
        ''' Forwards both identifiers with Nothing as user state.
        ''' </summary>
        Public Overloads Sub GetContactItemDataAsync(ByVal psContactGUID As String, ByVal psXREFGUID As String)
            Me.GetContactItemDataAsync(psContactGUID, psXREFGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetContactItemDataAsync(ByVal psContactGUID As String, ByVal psXREFGUID As String, ByVal userState As Object)
            ' The delegate for GetContactItemData is created on the first async call.
            If (Me.GetContactItemDataOperationCompleted Is Nothing) Then
                Me.GetContactItemDataOperationCompleted = AddressOf Me.OnGetContactItemDataOperationCompleted
            End If
            ' The argument order here must stay the same as in the synchronous call above.
            Me.InvokeAsync("GetContactItemData", New Object() {psContactGUID, psXREFGUID}, Me.GetContactItemDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetContactItemDataOperationCompleted(ByVal arg As Object)
            ' GetContactItemDataCompleted must have a subscriber for the fetched contact to be
            ' delivered.
            If (Not (Me.GetContactItemDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The result, error, cancellation flag and user state are passed to the typed
                ' args.
                RaiseEvent GetContactItemDataCompleted(Me, New GetContactItemDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This takes one customer identifier, sent as psCustGUID, and returns a full stContacts.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetShippingContactItemData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetShippingContactItemData(ByVal psCustGUID As String) As stContacts
            ' Invoke sends a single psCustGUID element and blocks until the reply arrives.
            Dim results() As Object = Me.Invoke("GetShippingContactItemData", New Object() {psCustGUID})
            ' The reply element must be an stContacts or this conversion throws.
            Return CType(results(0),stContacts)
        End Function
        
        ''' <summary>
        ''' Forwards to the overload below with Nothing as user state.
        ''' </summary>
        Public Overloads Sub GetShippingContactItemDataAsync(ByVal psCustGUID As String)
            Me.GetShippingContactItemDataAsync(psCustGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetShippingContactItemDataAsync(ByVal psCustGUID As String, ByVal userState As Object)
            ' The shipping lookup keeps its own cached completion delegate.
            If (Me.GetShippingContactItemDataOperationCompleted Is Nothing) Then
                Me.GetShippingContactItemDataOperationCompleted = AddressOf Me.OnGetShippingContactItemDataOperationCompleted
            End If
            ' The call returns at once; the data arrives later through
            ' GetShippingContactItemDataCompleted.
            Me.InvokeAsync("GetShippingContactItemData", New Object() {psCustGUID}, Me.GetShippingContactItemDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetShippingContactItemDataOperationCompleted(ByVal arg As Object)
            ' The typed event is raised only when a handler is attached.
            If (Not (Me.GetShippingContactItemDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetShippingContactItemDataCompleted(Me, New GetShippingContactItemDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This uses the same psCustGUID request shape as the shipping lookup, but returns the
        ''' smaller stContactShort.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPrimaryContactDataShort", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPrimaryContactDataShort(ByVal psCustGUID As String) As stContactShort
            ' There is one argument, psCustGUID, in parameter order.
            Dim results() As Object = Me.Invoke("GetPrimaryContactDataShort", New Object() {psCustGUID})
            ' The reply must deserialize as stContactShort, not stContacts.
            Return CType(results(0),stContactShort)
        End Function
        
        ''' <summary>
        ''' Forwards to the overload below with Nothing as user state.
        ''' </summary>
        Public Overloads Sub GetPrimaryContactDataShortAsync(ByVal psCustGUID As String)
            Me.GetPrimaryContactDataShortAsync(psCustGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetPrimaryContactDataShortAsync(ByVal psCustGUID As String, ByVal userState As Object)
            ' The delegate for GetPrimaryContactDataShort is filled on first use.
            If (Me.GetPrimaryContactDataShortOperationCompleted Is Nothing) Then
                Me.GetPrimaryContactDataShortOperationCompleted = AddressOf Me.OnGetPrimaryContactDataShortOperationCompleted
            End If
            ' The argument array and name match the synchronous GetPrimaryContactDataShort.
            Me.InvokeAsync("GetPrimaryContactDataShort", New Object() {psCustGUID}, Me.GetPrimaryContactDataShortOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPrimaryContactDataShortOperationCompleted(ByVal arg As Object)
            ' With no handler, the short contact reply is dropped.
            If (Not (Me.GetPrimaryContactDataShortCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPrimaryContactDataShortCompleted(Me, New GetPrimaryContactDataShortCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This has the same request and reply shapes as the shipping lookup; only the operation
        ''' name and SOAP action differ.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetBillingContactItemData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetBillingContactItemData(ByVal psCustGUID As String) As stContacts
            ' The single psCustGUID argument is sent with the GetBillingContactItemData action.
            Dim results() As Object = Me.Invoke("GetBillingContactItemData", New Object() {psCustGUID})
            ' The reply is converted to stContacts and throws on a type mismatch.
            Return CType(results(0),stContacts)
        End Function
        
        ''' <summary>
        ''' Forwards to the overload below with Nothing as user state.
        ''' </summary>
        Public Overloads Sub GetBillingContactItemDataAsync(ByVal psCustGUID As String)
            Me.GetBillingContactItemDataAsync(psCustGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetBillingContactItemDataAsync(ByVal psCustGUID As String, ByVal userState As Object)
            ' The billing lookup has its own delegate field and event, independent of the shipping
            ' lookup.
            If (Me.GetBillingContactItemDataOperationCompleted Is Nothing) Then
                Me.GetBillingContactItemDataOperationCompleted = AddressOf Me.OnGetBillingContactItemDataOperationCompleted
            End If
            ' The billing reply is routed only to GetBillingContactItemDataCompleted.
            Me.InvokeAsync("GetBillingContactItemData", New Object() {psCustGUID}, Me.GetBillingContactItemDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetBillingContactItemDataOperationCompleted(ByVal arg As Object)
            ' The event is skipped when nobody subscribes.
            If (Not (Me.GetBillingContactItemDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetBillingContactItemDataCompleted(Me, New GetBillingContactItemDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This sends a single identifier as psGUID. The reply is a ReturnValue, not a contact.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteContactItem", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteContactItem(ByVal psGUID As String) As ReturnValue
            ' Invoke throws on a fault, so reaching the next line means the service answered.
            ' Whether the delete succeeded must be read from the returned ReturnValue.
            Dim results() As Object = Me.Invoke("DeleteContactItem", New Object() {psGUID})
            ' Element 0 of the reply is converted to ReturnValue.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Forwards to the overload below with Nothing as user state.
        ''' </summary>
        Public Overloads Sub DeleteContactItemAsync(ByVal psGUID As String)
            Me.DeleteContactItemAsync(psGUID, Nothing)
        End Sub
        
        Public Overloads Sub DeleteContactItemAsync(ByVal psGUID As String, ByVal userState As Object)
            ' The delete operation's delegate is cached after the first use.
            If (Me.DeleteContactItemOperationCompleted Is Nothing) Then
                Me.DeleteContactItemOperationCompleted = AddressOf Me.OnDeleteContactItemOperationCompleted
            End If
            ' The identifier travels as the one-element argument array.
            Me.InvokeAsync("DeleteContactItem", New Object() {psGUID}, Me.DeleteContactItemOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteContactItemOperationCompleted(ByVal arg As Object)
            ' Without a handler, neither the delete's outcome nor its error reaches the caller.
            If (Not (Me.DeleteContactItemCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteContactItemCompleted(Me, New DeleteContactItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This takes one customer identifier and returns a ReturnValue rather than a typed contact
        ''' list.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetContactListCustomer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetContactListCustomer(ByVal psCustGUID As String) As ReturnValue
            ' The request carries a single psCustGUID element.
            Dim results() As Object = Me.Invoke("GetContactListCustomer", New Object() {psCustGUID})
            ' The reply is converted to ReturnValue and throws on a mismatch.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Forwards to the overload below with Nothing as user state.
        ''' </summary>
        Public Overloads Sub GetContactListCustomerAsync(ByVal psCustGUID As String)
            Me.GetContactListCustomerAsync(psCustGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetContactListCustomerAsync(ByVal psCustGUID As String, ByVal userState As Object)
            ' This delegate field is separate from the V2 operation's below.
            If (Me.GetContactListCustomerOperationCompleted Is Nothing) Then
                Me.GetContactListCustomerOperationCompleted = AddressOf Me.OnGetContactListCustomerOperationCompleted
            End If
            ' The reply arrives only on GetContactListCustomerCompleted.
            Me.InvokeAsync("GetContactListCustomer", New Object() {psCustGUID}, Me.GetContactListCustomerOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetContactListCustomerOperationCompleted(ByVal arg As Object)
            ' The event is raised only when a handler is attached.
            If (Not (Me.GetContactListCustomerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetContactListCustomerCompleted(Me, New GetContactListCustomerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This has the same signature and reply type as GetContactListCustomer, but it is a
        ''' distinct service operation with its own SOAP action. Handlers for one event never
        ''' receive the other's replies.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetContactListCustomerV2", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetContactListCustomerV2(ByVal psCustGUID As String) As ReturnValue
            ' The operation name string includes the V2 suffix, which selects the separate action.
            Dim results() As Object = Me.Invoke("GetContactListCustomerV2", New Object() {psCustGUID})
            ' The reply is converted to ReturnValue, just as in the other list call.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Forwards to the overload below with Nothing as user state.
        ''' </summary>
        Public Overloads Sub GetContactListCustomerV2Async(ByVal psCustGUID As String)
            Me.GetContactListCustomerV2Async(psCustGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetContactListCustomerV2Async(ByVal psCustGUID As String, ByVal userState As Object)
            ' The V2 delegate is created once and reused across calls.
            If (Me.GetContactListCustomerV2OperationCompleted Is Nothing) Then
                Me.GetContactListCustomerV2OperationCompleted = AddressOf Me.OnGetContactListCustomerV2OperationCompleted
            End If
            ' The request is sent under GetContactListCustomerV2 and completes on its own event.
            Me.InvokeAsync("GetContactListCustomerV2", New Object() {psCustGUID}, Me.GetContactListCustomerV2OperationCompleted, userState)
        End Sub
        
        Private Sub OnGetContactListCustomerV2OperationCompleted(ByVal arg As Object)
            ' V2 completions are delivered only to GetContactListCustomerV2Completed subscribers.
            If (Not (Me.GetContactListCustomerV2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetContactListCustomerV2Completed(Me, New GetContactListCustomerV2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This operation has no parameters, so the request body is just the empty GetContactsAll
        ''' element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetContactsAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetContactsAll() As ReturnValue
            ' The empty argument array matches the method's empty parameter list.
            Dim results() As Object = Me.Invoke("GetContactsAll", New Object(-1) {})
            ' The reply is returned as a ReturnValue.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Forwards to the overload below with Nothing as user state.
        ''' </summary>
        Public Overloads Sub GetContactsAllAsync()
            Me.GetContactsAllAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetContactsAllAsync(ByVal userState As Object)
            ' The delegate for GetContactsAll is built on the first async call.
            If (Me.GetContactsAllOperationCompleted Is Nothing) Then
                Me.GetContactsAllOperationCompleted = AddressOf Me.OnGetContactsAllOperationCompleted
            End If
            ' This sends no arguments and delivers its reply through GetContactsAllCompleted.
            Me.InvokeAsync("GetContactsAll", New Object(-1) {}, Me.GetContactsAllOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetContactsAllOperationCompleted(ByVal arg As Object)
            ' The reply is dropped when no handler is attached.
            If (Not (Me.GetContactsAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetContactsAllCompleted(Me, New GetContactsAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Despite the yes/no style name, the result type is stContacts, so callers must inspect
        ''' the returned object rather than a Boolean.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DoesPrimaryContactExist", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DoesPrimaryContactExist(ByVal psCustGUID As String) As stContacts
            ' The request carries one psCustGUID element.
            Dim results() As Object = Me.Invoke("DoesPrimaryContactExist", New Object() {psCustGUID})
            ' The reply element is converted to stContacts.
            Return CType(results(0),stContacts)
        End Function
        
        ''' <summary>
        ''' Forwards to the overload below with Nothing as user state.
        ''' </summary>
        Public Overloads Sub DoesPrimaryContactExistAsync(ByVal psCustGUID As String)
            Me.DoesPrimaryContactExistAsync(psCustGUID, Nothing)
        End Sub
        
        Public Overloads Sub DoesPrimaryContactExistAsync(ByVal psCustGUID As String, ByVal userState As Object)
            ' The delegate for DoesPrimaryContactExist is created on first use.
            If (Me.DoesPrimaryContactExistOperationCompleted Is Nothing) Then
                Me.DoesPrimaryContactExistOperationCompleted = AddressOf Me.OnDoesPrimaryContactExistOperationCompleted
            End If
            ' The reply arrives on DoesPrimaryContactExistCompleted.
            Me.InvokeAsync("DoesPrimaryContactExist", New Object() {psCustGUID}, Me.DoesPrimaryContactExistOperationCompleted, userState)
        End Sub
        
        Private Sub OnDoesPrimaryContactExistOperationCompleted(ByVal arg As Object)
            ' The event is raised only when something subscribes.
            If (Not (Me.DoesPrimaryContactExistCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DoesPrimaryContactExistCompleted(Me, New DoesPrimaryContactExistCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The parameter is sent under the element name psprimGUID, with that exact casing, because
        ''' wrapped literal messages use the VB parameter name. The reply type is ContactStatus.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckContactStatus", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckContactStatus(ByVal psprimGUID As String) As ContactStatus
            ' Invoke blocks and throws on a fault; element 0 holds the status.
            Dim results() As Object = Me.Invoke("CheckContactStatus", New Object() {psprimGUID})
            ' The conversion to ContactStatus throws if the reply deserializes to another type.
            Return CType(results(0),ContactStatus)
        End Function
        
        ''' <summary>
        ''' Forwards to the overload below with Nothing as user state.
        ''' </summary>
        Public Overloads Sub CheckContactStatusAsync(ByVal psprimGUID As String)
            Me.CheckContactStatusAsync(psprimGUID, Nothing)
        End Sub
        
        Public Overloads Sub CheckContactStatusAsync(ByVal psprimGUID As String, ByVal userState As Object)
            ' The delegate for CheckContactStatus is cached after the first use.
            If (Me.CheckContactStatusOperationCompleted Is Nothing) Then
                Me.CheckContactStatusOperationCompleted = AddressOf Me.OnCheckContactStatusOperationCompleted
            End If
            ' The status arrives only through CheckContactStatusCompleted.
            Me.InvokeAsync("CheckContactStatus", New Object() {psprimGUID}, Me.CheckContactStatusOperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckContactStatusOperationCompleted(ByVal arg As Object)
            ' Without a subscriber, the status and any error are lost.
            If (Not (Me.CheckContactStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckContactStatusCompleted(Me, New CheckContactStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This parameterless operation returns a ReturnValue.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetContactTypePickList", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetContactTypePickList() As ReturnValue
            ' The empty array means no child elements are sent.
            Dim results() As Object = Me.Invoke("GetContactTypePickList", New Object(-1) {})
            ' Element 0 of the reply is converted to ReturnValue.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Forwards to the overload below with Nothing as user state.
        ''' </summary>
        Public Overloads Sub GetContactTypePickListAsync()
            Me.GetContactTypePickListAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetContactTypePickListAsync(ByVal userState As Object)
            ' The delegate for the pick-list call is filled on first use.
            If (Me.GetContactTypePickListOperationCompleted Is Nothing) Then
                Me.GetContactTypePickListOperationCompleted = AddressOf Me.OnGetContactTypePickListOperationCompleted
            End If
            ' The pick list is delivered through GetContactTypePickListCompleted.
            Me.InvokeAsync("GetContactTypePickList", New Object(-1) {}, Me.GetContactTypePickListOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetContactTypePickListOperationCompleted(ByVal arg As Object)
            ' The event is skipped when nobody listens.
            If (Not (Me.GetContactTypePickListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetContactTypePickListCompleted(Me, New GetContactTypePickListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Two strings are sent as psContactGUID followed by psCustGUID, and a ReturnValue comes
        ''' back.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateContactToPrimary", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateContactToPrimary(ByVal psContactGUID As String, ByVal psCustGUID As String) As ReturnValue
            ' The order must match the parameters. For example, {"c1","k1"} sends c1 as
            ' psContactGUID and k1 as psCustGUID; reversing the array would swap what the service
            ' receives under each name.
            Dim results() As Object = Me.Invoke("UpdateContactToPrimary", New Object() {psContactGUID, psCustGUID})
            ' The outcome is read from the returned ReturnValue, because Invoke only throws on
            ' faults and transport errors.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Forwards both identifiers in the same order, with Nothing as user state.
        ''' </summary>
        Public Overloads Sub UpdateContactToPrimaryAsync(ByVal psContactGUID As String, ByVal psCustGUID As String)
            Me.UpdateContactToPrimaryAsync(psContactGUID, psCustGUID, Nothing)
        End Sub
        
        Public Overloads Sub UpdateContactToPrimaryAsync(ByVal psContactGUID As String, ByVal psCustGUID As String, ByVal userState As Object)
            ' This operation's delegate is cached like every other.
            If (Me.UpdateContactToPrimaryOperationCompleted Is Nothing) Then
                Me.UpdateContactToPrimaryOperationCompleted = AddressOf Me.OnUpdateContactToPrimaryOperationCompleted
            End If
            ' The argument order here must stay the same as in the synchronous
            ' UpdateContactToPrimary.
            Me.InvokeAsync("UpdateContactToPrimary", New Object() {psContactGUID, psCustGUID}, Me.UpdateContactToPrimaryOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateContactToPrimaryOperationCompleted(ByVal arg As Object)
            ' The outcome reaches the caller only when UpdateContactToPrimaryCompleted has a
            ' handler.
            If (Not (Me.UpdateContactToPrimaryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The completion data is wrapped in the typed args, with this client as sender.
                RaiseEvent UpdateContactToPrimaryCompleted(Me, New UpdateContactToPrimaryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
