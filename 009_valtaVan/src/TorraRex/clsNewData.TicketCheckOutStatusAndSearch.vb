' Exposes remote ticket, ticket-status, RMA and search operations as methods on a SOAP client, and
' each operation comes in a blocking form and an event-based asynchronous form. A blocking call
' passes its arguments, in order, to Invoke, which sends a wrapped literal request and returns the
' response values; the first value is then cast to the declared return type. An asynchronous call
' starts with a short overload that supplies no user state, then caches a completion delegate for
' that operation on first use, then calls InvokeAsync. When the reply arrives, the private handler
' copies the InvokeCompletedEventArgs into event arguments for that operation and raises the
' matching Completed event, but only if a handler is attached.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TorraRex
    
    Partial Public Class clsNewData
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' The first argument is the SOAPAction header, and the request and response namespaces
        ''' must match what the service publishes. Literal use with Wrapped style sends the
        ''' arguments as child elements of one element named after the operation, so renaming this
        ''' method or its parameter changes the message the server receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTicketSingleTicket", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTicketSingleTicket(ByVal TicketGUID As String) As System.Data.DataSet
            ' Invoke serializes the object array in order, so the array must list the arguments in
            ' the same order as the method parameters. It blocks until the reply arrives, and on a
            ' SOAP fault or a transport error it throws instead of returning.
            Dim results() As Object = Me.Invoke("GetTicketSingleTicket", New Object() {TicketGUID})
            ' Index 0 of the result array holds the operation's return value, and any out values
            ' would follow it. If the reply carries no value, CType passes Nothing through rather
            ' than throwing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' This convenience overload forwards with Nothing as user state. Its completion event
        ''' therefore cannot be told apart from other pending calls by state, and CancelAsync cannot
        ''' target it individually.
        ''' </summary>
        Public Overloads Sub GetTicketSingleTicketAsync(ByVal TicketGUID As String)
            Me.GetTicketSingleTicketAsync(TicketGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetTicketSingleTicketAsync(ByVal TicketGUID As String, ByVal userState As Object)
            ' The completion delegate is created on first use and cached in a field, so every
            ' later asynchronous call on this proxy instance reuses the same callback object.
            If (Me.GetTicketSingleTicketOperationCompleted Is Nothing) Then
                Me.GetTicketSingleTicketOperationCompleted = AddressOf Me.OnGetTicketSingleTicketOperationCompleted
            End If
            ' InvokeAsync returns at once. The cached callback later receives an
            ' InvokeCompletedEventArgs when the call finishes, fails or is cancelled, and
            ' userState travels unchanged into that event.
            Me.InvokeAsync("GetTicketSingleTicket", New Object() {TicketGUID}, Me.GetTicketSingleTicketOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTicketSingleTicketOperationCompleted(ByVal arg As Object)
            ' This tests the hidden backing delegate field that VB creates for the event, so no
            ' argument object is built when nobody listens. With no subscriber, both the result
            ' and any error are discarded.
            If (Not (Me.GetTicketSingleTicketCompletedEvent) Is Nothing) Then
                ' The callback parameter is typed Object because of the SendOrPostCallback
                ' signature, and the protocol hands InvokeCompletedEventArgs to it, which is why
                ' this cast holds.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed through unchanged, so a
                ' failed call reaches subscribers as a populated Error rather than as an exception
                ' thrown here.
                RaiseEvent GetTicketSingleTicketCompleted(Me, New GetTicketSingleTicketCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This uses the same document/literal wrapped binding as the other operations. TicketGUID
        ''' is sent as a plain string, so nothing on this side checks that it is in GUID format.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IsTicketCheckedOut", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsTicketCheckedOut(ByVal TicketGUID As String) As ReturnValue
            ' The reply is deserialized into a ReturnValue, the result type shared by most
            ' operations in this class, rather than into a Boolean.
            Dim results() As Object = Me.Invoke("IsTicketCheckedOut", New Object() {TicketGUID})
            ' The explicit CType is what turns the untyped Object element into the typed result;
            ' Option Strict Off is not relied on for this conversion.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' This overload passes Nothing as state. A caller that checks several tickets at once
        ''' should use the other overload with a distinct state object, so each completion can be
        ''' matched to its ticket.
        ''' </summary>
        Public Overloads Sub IsTicketCheckedOutAsync(ByVal TicketGUID As String)
            Me.IsTicketCheckedOutAsync(TicketGUID, Nothing)
        End Sub
        
        Public Overloads Sub IsTicketCheckedOutAsync(ByVal TicketGUID As String, ByVal userState As Object)
            ' This binds OnIsTicketCheckedOutOperationCompleted once per proxy instance and keeps
            ' it for all later calls.
            If (Me.IsTicketCheckedOutOperationCompleted Is Nothing) Then
                Me.IsTicketCheckedOutOperationCompleted = AddressOf Me.OnIsTicketCheckedOutOperationCompleted
            End If
            ' The argument array mirrors the one in the blocking call, and both must change
            ' together if the parameter list changes.
            Me.InvokeAsync("IsTicketCheckedOut", New Object() {TicketGUID}, Me.IsTicketCheckedOutOperationCompleted, userState)
        End Sub
        
        Private Sub OnIsTicketCheckedOutOperationCompleted(ByVal arg As Object)
            ' In VB, Not binds more loosely than Is, so this reads as "the backing delegate is not
            ' Nothing".
            If (Not (Me.IsTicketCheckedOutCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Subscribers receive this proxy as sender, which lets one handler serve several
                ' proxy instances.
                RaiseEvent IsTicketCheckedOutCompleted(Me, New IsTicketCheckedOutCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The SOAPAction here differs from CheckTicketIn's, and the server dispatches on that
        ''' header together with the wrapper element name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckTicketOut", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckTicketOut(ByVal TicketGUID As String, ByVal psCheckedOutBy As String) As ReturnValue
            ' The two arguments go in the order TicketGUID then psCheckedOutBy, matching the child
            ' elements of the wrapped request. Swapping them would send the user value in place of
            ' the ticket key.
            Dim results() As Object = Me.Invoke("CheckTicketOut", New Object() {TicketGUID, psCheckedOutBy})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' The three-argument overload receives Nothing as state, and both string arguments are
        ''' forwarded in the same order.
        ''' </summary>
        Public Overloads Sub CheckTicketOutAsync(ByVal TicketGUID As String, ByVal psCheckedOutBy As String)
            Me.CheckTicketOutAsync(TicketGUID, psCheckedOutBy, Nothing)
        End Sub
        
        Public Overloads Sub CheckTicketOutAsync(ByVal TicketGUID As String, ByVal psCheckedOutBy As String, ByVal userState As Object)
            ' The delegate is cached on first use, like every operation's completion callback.
            If (Me.CheckTicketOutOperationCompleted Is Nothing) Then
                Me.CheckTicketOutOperationCompleted = AddressOf Me.OnCheckTicketOutOperationCompleted
            End If
            ' The argument order here must stay identical to the blocking CheckTicketOut call.
            Me.InvokeAsync("CheckTicketOut", New Object() {TicketGUID, psCheckedOutBy}, Me.CheckTicketOutOperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckTicketOutOperationCompleted(ByVal arg As Object)
            ' If no handler is attached when the reply arrives, the outcome of the check-out,
            ' including any fault, is not reported anywhere.
            If (Not (Me.CheckTicketOutCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event arguments carry the untouched results array; its first element holds
                ' the ReturnValue.
                RaiseEvent CheckTicketOutCompleted(Me, New CheckTicketOutCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The binding mirrors CheckTicketOut, but the operation name and SOAPAction differ.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckTicketIn", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckTicketIn(ByVal TicketGUID As String) As ReturnValue
            ' Unlike CheckTicketOut, this sends only the ticket key and no user argument.
            Dim results() As Object = Me.Invoke("CheckTicketIn", New Object() {TicketGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Nothing is passed as user state, so CancelAsync cannot single out this call by state.
        ''' </summary>
        Public Overloads Sub CheckTicketInAsync(ByVal TicketGUID As String)
            Me.CheckTicketInAsync(TicketGUID, Nothing)
        End Sub
        
        Public Overloads Sub CheckTicketInAsync(ByVal TicketGUID As String, ByVal userState As Object)
            ' The callback is created once and reused for every later check-in started on this
            ' instance.
            If (Me.CheckTicketInOperationCompleted Is Nothing) Then
                Me.CheckTicketInOperationCompleted = AddressOf Me.OnCheckTicketInOperationCompleted
            End If
            ' A single-element array holds TicketGUID, matching the single parameter of the
            ' blocking form.
            Me.InvokeAsync("CheckTicketIn", New Object() {TicketGUID}, Me.CheckTicketInOperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckTicketInOperationCompleted(ByVal arg As Object)
            ' The check against the backing delegate avoids raising an event with no listeners.
            If (Not (Me.CheckTicketInCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The cancellation flag is passed as-is, so a subscriber can tell a cancelled
                ' check-in from a failed one.
                RaiseEvent CheckTicketInCompleted(Me, New CheckTicketInCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The operation name sent to the server is DeleteTicket, and it must stay in step with the
        ''' method name given to Invoke below.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteTicket", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteTicket(ByVal psGUID As String) As ReturnValue
            ' The key parameter is named psGUID, and under Wrapped style that name becomes the
            ' request element's name. Renaming it to match TicketGUID elsewhere would change the
            ' message unless the service changes too.
            Dim results() As Object = Me.Invoke("DeleteTicket", New Object() {psGUID})
            ' The first response element is read as a ReturnValue, the same result type as the
            ' other ticket mutations.
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub DeleteTicketAsync(ByVal psGUID As String)
            ' This forwards with Nothing as user state.
            Me.DeleteTicketAsync(psGUID, Nothing)
        End Sub
        
        Public Overloads Sub DeleteTicketAsync(ByVal psGUID As String, ByVal userState As Object)
            ' The completion delegate is bound lazily, once per proxy.
            If (Me.DeleteTicketOperationCompleted Is Nothing) Then
                Me.DeleteTicketOperationCompleted = AddressOf Me.OnDeleteTicketOperationCompleted
            End If
            ' The request carries the single psGUID value.
            Me.InvokeAsync("DeleteTicket", New Object() {psGUID}, Me.DeleteTicketOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteTicketOperationCompleted(ByVal arg As Object)
            ' With no subscriber, a delete fault raised during asynchronous processing is dropped
            ' rather than thrown.
            If (Not (Me.DeleteTicketCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The operation-specific event arguments wrap the same four values every handler
                ' here passes on.
                RaiseEvent DeleteTicketCompleted(Me, New DeleteTicketCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The binding matches the other single-key operations; only the action and operation name
        ''' change.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CloseTicket", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CloseTicket(ByVal TicketGUID As String) As ReturnValue
            ' The call blocks until the service answers, and a SOAP fault surfaces as an exception
            ' from Invoke.
            Dim results() As Object = Me.Invoke("CloseTicket", New Object() {TicketGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub CloseTicketAsync(ByVal TicketGUID As String)
            ' This forwards with Nothing as state for callers that issue one close at a time.
            Me.CloseTicketAsync(TicketGUID, Nothing)
        End Sub
        
        Public Overloads Sub CloseTicketAsync(ByVal TicketGUID As String, ByVal userState As Object)
            ' The cached delegate avoids allocating a new callback on every asynchronous close.
            If (Me.CloseTicketOperationCompleted Is Nothing) Then
                Me.CloseTicketOperationCompleted = AddressOf Me.OnCloseTicketOperationCompleted
            End If
            ' TicketGUID is the only argument, mirroring the blocking CloseTicket.
            Me.InvokeAsync("CloseTicket", New Object() {TicketGUID}, Me.CloseTicketOperationCompleted, userState)
        End Sub
        
        Private Sub OnCloseTicketOperationCompleted(ByVal arg As Object)
            ' No event is raised when nothing is subscribed.
            If (Not (Me.CloseTicketCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The handler receives the proxy as sender together with the original user state.
                RaiseEvent CloseTicketCompleted(Me, New CloseTicketCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The operation takes no parameters, so the wrapped request element is sent empty.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CleanRMA", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CleanRMA() As ReturnValue
            ' New Object(-1) {} declares an upper bound of -1, which gives an array of length 0,
            ' so Invoke serializes no child elements.
            Dim results() As Object = Me.Invoke("CleanRMA", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub CleanRMAAsync()
            ' With no operation arguments, the short overload does nothing except supply Nothing
            ' as state.
            Me.CleanRMAAsync(Nothing)
        End Sub
        
        Public Overloads Sub CleanRMAAsync(ByVal userState As Object)
            ' The completion delegate is created the first time an asynchronous CleanRMA starts.
            If (Me.CleanRMAOperationCompleted Is Nothing) Then
                Me.CleanRMAOperationCompleted = AddressOf Me.OnCleanRMAOperationCompleted
            End If
            ' The same zero-length array is used here, keeping the asynchronous request identical
            ' to the blocking one.
            Me.InvokeAsync("CleanRMA", New Object(-1) {}, Me.CleanRMAOperationCompleted, userState)
        End Sub
        
        Private Sub OnCleanRMAOperationCompleted(ByVal arg As Object)
            ' Without a subscriber, the outcome of this parameterless call is lost.
            If (Not (Me.CleanRMACompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The results array is passed through for the event arguments to expose.
                RaiseEvent CleanRMACompleted(Me, New CleanRMACompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Two string parameters are sent as sibling elements inside the wrapper, in declaration
        ''' order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateRMAGUID", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateRMAGUID(ByVal psTicketGUID As String, ByVal psRMAGUID As String) As ReturnValue
            ' The order is psTicketGUID first, then psRMAGUID. Exchanging them would still
            ' serialize without error, but it would send each value under the other's element
            ' name.
            Dim results() As Object = Me.Invoke("UpdateRMAGUID", New Object() {psTicketGUID, psRMAGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub UpdateRMAGUIDAsync(ByVal psTicketGUID As String, ByVal psRMAGUID As String)
            ' Both keys are forwarded unchanged, with Nothing as state.
            Me.UpdateRMAGUIDAsync(psTicketGUID, psRMAGUID, Nothing)
        End Sub
        
        Public Overloads Sub UpdateRMAGUIDAsync(ByVal psTicketGUID As String, ByVal psRMAGUID As String, ByVal userState As Object)
            ' The callback is bound once per instance, as with every operation in this class.
            If (Me.UpdateRMAGUIDOperationCompleted Is Nothing) Then
                Me.UpdateRMAGUIDOperationCompleted = AddressOf Me.OnUpdateRMAGUIDOperationCompleted
            End If
            ' The argument order repeats the blocking call, and any parameter change must touch
            ' both places.
            Me.InvokeAsync("UpdateRMAGUID", New Object() {psTicketGUID, psRMAGUID}, Me.UpdateRMAGUIDOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateRMAGUIDOperationCompleted(ByVal arg As Object)
            ' The backing delegate is tested so that no argument object is built without a
            ' listener.
            If (Not (Me.UpdateRMAGUIDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The completion is raised with the original user state, so concurrent updates can
                ' be told apart when distinct states were supplied.
                RaiseEvent UpdateRMAGUIDCompleted(Me, New UpdateRMAGUIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The request wrapper is named UpdateTicketWithAttachedUser and carries psTicketGUID and
        ''' psUserGUID.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateTicketWithAttachedUser", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateTicketWithAttachedUser(ByVal psTicketGUID As String, ByVal psUserGUID As String) As ReturnValue
            ' The ticket key comes before the user key, matching the parameter order; both are
            ' sent as strings without local format checks.
            Dim results() As Object = Me.Invoke("UpdateTicketWithAttachedUser", New Object() {psTicketGUID, psUserGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub UpdateTicketWithAttachedUserAsync(ByVal psTicketGUID As String, ByVal psUserGUID As String)
            ' This overload adds Nothing as state and otherwise forwards both keys.
            Me.UpdateTicketWithAttachedUserAsync(psTicketGUID, psUserGUID, Nothing)
        End Sub
        
        Public Overloads Sub UpdateTicketWithAttachedUserAsync(ByVal psTicketGUID As String, ByVal psUserGUID As String, ByVal userState As Object)
            ' The delegate is created lazily and shared by all later calls of this operation.
            If (Me.UpdateTicketWithAttachedUserOperationCompleted Is Nothing) Then
                Me.UpdateTicketWithAttachedUserOperationCompleted = AddressOf Me.OnUpdateTicketWithAttachedUserOperationCompleted
            End If
            ' The array order must stay ticket first, then user, as in the blocking form.
            Me.InvokeAsync("UpdateTicketWithAttachedUser", New Object() {psTicketGUID, psUserGUID}, Me.UpdateTicketWithAttachedUserOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateTicketWithAttachedUserOperationCompleted(ByVal arg As Object)
            ' A missing subscriber means the completion is ignored.
            If (Not (Me.UpdateTicketWithAttachedUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The four completion values are passed on unchanged.
                RaiseEvent UpdateTicketWithAttachedUserCompleted(Me, New UpdateTicketWithAttachedUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This is a lookup that sends psTagName as the only wrapped element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTicketsByTagName", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTicketsByTagName(ByVal psTagName As String) As ReturnValue
            ' The tag text is sent as given; any XML special characters are escaped by the
            ' serializer for transport.
            Dim results() As Object = Me.Invoke("GetTicketsByTagName", New Object() {psTagName})
            ' Search results come back inside a ReturnValue, not as a DataSet as in
            ' GetTicketSingleTicket.
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetTicketsByTagNameAsync(ByVal psTagName As String)
            ' This forwards the tag name with Nothing as state.
            Me.GetTicketsByTagNameAsync(psTagName, Nothing)
        End Sub
        
        Public Overloads Sub GetTicketsByTagNameAsync(ByVal psTagName As String, ByVal userState As Object)
            ' The callback is bound on first use.
            If (Me.GetTicketsByTagNameOperationCompleted Is Nothing) Then
                Me.GetTicketsByTagNameOperationCompleted = AddressOf Me.OnGetTicketsByTagNameOperationCompleted
            End If
            ' A single-element array carries the tag name.
            Me.InvokeAsync("GetTicketsByTagName", New Object() {psTagName}, Me.GetTicketsByTagNameOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTicketsByTagNameOperationCompleted(ByVal arg As Object)
            ' No event is raised for an unobserved completion.
            If (Not (Me.GetTicketsByTagNameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Subscribers receive the raw results array through the event arguments.
                RaiseEvent GetTicketsByTagNameCompleted(Me, New GetTicketsByTagNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This is one of the operations here whose return type is stTicketStatus rather than
        ''' ReturnValue.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTicketStatusData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTicketStatusData(ByVal projectGUID As String) As stTicketStatus
            ' The parameter element is named projectGUID, so that name, not a ticket key name,
            ' appears in the request.
            Dim results() As Object = Me.Invoke("GetTicketStatusData", New Object() {projectGUID})
            ' Casting to stTicketStatus gives a new object deserialized from the reply.
            Return CType(results(0),stTicketStatus)
        End Function
        
        Public Overloads Sub GetTicketStatusDataAsync(ByVal projectGUID As String)
            ' This forwards with Nothing as state.
            Me.GetTicketStatusDataAsync(projectGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetTicketStatusDataAsync(ByVal projectGUID As String, ByVal userState As Object)
            ' The completion delegate is cached once per proxy.
            If (Me.GetTicketStatusDataOperationCompleted Is Nothing) Then
                Me.GetTicketStatusDataOperationCompleted = AddressOf Me.OnGetTicketStatusDataOperationCompleted
            End If
            ' The asynchronous request carries the same single projectGUID value.
            Me.InvokeAsync("GetTicketStatusData", New Object() {projectGUID}, Me.GetTicketStatusDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTicketStatusDataOperationCompleted(ByVal arg As Object)
            ' Without a listener, the status data is discarded.
            If (Not (Me.GetTicketStatusDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event arguments hold the results, from which subscribers obtain the
                ' stTicketStatus.
                RaiseEvent GetTicketStatusDataCompleted(Me, New GetTicketStatusDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The argument is a whole stTicketStatus object rather than a string key, so its public
        ''' members are serialized as a nested element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertTicketStatus", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertTicketStatus(ByVal psProject As stTicketStatus) As stTicketStatus
            ' The returned stTicketStatus is a new deserialized instance, not the psProject object
            ' passed in, so changes made by the server appear only in the return value.
            Dim results() As Object = Me.Invoke("InsertTicketStatus", New Object() {psProject})
            Return CType(results(0),stTicketStatus)
        End Function
        
        Public Overloads Sub InsertTicketStatusAsync(ByVal psProject As stTicketStatus)
            ' This forwards the structure with Nothing as state.
            Me.InsertTicketStatusAsync(psProject, Nothing)
        End Sub
        
        Public Overloads Sub InsertTicketStatusAsync(ByVal psProject As stTicketStatus, ByVal userState As Object)
            ' The delegate is bound on first use.
            If (Me.InsertTicketStatusOperationCompleted Is Nothing) Then
                Me.InsertTicketStatusOperationCompleted = AddressOf Me.OnInsertTicketStatusOperationCompleted
            End If
            ' The object travels in a one-element array and is serialized when the request is
            ' sent.
            Me.InvokeAsync("InsertTicketStatus", New Object() {psProject}, Me.InsertTicketStatusOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertTicketStatusOperationCompleted(ByVal arg As Object)
            ' An unobserved insert result is dropped.
            If (Not (Me.InsertTicketStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Subscribers read the server-returned status object from these event arguments.
                RaiseEvent InsertTicketStatusCompleted(Me, New InsertTicketStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The shape matches InsertTicketStatus; only the operation name and SOAPAction differ.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EditTicketStatus", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EditTicketStatus(ByVal psProject As stTicketStatus) As stTicketStatus
            ' psProject is serialized in full on each call, so every member it carries is sent to
            ' the server.
            Dim results() As Object = Me.Invoke("EditTicketStatus", New Object() {psProject})
            ' The result is again a separate instance from the argument.
            Return CType(results(0),stTicketStatus)
        End Function
        
        Public Overloads Sub EditTicketStatusAsync(ByVal psProject As stTicketStatus)
            ' This forwards with Nothing as user state.
            Me.EditTicketStatusAsync(psProject, Nothing)
        End Sub
        
        Public Overloads Sub EditTicketStatusAsync(ByVal psProject As stTicketStatus, ByVal userState As Object)
            ' The completion callback is created once and reused.
            If (Me.EditTicketStatusOperationCompleted Is Nothing) Then
                Me.EditTicketStatusOperationCompleted = AddressOf Me.OnEditTicketStatusOperationCompleted
            End If
            ' The same single-object argument array is used as in the blocking EditTicketStatus.
            Me.InvokeAsync("EditTicketStatus", New Object() {psProject}, Me.EditTicketStatusOperationCompleted, userState)
        End Sub
        
        Private Sub OnEditTicketStatusOperationCompleted(ByVal arg As Object)
            ' No handler means no notification of the edit's outcome.
            If (Not (Me.EditTicketStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The cancelled and error states reach subscribers unchanged.
                RaiseEvent EditTicketStatusCompleted(Me, New EditTicketStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The search term is sent as one string element named Keyword.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KeywordSearch", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function KeywordSearch(ByVal Keyword As String) As ReturnValue
            ' The call blocks until results arrive, and the service builds the match set.
            Dim results() As Object = Me.Invoke("KeywordSearch", New Object() {Keyword})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub KeywordSearchAsync(ByVal Keyword As String)
            ' This forwards the keyword with Nothing as state.
            Me.KeywordSearchAsync(Keyword, Nothing)
        End Sub
        
        Public Overloads Sub KeywordSearchAsync(ByVal Keyword As String, ByVal userState As Object)
            ' The delegate is bound lazily.
            If (Me.KeywordSearchOperationCompleted Is Nothing) Then
                Me.KeywordSearchOperationCompleted = AddressOf Me.OnKeywordSearchOperationCompleted
            End If
            ' The asynchronous form sends the identical single-argument array.
            Me.InvokeAsync("KeywordSearch", New Object() {Keyword}, Me.KeywordSearchOperationCompleted, userState)
        End Sub
        
        Private Sub OnKeywordSearchOperationCompleted(ByVal arg As Object)
            ' Unobserved search results are discarded.
            If (Not (Me.KeywordSearchCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results are handed to subscribers through the operation's own event argument
                ' type.
                RaiseEvent KeywordSearchCompleted(Me, New KeywordSearchCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This sends a single string parameter named strSQL.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DynamicSearch", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DynamicSearch(ByVal strSQL As String) As ReturnValue
            ' The text goes into the request as a single string element, with XML special
            ' characters escaped by the serializer for transport.
            Dim results() As Object = Me.Invoke("DynamicSearch", New Object() {strSQL})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub DynamicSearchAsync(ByVal strSQL As String)
            ' This forwards the text with Nothing as state.
            Me.DynamicSearchAsync(strSQL, Nothing)
        End Sub
        
        Public Overloads Sub DynamicSearchAsync(ByVal strSQL As String, ByVal userState As Object)
            ' The callback is cached on first use.
            If (Me.DynamicSearchOperationCompleted Is Nothing) Then
                Me.DynamicSearchOperationCompleted = AddressOf Me.OnDynamicSearchOperationCompleted
            End If
            ' The asynchronous request carries the same string unchanged.
            Me.InvokeAsync("DynamicSearch", New Object() {strSQL}, Me.DynamicSearchOperationCompleted, userState)
        End Sub
        
        Private Sub OnDynamicSearchOperationCompleted(ByVal arg As Object)
            ' No event is raised when nothing listens.
            If (Not (Me.DynamicSearchCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The results array and status flags are passed on unchanged.
                RaiseEvent DynamicSearchCompleted(Me, New DynamicSearchCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Two Date parameters are sent as sibling xs:dateTime elements inside the wrapper.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTickets_OpenedOnDateRange", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTickets_OpenedOnDateRange(ByVal psStartDate As Date, ByVal psEndDate As Date) As ReturnValue
            ' The Kind of each Date affects what is written. A Local value in a zone at UTC+2 gets
            ' a +02:00 offset, a Utc value gets Z, and an Unspecified value gets no offset, so the
            ' same clock reading can reach the server as different instants.
            Dim results() As Object = Me.Invoke("GetTickets_OpenedOnDateRange", New Object() {psStartDate, psEndDate})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetTickets_OpenedOnDateRangeAsync(ByVal psStartDate As Date, ByVal psEndDate As Date)
            ' Both dates are forwarded in start-then-end order, with Nothing as state.
            Me.GetTickets_OpenedOnDateRangeAsync(psStartDate, psEndDate, Nothing)
        End Sub
        
        Public Overloads Sub GetTickets_OpenedOnDateRangeAsync(ByVal psStartDate As Date, ByVal psEndDate As Date, ByVal userState As Object)
            ' The completion delegate is bound once per proxy.
            If (Me.GetTickets_OpenedOnDateRangeOperationCompleted Is Nothing) Then
                Me.GetTickets_OpenedOnDateRangeOperationCompleted = AddressOf Me.OnGetTickets_OpenedOnDateRangeOperationCompleted
            End If
            ' The Date values are boxed into the array in the same order as in the blocking call.
            Me.InvokeAsync("GetTickets_OpenedOnDateRange", New Object() {psStartDate, psEndDate}, Me.GetTickets_OpenedOnDateRangeOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTickets_OpenedOnDateRangeOperationCompleted(ByVal arg As Object)
            ' Without a subscriber, the range results are dropped.
            If (Not (Me.GetTickets_OpenedOnDateRangeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Subscribers get the ReturnValue through the results array in these event
                ' arguments.
                RaiseEvent GetTickets_OpenedOnDateRangeCompleted(Me, New GetTickets_OpenedOnDateRangeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This has the same parameter shape as GetTickets_OpenedOnDateRange; only the operation
        ''' name and SOAPAction differ.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTickets_TouchedOnDateRange", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTickets_TouchedOnDateRange(ByVal psStartDate As Date, ByVal psEndDate As Date) As ReturnValue
            ' The start date comes before the end date in the array, and the same rules on Date
            ' Kind apply to how each value is serialized.
            Dim results() As Object = Me.Invoke("GetTickets_TouchedOnDateRange", New Object() {psStartDate, psEndDate})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetTickets_TouchedOnDateRangeAsync(ByVal psStartDate As Date, ByVal psEndDate As Date)
            ' This forwards both dates with Nothing as state.
            Me.GetTickets_TouchedOnDateRangeAsync(psStartDate, psEndDate, Nothing)
        End Sub
        
        Public Overloads Sub GetTickets_TouchedOnDateRangeAsync(ByVal psStartDate As Date, ByVal psEndDate As Date, ByVal userState As Object)
            ' The callback is created on first use and reused afterward.
            If (Me.GetTickets_TouchedOnDateRangeOperationCompleted Is Nothing) Then
                Me.GetTickets_TouchedOnDateRangeOperationCompleted = AddressOf Me.OnGetTickets_TouchedOnDateRangeOperationCompleted
            End If
            ' The argument order must stay start, then end, matching the blocking form.
            Me.InvokeAsync("GetTickets_TouchedOnDateRange", New Object() {psStartDate, psEndDate}, Me.GetTickets_TouchedOnDateRangeOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTickets_TouchedOnDateRangeOperationCompleted(ByVal arg As Object)
            ' Like every completion handler here, this raises nothing when no handler is attached.
            If (Not (Me.GetTickets_TouchedOnDateRangeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The results, error, cancelled flag and user state are passed unchanged to
                ' subscribers.
                RaiseEvent GetTickets_TouchedOnDateRangeCompleted(Me, New GetTickets_TouchedOnDateRangeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
