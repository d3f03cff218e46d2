' Client-side SOAP calls for enhanced stack traces, parameter stack traces and customer watch
' lists, each offered as a blocking method and an event-based asynchronous pair. A blocking method
' packs its arguments into an object array for Invoke, which serializes them as wrapped literal
' XML, posts the request and returns the deserialized outputs; the first output is then cast to
' the method's return type. An asynchronous overload creates its operation's callback delegate on
' first use, hands it to InvokeAsync with the caller's state object, and the callback turns the
' InvokeCompletedEventArgs into that operation's completed event, but only when a handler is
' attached. Delete operations have no output, so their completion uses a plain
' AsyncCompletedEventArgs with no results.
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
        ''' The attribute fixes the SOAPAction header and the request and response namespaces. With
        ''' Wrapped style, the argument travels inside an element named after the operation, and the
        ''' parameter name becomes the child element name, so renaming psEnhancedStackTrace changes
        ''' the XML the service receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EditEnhancedStackTrace", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EditEnhancedStackTrace(ByVal psEnhancedStackTrace As stEnhancedStackTrace) As stEnhancedStackTrace
            ' Invoke looks up this method's SOAP metadata by the name string, so the string must
            ' match the method name exactly. The call blocks until the response arrives, and a
            ' SOAP fault or transport failure surfaces here as an exception.
            Dim results() As Object = Me.Invoke("EditEnhancedStackTrace", New Object() {psEnhancedStackTrace})
            ' The argument is only serialized, not updated, so any change the service makes
            ' reaches the caller through this returned object alone.
            Return CType(results(0),stEnhancedStackTrace)
        End Function
        
        ''' <summary>
        ''' Passing Nothing as the state means this call's completion cannot be told apart from
        ''' another pending edit by its state object.
        ''' </summary>
        Public Overloads Sub EditEnhancedStackTraceAsync(ByVal psEnhancedStackTrace As stEnhancedStackTrace)
            Me.EditEnhancedStackTraceAsync(psEnhancedStackTrace, Nothing)
        End Sub
        
        Public Overloads Sub EditEnhancedStackTraceAsync(ByVal psEnhancedStackTrace As stEnhancedStackTrace, ByVal userState As Object)
            ' The callback delegate is built on the first asynchronous call and reused afterwards,
            ' so later calls skip creating it and each operation stays bound to its own completion
            ' routine.
            If (Me.EditEnhancedStackTraceOperationCompleted Is Nothing) Then
                Me.EditEnhancedStackTraceOperationCompleted = AddressOf Me.OnEditEnhancedStackTraceOperationCompleted
            End If
            ' InvokeAsync returns at once. The userState is handed back in the completed event and
            ' is the key CancelAsync uses, and two outstanding calls sharing the same non-Nothing
            ' state make InvokeAsync throw.
            Me.InvokeAsync("EditEnhancedStackTrace", New Object() {psEnhancedStackTrace}, Me.EditEnhancedStackTraceOperationCompleted, userState)
        End Sub
        
        Private Sub OnEditEnhancedStackTraceOperationCompleted(ByVal arg As Object)
            ' This reads the event's hidden backing field; with no subscriber, the response,
            ' including any error, is dropped without notice.
            If (Not (Me.EditEnhancedStackTraceCompletedEvent) Is Nothing) Then
                ' InvokeAsync hands its completion data to this callback boxed as Object, so the
                ' cast recovers Results, Error, Cancelled and UserState.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Failures arrive in Error instead of being thrown, so handlers must check Error
                ' and Cancelled before touching the result built from the raw Results array.
                RaiseEvent EditEnhancedStackTraceCompleted(Me, New EditEnhancedStackTraceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' In wrapped style, psErrorGUID is sent as a child element with that exact name, so the
        ''' parameter cannot be renamed without changing the message.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetEnhancedStackTraceByError", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetEnhancedStackTraceByError(ByVal psErrorGUID As String) As ReturnValue
            ' The identifier string goes out unchecked; the client does no format validation, so
            ' any malformed value is left for the service to reject.
            Dim results() As Object = Me.Invoke("GetEnhancedStackTraceByError", New Object() {psErrorGUID})
            ' The reply is the general ReturnValue type rather than stEnhancedStackTrace, so
            ' callers must unpack whatever it carries themselves.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' This overload forwards with Nothing, which gives up per-call state matching.
        ''' </summary>
        Public Overloads Sub GetEnhancedStackTraceByErrorAsync(ByVal psErrorGUID As String)
            Me.GetEnhancedStackTraceByErrorAsync(psErrorGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetEnhancedStackTraceByErrorAsync(ByVal psErrorGUID As String, ByVal userState As Object)
            If (Me.GetEnhancedStackTraceByErrorOperationCompleted Is Nothing) Then
                Me.GetEnhancedStackTraceByErrorOperationCompleted = AddressOf Me.OnGetEnhancedStackTraceByErrorOperationCompleted
            End If
            ' The completed event for this call is raised on the synchronization context captured
            ' when InvokeAsync starts, so a call begun on a UI thread reports back on that thread.
            Me.InvokeAsync("GetEnhancedStackTraceByError", New Object() {psErrorGUID}, Me.GetEnhancedStackTraceByErrorOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetEnhancedStackTraceByErrorOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetEnhancedStackTraceByErrorCompletedEvent) Is Nothing) Then
                ' The same unboxing step is used for every operation; only the event-args type
                ' built from it differs.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw Results array is passed on unchanged; converting it to the reply type is
                ' left to the event-args object.
                RaiseEvent GetEnhancedStackTraceByErrorCompleted(Me, New GetEnhancedStackTraceByErrorCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Delete is a Sub because the service returns no output. Success is known only from the
        ''' absence of an exception.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteEnhancedStackTrace", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub DeleteEnhancedStackTrace(ByVal psGUID As String)
            ' The array Invoke returns is discarded. A failed delete throws rather than returning
            ' a status the caller could test.
            Me.Invoke("DeleteEnhancedStackTrace", New Object() {psGUID})
        End Sub
        
        Public Overloads Sub DeleteEnhancedStackTraceAsync(ByVal psGUID As String)
            Me.DeleteEnhancedStackTraceAsync(psGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Because each operation keeps its own callback field, a delete and an edit can be
        ''' outstanding together without sharing a delegate.
        ''' </summary>
        Public Overloads Sub DeleteEnhancedStackTraceAsync(ByVal psGUID As String, ByVal userState As Object)
            If (Me.DeleteEnhancedStackTraceOperationCompleted Is Nothing) Then
                Me.DeleteEnhancedStackTraceOperationCompleted = AddressOf Me.OnDeleteEnhancedStackTraceOperationCompleted
            End If
            ' The identifier is copied into a fresh one-element array at call time, which becomes
            ' the body of the wrapped request.
            Me.InvokeAsync("DeleteEnhancedStackTrace", New Object() {psGUID}, Me.DeleteEnhancedStackTraceOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteEnhancedStackTraceOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteEnhancedStackTraceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' No Results are forwarded because there is no output, so the standard
                ' AsyncCompletedEventArgs carries only error, cancellation and state.
                RaiseEvent DeleteEnhancedStackTraceCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' primGUID is sent as the element name in the request body, so its spelling is part of the
        ''' contract, unlike a local variable name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetParameterStackTraceData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetParameterStackTraceData(ByVal primGUID As String) As stParameter
            ' This blocks until one parameter stack-trace record comes back for the identifier.
            Dim results() As Object = Me.Invoke("GetParameterStackTraceData", New Object() {primGUID})
            ' If the response carries no element, results(0) is Nothing and the cast yields
            ' Nothing, or a default value if stParameter is a structure.
            Return CType(results(0),stParameter)
        End Function
        
        ''' <summary>
        ''' Convenience overload for callers that run one lookup at a time and need no state token.
        ''' </summary>
        Public Overloads Sub GetParameterStackTraceDataAsync(ByVal primGUID As String)
            Me.GetParameterStackTraceDataAsync(primGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetParameterStackTraceDataAsync(ByVal primGUID As String, ByVal userState As Object)
            If (Me.GetParameterStackTraceDataOperationCompleted Is Nothing) Then
                Me.GetParameterStackTraceDataOperationCompleted = AddressOf Me.OnGetParameterStackTraceDataOperationCompleted
            End If
            ' Only the operation name and the argument array differ from the other asynchronous
            ' starters; the delegate is the one set on the first call.
            Me.InvokeAsync("GetParameterStackTraceData", New Object() {primGUID}, Me.GetParameterStackTraceDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetParameterStackTraceDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetParameterStackTraceDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Subscribers receive the record through
                ' GetParameterStackTraceDataCompletedEventArgs, which wraps the same Results array
                ' the blocking call would have cast.
                RaiseEvent GetParameterStackTraceDataCompleted(Me, New GetParameterStackTraceDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The whole stParameter object is serialized into the request, so every public member the
        ''' XML serializer can write is sent, and adding members changes the message.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertParameterStackTrace", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertParameterStackTrace(ByVal psParmStackTrace As stParameter) As stParameter
            ' Values the service assigns on insert can reach the caller only through this return
            ' value, since the argument object is not written back.
            Dim results() As Object = Me.Invoke("InsertParameterStackTrace", New Object() {psParmStackTrace})
            Return CType(results(0),stParameter)
        End Function
        
        Public Overloads Sub InsertParameterStackTraceAsync(ByVal psParmStackTrace As stParameter)
            Me.InsertParameterStackTraceAsync(psParmStackTrace, Nothing)
        End Sub
        
        ''' <summary>
        ''' A caller running several inserts at once should give each its own userState so that each
        ''' completion can be matched to its record.
        ''' </summary>
        Public Overloads Sub InsertParameterStackTraceAsync(ByVal psParmStackTrace As stParameter, ByVal userState As Object)
            If (Me.InsertParameterStackTraceOperationCompleted Is Nothing) Then
                Me.InsertParameterStackTraceOperationCompleted = AddressOf Me.OnInsertParameterStackTraceOperationCompleted
            End If
            Me.InvokeAsync("InsertParameterStackTrace", New Object() {psParmStackTrace}, Me.InsertParameterStackTraceOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertParameterStackTraceOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertParameterStackTraceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Insert results come back in their own event-args type, so handlers for insert
                ' and edit are never mixed up even though both return stParameter.
                RaiseEvent InsertParameterStackTraceCompleted(Me, New InsertParameterStackTraceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Edit sends the same stParameter shape as insert; only the SOAPAction and the wrapper
        ''' element name tell the service which operation to run.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EditParameterStackTrace", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EditParameterStackTrace(ByVal psParmStackTrace As stParameter) As stParameter
            ' The call blocks while the service applies the edit, and any fault from it is raised
            ' here as an exception.
            Dim results() As Object = Me.Invoke("EditParameterStackTrace", New Object() {psParmStackTrace})
            ' The returned record is the service's version after the edit, which may differ from
            ' what was sent.
            Return CType(results(0),stParameter)
        End Function
        
        Public Overloads Sub EditParameterStackTraceAsync(ByVal psParmStackTrace As stParameter)
            Me.EditParameterStackTraceAsync(psParmStackTrace, Nothing)
        End Sub
        
        Public Overloads Sub EditParameterStackTraceAsync(ByVal psParmStackTrace As stParameter, ByVal userState As Object)
            If (Me.EditParameterStackTraceOperationCompleted Is Nothing) Then
                Me.EditParameterStackTraceOperationCompleted = AddressOf Me.OnEditParameterStackTraceOperationCompleted
            End If
            ' The userState passed here is the one handed back in
            ' EditParameterStackTraceCompleted, which lets a handler tell overlapping edits apart.
            Me.InvokeAsync("EditParameterStackTrace", New Object() {psParmStackTrace}, Me.EditParameterStackTraceOperationCompleted, userState)
        End Sub
        
        Private Sub OnEditParameterStackTraceOperationCompleted(ByVal arg As Object)
            If (Not (Me.EditParameterStackTraceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' If an edit fails, Error is set and the Results array passed on carries no usable
                ' record.
                RaiseEvent EditParameterStackTraceCompleted(Me, New EditParameterStackTraceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' psStackGUID becomes the request's child element name, so renaming it alters the wire
        ''' format.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetParameterStackTraceByError", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetParameterStackTraceByError(ByVal psStackGUID As String) As ReturnValue
            ' The single identifier is the only argument, and the reply is again the general
            ' ReturnValue rather than a typed record.
            Dim results() As Object = Me.Invoke("GetParameterStackTraceByError", New Object() {psStackGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetParameterStackTraceByErrorAsync(ByVal psStackGUID As String)
            Me.GetParameterStackTraceByErrorAsync(psStackGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetParameterStackTraceByErrorAsync(ByVal psStackGUID As String, ByVal userState As Object)
            If (Me.GetParameterStackTraceByErrorOperationCompleted Is Nothing) Then
                Me.GetParameterStackTraceByErrorOperationCompleted = AddressOf Me.OnGetParameterStackTraceByErrorOperationCompleted
            End If
            ' As with the other starters, this queues the request and returns before any network
            ' work has finished.
            Me.InvokeAsync("GetParameterStackTraceByError", New Object() {psStackGUID}, Me.GetParameterStackTraceByErrorOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetParameterStackTraceByErrorOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetParameterStackTraceByErrorCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event is raised only when a handler is attached; otherwise the lookup result
                ' is lost.
                RaiseEvent GetParameterStackTraceByErrorCompleted(Me, New GetParameterStackTraceByErrorCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This delete, like the others, returns nothing; the service signals failure only through
        ''' a fault.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteParameterStackTrace", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub DeleteParameterStackTrace(ByVal psGUID As String)
            ' The returned array is ignored, so the sole outcome is whether this line throws.
            Me.Invoke("DeleteParameterStackTrace", New Object() {psGUID})
        End Sub
        
        Public Overloads Sub DeleteParameterStackTraceAsync(ByVal psGUID As String)
            Me.DeleteParameterStackTraceAsync(psGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Cancelling by this call's userState causes the completion to report Cancelled as true
        ''' instead of an error.
        ''' </summary>
        Public Overloads Sub DeleteParameterStackTraceAsync(ByVal psGUID As String, ByVal userState As Object)
            If (Me.DeleteParameterStackTraceOperationCompleted Is Nothing) Then
                Me.DeleteParameterStackTraceOperationCompleted = AddressOf Me.OnDeleteParameterStackTraceOperationCompleted
            End If
            Me.InvokeAsync("DeleteParameterStackTrace", New Object() {psGUID}, Me.DeleteParameterStackTraceOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteParameterStackTraceOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteParameterStackTraceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Completion reports only error, cancellation and state, matching the empty output
                ' of the delete.
                RaiseEvent DeleteParameterStackTraceCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This begins the customer watch list operations, which use the same two-part pattern of a
        ''' blocking call plus an asynchronous pair.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCustomerWatchListData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCustomerWatchListData(ByVal primGUID As String) As stCustomerWatchList
            ' This fetches one watch list record by identifier and blocks until it arrives.
            Dim results() As Object = Me.Invoke("GetCustomerWatchListData", New Object() {primGUID})
            ' A missing response element casts to Nothing here, so callers should test the result
            ' before use.
            Return CType(results(0),stCustomerWatchList)
        End Function
        
        Public Overloads Sub GetCustomerWatchListDataAsync(ByVal primGUID As String)
            Me.GetCustomerWatchListDataAsync(primGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The state object is optional; Nothing is accepted when only one request is pending.
        ''' </summary>
        Public Overloads Sub GetCustomerWatchListDataAsync(ByVal primGUID As String, ByVal userState As Object)
            If (Me.GetCustomerWatchListDataOperationCompleted Is Nothing) Then
                Me.GetCustomerWatchListDataOperationCompleted = AddressOf Me.OnGetCustomerWatchListDataOperationCompleted
            End If
            Me.InvokeAsync("GetCustomerWatchListData", New Object() {primGUID}, Me.GetCustomerWatchListDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetCustomerWatchListDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCustomerWatchListDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The record reaches subscribers wrapped in
                ' GetCustomerWatchListDataCompletedEventArgs.
                RaiseEvent GetCustomerWatchListDataCompleted(Me, New GetCustomerWatchListDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The parameter is named psToDoList although its type is stCustomerWatchList; that name is
        ''' what appears as the request element, so it must stay as is unless the service changes
        ''' too.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertCustomerWatchList", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertCustomerWatchList(ByVal psToDoList As stCustomerWatchList) As stCustomerWatchList
            ' The whole watch list object is serialized as the single argument, and any XML
            ' serialization error is thrown before the request is sent.
            Dim results() As Object = Me.Invoke("InsertCustomerWatchList", New Object() {psToDoList})
            ' Anything set by the service on insert is visible only in this returned copy.
            Return CType(results(0),stCustomerWatchList)
        End Function
        
        Public Overloads Sub InsertCustomerWatchListAsync(ByVal psToDoList As stCustomerWatchList)
            Me.InsertCustomerWatchListAsync(psToDoList, Nothing)
        End Sub
        
        Public Overloads Sub InsertCustomerWatchListAsync(ByVal psToDoList As stCustomerWatchList, ByVal userState As Object)
            If (Me.InsertCustomerWatchListOperationCompleted Is Nothing) Then
                Me.InsertCustomerWatchListOperationCompleted = AddressOf Me.OnInsertCustomerWatchListOperationCompleted
            End If
            ' Completion comes back through the delegate created on the first insert call.
            Me.InvokeAsync("InsertCustomerWatchList", New Object() {psToDoList}, Me.InsertCustomerWatchListOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertCustomerWatchListOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertCustomerWatchListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers should check Error before using the inserted record, because a fault is
                ' reported there rather than thrown.
                RaiseEvent InsertCustomerWatchListCompleted(Me, New InsertCustomerWatchListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The element name psToDoList is shared with insert, and only the SOAPAction separates the
        ''' two requests.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EditCustomerWatchList", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EditCustomerWatchList(ByVal psToDoList As stCustomerWatchList) As stCustomerWatchList
            ' This blocks while the service applies the edit to the watch list.
            Dim results() As Object = Me.Invoke("EditCustomerWatchList", New Object() {psToDoList})
            ' The service's copy after the edit is returned; the caller's object stays as it was
            ' sent.
            Return CType(results(0),stCustomerWatchList)
        End Function
        
        Public Overloads Sub EditCustomerWatchListAsync(ByVal psToDoList As stCustomerWatchList)
            Me.EditCustomerWatchListAsync(psToDoList, Nothing)
        End Sub
        
        Public Overloads Sub EditCustomerWatchListAsync(ByVal psToDoList As stCustomerWatchList, ByVal userState As Object)
            If (Me.EditCustomerWatchListOperationCompleted Is Nothing) Then
                Me.EditCustomerWatchListOperationCompleted = AddressOf Me.OnEditCustomerWatchListOperationCompleted
            End If
            ' The edit is queued and the method returns immediately, so the caller must not assume
            ' the change is stored until the event fires.
            Me.InvokeAsync("EditCustomerWatchList", New Object() {psToDoList}, Me.EditCustomerWatchListOperationCompleted, userState)
        End Sub
        
        Private Sub OnEditCustomerWatchListOperationCompleted(ByVal arg As Object)
            If (Not (Me.EditCustomerWatchListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The edited record is forwarded through its own event-args type, distinct from
                ' the insert completion.
                RaiseEvent EditCustomerWatchListCompleted(Me, New EditCustomerWatchListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Deactivate returns a ReturnValue, unlike DeleteCustomerWatchList, which returns nothing,
        ''' so its outcome comes back as data.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeactivateCustomerWatchList", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeactivateCustomerWatchList(ByVal psGUID As String) As ReturnValue
            ' Only the identifier is sent; the record's other fields are not part of this request.
            Dim results() As Object = Me.Invoke("DeactivateCustomerWatchList", New Object() {psGUID})
            ' The first output is cast to ReturnValue, and interpreting its contents is up to the
            ' caller.
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub DeactivateCustomerWatchListAsync(ByVal psGUID As String)
            Me.DeactivateCustomerWatchListAsync(psGUID, Nothing)
        End Sub
        
        Public Overloads Sub DeactivateCustomerWatchListAsync(ByVal psGUID As String, ByVal userState As Object)
            If (Me.DeactivateCustomerWatchListOperationCompleted Is Nothing) Then
                Me.DeactivateCustomerWatchListOperationCompleted = AddressOf Me.OnDeactivateCustomerWatchListOperationCompleted
            End If
            ' Deactivation runs in the background, and its outcome arrives in
            ' DeactivateCustomerWatchListCompleted.
            Me.InvokeAsync("DeactivateCustomerWatchList", New Object() {psGUID}, Me.DeactivateCustomerWatchListOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeactivateCustomerWatchListOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeactivateCustomerWatchListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results is forwarded so that a handler can read the ReturnValue once Error is
                ' confirmed empty.
                RaiseEvent DeactivateCustomerWatchListCompleted(Me, New DeactivateCustomerWatchListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' psUserGUID is sent as the single wrapped element for listing watch lists.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCustomerWatchListAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCustomerWatchListAll(ByVal psUserGUID As String) As ReturnValue
            ' This blocks for the full list; its size depends only on what the service returns.
            Dim results() As Object = Me.Invoke("GetCustomerWatchListAll", New Object() {psUserGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetCustomerWatchListAllAsync(ByVal psUserGUID As String)
            Me.GetCustomerWatchListAllAsync(psUserGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The delegate set on the first call to this operation is reused by later calls.
        ''' </summary>
        Public Overloads Sub GetCustomerWatchListAllAsync(ByVal psUserGUID As String, ByVal userState As Object)
            If (Me.GetCustomerWatchListAllOperationCompleted Is Nothing) Then
                Me.GetCustomerWatchListAllOperationCompleted = AddressOf Me.OnGetCustomerWatchListAllOperationCompleted
            End If
            Me.InvokeAsync("GetCustomerWatchListAll", New Object() {psUserGUID}, Me.GetCustomerWatchListAllOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetCustomerWatchListAllOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCustomerWatchListAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The list result is passed to subscribers in
                ' GetCustomerWatchListAllCompletedEventArgs.
                RaiseEvent GetCustomerWatchListAllCompleted(Me, New GetCustomerWatchListAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This takes a user identifier like GetCustomerWatchListAll but is a separate operation
        ''' with its own SOAPAction, so the service decides how the results differ.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCustomerWatchListActiveByUser", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCustomerWatchListActiveByUser(ByVal psUserGUID As String) As ReturnValue
            ' The call is synchronous and returns the service's answer as a ReturnValue.
            Dim results() As Object = Me.Invoke("GetCustomerWatchListActiveByUser", New Object() {psUserGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetCustomerWatchListActiveByUserAsync(ByVal psUserGUID As String)
            Me.GetCustomerWatchListActiveByUserAsync(psUserGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetCustomerWatchListActiveByUserAsync(ByVal psUserGUID As String, ByVal userState As Object)
            If (Me.GetCustomerWatchListActiveByUserOperationCompleted Is Nothing) Then
                Me.GetCustomerWatchListActiveByUserOperationCompleted = AddressOf Me.OnGetCustomerWatchListActiveByUserOperationCompleted
            End If
            ' Requests for different users can be outstanding together if each uses a distinct
            ' userState or Nothing.
            Me.InvokeAsync("GetCustomerWatchListActiveByUser", New Object() {psUserGUID}, Me.GetCustomerWatchListActiveByUserOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetCustomerWatchListActiveByUserOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCustomerWatchListActiveByUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' If no handler is attached, the active-list response is discarded.
                RaiseEvent GetCustomerWatchListActiveByUserCompleted(Me, New GetCustomerWatchListActiveByUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This is a third operation keyed by a user identifier, separate from the two above and
        ''' told apart only by its action and element names.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCustomerWatchListAllByUser", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCustomerWatchListAllByUser(ByVal psUserGUID As String) As ReturnValue
            ' Any fault raised by this lookup is thrown to the caller rather than returned inside
            ' the ReturnValue.
            Dim results() As Object = Me.Invoke("GetCustomerWatchListAllByUser", New Object() {psUserGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetCustomerWatchListAllByUserAsync(ByVal psUserGUID As String)
            Me.GetCustomerWatchListAllByUserAsync(psUserGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetCustomerWatchListAllByUserAsync(ByVal psUserGUID As String, ByVal userState As Object)
            If (Me.GetCustomerWatchListAllByUserOperationCompleted Is Nothing) Then
                Me.GetCustomerWatchListAllByUserOperationCompleted = AddressOf Me.OnGetCustomerWatchListAllByUserOperationCompleted
            End If
            ' This queues the request with the caller's state, and the reply is raised later
            ' through the completed event.
            Me.InvokeAsync("GetCustomerWatchListAllByUser", New Object() {psUserGUID}, Me.GetCustomerWatchListAllByUserOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetCustomerWatchListAllByUserOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCustomerWatchListAllByUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Subscribers get Results, Error, Cancelled and UserState in one typed object.
                RaiseEvent GetCustomerWatchListAllByUserCompleted(Me, New GetCustomerWatchListAllByUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This permanent removal returns nothing, in contrast to DeactivateCustomerWatchList,
        ''' which reports a ReturnValue.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteCustomerWatchList", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub DeleteCustomerWatchList(ByVal psGUID As String)
            ' A successful delete leaves no return value, so the caller learns of failure only
            ' through an exception.
            Me.Invoke("DeleteCustomerWatchList", New Object() {psGUID})
        End Sub
        
        Public Overloads Sub DeleteCustomerWatchListAsync(ByVal psGUID As String)
            Me.DeleteCustomerWatchListAsync(psGUID, Nothing)
        End Sub
        
        Public Overloads Sub DeleteCustomerWatchListAsync(ByVal psGUID As String, ByVal userState As Object)
            If (Me.DeleteCustomerWatchListOperationCompleted Is Nothing) Then
                Me.DeleteCustomerWatchListOperationCompleted = AddressOf Me.OnDeleteCustomerWatchListOperationCompleted
            End If
            ' The delete is queued, and completion comes through the delegate made on the first
            ' call.
            Me.InvokeAsync("DeleteCustomerWatchList", New Object() {psGUID}, Me.DeleteCustomerWatchListOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteCustomerWatchListOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteCustomerWatchListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The completion carries no results, only error, cancellation and state.
                RaiseEvent DeleteCustomerWatchListCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The operation takes no parameters, so the wrapped request element is sent empty.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCustomerWatchListCategories", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCustomerWatchListCategories() As ReturnValue
            ' Invoke still requires an array, so an empty one (upper bound -1, hence length 0) is
            ' passed to mean no arguments.
            Dim results() As Object = Me.Invoke("GetCustomerWatchListCategories", New Object(-1) {})
            ' The category data is returned as a ReturnValue, and the cast fails if the service
            ' sends something else.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' This forwards to the overload that takes a state object, passing Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetCustomerWatchListCategoriesAsync()
            Me.GetCustomerWatchListCategoriesAsync(Nothing)
        End Sub
        
    End Class
    
End Namespace
