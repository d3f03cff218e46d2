' Client-side SOAP proxy members for a remote web service that handles source-control file
' records, source-control file requests, machines and moving customer-attached data. Each remote
' operation has three parts. A blocking function packs its arguments into an object array, passes
' it to Invoke and casts element 0 of the reply. Two Async overloads start the same call through
' InvokeAsync. A private callback turns the finished call into a Completed event. Each callback
' delegate is stored in a field on first use and reused afterwards, and each event is raised only
' while a handler is attached. Endpoint, timeout and credentials are inherited from
' SoapHttpClientProtocol.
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
        ''' Completion callback for GetSourceControlFileBySubProject2Async. The base class invokes
        ''' it through the synchronization context captured when the call started, so a UI caller
        ''' gets the event on its own thread.
        ''' </summary>
        Private Sub OnGetSourceControlFileBySubProject2OperationCompleted(ByVal arg As Object)
            ' The event's implicit backing field is tested first, so no event-args object is built
            ' when nothing has subscribed. RaiseEvent alone would also do nothing in that case.
            If (Not (Me.GetSourceControlFileBySubProject2CompletedEvent) Is Nothing) Then
                ' arg is typed Object because this is a SendOrPostCallback target; InvokeAsync
                ' always passes an InvokeCompletedEventArgs, so the cast holds.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are forwarded unchanged. A failed or
                ' cancelled call therefore reaches the handler through Error or Cancelled instead
                ' of being thrown here.
                RaiseEvent GetSourceControlFileBySubProject2Completed(Me, New GetSourceControlFileBySubProject2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The attribute binds this method to its SOAP action and makes the message
        ''' document/literal, with parameters wrapped in an element named after the operation.
        ''' Invoke looks this metadata up by the method-name string, so the string and the method
        ''' name must stay identical when either is renamed.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSourceControlFileAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSourceControlFileAll() As ReturnValue
            ' New Object(-1) {} creates a zero-length array because the operation has no
            ' parameters. Invoke blocks the calling thread until the reply arrives or the
            ' inherited timeout raises an exception.
            Dim results() As Object = Me.Invoke("GetSourceControlFileAll", New Object(-1) {})
            ' The operation's single return value is element 0 of the results array. A reply
            ' deserialized to another type makes CType throw InvalidCastException.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState. Several calls started this way cannot be told apart in
        ''' their Completed handlers or cancelled one by one.
        ''' </summary>
        Public Overloads Sub GetSourceControlFileAllAsync()
            Me.GetSourceControlFileAllAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' userState is never read here; it only travels with the call and comes back in the event
        ''' args. The same object can be given to CancelAsync to cancel this pending call.
        ''' </summary>
        Public Overloads Sub GetSourceControlFileAllAsync(ByVal userState As Object)
            ' The callback delegate is created only on the first asynchronous call and then
            ' reused, so later calls allocate no new delegate.
            If (Me.GetSourceControlFileAllOperationCompleted Is Nothing) Then
                Me.GetSourceControlFileAllOperationCompleted = AddressOf Me.OnGetSourceControlFileAllOperationCompleted
            End If
            ' InvokeAsync returns at once; the result arrives later through
            ' OnGetSourceControlFileAllOperationCompleted, never as a return value of this Sub.
            Me.InvokeAsync("GetSourceControlFileAll", New Object(-1) {}, Me.GetSourceControlFileAllOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the finished GetSourceControlFileAll call into the
        ''' GetSourceControlFileAllCompleted event, in the same way as the other callbacks in this
        ''' class.
        ''' </summary>
        Private Sub OnGetSourceControlFileAllOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSourceControlFileAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSourceControlFileAllCompleted(Me, New GetSourceControlFileAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same document/literal wrapped binding as the other operations. The single string
        ''' argument is serialized as a child element of the wrapped request.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteSourceControlFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteSourceControlFile(ByVal psGUID As String) As ReturnValue
            ' psGUID sits at index 0, matching the method's only parameter; Invoke maps array
            ' elements to parameters by position. A Nothing string is placed in the array and sent
            ' as given, without any check here.
            Dim results() As Object = Me.Invoke("DeleteSourceControlFile", New Object() {psGUID})
            ' The outcome of the delete comes back as a ReturnValue rather than as an exception,
            ' so callers must inspect it to learn whether anything was removed.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Convenience overload: same call with no userState, forwarding psGUID unchanged.
        ''' </summary>
        Public Overloads Sub DeleteSourceControlFileAsync(ByVal psGUID As String)
            Me.DeleteSourceControlFileAsync(psGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Builds the same one-element argument array as the blocking version, so both paths send
        ''' identical requests.
        ''' </summary>
        Public Overloads Sub DeleteSourceControlFileAsync(ByVal psGUID As String, ByVal userState As Object)
            ' Lazy one-time creation of the delete callback; the field keeps the delegate for
            ' every later asynchronous delete.
            If (Me.DeleteSourceControlFileOperationCompleted Is Nothing) Then
                Me.DeleteSourceControlFileOperationCompleted = AddressOf Me.OnDeleteSourceControlFileOperationCompleted
            End If
            Me.InvokeAsync("DeleteSourceControlFile", New Object() {psGUID}, Me.DeleteSourceControlFileOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises DeleteSourceControlFileCompleted only when a handler exists. Errors from the
        ''' server or transport are carried in the args' Error rather than thrown.
        ''' </summary>
        Private Sub OnDeleteSourceControlFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteSourceControlFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteSourceControlFileCompleted(Me, New DeleteSourceControlFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The existence check answers with a ReturnValue, not a Boolean, so the caller reads the
        ''' answer out of that object.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DoesSourceControlFileExist", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DoesSourceControlFileExist(ByVal psSourcePath As String) As ReturnValue
            ' psSourcePath is sent exactly as passed. No trimming or path normalisation happens on
            ' this side, so two spellings of one path are sent as different values.
            Dim results() As Object = Me.Invoke("DoesSourceControlFileExist", New Object() {psSourcePath})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Forwards to the two-argument overload with Nothing as userState.
        ''' </summary>
        Public Overloads Sub DoesSourceControlFileExistAsync(ByVal psSourcePath As String)
            Me.DoesSourceControlFileExistAsync(psSourcePath, Nothing)
        End Sub
        
        ''' <summary>
        ''' Several existence checks can be in flight at once; giving each a distinct userState is
        ''' how a handler tells which path a result belongs to.
        ''' </summary>
        Public Overloads Sub DoesSourceControlFileExistAsync(ByVal psSourcePath As String, ByVal userState As Object)
            If (Me.DoesSourceControlFileExistOperationCompleted Is Nothing) Then
                Me.DoesSourceControlFileExistOperationCompleted = AddressOf Me.OnDoesSourceControlFileExistOperationCompleted
            End If
            ' Starts the request and returns immediately; the answer is delivered by
            ' OnDoesSourceControlFileExistOperationCompleted.
            Me.InvokeAsync("DoesSourceControlFileExist", New Object() {psSourcePath}, Me.DoesSourceControlFileExistOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Copies the four InvokeCompletedEventArgs values into
        ''' DoesSourceControlFileExistCompletedEventArgs for subscribers.
        ''' </summary>
        Private Sub OnDoesSourceControlFileExistOperationCompleted(ByVal arg As Object)
            If (Not (Me.DoesSourceControlFileExistCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DoesSourceControlFileExistCompleted(Me, New DoesSourceControlFileExistCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' First of three listing operations that go one level deeper per added argument: none
        ''' here, a project name for Level1, and a project plus a first sub-level for Level2.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSourceControlFileAllProjectList", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSourceControlFileAllProjectList() As ReturnValue
            ' Empty argument array, because the operation is parameterless.
            Dim results() As Object = Me.Invoke("GetSourceControlFileAllProjectList", New Object(-1) {})
            ' The list comes back wrapped in a ReturnValue; its shape depends on that type, not on
            ' this method.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Parameterless asynchronous start with no userState.
        ''' </summary>
        Public Overloads Sub GetSourceControlFileAllProjectListAsync()
            Me.GetSourceControlFileAllProjectListAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Reuses the stored completion delegate after the first call.
        ''' </summary>
        Public Overloads Sub GetSourceControlFileAllProjectListAsync(ByVal userState As Object)
            If (Me.GetSourceControlFileAllProjectListOperationCompleted Is Nothing) Then
                Me.GetSourceControlFileAllProjectListOperationCompleted = AddressOf Me.OnGetSourceControlFileAllProjectListOperationCompleted
            End If
            ' The operation name string must match GetSourceControlFileAllProjectList exactly, or
            ' the base class cannot find the method metadata.
            Me.InvokeAsync("GetSourceControlFileAllProjectList", New Object(-1) {}, Me.GetSourceControlFileAllProjectListOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetSourceControlFileAllProjectListCompleted with the forwarded results and error
        ''' information.
        ''' </summary>
        Private Sub OnGetSourceControlFileAllProjectListOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSourceControlFileAllProjectListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSourceControlFileAllProjectListCompleted(Me, New GetSourceControlFileAllProjectListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Second listing level, filtered by one project name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSourceControlFileAllProjectListLevel1", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSourceControlFileAllProjectListLevel1(ByVal psProjectName As String) As ReturnValue
            ' Single-element array holding psProjectName.
            Dim results() As Object = Me.Invoke("GetSourceControlFileAllProjectListLevel1", New Object() {psProjectName})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' No-userState overload of the Level1 asynchronous call.
        ''' </summary>
        Public Overloads Sub GetSourceControlFileAllProjectListLevel1Async(ByVal psProjectName As String)
            Me.GetSourceControlFileAllProjectListLevel1Async(psProjectName, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy delegate set-up as the other Async overloads, with psProjectName forwarded to
        ''' the request.
        ''' </summary>
        Public Overloads Sub GetSourceControlFileAllProjectListLevel1Async(ByVal psProjectName As String, ByVal userState As Object)
            If (Me.GetSourceControlFileAllProjectListLevel1OperationCompleted Is Nothing) Then
                Me.GetSourceControlFileAllProjectListLevel1OperationCompleted = AddressOf Me.OnGetSourceControlFileAllProjectListLevel1OperationCompleted
            End If
            ' The argument array is built fresh on each call, so later changes to the caller's
            ' variables do not affect a request already started.
            Me.InvokeAsync("GetSourceControlFileAllProjectListLevel1", New Object() {psProjectName}, Me.GetSourceControlFileAllProjectListLevel1OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Delivers the Level1 result through its Completed event.
        ''' </summary>
        Private Sub OnGetSourceControlFileAllProjectListLevel1OperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSourceControlFileAllProjectListLevel1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSourceControlFileAllProjectListLevel1Completed(Me, New GetSourceControlFileAllProjectListLevel1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Third listing level. Both strings are positional, so their order in the array must
        ''' follow the method signature.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSourceControlFileAllProjectListLevel2", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSourceControlFileAllProjectListLevel2(ByVal psProjectName As String, ByVal psSubLevelProject1 As String) As ReturnValue
            ' Example: GetSourceControlFileAllProjectListLevel2("Alpha", "Core") sends {"Alpha",
            ' "Core"}. Swapping the arguments at the call site sends Core as the project and Alpha
            ' as the sub-level.
            Dim results() As Object = Me.Invoke("GetSourceControlFileAllProjectListLevel2", New Object() {psProjectName, psSubLevelProject1})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Forwards both strings in the same order and adds Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetSourceControlFileAllProjectListLevel2Async(ByVal psProjectName As String, ByVal psSubLevelProject1 As String)
            Me.GetSourceControlFileAllProjectListLevel2Async(psProjectName, psSubLevelProject1, Nothing)
        End Sub
        
        ''' <summary>
        ''' Keeps the argument order identical to the blocking version so both paths send the same
        ''' request.
        ''' </summary>
        Public Overloads Sub GetSourceControlFileAllProjectListLevel2Async(ByVal psProjectName As String, ByVal psSubLevelProject1 As String, ByVal userState As Object)
            If (Me.GetSourceControlFileAllProjectListLevel2OperationCompleted Is Nothing) Then
                Me.GetSourceControlFileAllProjectListLevel2OperationCompleted = AddressOf Me.OnGetSourceControlFileAllProjectListLevel2OperationCompleted
            End If
            ' Starts the Level2 call; the result is delivered by
            ' OnGetSourceControlFileAllProjectListLevel2OperationCompleted.
            Me.InvokeAsync("GetSourceControlFileAllProjectListLevel2", New Object() {psProjectName, psSubLevelProject1}, Me.GetSourceControlFileAllProjectListLevel2OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the Level2 outcome, including any error, to subscribers.
        ''' </summary>
        Private Sub OnGetSourceControlFileAllProjectListLevel2OperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSourceControlFileAllProjectListLevel2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSourceControlFileAllProjectListLevel2Completed(Me, New GetSourceControlFileAllProjectListLevel2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a whole stSourceControlFileRequest object, which is serialized into the request
        ''' body.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertSourceControlFileRequest", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertSourceControlFileRequest(ByVal psSCFR As stSourceControlFileRequest) As ReturnValue
            ' The object is serialized when the request is sent; the server's reply never writes
            ' back into psSCFR.
            Dim results() As Object = Me.Invoke("InsertSourceControlFileRequest", New Object() {psSCFR})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Insert without a userState; results can only be told apart by the order handlers run in.
        ''' </summary>
        Public Overloads Sub InsertSourceControlFileRequestAsync(ByVal psSCFR As stSourceControlFileRequest)
            Me.InsertSourceControlFileRequestAsync(psSCFR, Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazily sets up the insert completion delegate, then starts the call.
        ''' </summary>
        Public Overloads Sub InsertSourceControlFileRequestAsync(ByVal psSCFR As stSourceControlFileRequest, ByVal userState As Object)
            If (Me.InsertSourceControlFileRequestOperationCompleted Is Nothing) Then
                Me.InsertSourceControlFileRequestOperationCompleted = AddressOf Me.OnInsertSourceControlFileRequestOperationCompleted
            End If
            Me.InvokeAsync("InsertSourceControlFileRequest", New Object() {psSCFR}, Me.InsertSourceControlFileRequestOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises InsertSourceControlFileRequestCompleted with the ReturnValue result, or with the
        ''' error if the call failed.
        ''' </summary>
        Private Sub OnInsertSourceControlFileRequestOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertSourceControlFileRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertSourceControlFileRequestCompleted(Me, New InsertSourceControlFileRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Has the same argument and return shape as the insert operation; only the SOAP action
        ''' string differs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateSourceControlFileRequest", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateSourceControlFileRequest(ByVal psSCFR As stSourceControlFileRequest) As ReturnValue
            ' The full object is sent, not only changed fields, so every serializable member of
            ' psSCFR goes to the server.
            Dim results() As Object = Me.Invoke("UpdateSourceControlFileRequest", New Object() {psSCFR})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' No-userState overload of the update call.
        ''' </summary>
        Public Overloads Sub UpdateSourceControlFileRequestAsync(ByVal psSCFR As stSourceControlFileRequest)
            Me.UpdateSourceControlFileRequestAsync(psSCFR, Nothing)
        End Sub
        
        ''' <summary>
        ''' Reuses the stored update delegate after its first creation.
        ''' </summary>
        Public Overloads Sub UpdateSourceControlFileRequestAsync(ByVal psSCFR As stSourceControlFileRequest, ByVal userState As Object)
            If (Me.UpdateSourceControlFileRequestOperationCompleted Is Nothing) Then
                Me.UpdateSourceControlFileRequestOperationCompleted = AddressOf Me.OnUpdateSourceControlFileRequestOperationCompleted
            End If
            Me.InvokeAsync("UpdateSourceControlFileRequest", New Object() {psSCFR}, Me.UpdateSourceControlFileRequestOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Delivers the update outcome through UpdateSourceControlFileRequestCompleted.
        ''' </summary>
        Private Sub OnUpdateSourceControlFileRequestOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateSourceControlFileRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateSourceControlFileRequestCompleted(Me, New UpdateSourceControlFileRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Unlike most operations here, this one returns the stSourceControlFileRequest itself
        ''' rather than a ReturnValue wrapper.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSourceControlFileRequest", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSourceControlFileRequest(ByVal psPrGUID As String) As stSourceControlFileRequest
            ' psPrGUID is the only argument and sits at index 0.
            Dim results() As Object = Me.Invoke("GetSourceControlFileRequest", New Object() {psPrGUID})
            ' Element 0 is cast straight to stSourceControlFileRequest; a reply of another type
            ' throws InvalidCastException here.
            Return CType(results(0),stSourceControlFileRequest)
        End Function
        
        ''' <summary>
        ''' Asynchronous fetch without userState.
        ''' </summary>
        Public Overloads Sub GetSourceControlFileRequestAsync(ByVal psPrGUID As String)
            Me.GetSourceControlFileRequestAsync(psPrGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Each pending fetch can carry its own userState, so a handler can match a returned
        ''' request to the GUID it asked for.
        ''' </summary>
        Public Overloads Sub GetSourceControlFileRequestAsync(ByVal psPrGUID As String, ByVal userState As Object)
            If (Me.GetSourceControlFileRequestOperationCompleted Is Nothing) Then
                Me.GetSourceControlFileRequestOperationCompleted = AddressOf Me.OnGetSourceControlFileRequestOperationCompleted
            End If
            Me.InvokeAsync("GetSourceControlFileRequest", New Object() {psPrGUID}, Me.GetSourceControlFileRequestOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetSourceControlFileRequestCompleted only when a handler is attached.
        ''' </summary>
        Private Sub OnGetSourceControlFileRequestOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSourceControlFileRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSourceControlFileRequestCompleted(Me, New GetSourceControlFileRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Parameterless query; which requests count as pending is decided entirely by the service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSourceControlFileRequestAllPendingRequests", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSourceControlFileRequestAllPendingRequests() As ReturnValue
            ' Zero-length argument array, as for the other parameterless operations.
            Dim results() As Object = Me.Invoke("GetSourceControlFileRequestAllPendingRequests", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Starts the pending-requests query with no userState.
        ''' </summary>
        Public Overloads Sub GetSourceControlFileRequestAllPendingRequestsAsync()
            Me.GetSourceControlFileRequestAllPendingRequestsAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazily creates the pending-requests callback delegate and starts the call.
        ''' </summary>
        Public Overloads Sub GetSourceControlFileRequestAllPendingRequestsAsync(ByVal userState As Object)
            If (Me.GetSourceControlFileRequestAllPendingRequestsOperationCompleted Is Nothing) Then
                Me.GetSourceControlFileRequestAllPendingRequestsOperationCompleted = AddressOf Me.OnGetSourceControlFileRequestAllPendingRequestsOperationCompleted
            End If
            Me.InvokeAsync("GetSourceControlFileRequestAllPendingRequests", New Object(-1) {}, Me.GetSourceControlFileRequestAllPendingRequestsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the pending-requests result to subscribers.
        ''' </summary>
        Private Sub OnGetSourceControlFileRequestAllPendingRequestsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSourceControlFileRequestAllPendingRequestsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSourceControlFileRequestAllPendingRequestsCompleted(Me, New GetSourceControlFileRequestAllPendingRequestsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Deletes a file request by GUID; the outcome is reported in the returned ReturnValue.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteSourceControlFileRequest", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteSourceControlFileRequest(ByVal psGUID As String) As ReturnValue
            ' psGUID is forwarded unchanged at index 0.
            Dim results() As Object = Me.Invoke("DeleteSourceControlFileRequest", New Object() {psGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' No-userState overload of the request delete.
        ''' </summary>
        Public Overloads Sub DeleteSourceControlFileRequestAsync(ByVal psGUID As String)
            Me.DeleteSourceControlFileRequestAsync(psGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy delegate pattern as the other asynchronous deletes, but with its own field, so
        ''' the two delete operations never share a callback.
        ''' </summary>
        Public Overloads Sub DeleteSourceControlFileRequestAsync(ByVal psGUID As String, ByVal userState As Object)
            If (Me.DeleteSourceControlFileRequestOperationCompleted Is Nothing) Then
                Me.DeleteSourceControlFileRequestOperationCompleted = AddressOf Me.OnDeleteSourceControlFileRequestOperationCompleted
            End If
            Me.InvokeAsync("DeleteSourceControlFileRequest", New Object() {psGUID}, Me.DeleteSourceControlFileRequestOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises DeleteSourceControlFileRequestCompleted with the forwarded values.
        ''' </summary>
        Private Sub OnDeleteSourceControlFileRequestOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteSourceControlFileRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteSourceControlFileRequestCompleted(Me, New DeleteSourceControlFileRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a stMachine and gets a stMachine back. Any values the server fills in appear only
        ''' in the returned object, never in psMachineData.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertMachine", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertMachine(ByVal psMachineData As stMachine) As stMachine
            ' psMachineData is serialized into the request; the reply is deserialized into a
            ' separate object.
            Dim results() As Object = Me.Invoke("InsertMachine", New Object() {psMachineData})
            Return CType(results(0),stMachine)
        End Function
        
        ''' <summary>
        ''' Insert-machine call with no userState.
        ''' </summary>
        Public Overloads Sub InsertMachineAsync(ByVal psMachineData As stMachine)
            Me.InsertMachineAsync(psMachineData, Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazily sets up the insert-machine delegate and starts the call.
        ''' </summary>
        Public Overloads Sub InsertMachineAsync(ByVal psMachineData As stMachine, ByVal userState As Object)
            If (Me.InsertMachineOperationCompleted Is Nothing) Then
                Me.InsertMachineOperationCompleted = AddressOf Me.OnInsertMachineOperationCompleted
            End If
            Me.InvokeAsync("InsertMachine", New Object() {psMachineData}, Me.InsertMachineOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises InsertMachineCompleted carrying the machine returned by the server, or the error.
        ''' </summary>
        Private Sub OnInsertMachineOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertMachineCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertMachineCompleted(Me, New InsertMachineCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape as InsertMachine; the caller should use the returned stMachine, not the one
        ''' it passed in.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateMachine", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateMachine(ByVal psMachineData As stMachine) As stMachine
            ' One-element array holding the machine to update.
            Dim results() As Object = Me.Invoke("UpdateMachine", New Object() {psMachineData})
            Return CType(results(0),stMachine)
        End Function
        
        ''' <summary>
        ''' Update-machine call with no userState.
        ''' </summary>
        Public Overloads Sub UpdateMachineAsync(ByVal psMachineData As stMachine)
            Me.UpdateMachineAsync(psMachineData, Nothing)
        End Sub
        
        ''' <summary>
        ''' Reuses the stored update-machine callback after the first call.
        ''' </summary>
        Public Overloads Sub UpdateMachineAsync(ByVal psMachineData As stMachine, ByVal userState As Object)
            If (Me.UpdateMachineOperationCompleted Is Nothing) Then
                Me.UpdateMachineOperationCompleted = AddressOf Me.OnUpdateMachineOperationCompleted
            End If
            Me.InvokeAsync("UpdateMachine", New Object() {psMachineData}, Me.UpdateMachineOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Delivers the updated machine, or the failure, through UpdateMachineCompleted.
        ''' </summary>
        Private Sub OnUpdateMachineOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateMachineCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateMachineCompleted(Me, New UpdateMachineCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes two customer GUIDs, new first and old second, and returns the outcome as a
        ''' ReturnValue.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MoveCustomerAttacheddata", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MoveCustomerAttacheddata(ByVal psNewCustGUID As String, ByVal psOldCustGUID As String) As ReturnValue
            ' The array order {psNewCustGUID, psOldCustGUID} follows the parameter order. Passing
            ' the GUIDs the other way round at the call site sends them to the service reversed.
            Dim results() As Object = Me.Invoke("MoveCustomerAttacheddata", New Object() {psNewCustGUID, psOldCustGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Forwards both GUIDs in the same order and adds Nothing as userState.
        ''' </summary>
        Public Overloads Sub MoveCustomerAttacheddataAsync(ByVal psNewCustGUID As String, ByVal psOldCustGUID As String)
            Me.MoveCustomerAttacheddataAsync(psNewCustGUID, psOldCustGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Keeps new-then-old ordering identical to the blocking version.
        ''' </summary>
        Public Overloads Sub MoveCustomerAttacheddataAsync(ByVal psNewCustGUID As String, ByVal psOldCustGUID As String, ByVal userState As Object)
            If (Me.MoveCustomerAttacheddataOperationCompleted Is Nothing) Then
                Me.MoveCustomerAttacheddataOperationCompleted = AddressOf Me.OnMoveCustomerAttacheddataOperationCompleted
            End If
            Me.InvokeAsync("MoveCustomerAttacheddata", New Object() {psNewCustGUID, psOldCustGUID}, Me.MoveCustomerAttacheddataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises MoveCustomerAttacheddataCompleted with the forwarded results.
        ''' </summary>
        Private Sub OnMoveCustomerAttacheddataOperationCompleted(ByVal arg As Object)
            If (Not (Me.MoveCustomerAttacheddataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent MoveCustomerAttacheddataCompleted(Me, New MoveCustomerAttacheddataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Fetches a single machine by GUID and returns it directly as stMachine.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetMachineData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetMachineData(ByVal psMachineGUID As String) As stMachine
            ' psMachineGUID sits at index 0, the method's only parameter.
            Dim results() As Object = Me.Invoke("GetMachineData", New Object() {psMachineGUID})
            Return CType(results(0),stMachine)
        End Function
        
        ''' <summary>
        ''' Fetch without userState.
        ''' </summary>
        Public Overloads Sub GetMachineDataAsync(ByVal psMachineGUID As String)
            Me.GetMachineDataAsync(psMachineGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazily creates the fetch delegate and starts the call.
        ''' </summary>
        Public Overloads Sub GetMachineDataAsync(ByVal psMachineGUID As String, ByVal userState As Object)
            If (Me.GetMachineDataOperationCompleted Is Nothing) Then
                Me.GetMachineDataOperationCompleted = AddressOf Me.OnGetMachineDataOperationCompleted
            End If
            Me.InvokeAsync("GetMachineData", New Object() {psMachineGUID}, Me.GetMachineDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Delivers the fetched machine through GetMachineDataCompleted.
        ''' </summary>
        Private Sub OnGetMachineDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetMachineDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetMachineDataCompleted(Me, New GetMachineDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Lists all machines, wrapped in a ReturnValue rather than returned as stMachine objects.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetMachineListAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetMachineListAll() As ReturnValue
            ' Parameterless, so an empty argument array is sent.
            Dim results() As Object = Me.Invoke("GetMachineListAll", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Starts the machine list query with no userState.
        ''' </summary>
        Public Overloads Sub GetMachineListAllAsync()
            Me.GetMachineListAllAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Reuses the stored list callback after the first asynchronous call.
        ''' </summary>
        Public Overloads Sub GetMachineListAllAsync(ByVal userState As Object)
            If (Me.GetMachineListAllOperationCompleted Is Nothing) Then
                Me.GetMachineListAllOperationCompleted = AddressOf Me.OnGetMachineListAllOperationCompleted
            End If
            Me.InvokeAsync("GetMachineListAll", New Object(-1) {}, Me.GetMachineListAllOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetMachineListAllCompleted only when a handler exists, forwarding results, error,
        ''' cancellation flag and userState unchanged.
        ''' </summary>
        Private Sub OnGetMachineListAllOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetMachineListAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetMachineListAllCompleted(Me, New GetMachineListAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
    End Class
    
End Namespace
