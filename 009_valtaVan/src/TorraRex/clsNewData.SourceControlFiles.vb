' Client-side SOAP proxy calls for watch lists and source-control file records on a remote web
' service. Each request is sent as a document/literal wrapped message in the tempuri.org
' namespace. Every operation follows one pattern: a synchronous function packs its arguments into
' an object array, calls the inherited Invoke and casts element 0 of the reply. A short Async
' overload forwards with a Nothing user state, and the full Async overload lazily creates a
' per-operation completion delegate and passes everything to InvokeAsync. A private handler then
' copies the base class's InvokeCompletedEventArgs into the operation's own event arguments and
' raises the matching Completed event. Async callers must subscribe to that event before the call
' completes, because a handler that finds no subscribers drops the outcome.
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
        Public Overloads Sub GetCustomerWatchListCategoriesAsync(ByVal userState As Object)
            ' The completion delegate is created on the first call only and stored in a field, so
            ' every later call of this operation on the same proxy instance reuses it.
            If (Me.GetCustomerWatchListCategoriesOperationCompleted Is Nothing) Then
                ' The delegate points at the private handler below, which the base class invokes
                ' once the reply, an error or a cancellation is known.
                Me.GetCustomerWatchListCategoriesOperationCompleted = AddressOf Me.OnGetCustomerWatchListCategoriesOperationCompleted
            End If
            ' New Object(-1) {} has an upper bound of -1 and therefore zero elements, because this
            ' operation sends no parameters. The base class uses the name string to find the
            ' operation's message layout, so the string must match the proxy method name exactly.
            ' userState is returned untouched in the completion arguments, and the inherited
            ' CancelAsync(userState) can use it to cancel this specific call.
            Me.InvokeAsync("GetCustomerWatchListCategories", New Object(-1) {}, Me.GetCustomerWatchListCategoriesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the asynchronous call finishes, normally on the synchronization context that
        ''' was current when InvokeAsync was called, such as the UI thread of a forms application.
        ''' The base class always passes an InvokeCompletedEventArgs here, which is why the cast
        ''' below is made without a type check.
        ''' </summary>
        Private Sub OnGetCustomerWatchListCategoriesOperationCompleted(ByVal arg As Object)
            ' GetCustomerWatchListCategoriesCompletedEvent is the backing field VB generates for
            ' the event. It is Nothing while nobody is subscribed, and in that case the result and
            ' any error are silently discarded.
            If (Not (Me.GetCustomerWatchListCategoriesCompletedEvent) Is Nothing) Then
                ' The plain Object argument must be narrowed to read Results, Error, Cancelled and
                ' UserState, which the base class filled in.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' On success, Results carries the deserialized return value in element 0. A SOAP
                ' fault or transport failure arrives in Error instead of being thrown, Cancelled
                ' is True after CancelAsync, and UserState is the caller's object. All four are
                ' handed on in that order.
                RaiseEvent GetCustomerWatchListCategoriesCompleted(Me, New GetCustomerWatchListCategoriesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetAvailableWatchLists", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAvailableWatchLists(ByVal psUserGUID As String) As ReturnValue
            ' Invoke blocks until the response arrives and serializes the array by position onto
            ' this method's parameters, so the array order must follow the signature. With the
            ' Wrapped style, each value becomes a child element named after its parameter, so
            ' renaming psUserGUID changes the XML the server receives. A server fault is thrown
            ' here as a SoapException.
            Dim results() As Object = Me.Invoke("GetAvailableWatchLists", New Object() {psUserGUID})
            ' Element 0 holds the deserialized return value. CType throws InvalidCastException if
            ' the reply maps to another type, and gives Nothing if the reply carries no value.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetAvailableWatchListsAsync(ByVal psUserGUID As String)
            ' Forwarding Nothing as the user state means the completion event reports Nothing in
            ' UserState, so handlers cannot tell overlapping calls of this operation apart.
            Me.GetAvailableWatchListsAsync(psUserGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetAvailableWatchListsAsync(ByVal psUserGUID As String, ByVal userState As Object)
            ' This is the same lazy, one-time delegate creation as in the other async operations,
            ' kept in a field owned by this operation alone.
            If (Me.GetAvailableWatchListsOperationCompleted Is Nothing) Then
                Me.GetAvailableWatchListsOperationCompleted = AddressOf Me.OnGetAvailableWatchListsOperationCompleted
            End If
            ' The user id string goes out exactly as given; the client performs no format or
            ' Nothing check before sending.
            Me.InvokeAsync("GetAvailableWatchLists", New Object() {psUserGUID}, Me.GetAvailableWatchListsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' This handler is the counterpart of the delegate set up above and forwards the outcome to
        ''' GetAvailableWatchListsCompleted subscribers.
        ''' </summary>
        Private Sub OnGetAvailableWatchListsOperationCompleted(ByVal arg As Object)
            ' No subscribers means no event and no exception, even if the call failed on the
            ' server.
            If (Not (Me.GetAvailableWatchListsCompletedEvent) Is Nothing) Then
                ' The narrowing cast depends on the base class always passing
                ' InvokeCompletedEventArgs to completion callbacks.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Errors are not thrown on this path, so subscribers must inspect the Error
                ' property of the event arguments themselves.
                RaiseEvent GetAvailableWatchListsCompleted(Me, New GetAvailableWatchListsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertSourceControlFileBatch", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertSourceControlFileBatch(ByVal psSC() As String, ByVal psProjectfileName As String, ByVal psProjectLevel1 As String, ByVal psProjectLevel2 As String) As ReturnValue
            ' The four values travel in signature order. psSC is serialized as one array element
            ' with one child item per string, so a batch of three file names produces three items
            ' inside a single request, in one round trip instead of three.
            Dim results() As Object = Me.Invoke("InsertSourceControlFileBatch", New Object() {psSC, psProjectfileName, psProjectLevel1, psProjectLevel2})
            ' The server's ReturnValue comes back as element 0. Whether the batch fully or partly
            ' succeeded has to be read from that object, because only faults are thrown.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub InsertSourceControlFileBatchAsync(ByVal psSC() As String, ByVal psProjectfileName As String, ByVal psProjectLevel1 As String, ByVal psProjectLevel2 As String)
            ' Delegates to the five-argument overload with Nothing as state; the four data
            ' arguments pass through unchanged.
            Me.InsertSourceControlFileBatchAsync(psSC, psProjectfileName, psProjectLevel1, psProjectLevel2, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub InsertSourceControlFileBatchAsync(ByVal psSC() As String, ByVal psProjectfileName As String, ByVal psProjectLevel1 As String, ByVal psProjectLevel2 As String, ByVal userState As Object)
            ' Created on the first async batch insert and reused afterwards; creating it again on
            ' each call would only add allocations without changing behavior.
            If (Me.InsertSourceControlFileBatchOperationCompleted Is Nothing) Then
                Me.InsertSourceControlFileBatchOperationCompleted = AddressOf Me.OnInsertSourceControlFileBatchOperationCompleted
            End If
            ' The argument array must list the same values in the same order as the synchronous
            ' InsertSourceControlFileBatch, because both paths share one message layout looked up
            ' by the name string.
            Me.InvokeAsync("InsertSourceControlFileBatch", New Object() {psSC, psProjectfileName, psProjectLevel1, psProjectLevel2}, Me.InsertSourceControlFileBatchOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' This handler receives the finished batch call and republishes it as
        ''' InsertSourceControlFileBatchCompleted.
        ''' </summary>
        Private Sub OnInsertSourceControlFileBatchOperationCompleted(ByVal arg As Object)
            ' The backing field check skips raising the event when no handler is attached, so
            ' fire-and-forget calls leave no trace of failure.
            If (Not (Me.InsertSourceControlFileBatchCompletedEvent) Is Nothing) Then
                ' Narrows the callback argument to reach the result fields.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied one to one into the
                ' operation-specific arguments object.
                RaiseEvent InsertSourceControlFileBatchCompleted(Me, New InsertSourceControlFileBatchCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateSourceControlFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateSourceControlFile(ByVal psSC As stSourceControlFileStructure) As ReturnValue
            ' The whole stSourceControlFileStructure is sent as one XML element, and each of its
            ' serializable public members becomes a nested element. Changing that structure
            ' therefore changes the request on the wire.
            Dim results() As Object = Me.Invoke("UpdateSourceControlFile", New Object() {psSC})
            ' The same element-0 cast applies here: a mismatched reply type throws, and an empty
            ' reply gives Nothing.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateSourceControlFileAsync(ByVal psSC As stSourceControlFileStructure)
            ' Forwards with a Nothing user state, so overlapping updates cannot be told apart in
            ' the completion event.
            Me.UpdateSourceControlFileAsync(psSC, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateSourceControlFileAsync(ByVal psSC As stSourceControlFileStructure, ByVal userState As Object)
            ' This is the lazy, one-time completion delegate for UpdateSourceControlFile.
            If (Me.UpdateSourceControlFileOperationCompleted Is Nothing) Then
                Me.UpdateSourceControlFileOperationCompleted = AddressOf Me.OnUpdateSourceControlFileOperationCompleted
            End If
            ' psSC is captured in the argument array at this point. Serialization happens as the
            ' request is sent, so changing the structure's reference-type members before the call
            ' completes may affect what is transmitted.
            Me.InvokeAsync("UpdateSourceControlFile", New Object() {psSC}, Me.UpdateSourceControlFileOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Bridges the base class completion callback to the UpdateSourceControlFileCompleted
        ''' event.
        ''' </summary>
        Private Sub OnUpdateSourceControlFileOperationCompleted(ByVal arg As Object)
            ' Nothing is raised without subscribers, so an async update that fails on the server
            ' goes unnoticed.
            If (Not (Me.UpdateSourceControlFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Subscribers read the server's ReturnValue from the event arguments only when
                ' Error is Nothing and Cancelled is False.
                RaiseEvent UpdateSourceControlFileCompleted(Me, New UpdateSourceControlFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateSourceControlFileProjectName", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateSourceControlFileProjectName(ByVal psGUID As String, ByVal psName As String) As ReturnValue
            ' Two strings are sent in order: first the record id, then the new name. Swapping them
            ' in the array would send the name in the id element without any client-side error.
            Dim results() As Object = Me.Invoke("UpdateSourceControlFileProjectName", New Object() {psGUID, psName})
            ' The server's answer is a ReturnValue rather than an updated record, so callers
            ' wanting fresh data must fetch it again, for example through GetSourceControlFile.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateSourceControlFileProjectNameAsync(ByVal psGUID As String, ByVal psName As String)
            ' Adds a Nothing user state and calls the three-argument overload.
            Me.UpdateSourceControlFileProjectNameAsync(psGUID, psName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateSourceControlFileProjectNameAsync(ByVal psGUID As String, ByVal psName As String, ByVal userState As Object)
            ' One delegate per proxy instance serves every async rename call.
            If (Me.UpdateSourceControlFileProjectNameOperationCompleted Is Nothing) Then
                Me.UpdateSourceControlFileProjectNameOperationCompleted = AddressOf Me.OnUpdateSourceControlFileProjectNameOperationCompleted
            End If
            ' The id and the name are sent in the same order as in the synchronous call, and
            ' userState is handed back through the completion event.
            Me.InvokeAsync("UpdateSourceControlFileProjectName", New Object() {psGUID, psName}, Me.UpdateSourceControlFileProjectNameOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises UpdateSourceControlFileProjectNameCompleted with the outcome of the async rename.
        ''' </summary>
        Private Sub OnUpdateSourceControlFileProjectNameOperationCompleted(ByVal arg As Object)
            ' When no subscriber exists, the rename result is dropped.
            If (Not (Me.UpdateSourceControlFileProjectNameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled must be checked before the result is trusted.
                RaiseEvent UpdateSourceControlFileProjectNameCompleted(Me, New UpdateSourceControlFileProjectNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateSourceControlFileSubProject1", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateSourceControlFileSubProject1(ByVal psGUID As String, ByVal psName As String) As ReturnValue
            ' This operation has the same shape as the project-name update (an id followed by a
            ' value) but targets the first sub-project level, so the two are easy to confuse when
            ' editing.
            Dim results() As Object = Me.Invoke("UpdateSourceControlFileSubProject1", New Object() {psGUID, psName})
            ' The reply is read from element 0 and cast to ReturnValue.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateSourceControlFileSubProject1Async(ByVal psGUID As String, ByVal psName As String)
            ' Supplies Nothing as state for callers that track no per-call context.
            Me.UpdateSourceControlFileSubProject1Async(psGUID, psName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateSourceControlFileSubProject1Async(ByVal psGUID As String, ByVal psName As String, ByVal userState As Object)
            ' The delegate is lazily created and kept for all later SubProject1 updates on this
            ' instance.
            If (Me.UpdateSourceControlFileSubProject1OperationCompleted Is Nothing) Then
                Me.UpdateSourceControlFileSubProject1OperationCompleted = AddressOf Me.OnUpdateSourceControlFileSubProject1OperationCompleted
            End If
            ' The id is sent first and the name second, as required by the synchronous signature.
            Me.InvokeAsync("UpdateSourceControlFileSubProject1", New Object() {psGUID, psName}, Me.UpdateSourceControlFileSubProject1OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Converts the base completion data into
        ''' UpdateSourceControlFileSubProject1CompletedEventArgs.
        ''' </summary>
        Private Sub OnUpdateSourceControlFileSubProject1OperationCompleted(ByVal arg As Object)
            ' Without subscribers, the event and the outcome are both skipped.
            If (Not (Me.UpdateSourceControlFileSubProject1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' UserState lets a handler match this completion to the call that started it when
                ' several updates overlap.
                RaiseEvent UpdateSourceControlFileSubProject1Completed(Me, New UpdateSourceControlFileSubProject1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateSourceControlFileSubProject2", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateSourceControlFileSubProject2(ByVal psGUID As String, ByVal psName As String) As ReturnValue
            ' This mirrors the SubProject1 update for the second level; only the operation name
            ' differs, and it must match this method's name.
            Dim results() As Object = Me.Invoke("UpdateSourceControlFileSubProject2", New Object() {psGUID, psName})
            ' The server's ReturnValue is taken from the first reply slot.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateSourceControlFileSubProject2Async(ByVal psGUID As String, ByVal psName As String)
            ' Forwards to the stateful overload with Nothing.
            Me.UpdateSourceControlFileSubProject2Async(psGUID, psName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateSourceControlFileSubProject2Async(ByVal psGUID As String, ByVal psName As String, ByVal userState As Object)
            ' The delegate is created on the first call and reused afterwards.
            If (Me.UpdateSourceControlFileSubProject2OperationCompleted Is Nothing) Then
                Me.UpdateSourceControlFileSubProject2OperationCompleted = AddressOf Me.OnUpdateSourceControlFileSubProject2OperationCompleted
            End If
            ' The value order matches UpdateSourceControlFileSubProject2, id before name.
            Me.InvokeAsync("UpdateSourceControlFileSubProject2", New Object() {psGUID, psName}, Me.UpdateSourceControlFileSubProject2OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Publishes the finished second-level update through its Completed event.
        ''' </summary>
        Private Sub OnUpdateSourceControlFileSubProject2OperationCompleted(ByVal arg As Object)
            ' When no subscriber is attached, the outcome is ignored.
            If (Not (Me.UpdateSourceControlFileSubProject2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The four base values are copied into the operation's own event arguments.
                RaiseEvent UpdateSourceControlFileSubProject2Completed(Me, New UpdateSourceControlFileSubProject2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateSourceControlFileCheckOutStatus", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateSourceControlFileCheckOutStatus(ByVal psSC As stSourceControlFileStructure) As ReturnValue
            ' This sends the complete record, not just a status flag, so whatever check-out fields
            ' the structure holds are serialized with all its other members.
            Dim results() As Object = Me.Invoke("UpdateSourceControlFileCheckOutStatus", New Object() {psSC})
            ' The result is cast to ReturnValue, so a structured reply mapped to another type
            ' would throw here.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateSourceControlFileCheckOutStatusAsync(ByVal psSC As stSourceControlFileStructure)
            ' Uses Nothing as user state for a single untracked status update.
            Me.UpdateSourceControlFileCheckOutStatusAsync(psSC, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateSourceControlFileCheckOutStatusAsync(ByVal psSC As stSourceControlFileStructure, ByVal userState As Object)
            ' This is the lazy, one-time delegate setup for check-out status updates.
            If (Me.UpdateSourceControlFileCheckOutStatusOperationCompleted Is Nothing) Then
                Me.UpdateSourceControlFileCheckOutStatusOperationCompleted = AddressOf Me.OnUpdateSourceControlFileCheckOutStatusOperationCompleted
            End If
            ' The structure is queued for sending, and the completion callback receives the state
            ' object back.
            Me.InvokeAsync("UpdateSourceControlFileCheckOutStatus", New Object() {psSC}, Me.UpdateSourceControlFileCheckOutStatusOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion bridge for the check-out status update.
        ''' </summary>
        Private Sub OnUpdateSourceControlFileCheckOutStatusOperationCompleted(ByVal arg As Object)
            ' The event backing field is Nothing when nobody listens, and then the result is
            ' dropped.
            If (Not (Me.UpdateSourceControlFileCheckOutStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Subscribers should check Error first, because a failed status update arrives
                ' there instead of as an exception.
                RaiseEvent UpdateSourceControlFileCheckOutStatusCompleted(Me, New UpdateSourceControlFileCheckOutStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSourceControlFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSourceControlFile(ByVal psPrGUID As String) As stSourceControlFileStructure
            ' This is the only call in this set whose reply is a stSourceControlFileStructure
            ' rather than a ReturnValue; the record is looked up by the id string passed here.
            Dim results() As Object = Me.Invoke("GetSourceControlFile", New Object() {psPrGUID})
            ' If the server returns no record, CType yields Nothing instead of throwing, so
            ' callers must test for Nothing before reading fields.
            Return CType(results(0),stSourceControlFileStructure)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetSourceControlFileAsync(ByVal psPrGUID As String)
            ' Calls the stateful overload with Nothing as state.
            Me.GetSourceControlFileAsync(psPrGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetSourceControlFileAsync(ByVal psPrGUID As String, ByVal userState As Object)
            ' The delegate is built once per instance for asynchronous single-record reads.
            If (Me.GetSourceControlFileOperationCompleted Is Nothing) Then
                Me.GetSourceControlFileOperationCompleted = AddressOf Me.OnGetSourceControlFileOperationCompleted
            End If
            ' One id is sent, and the completion event later carries the fetched record in its
            ' results.
            Me.InvokeAsync("GetSourceControlFile", New Object() {psPrGUID}, Me.GetSourceControlFileOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Hands the async record lookup to GetSourceControlFileCompleted subscribers.
        ''' </summary>
        Private Sub OnGetSourceControlFileOperationCompleted(ByVal arg As Object)
            ' A lookup nobody listens for raises no event.
            If (Not (Me.GetSourceControlFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The record sits in Results element 0 and is meaningful only when Error is
                ' Nothing.
                RaiseEvent GetSourceControlFileCompleted(Me, New GetSourceControlFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSourceControlFileByName", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSourceControlFileByName(ByVal psFileName As String) As ReturnValue
            ' The file name is sent as given, and any matching rules are applied on the server.
            ' The reply is a ReturnValue, not a structure like GetSourceControlFile returns.
            Dim results() As Object = Me.Invoke("GetSourceControlFileByName", New Object() {psFileName})
            ' The first reply element is cast to ReturnValue.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetSourceControlFileByNameAsync(ByVal psFileName As String)
            ' Forwards with no user state.
            Me.GetSourceControlFileByNameAsync(psFileName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetSourceControlFileByNameAsync(ByVal psFileName As String, ByVal userState As Object)
            ' The completion delegate for name lookups is created on first use.
            If (Me.GetSourceControlFileByNameOperationCompleted Is Nothing) Then
                Me.GetSourceControlFileByNameOperationCompleted = AddressOf Me.OnGetSourceControlFileByNameOperationCompleted
            End If
            ' Sends the file name and registers the shared completion delegate.
            Me.InvokeAsync("GetSourceControlFileByName", New Object() {psFileName}, Me.GetSourceControlFileByNameOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Delivers the name lookup result through its Completed event.
        ''' </summary>
        Private Sub OnGetSourceControlFileByNameOperationCompleted(ByVal arg As Object)
            ' When no subscribers exist, the lookup result is discarded.
            If (Not (Me.GetSourceControlFileByNameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Copies the base results and state into the operation's event arguments.
                RaiseEvent GetSourceControlFileByNameCompleted(Me, New GetSourceControlFileByNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSourceControlFileByProject", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSourceControlFileByProject(ByVal psProjectName As String) As ReturnValue
            ' This sends a project name to the non-exact lookup;
            ' GetSourceControlFileByProjectExact below takes the same single argument, so only the
            ' operation name decides which server matching is used.
            Dim results() As Object = Me.Invoke("GetSourceControlFileByProject", New Object() {psProjectName})
            ' The cast takes element 0 as the ReturnValue.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetSourceControlFileByProjectAsync(ByVal psProjectName As String)
            ' Adds a Nothing user state before delegating.
            Me.GetSourceControlFileByProjectAsync(psProjectName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetSourceControlFileByProjectAsync(ByVal psProjectName As String, ByVal userState As Object)
            ' Creates the shared delegate for project lookups once per instance.
            If (Me.GetSourceControlFileByProjectOperationCompleted Is Nothing) Then
                Me.GetSourceControlFileByProjectOperationCompleted = AddressOf Me.OnGetSourceControlFileByProjectOperationCompleted
            End If
            ' The project name is sent together with the delegate and the caller's state.
            Me.InvokeAsync("GetSourceControlFileByProject", New Object() {psProjectName}, Me.GetSourceControlFileByProjectOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Republishes the project lookup as GetSourceControlFileByProjectCompleted.
        ''' </summary>
        Private Sub OnGetSourceControlFileByProjectOperationCompleted(ByVal arg As Object)
            ' Results are lost when nobody subscribes.
            If (Not (Me.GetSourceControlFileByProjectCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers read the ReturnValue from Results after checking Error and Cancelled.
                RaiseEvent GetSourceControlFileByProjectCompleted(Me, New GetSourceControlFileByProjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSourceControlFileByProjectExact", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSourceControlFileByProjectExact(ByVal psProjectName As String) As ReturnValue
            ' The argument matches the non-exact lookup, but the Exact operation name sends it to
            ' a different server method.
            Dim results() As Object = Me.Invoke("GetSourceControlFileByProjectExact", New Object() {psProjectName})
            ' The reply is cast to ReturnValue from the first slot.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetSourceControlFileByProjectExactAsync(ByVal psProjectName As String)
            ' Delegates with Nothing as state.
            Me.GetSourceControlFileByProjectExactAsync(psProjectName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetSourceControlFileByProjectExactAsync(ByVal psProjectName As String, ByVal userState As Object)
            ' The lazy delegate for exact project lookups is kept per instance.
            If (Me.GetSourceControlFileByProjectExactOperationCompleted Is Nothing) Then
                Me.GetSourceControlFileByProjectExactOperationCompleted = AddressOf Me.OnGetSourceControlFileByProjectExactOperationCompleted
            End If
            ' The single project name is sent under the Exact operation name.
            Me.InvokeAsync("GetSourceControlFileByProjectExact", New Object() {psProjectName}, Me.GetSourceControlFileByProjectExactOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion bridge for the exact project lookup.
        ''' </summary>
        Private Sub OnGetSourceControlFileByProjectExactOperationCompleted(ByVal arg As Object)
            ' Skips raising the event when no handler is attached.
            If (Not (Me.GetSourceControlFileByProjectExactCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the four base values in the operation-specific arguments.
                RaiseEvent GetSourceControlFileByProjectExactCompleted(Me, New GetSourceControlFileByProjectExactCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSourceControlFileByProjectSub1Exact", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSourceControlFileByProjectSub1Exact(ByVal psProjectName As String, ByVal psSubProject1 As String) As ReturnValue
            ' The project name and first sub-project level are sent in that order, and each
            ' becomes an element named after its parameter.
            Dim results() As Object = Me.Invoke("GetSourceControlFileByProjectSub1Exact", New Object() {psProjectName, psSubProject1})
            ' Reads the ReturnValue from reply element 0.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetSourceControlFileByProjectSub1ExactAsync(ByVal psProjectName As String, ByVal psSubProject1 As String)
            ' Forwards both names with Nothing state.
            Me.GetSourceControlFileByProjectSub1ExactAsync(psProjectName, psSubProject1, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetSourceControlFileByProjectSub1ExactAsync(ByVal psProjectName As String, ByVal psSubProject1 As String, ByVal userState As Object)
            ' Creates the delegate once for this two-level lookup.
            If (Me.GetSourceControlFileByProjectSub1ExactOperationCompleted Is Nothing) Then
                Me.GetSourceControlFileByProjectSub1ExactOperationCompleted = AddressOf Me.OnGetSourceControlFileByProjectSub1ExactOperationCompleted
            End If
            ' The array order must stay project name first, then sub-project, to match the
            ' synchronous signature.
            Me.InvokeAsync("GetSourceControlFileByProjectSub1Exact", New Object() {psProjectName, psSubProject1}, Me.GetSourceControlFileByProjectSub1ExactOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Republishes the two-level exact lookup result.
        ''' </summary>
        Private Sub OnGetSourceControlFileByProjectSub1ExactOperationCompleted(ByVal arg As Object)
            ' Nothing is raised without subscribers.
            If (Not (Me.GetSourceControlFileByProjectSub1ExactCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Copies Results, Error, Cancelled and UserState.
                RaiseEvent GetSourceControlFileByProjectSub1ExactCompleted(Me, New GetSourceControlFileByProjectSub1ExactCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSourceControlFileByProjectSub2Exact", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSourceControlFileByProjectSub2Exact(ByVal psProjectName As String, ByVal psSubProject1 As String, ByVal psSubProject2 As String) As ReturnValue
            ' Three names are sent in hierarchy order (project, level one, level two), so a lookup
            ' for project P, level A, level B sends exactly those three values in that sequence.
            Dim results() As Object = Me.Invoke("GetSourceControlFileByProjectSub2Exact", New Object() {psProjectName, psSubProject1, psSubProject2})
            ' The first reply element is cast to ReturnValue.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetSourceControlFileByProjectSub2ExactAsync(ByVal psProjectName As String, ByVal psSubProject1 As String, ByVal psSubProject2 As String)
            ' Passes all three names on with Nothing state.
            Me.GetSourceControlFileByProjectSub2ExactAsync(psProjectName, psSubProject1, psSubProject2, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetSourceControlFileByProjectSub2ExactAsync(ByVal psProjectName As String, ByVal psSubProject1 As String, ByVal psSubProject2 As String, ByVal userState As Object)
            ' Sets up the delegate for the three-level lookup on first use.
            If (Me.GetSourceControlFileByProjectSub2ExactOperationCompleted Is Nothing) Then
                Me.GetSourceControlFileByProjectSub2ExactOperationCompleted = AddressOf Me.OnGetSourceControlFileByProjectSub2ExactOperationCompleted
            End If
            ' The three values keep the same order as the synchronous call so the shared message
            ' layout lines up.
            Me.InvokeAsync("GetSourceControlFileByProjectSub2Exact", New Object() {psProjectName, psSubProject1, psSubProject2}, Me.GetSourceControlFileByProjectSub2ExactOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion bridge for the three-level exact lookup.
        ''' </summary>
        Private Sub OnGetSourceControlFileByProjectSub2ExactOperationCompleted(ByVal arg As Object)
            ' The outcome is dropped when no handler listens.
            If (Not (Me.GetSourceControlFileByProjectSub2ExactCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the base completion data unchanged in content.
                RaiseEvent GetSourceControlFileByProjectSub2ExactCompleted(Me, New GetSourceControlFileByProjectSub2ExactCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSourceControlFileBySubProject1", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSourceControlFileBySubProject1(ByVal psSubProjectLevel1 As String) As ReturnValue
            ' Filters by the first sub-project level alone, without a project name, sending one
            ' string element.
            Dim results() As Object = Me.Invoke("GetSourceControlFileBySubProject1", New Object() {psSubProjectLevel1})
            ' The ReturnValue is taken from the first reply slot.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetSourceControlFileBySubProject1Async(ByVal psSubProjectLevel1 As String)
            ' Forwards with Nothing as state.
            Me.GetSourceControlFileBySubProject1Async(psSubProjectLevel1, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetSourceControlFileBySubProject1Async(ByVal psSubProjectLevel1 As String, ByVal userState As Object)
            ' The delegate is created once per instance for level-one lookups.
            If (Me.GetSourceControlFileBySubProject1OperationCompleted Is Nothing) Then
                Me.GetSourceControlFileBySubProject1OperationCompleted = AddressOf Me.OnGetSourceControlFileBySubProject1OperationCompleted
            End If
            ' Sends the level-one name and registers the completion callback.
            Me.InvokeAsync("GetSourceControlFileBySubProject1", New Object() {psSubProjectLevel1}, Me.GetSourceControlFileBySubProject1OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetSourceControlFileBySubProject1Completed with the lookup outcome.
        ''' </summary>
        Private Sub OnGetSourceControlFileBySubProject1OperationCompleted(ByVal arg As Object)
            ' Without subscribers, the outcome is ignored.
            If (Not (Me.GetSourceControlFileBySubProject1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Copies the four base completion values into the event arguments.
                RaiseEvent GetSourceControlFileBySubProject1Completed(Me, New GetSourceControlFileBySubProject1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSourceControlFileBySubProject2", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSourceControlFileBySubProject2(ByVal psSubProjectLevel2 As String) As ReturnValue
            ' Filters by the second sub-project level alone, sending a single string.
            Dim results() As Object = Me.Invoke("GetSourceControlFileBySubProject2", New Object() {psSubProjectLevel2})
            ' Element 0 of the reply is cast to ReturnValue.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetSourceControlFileBySubProject2Async(ByVal psSubProjectLevel2 As String)
            ' Delegates with Nothing as state.
            Me.GetSourceControlFileBySubProject2Async(psSubProjectLevel2, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetSourceControlFileBySubProject2Async(ByVal psSubProjectLevel2 As String, ByVal userState As Object)
            ' Creates the completion delegate for level-two lookups on first use and keeps it for
            ' later calls.
            If (Me.GetSourceControlFileBySubProject2OperationCompleted Is Nothing) Then
                Me.GetSourceControlFileBySubProject2OperationCompleted = AddressOf Me.OnGetSourceControlFileBySubProject2OperationCompleted
            End If
            ' Sends the level-two name, and the caller's state returns through the completion
            ' event.
            Me.InvokeAsync("GetSourceControlFileBySubProject2", New Object() {psSubProjectLevel2}, Me.GetSourceControlFileBySubProject2OperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
