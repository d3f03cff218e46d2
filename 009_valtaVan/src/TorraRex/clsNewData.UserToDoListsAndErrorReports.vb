' Forwards to-do list and error report requests to a SOAP web service, with remote operations
' exposed as a blocking call plus a pair of asynchronous overloads. The blocking method passes its
' arguments to Invoke and casts the first result slot to the declared type. The asynchronous
' overload creates a completion callback in a field on first use, starts InvokeAsync with it, and
' that callback later raises a typed completed event carrying the results, any error, the
' cancellation flag and the caller's state. Operations with no return value report completion
' through plain AsyncCompletedEventArgs, so their handlers have no result to read.
Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TorraRex
    
    Partial Public Class clsNewData
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callback for the edit-to-do-list asynchronous call. InvokeAsync passes an
        ''' InvokeCompletedEventArgs boxed as Object, which is why the argument is cast back before
        ''' use. Checking the event's backing field first means no event arguments are built when no
        ''' handler is attached; in that case the response, including any error it carried, is
        ''' silently dropped.
        ''' </summary>
        Private Sub OnEditUserToDoListOperationCompleted(ByVal arg As Object)
            If (Not (Me.EditUserToDoListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied unchanged into the typed
                ' arguments, so a handler must check Error and Cancelled before relying on the
                ' returned data.
                RaiseEvent EditUserToDoListCompleted(Me, New EditUserToDoListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The attribute gives the SOAPAction header and the wrapped literal style. The request
        ''' body becomes one element named after the operation in the given namespace, with one
        ''' child per parameter named after the VB parameter. Renaming psUserGUID therefore changes
        ''' the XML the server receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUserToDoListAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserToDoListAll(ByVal psUserGUID As String) As ReturnValue
            ' Invoke finds this method's SOAP metadata by the name passed here, so the string must
            ' match a method of this class carrying the attribute above. It blocks until the
            ' response arrives; a server fault surfaces as a SoapException and a transport failure
            ' as a WebException.
            Dim results() As Object = Me.Invoke("GetUserToDoListAll", New Object() {psUserGUID})
            ' With wrapped style and no ByRef parameters, the deserialized return element is the
            ' only entry and sits at index 0.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Convenience overload that passes Nothing as userState, so the completed event's
        ''' UserState is Nothing and cannot tell this call apart from other outstanding calls of the
        ''' same operation.
        ''' </summary>
        Public Overloads Sub GetUserToDoListAllAsync(ByVal psUserGUID As String)
            Me.GetUserToDoListAllAsync(psUserGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the request without blocking. The caller's userState is carried through untouched
        ''' and comes back in the completed event's arguments, so a handler can match a response to
        ''' the call that produced it.
        ''' </summary>
        Public Overloads Sub GetUserToDoListAllAsync(ByVal psUserGUID As String, ByVal userState As Object)
            ' The callback delegate is built on the first asynchronous call and then reused by
            ' every later call of this operation on the same instance.
            If (Me.GetUserToDoListAllOperationCompleted Is Nothing) Then
                Me.GetUserToDoListAllOperationCompleted = AddressOf Me.OnGetUserToDoListAllOperationCompleted
            End If
            ' InvokeAsync captures the current synchronization context when the call starts, so
            ' the callback below, and the event it raises, run on that context, for example the UI
            ' thread of a forms application.
            Me.InvokeAsync("GetUserToDoListAll", New Object() {psUserGUID}, Me.GetUserToDoListAllOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the service call ends, whether it succeeded, faulted or was cancelled. It
        ''' converts the framework's untyped completion data into this operation's own event
        ''' argument type.
        ''' </summary>
        Private Sub OnGetUserToDoListAllOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetUserToDoListAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetUserToDoListAllCompleted(Me, New GetUserToDoListAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same wrapped literal binding as the other operations. Only the operation name and
        ''' SOAPAction differ, and both must match what the service publishes or the server will
        ''' reject or misroute the request.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUserToDoListAllNotComplete", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserToDoListAllNotComplete(ByVal psUserGUID As String) As ReturnValue
            ' Blocks the calling thread for the whole round trip. On a UI thread, prefer the
            ' asynchronous overload below.
            Dim results() As Object = Me.Invoke("GetUserToDoListAllNotComplete", New Object() {psUserGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Delegates to the two-argument overload with a Nothing state.
        ''' </summary>
        Public Overloads Sub GetUserToDoListAllNotCompleteAsync(ByVal psUserGUID As String)
            Me.GetUserToDoListAllNotCompleteAsync(psUserGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetUserToDoListAllNotCompleteAsync(ByVal psUserGUID As String, ByVal userState As Object)
            ' The delegate is created lazily, as in the other operations, so an instance that
            ' never calls this asynchronously never allocates it.
            If (Me.GetUserToDoListAllNotCompleteOperationCompleted Is Nothing) Then
                Me.GetUserToDoListAllNotCompleteOperationCompleted = AddressOf Me.OnGetUserToDoListAllNotCompleteOperationCompleted
            End If
            Me.InvokeAsync("GetUserToDoListAllNotComplete", New Object() {psUserGUID}, Me.GetUserToDoListAllNotCompleteOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises the completed event only when something is subscribed. Because subscription is
        ''' checked when the response arrives rather than when the call starts, a handler attached
        ''' after the call began still receives it.
        ''' </summary>
        Private Sub OnGetUserToDoListAllNotCompleteOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetUserToDoListAllNotCompleteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetUserToDoListAllNotCompleteCompleted(Me, New GetUserToDoListAllNotCompleteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the same single user identifier as the other to-do list queries. The filtering
        ''' implied by the operation name happens on the server, not here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUserToDoListAllNotCompleteReminderDue", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserToDoListAllNotCompleteReminderDue(ByVal psUserGUID As String) As ReturnValue
            ' The parameter array order must follow the method's parameter order, because the
            ' serializer maps array entries to the wrapped child elements by position.
            Dim results() As Object = Me.Invoke("GetUserToDoListAllNotCompleteReminderDue", New Object() {psUserGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetUserToDoListAllNotCompleteReminderDueAsync(ByVal psUserGUID As String)
            Me.GetUserToDoListAllNotCompleteReminderDueAsync(psUserGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The userState object travels only on the client side and is not sent to the server.
        ''' </summary>
        Public Overloads Sub GetUserToDoListAllNotCompleteReminderDueAsync(ByVal psUserGUID As String, ByVal userState As Object)
            If (Me.GetUserToDoListAllNotCompleteReminderDueOperationCompleted Is Nothing) Then
                Me.GetUserToDoListAllNotCompleteReminderDueOperationCompleted = AddressOf Me.OnGetUserToDoListAllNotCompleteReminderDueOperationCompleted
            End If
            Me.InvokeAsync("GetUserToDoListAllNotCompleteReminderDue", New Object() {psUserGUID}, Me.GetUserToDoListAllNotCompleteReminderDueOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Builds the typed event arguments from the raw completion data. The first entry of
        ''' Results holds the returned value, or is absent when the call failed.
        ''' </summary>
        Private Sub OnGetUserToDoListAllNotCompleteReminderDueOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetUserToDoListAllNotCompleteReminderDueCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetUserToDoListAllNotCompleteReminderDueCompleted(Me, New GetUserToDoListAllNotCompleteReminderDueCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Another per-user to-do list query with the same request shape. Only the operation name
        ''' separates it from the neighbouring queries.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUserToDoListAllNotCompleteOverDue", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserToDoListAllNotCompleteOverDue(ByVal psUserGUID As String) As ReturnValue
            ' Any exception from the round trip propagates straight to the caller; nothing in this
            ' method catches or converts it.
            Dim results() As Object = Me.Invoke("GetUserToDoListAllNotCompleteOverDue", New Object() {psUserGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetUserToDoListAllNotCompleteOverDueAsync(ByVal psUserGUID As String)
            Me.GetUserToDoListAllNotCompleteOverDueAsync(psUserGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Each call starts an independent request, so several may be outstanding at once. Their
        ''' completions can arrive in any order, and UserState is the only way to tell them apart.
        ''' </summary>
        Public Overloads Sub GetUserToDoListAllNotCompleteOverDueAsync(ByVal psUserGUID As String, ByVal userState As Object)
            If (Me.GetUserToDoListAllNotCompleteOverDueOperationCompleted Is Nothing) Then
                Me.GetUserToDoListAllNotCompleteOverDueOperationCompleted = AddressOf Me.OnGetUserToDoListAllNotCompleteOverDueOperationCompleted
            End If
            Me.InvokeAsync("GetUserToDoListAllNotCompleteOverDue", New Object() {psUserGUID}, Me.GetUserToDoListAllNotCompleteOverDueOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' A cancelled call still passes through here with Cancelled set, so a handler sees the
        ''' event either way.
        ''' </summary>
        Private Sub OnGetUserToDoListAllNotCompleteOverDueOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetUserToDoListAllNotCompleteOverDueCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetUserToDoListAllNotCompleteOverDueCompleted(Me, New GetUserToDoListAllNotCompleteOverDueCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Operation with no return value. The attribute still defines the wrapped request element,
        ''' and the parameter psLocationGUID becomes its only child.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteUserToDoList", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub DeleteUserToDoList(ByVal psLocationGUID As String)
            ' The result array from Invoke is discarded because the operation declares no return.
            ' The call still blocks and still throws on a fault, which is the only sign of
            ' failure.
            Me.Invoke("DeleteUserToDoList", New Object() {psLocationGUID})
        End Sub
        
        ''' <summary>
        ''' Delegates with a Nothing state, like the other single-argument asynchronous overloads.
        ''' </summary>
        Public Overloads Sub DeleteUserToDoListAsync(ByVal psLocationGUID As String)
            Me.DeleteUserToDoListAsync(psLocationGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Completion is reported through the same callback-field pattern even though there is no
        ''' result to deliver.
        ''' </summary>
        Public Overloads Sub DeleteUserToDoListAsync(ByVal psLocationGUID As String, ByVal userState As Object)
            If (Me.DeleteUserToDoListOperationCompleted Is Nothing) Then
                Me.DeleteUserToDoListOperationCompleted = AddressOf Me.OnDeleteUserToDoListOperationCompleted
            End If
            Me.InvokeAsync("DeleteUserToDoList", New Object() {psLocationGUID}, Me.DeleteUserToDoListOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteUserToDoListOperationCompleted(ByVal arg As Object)
            ' Uses the plain AsyncCompletedEventArgs because there is no Results entry to expose;
            ' a handler can inspect only Error, Cancelled and UserState.
            If (Not (Me.DeleteUserToDoListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteUserToDoListCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the identifier of a single to-do item rather than a user, and returns a
        ''' ReturnValue describing the outcome.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MarkAsDoneUserToDoListItem", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MarkAsDoneUserToDoListItem(ByVal psGUID As String) As ReturnValue
            ' The item identifier is sent as a plain string. No format check happens on the
            ' client, so a malformed identifier is caught only by the server, if at all.
            Dim results() As Object = Me.Invoke("MarkAsDoneUserToDoListItem", New Object() {psGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub MarkAsDoneUserToDoListItemAsync(ByVal psGUID As String)
            Me.MarkAsDoneUserToDoListItemAsync(psGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Follows the shared asynchronous pattern: lazily created callback, then InvokeAsync with
        ''' the caller's state.
        ''' </summary>
        Public Overloads Sub MarkAsDoneUserToDoListItemAsync(ByVal psGUID As String, ByVal userState As Object)
            If (Me.MarkAsDoneUserToDoListItemOperationCompleted Is Nothing) Then
                Me.MarkAsDoneUserToDoListItemOperationCompleted = AddressOf Me.OnMarkAsDoneUserToDoListItemOperationCompleted
            End If
            Me.InvokeAsync("MarkAsDoneUserToDoListItem", New Object() {psGUID}, Me.MarkAsDoneUserToDoListItemOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the service's ReturnValue in the operation's typed event arguments so a handler
        ''' can read the outcome of marking the item done.
        ''' </summary>
        Private Sub OnMarkAsDoneUserToDoListItemOperationCompleted(ByVal arg As Object)
            If (Not (Me.MarkAsDoneUserToDoListItemCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent MarkAsDoneUserToDoListItemCompleted(Me, New MarkAsDoneUserToDoListItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Per-user query returning a ReturnValue, with the same single-parameter wrapped request
        ''' as the other to-do list queries.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUserToDoListCategories", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserToDoListCategories(ByVal psUserGUID As String) As ReturnValue
            ' Blocks until the server replies and unwraps index 0 of the response, as in the other
            ' blocking calls.
            Dim results() As Object = Me.Invoke("GetUserToDoListCategories", New Object() {psUserGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetUserToDoListCategoriesAsync(ByVal psUserGUID As String)
            Me.GetUserToDoListCategoriesAsync(psUserGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The same callback instance serves every asynchronous categories request made through
        ''' this object.
        ''' </summary>
        Public Overloads Sub GetUserToDoListCategoriesAsync(ByVal psUserGUID As String, ByVal userState As Object)
            If (Me.GetUserToDoListCategoriesOperationCompleted Is Nothing) Then
                Me.GetUserToDoListCategoriesOperationCompleted = AddressOf Me.OnGetUserToDoListCategoriesOperationCompleted
            End If
            Me.InvokeAsync("GetUserToDoListCategories", New Object() {psUserGUID}, Me.GetUserToDoListCategoriesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Hands the categories result to subscribers as the first Results entry inside the typed
        ''' event arguments.
        ''' </summary>
        Private Sub OnGetUserToDoListCategoriesOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetUserToDoListCategoriesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetUserToDoListCategoriesCompleted(Me, New GetUserToDoListCategoriesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Unlike the to-do list queries, this returns an stErrorData record directly instead of a
        ''' ReturnValue, so the XML response must deserialize into that type.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetErrorReportData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetErrorReportData(ByVal primGUID As String) As stErrorData
            ' The parameter is sent as the primGUID element, matching the VB parameter name under
            ' the wrapped style.
            Dim results() As Object = Me.Invoke("GetErrorReportData", New Object() {primGUID})
            ' The cast targets stErrorData; if the service sends back a different shape,
            ' deserialization inside Invoke fails before this line is reached.
            Return CType(results(0),stErrorData)
        End Function
        
        Public Overloads Sub GetErrorReportDataAsync(ByVal primGUID As String)
            Me.GetErrorReportDataAsync(primGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the error report lookup; the record arrives later in the completed event rather
        ''' than as a return value.
        ''' </summary>
        Public Overloads Sub GetErrorReportDataAsync(ByVal primGUID As String, ByVal userState As Object)
            If (Me.GetErrorReportDataOperationCompleted Is Nothing) Then
                Me.GetErrorReportDataOperationCompleted = AddressOf Me.OnGetErrorReportDataOperationCompleted
            End If
            Me.InvokeAsync("GetErrorReportData", New Object() {primGUID}, Me.GetErrorReportDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The typed event arguments wrap the deserialized stErrorData so a handler does not have
        ''' to cast the raw Results array itself.
        ''' </summary>
        Private Sub OnGetErrorReportDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetErrorReportDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetErrorReportDataCompleted(Me, New GetErrorReportDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a whole stErrorData record, serialized by the XML serializer into the psToDoList
        ''' element, and receives a record of the same type back.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertErrorReport", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertErrorReport(ByVal psToDoList As stErrorData) As stErrorData
            ' Serialization copies the argument's state into the request, so the object passed in
            ' is not updated by the call.
            Dim results() As Object = Me.Invoke("InsertErrorReport", New Object() {psToDoList})
            ' The returned record is a new instance deserialized from the response, not the
            ' argument, so callers wanting any server-side changes must use this value.
            Return CType(results(0),stErrorData)
        End Function
        
        Public Overloads Sub InsertErrorReportAsync(ByVal psToDoList As stErrorData)
            Me.InsertErrorReportAsync(psToDoList, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same asynchronous pattern. The argument is serialized when the request is sent, so
        ''' editing the record after this call may race with that serialization.
        ''' </summary>
        Public Overloads Sub InsertErrorReportAsync(ByVal psToDoList As stErrorData, ByVal userState As Object)
            If (Me.InsertErrorReportOperationCompleted Is Nothing) Then
                Me.InsertErrorReportOperationCompleted = AddressOf Me.OnInsertErrorReportOperationCompleted
            End If
            Me.InvokeAsync("InsertErrorReport", New Object() {psToDoList}, Me.InsertErrorReportOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Delivers the server's copy of the inserted record through the typed event arguments.
        ''' </summary>
        Private Sub OnInsertErrorReportOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertErrorReportCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertErrorReportCompleted(Me, New InsertErrorReportCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same request and response shape as the insert operation; only the operation name, and so
        ''' the server-side action, differs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EditErrorReport", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EditErrorReport(ByVal psToDoList As stErrorData) As stErrorData
            ' Blocking round trip that sends the edited record and waits for the server's copy.
            Dim results() As Object = Me.Invoke("EditErrorReport", New Object() {psToDoList})
            ' As with insert, the result is a fresh stErrorData instance and is distinct from the
            ' object passed in.
            Return CType(results(0),stErrorData)
        End Function
        
        Public Overloads Sub EditErrorReportAsync(ByVal psToDoList As stErrorData)
            Me.EditErrorReportAsync(psToDoList, Nothing)
        End Sub
        
        ''' <summary>
        ''' Stores the callback on first use, then sends the record without blocking.
        ''' </summary>
        Public Overloads Sub EditErrorReportAsync(ByVal psToDoList As stErrorData, ByVal userState As Object)
            If (Me.EditErrorReportOperationCompleted Is Nothing) Then
                Me.EditErrorReportOperationCompleted = AddressOf Me.OnEditErrorReportOperationCompleted
            End If
            Me.InvokeAsync("EditErrorReport", New Object() {psToDoList}, Me.EditErrorReportOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises the edit-completed event with the returned record, the error, the cancellation
        ''' flag and the caller's state.
        ''' </summary>
        Private Sub OnEditErrorReportOperationCompleted(ByVal arg As Object)
            If (Not (Me.EditErrorReportCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent EditErrorReportCompleted(Me, New EditErrorReportCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Looks records up by the psSerial string instead of a record identifier, returning a
        ''' ReturnValue rather than stErrorData.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetErrorDataAllBySerial", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetErrorDataAllBySerial(ByVal psSerial As String) As ReturnValue
            ' The serial is sent exactly as given. Any trimming or case handling must be done by
            ' the caller or the server.
            Dim results() As Object = Me.Invoke("GetErrorDataAllBySerial", New Object() {psSerial})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetErrorDataAllBySerialAsync(ByVal psSerial As String)
            Me.GetErrorDataAllBySerialAsync(psSerial, Nothing)
        End Sub
        
        ''' <summary>
        ''' Shares the lazily created callback across all asynchronous lookups by serial.
        ''' </summary>
        Public Overloads Sub GetErrorDataAllBySerialAsync(ByVal psSerial As String, ByVal userState As Object)
            If (Me.GetErrorDataAllBySerialOperationCompleted Is Nothing) Then
                Me.GetErrorDataAllBySerialOperationCompleted = AddressOf Me.OnGetErrorDataAllBySerialOperationCompleted
            End If
            Me.InvokeAsync("GetErrorDataAllBySerial", New Object() {psSerial}, Me.GetErrorDataAllBySerialOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Converts the raw completion data into the by-serial event arguments for subscribers.
        ''' </summary>
        Private Sub OnGetErrorDataAllBySerialOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetErrorDataAllBySerialCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetErrorDataAllBySerialCompleted(Me, New GetErrorDataAllBySerialCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Lookup keyed by psCustGUID, with the same ReturnValue result as the by-serial query.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetErrorDataAllByCustomer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetErrorDataAllByCustomer(ByVal psCustGUID As String) As ReturnValue
            ' Blocks until the server answers; the single wrapped child element is named after
            ' psCustGUID.
            Dim results() As Object = Me.Invoke("GetErrorDataAllByCustomer", New Object() {psCustGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetErrorDataAllByCustomerAsync(ByVal psCustGUID As String)
            Me.GetErrorDataAllByCustomerAsync(psCustGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same asynchronous pattern; UserState lets a handler tell apart several customer lookups
        ''' that are in flight at once.
        ''' </summary>
        Public Overloads Sub GetErrorDataAllByCustomerAsync(ByVal psCustGUID As String, ByVal userState As Object)
            If (Me.GetErrorDataAllByCustomerOperationCompleted Is Nothing) Then
                Me.GetErrorDataAllByCustomerOperationCompleted = AddressOf Me.OnGetErrorDataAllByCustomerOperationCompleted
            End If
            Me.InvokeAsync("GetErrorDataAllByCustomer", New Object() {psCustGUID}, Me.GetErrorDataAllByCustomerOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises the by-customer completed event when any handler is attached.
        ''' </summary>
        Private Sub OnGetErrorDataAllByCustomerOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetErrorDataAllByCustomerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetErrorDataAllByCustomerCompleted(Me, New GetErrorDataAllByCustomerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Second operation with no return value, taking a single identifier in psGUID.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteErrorReport", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub DeleteErrorReport(ByVal psGUID As String)
            ' As with the other void operation, a successful return is the only sign of success
            ' and a fault arrives as an exception.
            Me.Invoke("DeleteErrorReport", New Object() {psGUID})
        End Sub
        
        Public Overloads Sub DeleteErrorReportAsync(ByVal psGUID As String)
            Me.DeleteErrorReportAsync(psGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the delete without blocking; completion arrives through the plain
        ''' AsyncCompletedEventArgs below.
        ''' </summary>
        Public Overloads Sub DeleteErrorReportAsync(ByVal psGUID As String, ByVal userState As Object)
            If (Me.DeleteErrorReportOperationCompleted Is Nothing) Then
                Me.DeleteErrorReportOperationCompleted = AddressOf Me.OnDeleteErrorReportOperationCompleted
            End If
            Me.InvokeAsync("DeleteErrorReport", New Object() {psGUID}, Me.DeleteErrorReportOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' No result is exposed for this operation, so handlers receive only the error,
        ''' cancellation flag and caller state.
        ''' </summary>
        Private Sub OnDeleteErrorReportOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteErrorReportCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteErrorReportCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes one record identifier and returns a ReturnValue describing the outcome of the
        ''' resolve request.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MarkAsResolvedErrorReportData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MarkAsResolvedErrorReportData(ByVal psGUID As String) As ReturnValue
            ' Sends psGUID in the wrapped request and unwraps the single return element from index
            ' 0.
            Dim results() As Object = Me.Invoke("MarkAsResolvedErrorReportData", New Object() {psGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub MarkAsResolvedErrorReportDataAsync(ByVal psGUID As String)
            Me.MarkAsResolvedErrorReportDataAsync(psGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazily creates the shared completion callback, then issues the request with the caller's
        ''' state.
        ''' </summary>
        Public Overloads Sub MarkAsResolvedErrorReportDataAsync(ByVal psGUID As String, ByVal userState As Object)
            If (Me.MarkAsResolvedErrorReportDataOperationCompleted Is Nothing) Then
                Me.MarkAsResolvedErrorReportDataOperationCompleted = AddressOf Me.OnMarkAsResolvedErrorReportDataOperationCompleted
            End If
            Me.InvokeAsync("MarkAsResolvedErrorReportData", New Object() {psGUID}, Me.MarkAsResolvedErrorReportDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Exposes the ReturnValue through typed event arguments, as the other operations returning
        ''' ReturnValue do.
        ''' </summary>
        Private Sub OnMarkAsResolvedErrorReportDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.MarkAsResolvedErrorReportDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent MarkAsResolvedErrorReportDataCompleted(Me, New MarkAsResolvedErrorReportDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns an stEnhancedStackTrace record keyed by primGUID, the same parameter name used
        ''' by the error report lookup.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetEnhancedStackTraceData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetEnhancedStackTraceData(ByVal primGUID As String) As stEnhancedStackTrace
            ' Blocking call whose response must deserialize into stEnhancedStackTrace for the cast
            ' below to succeed.
            Dim results() As Object = Me.Invoke("GetEnhancedStackTraceData", New Object() {primGUID})
            Return CType(results(0),stEnhancedStackTrace)
        End Function
        
        Public Overloads Sub GetEnhancedStackTraceDataAsync(ByVal primGUID As String)
            Me.GetEnhancedStackTraceDataAsync(primGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous form of the stack trace lookup; the record arrives through the completed
        ''' event.
        ''' </summary>
        Public Overloads Sub GetEnhancedStackTraceDataAsync(ByVal primGUID As String, ByVal userState As Object)
            If (Me.GetEnhancedStackTraceDataOperationCompleted Is Nothing) Then
                Me.GetEnhancedStackTraceDataOperationCompleted = AddressOf Me.OnGetEnhancedStackTraceDataOperationCompleted
            End If
            Me.InvokeAsync("GetEnhancedStackTraceData", New Object() {primGUID}, Me.GetEnhancedStackTraceDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the returned stack trace record in this operation's typed event arguments.
        ''' </summary>
        Private Sub OnGetEnhancedStackTraceDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetEnhancedStackTraceDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetEnhancedStackTraceDataCompleted(Me, New GetEnhancedStackTraceDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a full stEnhancedStackTrace record and receives one back, following the same
        ''' insert pattern as the error report operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertEnhancedStackTrace", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertEnhancedStackTrace(ByVal psEnhancedStackTrace As stEnhancedStackTrace) As stEnhancedStackTrace
            ' The record is serialized under the psEnhancedStackTrace element name, so that
            ' parameter name is part of the wire format.
            Dim results() As Object = Me.Invoke("InsertEnhancedStackTrace", New Object() {psEnhancedStackTrace})
            ' The result is a new instance built from the response, separate from the argument
            ' that was sent.
            Return CType(results(0),stEnhancedStackTrace)
        End Function
        
        Public Overloads Sub InsertEnhancedStackTraceAsync(ByVal psEnhancedStackTrace As stEnhancedStackTrace)
            Me.InsertEnhancedStackTraceAsync(psEnhancedStackTrace, Nothing)
        End Sub
        
        ''' <summary>
        ''' Last operation to follow the shared pattern: the callback field is filled on first use,
        ''' then InvokeAsync runs with the caller's state.
        ''' </summary>
        Public Overloads Sub InsertEnhancedStackTraceAsync(ByVal psEnhancedStackTrace As stEnhancedStackTrace, ByVal userState As Object)
            If (Me.InsertEnhancedStackTraceOperationCompleted Is Nothing) Then
                Me.InsertEnhancedStackTraceOperationCompleted = AddressOf Me.OnInsertEnhancedStackTraceOperationCompleted
            End If
            Me.InvokeAsync("InsertEnhancedStackTrace", New Object() {psEnhancedStackTrace}, Me.InsertEnhancedStackTraceOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises the insert-completed event with the server's copy of the stack trace record, or
        ''' with the error if the call failed.
        ''' </summary>
        Private Sub OnInsertEnhancedStackTraceOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertEnhancedStackTraceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertEnhancedStackTraceCompleted(Me, New InsertEnhancedStackTraceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
    End Class
    
End Namespace
