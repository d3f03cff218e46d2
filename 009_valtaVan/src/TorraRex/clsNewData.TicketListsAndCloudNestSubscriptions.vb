' Wraps the remote ticket, keyword-search and subscription operations of a SOAP web service as
' client methods on a proxy class derived from SoapHttpClientProtocol. Every operation is exposed
' twice: once as a blocking function that calls Invoke and casts the first result, and once as an
' Async pair that calls InvokeAsync and later raises a matching Completed event. The string passed
' to Invoke or InvokeAsync must equal the name of the attributed synchronous method, because the
' base class looks that method up by name to learn the SOAP action, namespaces and parameter
' layout. Each operation keeps its own lazily created completion delegate and its own event, so
' operations share nothing except the base class's connection settings.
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
        ''' The first attribute argument is sent as the SOAPAction header, and the request and
        ''' response namespaces qualify the wrapper elements. Literal use with Wrapped style means
        ''' the body holds one element named after the operation, with one child per parameter,
        ''' serialized by XmlSerializer without SOAP encoding.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTickets_Open", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTickets_Open() As ReturnValue
            ' New Object(-1) {} declares an array whose upper bound is -1, which gives zero
            ' elements, so the request wrapper has no parameter children. It is an empty array,
            ' not Nothing, which matches this method's empty parameter list. Invoke blocks the
            ' calling thread until the response arrives or the base class's Timeout elapses, and a
            ' SOAP fault is raised as a SoapException here.
            Dim results() As Object = Me.Invoke("GetTickets_Open", New Object(-1) {})
            ' Invoke returns the deserialized return value at index 0, followed by any ByRef
            ' parameters; this method has none, so only index 0 is read. CType converts the Object
            ' back to the declared return type and throws InvalidCastException if the deserialized
            ' value has a different type.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as the user state, so the caller cannot tell this call apart from others
        ''' in the Completed handler or cancel it by state.
        ''' </summary>
        Public Overloads Sub GetTickets_OpenAsync()
            Me.GetTickets_OpenAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' The user state is returned unchanged in the event arguments' UserState and can be passed
        ''' to the base class's CancelAsync to cancel this call while it is still outstanding.
        ''' </summary>
        Public Overloads Sub GetTickets_OpenAsync(ByVal userState As Object)
            ' The delegate is created on the first asynchronous call and stored, so later calls
            ' reuse the same callback object instead of allocating a new one each time.
            If (Me.GetTickets_OpenOperationCompleted Is Nothing) Then
                Me.GetTickets_OpenOperationCompleted = AddressOf Me.OnGetTickets_OpenOperationCompleted
            End If
            ' InvokeAsync returns at once and runs the request in the background, using the same
            ' empty parameter array as the synchronous call. Under the event-based async pattern,
            ' the delegate is invoked through the SynchronizationContext captured when the call
            ' started, which on a UI thread means the handler runs on that thread.
            Me.InvokeAsync("GetTickets_Open", New Object(-1) {}, Me.GetTickets_OpenOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the base class's completion callback and converts it into this operation's
        ''' typed event.
        ''' </summary>
        Private Sub OnGetTickets_OpenOperationCompleted(ByVal arg As Object)
            ' GetTickets_OpenCompletedEvent is the hidden backing field Visual Basic creates for
            ' the event; it is Nothing while no handler is attached. In that case nothing is
            ' raised, and the result, any error and the cancellation flag are discarded without
            ' notice.
            If (Not (Me.GetTickets_OpenCompletedEvent) Is Nothing) Then
                ' The base class passes an InvokeCompletedEventArgs as the Object argument, so the
                ' cast is always expected to succeed; any other argument type would throw
                ' InvalidCastException.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The whole Results array is handed to the typed event arguments together with
                ' Error, Cancelled and UserState, so a handler should check Error and Cancelled
                ' before reading the result.
                RaiseEvent GetTickets_OpenCompleted(Me, New GetTickets_OpenCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same call shape as GetTickets_Open: no parameters, a ReturnValue result, and only the
        ''' operation name in the SOAP action and the Invoke strings differs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTickets_Closed", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTickets_Closed() As ReturnValue
            ' The name string must match this method's name exactly; if a rename changes one but
            ' not the other, the base class cannot find the method and the call fails at run time,
            ' not at compile time.
            Dim results() As Object = Me.Invoke("GetTickets_Closed", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetTickets_ClosedAsync()
            Me.GetTickets_ClosedAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Works like the open-ticket overload but with its own delegate field and event, so
        ''' completions of the two operations never reach each other's handlers.
        ''' </summary>
        Public Overloads Sub GetTickets_ClosedAsync(ByVal userState As Object)
            If (Me.GetTickets_ClosedOperationCompleted Is Nothing) Then
                Me.GetTickets_ClosedOperationCompleted = AddressOf Me.OnGetTickets_ClosedOperationCompleted
            End If
            Me.InvokeAsync("GetTickets_Closed", New Object(-1) {}, Me.GetTickets_ClosedOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTickets_ClosedOperationCompleted(ByVal arg As Object)
            ' When no handler is attached to GetTickets_ClosedCompleted, the finished call leaves
            ' no trace, including any exception stored in Error.
            If (Not (Me.GetTickets_ClosedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTickets_ClosedCompleted(Me, New GetTickets_ClosedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The third of the parameterless ticket queries; it follows the same request, response and
        ''' cast path as the open and closed variants.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTickets_Active", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTickets_Active() As ReturnValue
            ' An empty parameter array again produces a request body that contains only the
            ' wrapper element for this operation.
            Dim results() As Object = Me.Invoke("GetTickets_Active", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetTickets_ActiveAsync()
            Me.GetTickets_ActiveAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' A second asynchronous call started before the first finishes is handled separately, and
        ''' each completion raises GetTickets_ActiveCompleted once with its own UserState.
        ''' </summary>
        Public Overloads Sub GetTickets_ActiveAsync(ByVal userState As Object)
            If (Me.GetTickets_ActiveOperationCompleted Is Nothing) Then
                Me.GetTickets_ActiveOperationCompleted = AddressOf Me.OnGetTickets_ActiveOperationCompleted
            End If
            Me.InvokeAsync("GetTickets_Active", New Object(-1) {}, Me.GetTickets_ActiveOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTickets_ActiveOperationCompleted(ByVal arg As Object)
            ' The check reads the event's backing field, not a public member, so it is only valid
            ' inside this class.
            If (Not (Me.GetTickets_ActiveCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTickets_ActiveCompleted(Me, New GetTickets_ActiveCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The last of the four parameterless ticket queries, differing from the others only in the
        ''' operation name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTickets_CheckedOut", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTickets_CheckedOut() As ReturnValue
            Dim results() As Object = Me.Invoke("GetTickets_CheckedOut", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetTickets_CheckedOutAsync()
            Me.GetTickets_CheckedOutAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' The lazily created delegate is kept in a field of this class, so its life matches that
        ''' of the proxy instance.
        ''' </summary>
        Public Overloads Sub GetTickets_CheckedOutAsync(ByVal userState As Object)
            If (Me.GetTickets_CheckedOutOperationCompleted Is Nothing) Then
                Me.GetTickets_CheckedOutOperationCompleted = AddressOf Me.OnGetTickets_CheckedOutOperationCompleted
            End If
            Me.InvokeAsync("GetTickets_CheckedOut", New Object(-1) {}, Me.GetTickets_CheckedOutOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTickets_CheckedOutOperationCompleted(ByVal arg As Object)
            ' The Completed event is raised only after this null check, so attaching a handler
            ' after the call has finished will not deliver that earlier result.
            If (Not (Me.GetTickets_CheckedOutCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTickets_CheckedOutCompleted(Me, New GetTickets_CheckedOutCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The only ticket-area operation here that takes an argument: one string sent as the
        ''' Keyword child element of the request wrapper.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KBKeywordSearch", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function KBKeywordSearch(ByVal Keyword As String) As ReturnValue
            ' The parameter array holds exactly one element in declaration order; the base class
            ' serializes its elements by position against this method's signature, so the count
            ' and order must match.
            Dim results() As Object = Me.Invoke("KBKeywordSearch", New Object() {Keyword})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub KBKeywordSearchAsync(ByVal Keyword As String)
            Me.KBKeywordSearchAsync(Keyword, Nothing)
        End Sub
        
        ''' <summary>
        ''' Keyword is captured in a new array at call time, so the string value sent is the one
        ''' passed here.
        ''' </summary>
        Public Overloads Sub KBKeywordSearchAsync(ByVal Keyword As String, ByVal userState As Object)
            If (Me.KBKeywordSearchOperationCompleted Is Nothing) Then
                Me.KBKeywordSearchOperationCompleted = AddressOf Me.OnKBKeywordSearchOperationCompleted
            End If
            ' The same one-element array layout as the synchronous call is required for the
            ' asynchronous request to serialize identically.
            Me.InvokeAsync("KBKeywordSearch", New Object() {Keyword}, Me.KBKeywordSearchOperationCompleted, userState)
        End Sub
        
        Private Sub OnKBKeywordSearchOperationCompleted(ByVal arg As Object)
            If (Not (Me.KBKeywordSearchCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent KBKeywordSearchCompleted(Me, New KBKeywordSearchCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a stSubscriptions and receives one back; the returned object is a fresh instance
        ''' deserialized from the response, not the object passed in.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateSubscription", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateSubscription(ByVal psTagData As stSubscriptions) As stSubscriptions
            ' Any change the service makes to the record is visible only in the returned object;
            ' psTagData itself stays as the caller built it.
            Dim results() As Object = Me.Invoke("UpdateSubscription", New Object() {psTagData})
            Return CType(results(0),stSubscriptions)
        End Function
        
        Public Overloads Sub UpdateSubscriptionAsync(ByVal psTagData As stSubscriptions)
            Me.UpdateSubscriptionAsync(psTagData, Nothing)
        End Sub
        
        ''' <summary>
        ''' psTagData is serialized when the request is written, so altering the object after this
        ''' call returns may or may not affect what is sent; the caller should not change it until
        ''' completion.
        ''' </summary>
        Public Overloads Sub UpdateSubscriptionAsync(ByVal psTagData As stSubscriptions, ByVal userState As Object)
            If (Me.UpdateSubscriptionOperationCompleted Is Nothing) Then
                Me.UpdateSubscriptionOperationCompleted = AddressOf Me.OnUpdateSubscriptionOperationCompleted
            End If
            Me.InvokeAsync("UpdateSubscription", New Object() {psTagData}, Me.UpdateSubscriptionOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The typed event arguments receive the deserialized stSubscriptions inside the Results
        ''' array, at index 0.
        ''' </summary>
        Private Sub OnUpdateSubscriptionOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateSubscriptionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateSubscriptionCompleted(Me, New UpdateSubscriptionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Looks up a stSubscriptions by the string in psCustGUID; the string is sent as given,
        ''' with no format check on the client side.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSubscription", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSubscription(ByVal psCustGUID As String) As stSubscriptions
            Dim results() As Object = Me.Invoke("GetSubscription", New Object() {psCustGUID})
            ' The cast is to stSubscriptions, so the value at index 0 must deserialize to that
            ' type or the conversion throws.
            Return CType(results(0),stSubscriptions)
        End Function
        
        Public Overloads Sub GetSubscriptionAsync(ByVal psCustGUID As String)
            Me.GetSubscriptionAsync(psCustGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The delegate is named after this operation alone, separate from UpdateSubscription, even
        ''' though both return the same type.
        ''' </summary>
        Public Overloads Sub GetSubscriptionAsync(ByVal psCustGUID As String, ByVal userState As Object)
            If (Me.GetSubscriptionOperationCompleted Is Nothing) Then
                Me.GetSubscriptionOperationCompleted = AddressOf Me.OnGetSubscriptionOperationCompleted
            End If
            Me.InvokeAsync("GetSubscription", New Object() {psCustGUID}, Me.GetSubscriptionOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSubscriptionOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSubscriptionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSubscriptionCompleted(Me, New GetSubscriptionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the same single string key as GetSubscription but returns a ReturnValue rather
        ''' than a subscription record.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteSubscriptions", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteSubscriptions(ByVal psCustGUID As String) As ReturnValue
            ' One request removes whatever the service deletes for that key; the client sends only
            ' the string and interprets nothing itself.
            Dim results() As Object = Me.Invoke("DeleteSubscriptions", New Object() {psCustGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub DeleteSubscriptionsAsync(ByVal psCustGUID As String)
            Me.DeleteSubscriptionsAsync(psCustGUID, Nothing)
        End Sub
        
        Public Overloads Sub DeleteSubscriptionsAsync(ByVal psCustGUID As String, ByVal userState As Object)
            If (Me.DeleteSubscriptionsOperationCompleted Is Nothing) Then
                Me.DeleteSubscriptionsOperationCompleted = AddressOf Me.OnDeleteSubscriptionsOperationCompleted
            End If
            Me.InvokeAsync("DeleteSubscriptions", New Object() {psCustGUID}, Me.DeleteSubscriptionsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' A failed delete reaches the caller only through the Error field of the event arguments,
        ''' and only if a handler is attached.
        ''' </summary>
        Private Sub OnDeleteSubscriptionsOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteSubscriptionsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteSubscriptionsCompleted(Me, New DeleteSubscriptionsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes two strings and returns a stSubscriptions; the request children are written in the
        ''' order psSerial, then psLockSerial.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IsCustomerAuthorizedForCloudnest", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsCustomerAuthorizedForCloudnest(ByVal psSerial As String, ByVal psLockSerial As String) As stSubscriptions
            ' Both arguments are Strings, so swapping them at a call site compiles but sends each
            ' value under the other's element name.
            Dim results() As Object = Me.Invoke("IsCustomerAuthorizedForCloudnest", New Object() {psSerial, psLockSerial})
            Return CType(results(0),stSubscriptions)
        End Function
        
        Public Overloads Sub IsCustomerAuthorizedForCloudnestAsync(ByVal psSerial As String, ByVal psLockSerial As String)
            Me.IsCustomerAuthorizedForCloudnestAsync(psSerial, psLockSerial, Nothing)
        End Sub
        
        ''' <summary>
        ''' The three-argument overload carries both strings plus the user state; the two-argument
        ''' overload forwards Nothing as the state.
        ''' </summary>
        Public Overloads Sub IsCustomerAuthorizedForCloudnestAsync(ByVal psSerial As String, ByVal psLockSerial As String, ByVal userState As Object)
            If (Me.IsCustomerAuthorizedForCloudnestOperationCompleted Is Nothing) Then
                Me.IsCustomerAuthorizedForCloudnestOperationCompleted = AddressOf Me.OnIsCustomerAuthorizedForCloudnestOperationCompleted
            End If
            Me.InvokeAsync("IsCustomerAuthorizedForCloudnest", New Object() {psSerial, psLockSerial}, Me.IsCustomerAuthorizedForCloudnestOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises IsCustomerAuthorizedForCloudnestCompleted with the deserialized stSubscriptions
        ''' in Results, or with Error set when the call failed.
        ''' </summary>
        Private Sub OnIsCustomerAuthorizedForCloudnestOperationCompleted(ByVal arg As Object)
            If (Not (Me.IsCustomerAuthorizedForCloudnestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent IsCustomerAuthorizedForCloudnestCompleted(Me, New IsCustomerAuthorizedForCloudnestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends an stxref_Subscriptions_Customer and returns the service's deserialized copy of
        ''' it, which is a different instance from psXREF.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Insertxref_Subscriptions_Cust", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Insertxref_Subscriptions_Cust(ByVal psXREF As stxref_Subscriptions_Customer) As stxref_Subscriptions_Customer
            ' The operation name in this string is shorter than the return type's name, and it
            ' must match the method name, not the type name.
            Dim results() As Object = Me.Invoke("Insertxref_Subscriptions_Cust", New Object() {psXREF})
            Return CType(results(0),stxref_Subscriptions_Customer)
        End Function
        
        Public Overloads Sub Insertxref_Subscriptions_CustAsync(ByVal psXREF As stxref_Subscriptions_Customer)
            Me.Insertxref_Subscriptions_CustAsync(psXREF, Nothing)
        End Sub
        
        ''' <summary>
        ''' The delegate field for this operation is created once and reused, like every other
        ''' operation here.
        ''' </summary>
        Public Overloads Sub Insertxref_Subscriptions_CustAsync(ByVal psXREF As stxref_Subscriptions_Customer, ByVal userState As Object)
            If (Me.Insertxref_Subscriptions_CustOperationCompleted Is Nothing) Then
                Me.Insertxref_Subscriptions_CustOperationCompleted = AddressOf Me.OnInsertxref_Subscriptions_CustOperationCompleted
            End If
            Me.InvokeAsync("Insertxref_Subscriptions_Cust", New Object() {psXREF}, Me.Insertxref_Subscriptions_CustOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertxref_Subscriptions_CustOperationCompleted(ByVal arg As Object)
            If (Not (Me.Insertxref_Subscriptions_CustCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Insertxref_Subscriptions_CustCompleted(Me, New Insertxref_Subscriptions_CustCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Looks up by customer key and returns a ReturnValue; the client does no filtering or
        ''' conversion beyond the final cast.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetAuthorizedLockSerialByCustomer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAuthorizedLockSerialByCustomer(ByVal psCustGUID As String) As ReturnValue
            ' The one-element array mirrors the single psCustGUID parameter.
            Dim results() As Object = Me.Invoke("GetAuthorizedLockSerialByCustomer", New Object() {psCustGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetAuthorizedLockSerialByCustomerAsync(ByVal psCustGUID As String)
            Me.GetAuthorizedLockSerialByCustomerAsync(psCustGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetAuthorizedLockSerialByCustomerAsync(ByVal psCustGUID As String, ByVal userState As Object)
            If (Me.GetAuthorizedLockSerialByCustomerOperationCompleted Is Nothing) Then
                Me.GetAuthorizedLockSerialByCustomerOperationCompleted = AddressOf Me.OnGetAuthorizedLockSerialByCustomerOperationCompleted
            End If
            Me.InvokeAsync("GetAuthorizedLockSerialByCustomer", New Object() {psCustGUID}, Me.GetAuthorizedLockSerialByCustomerOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAuthorizedLockSerialByCustomerOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAuthorizedLockSerialByCustomerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAuthorizedLockSerialByCustomerCompleted(Me, New GetAuthorizedLockSerialByCustomerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes two keys, sent in the order psCustGUID, then psLockSerial, and returns a
        ''' ReturnValue.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Deletexref_Subscriptions_Customer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Deletexref_Subscriptions_Customer(ByVal psCustGUID As String, ByVal psLockSerial As String) As ReturnValue
            ' Argument order here is the reverse of the roles in IsCustomerAuthorizedForCloudnest,
            ' which takes the serial first; callers moving between the two must keep each value in
            ' its named slot.
            Dim results() As Object = Me.Invoke("Deletexref_Subscriptions_Customer", New Object() {psCustGUID, psLockSerial})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub Deletexref_Subscriptions_CustomerAsync(ByVal psCustGUID As String, ByVal psLockSerial As String)
            Me.Deletexref_Subscriptions_CustomerAsync(psCustGUID, psLockSerial, Nothing)
        End Sub
        
        ''' <summary>
        ''' Both key strings are bundled into the request array in the same order as in the
        ''' synchronous call.
        ''' </summary>
        Public Overloads Sub Deletexref_Subscriptions_CustomerAsync(ByVal psCustGUID As String, ByVal psLockSerial As String, ByVal userState As Object)
            If (Me.Deletexref_Subscriptions_CustomerOperationCompleted Is Nothing) Then
                Me.Deletexref_Subscriptions_CustomerOperationCompleted = AddressOf Me.OnDeletexref_Subscriptions_CustomerOperationCompleted
            End If
            Me.InvokeAsync("Deletexref_Subscriptions_Customer", New Object() {psCustGUID, psLockSerial}, Me.Deletexref_Subscriptions_CustomerOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeletexref_Subscriptions_CustomerOperationCompleted(ByVal arg As Object)
            If (Not (Me.Deletexref_Subscriptions_CustomerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Deletexref_Subscriptions_CustomerCompleted(Me, New Deletexref_Subscriptions_CustomerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Each call sends exactly one request; the client keeps no count of its own and simply
        ''' returns the service's ReturnValue.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IncrementNestCount", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IncrementNestCount(ByVal psCustGUID As String) As ReturnValue
            ' Because Invoke blocks, a slow service holds the calling thread until the response
            ' arrives or the base class's Timeout expires.
            Dim results() As Object = Me.Invoke("IncrementNestCount", New Object() {psCustGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub IncrementNestCountAsync(ByVal psCustGUID As String)
            Me.IncrementNestCountAsync(psCustGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starting this call twice starts two separate requests, and each one raises
        ''' IncrementNestCountCompleted when it finishes.
        ''' </summary>
        Public Overloads Sub IncrementNestCountAsync(ByVal psCustGUID As String, ByVal userState As Object)
            If (Me.IncrementNestCountOperationCompleted Is Nothing) Then
                Me.IncrementNestCountOperationCompleted = AddressOf Me.OnIncrementNestCountOperationCompleted
            End If
            Me.InvokeAsync("IncrementNestCount", New Object() {psCustGUID}, Me.IncrementNestCountOperationCompleted, userState)
        End Sub
        
        Private Sub OnIncrementNestCountOperationCompleted(ByVal arg As Object)
            If (Not (Me.IncrementNestCountCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent IncrementNestCountCompleted(Me, New IncrementNestCountCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The _V2 operations use their own SOAP actions and their own types, so a stSubscriptions
        ''' cannot be passed where stSubscriptions_V2 is expected and the two sets of calls are not
        ''' interchangeable.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateSubscription_V2", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateSubscription_V2(ByVal psTagData As stSubscriptions_V2) As stSubscriptions_V2
            ' Like UpdateSubscription, the result is a new stSubscriptions_V2 deserialized from
            ' the response, separate from psTagData.
            Dim results() As Object = Me.Invoke("UpdateSubscription_V2", New Object() {psTagData})
            Return CType(results(0),stSubscriptions_V2)
        End Function
        
        Public Overloads Sub UpdateSubscription_V2Async(ByVal psTagData As stSubscriptions_V2)
            Me.UpdateSubscription_V2Async(psTagData, Nothing)
        End Sub
        
        ''' <summary>
        ''' This overload has its own delegate field distinct from UpdateSubscriptionAsync, so the
        ''' two versions can run at the same time without sharing a callback.
        ''' </summary>
        Public Overloads Sub UpdateSubscription_V2Async(ByVal psTagData As stSubscriptions_V2, ByVal userState As Object)
            If (Me.UpdateSubscription_V2OperationCompleted Is Nothing) Then
                Me.UpdateSubscription_V2OperationCompleted = AddressOf Me.OnUpdateSubscription_V2OperationCompleted
            End If
            Me.InvokeAsync("UpdateSubscription_V2", New Object() {psTagData}, Me.UpdateSubscription_V2OperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateSubscription_V2OperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateSubscription_V2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateSubscription_V2Completed(Me, New UpdateSubscription_V2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The _V2 counterpart of GetSubscription: the same single key, but the cast at the end
        ''' expects stSubscriptions_V2.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSubscription_V2", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSubscription_V2(ByVal psCustGUID As String) As stSubscriptions_V2
            Dim results() As Object = Me.Invoke("GetSubscription_V2", New Object() {psCustGUID})
            Return CType(results(0),stSubscriptions_V2)
        End Function
        
        Public Overloads Sub GetSubscription_V2Async(ByVal psCustGUID As String)
            Me.GetSubscription_V2Async(psCustGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The user state passed here comes back unchanged in GetSubscription_V2Completed and can
        ''' be used to cancel the call.
        ''' </summary>
        Public Overloads Sub GetSubscription_V2Async(ByVal psCustGUID As String, ByVal userState As Object)
            If (Me.GetSubscription_V2OperationCompleted Is Nothing) Then
                Me.GetSubscription_V2OperationCompleted = AddressOf Me.OnGetSubscription_V2OperationCompleted
            End If
            Me.InvokeAsync("GetSubscription_V2", New Object() {psCustGUID}, Me.GetSubscription_V2OperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSubscription_V2OperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSubscription_V2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSubscription_V2Completed(Me, New GetSubscription_V2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same parameter and return type as GetAuthorizedLockSerialByCustomer; only the operation
        ''' name differs, so a call reaches the other service operation only when this name is used.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetAuthorizedLockSerialByCustomer_V2", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAuthorizedLockSerialByCustomer_V2(ByVal psCustGUID As String) As ReturnValue
            Dim results() As Object = Me.Invoke("GetAuthorizedLockSerialByCustomer_V2", New Object() {psCustGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetAuthorizedLockSerialByCustomer_V2Async(ByVal psCustGUID As String)
            Me.GetAuthorizedLockSerialByCustomer_V2Async(psCustGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The completion path matches the non-_V2 variant but raises
        ''' GetAuthorizedLockSerialByCustomer_V2Completed.
        ''' </summary>
        Public Overloads Sub GetAuthorizedLockSerialByCustomer_V2Async(ByVal psCustGUID As String, ByVal userState As Object)
            If (Me.GetAuthorizedLockSerialByCustomer_V2OperationCompleted Is Nothing) Then
                Me.GetAuthorizedLockSerialByCustomer_V2OperationCompleted = AddressOf Me.OnGetAuthorizedLockSerialByCustomer_V2OperationCompleted
            End If
            Me.InvokeAsync("GetAuthorizedLockSerialByCustomer_V2", New Object() {psCustGUID}, Me.GetAuthorizedLockSerialByCustomer_V2OperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAuthorizedLockSerialByCustomer_V2OperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAuthorizedLockSerialByCustomer_V2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAuthorizedLockSerialByCustomer_V2Completed(Me, New GetAuthorizedLockSerialByCustomer_V2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends and returns stxref_Subscriptions_Customer_V2, the _V2 counterpart of
        ''' Insertxref_Subscriptions_Cust.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Insertxref_Subscriptions_Cust_V2", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Insertxref_Subscriptions_Cust_V2(ByVal psXREF As stxref_Subscriptions_Customer_V2) As stxref_Subscriptions_Customer_V2
            ' The returned object is a new deserialized instance; any key the service fills in
            ' appears only there, not in psXREF.
            Dim results() As Object = Me.Invoke("Insertxref_Subscriptions_Cust_V2", New Object() {psXREF})
            Return CType(results(0),stxref_Subscriptions_Customer_V2)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as the user state, so this call cannot be singled out for
        ''' cancellation or matched by state in a handler.
        ''' </summary>
        Public Overloads Sub Insertxref_Subscriptions_Cust_V2Async(ByVal psXREF As stxref_Subscriptions_Customer_V2)
            Me.Insertxref_Subscriptions_Cust_V2Async(psXREF, Nothing)
        End Sub
        
    End Class
    
End Namespace
