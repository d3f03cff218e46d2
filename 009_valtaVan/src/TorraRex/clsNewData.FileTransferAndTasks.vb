' Wraps remote SOAP operations on project milestones, file uploads and tasks so that callers can
' use them like local methods. Each operation has three parts: a blocking function that calls the
' inherited Invoke and casts the first reply element, a pair of Async overloads that start the
' same request through InvokeAsync, and a private handler that turns the raw callback argument
' into a typed Completed event. Each operation's handler delegate is created on its first
' asynchronous use and kept in a field for that operation, so later calls reuse it. Blocking calls
' return on the caller's thread, while asynchronous replies arrive only through the matching
' event, so subscribers must attach before starting the call. With Option Strict Off, an argument
' of another type is converted implicitly where one of these methods is called.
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
        ''' The attribute sets the SOAP action and declares a literal body with all parameters
        ''' wrapped in one element named after the operation, in the given request and response
        ''' namespaces. Any mismatch with what the service expects breaks the call, so these strings
        ''' change only together with the service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EditProjectMileStone", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EditProjectMileStone(ByVal psProject As stProjectMileStone) As stProjectMileStone
            ' Invoke looks up this method by the name given as text and reads its attribute and
            ' parameter list to build the request, so the string must stay equal to the function
            ' name. The object array maps to the parameters by position. Server faults are thrown
            ' here as SoapException and transport failures as WebException.
            Dim results() As Object = Me.Invoke("EditProjectMileStone", New Object() {psProject})
            ' Element 0 of the reply array is the deserialized return value; ByRef parameters
            ' would follow it, and this operation has none.
            Return CType(results(0),stProjectMileStone)
        End Function
        
        ''' <summary>
        ''' Passing Nothing as the state lets any number of these calls overlap, because only a
        ''' non-null state has to be unique among pending calls.
        ''' </summary>
        Public Overloads Sub EditProjectMileStoneAsync(ByVal psProject As stProjectMileStone)
            Me.EditProjectMileStoneAsync(psProject, Nothing)
        End Sub
        
        ''' <summary>
        ''' A non-null userState comes back in the event args and can be given to CancelAsync to
        ''' abandon this request. Reusing a state that is still pending makes InvokeAsync throw an
        ''' ArgumentException.
        ''' </summary>
        Public Overloads Sub EditProjectMileStoneAsync(ByVal psProject As stProjectMileStone, ByVal userState As Object)
            ' The delegate is built on first use and cached, so every later asynchronous call of
            ' this operation shares one callback instead of allocating another.
            If (Me.EditProjectMileStoneOperationCompleted Is Nothing) Then
                Me.EditProjectMileStoneOperationCompleted = AddressOf Me.OnEditProjectMileStoneOperationCompleted
            End If
            ' InvokeAsync returns at once and the request runs in the background. The callback is
            ' posted through the synchronization context captured at this call, so in a Windows
            ' Forms or WPF app the event is raised on the UI thread.
            Me.InvokeAsync("EditProjectMileStone", New Object() {psProject}, Me.EditProjectMileStoneOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs once per started call, when a reply, a failure or a cancellation arrives; the base
        ''' class hands it an InvokeCompletedEventArgs boxed as Object.
        ''' </summary>
        Private Sub OnEditProjectMileStoneOperationCompleted(ByVal arg As Object)
            ' EditProjectMileStoneCompletedEvent is the backing field that Visual Basic creates
            ' for the event. Testing it first skips the cast and the args allocation when nobody
            ' listens, so a reply with no subscriber is dropped without notice.
            If (Not (Me.EditProjectMileStoneCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed through unchanged; when Error
                ' is set or Cancelled is true there is no usable reply, so handlers test those two
                ' before reading the result.
                RaiseEvent EditProjectMileStoneCompleted(Me, New EditProjectMileStoneCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same wire settings as the other operations; only the action and the operation name
        ''' differ, and that name alone picks the server-side routine.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProjectMileStoneAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProjectMileStoneAll(ByVal psProjectGUID As String) As ReturnValue
            ' The project identifier is sent as plain text with no format check on this side, so a
            ' malformed value travels as is, and any complaint comes back from the service.
            Dim results() As Object = Me.Invoke("GetProjectMileStoneAll", New Object() {psProjectGUID})
            ' The reply is a ReturnValue wrapper rather than a list type, so callers unpack
            ' whatever the service returns from it.
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetProjectMileStoneAllAsync(ByVal psProjectGUID As String)
            Me.GetProjectMileStoneAllAsync(psProjectGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Follows the same start-up pattern but with its own cached delegate and its own event, so
        ''' listeners on other operations' events never see this reply.
        ''' </summary>
        Public Overloads Sub GetProjectMileStoneAllAsync(ByVal psProjectGUID As String, ByVal userState As Object)
            If (Me.GetProjectMileStoneAllOperationCompleted Is Nothing) Then
                Me.GetProjectMileStoneAllOperationCompleted = AddressOf Me.OnGetProjectMileStoneAllOperationCompleted
            End If
            ' The base class tracks each pending call separately, so overlapping requests from
            ' this method each raise their own event with their own state.
            Me.InvokeAsync("GetProjectMileStoneAll", New Object() {psProjectGUID}, Me.GetProjectMileStoneAllOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProjectMileStoneAllOperationCompleted(ByVal arg As Object)
            ' As before, the check avoids any work when GetProjectMileStoneAllCompleted has no
            ' handler.
            If (Not (Me.GetProjectMileStoneAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args wrap the raw results array; its Result member is where the
                ' ReturnValue is read.
                RaiseEvent GetProjectMileStoneAllCompleted(Me, New GetProjectMileStoneAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProjectMileStoneByProject", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProjectMileStoneByProject(ByVal psProjectGUID As String) As ReturnValue
            ' Request shape is identical to GetProjectMileStoneAll, a single string; only the
            ' operation name, and so the SOAP action, tells the service which query to run.
            Dim results() As Object = Me.Invoke("GetProjectMileStoneByProject", New Object() {psProjectGUID})
            ' Cast to ReturnValue, the same wrapper used by the other lookups.
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetProjectMileStoneByProjectAsync(ByVal psProjectGUID As String)
            Me.GetProjectMileStoneByProjectAsync(psProjectGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The userState rules described for the milestone edit call hold here as well.
        ''' </summary>
        Public Overloads Sub GetProjectMileStoneByProjectAsync(ByVal psProjectGUID As String, ByVal userState As Object)
            If (Me.GetProjectMileStoneByProjectOperationCompleted Is Nothing) Then
                Me.GetProjectMileStoneByProjectOperationCompleted = AddressOf Me.OnGetProjectMileStoneByProjectOperationCompleted
            End If
            ' The argument array is built anew for each call, so two overlapping requests never
            ' share one array.
            Me.InvokeAsync("GetProjectMileStoneByProject", New Object() {psProjectGUID}, Me.GetProjectMileStoneByProjectOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProjectMileStoneByProjectOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProjectMileStoneByProjectCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised once per started call, whether it succeeded, failed or was cancelled.
                RaiseEvent GetProjectMileStoneByProjectCompleted(Me, New GetProjectMileStoneByProjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProjectMileStoneByProjectNotComplete", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProjectMileStoneByProjectNotComplete(ByVal psProjectGUID As String) As ReturnValue
            ' Any filtering by completion state is done by the service; this method only forwards
            ' the identifier.
            Dim results() As Object = Me.Invoke("GetProjectMileStoneByProjectNotComplete", New Object() {psProjectGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetProjectMileStoneByProjectNotCompleteAsync(ByVal psProjectGUID As String)
            Me.GetProjectMileStoneByProjectNotCompleteAsync(psProjectGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Shares no delegate or event with GetProjectMileStoneByProject, even though both take one
        ''' string, so each has to be subscribed on its own.
        ''' </summary>
        Public Overloads Sub GetProjectMileStoneByProjectNotCompleteAsync(ByVal psProjectGUID As String, ByVal userState As Object)
            If (Me.GetProjectMileStoneByProjectNotCompleteOperationCompleted Is Nothing) Then
                Me.GetProjectMileStoneByProjectNotCompleteOperationCompleted = AddressOf Me.OnGetProjectMileStoneByProjectNotCompleteOperationCompleted
            End If
            ' The string given here must stay equal to the function name so that the base class
            ' finds the matching attribute.
            Me.InvokeAsync("GetProjectMileStoneByProjectNotComplete", New Object() {psProjectGUID}, Me.GetProjectMileStoneByProjectNotCompleteOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProjectMileStoneByProjectNotCompleteOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProjectMileStoneByProjectNotCompleteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A handler wanting only the outcome can ignore UserState when the call was
                ' started without one, since it is then Nothing.
                RaiseEvent GetProjectMileStoneByProjectNotCompleteCompleted(Me, New GetProjectMileStoneByProjectNotCompleteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteProjectMileStone", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteProjectMileStone(ByVal psProjectID As String) As ReturnValue
            ' The parameter is named psProjectID while the other milestone calls take
            ' psProjectGUID; the value is forwarded unchanged, so callers pass whatever key this
            ' operation expects.
            Dim results() As Object = Me.Invoke("DeleteProjectMileStone", New Object() {psProjectID})
            ' The outcome is reported only through the returned ReturnValue; an exception comes
            ' from here only when the SOAP exchange itself fails.
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub DeleteProjectMileStoneAsync(ByVal psProjectID As String)
            Me.DeleteProjectMileStoneAsync(psProjectID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The same lazy delegate and pending-state rules apply; a repeated non-null state is
        ''' rejected while the first delete is still outstanding.
        ''' </summary>
        Public Overloads Sub DeleteProjectMileStoneAsync(ByVal psProjectID As String, ByVal userState As Object)
            If (Me.DeleteProjectMileStoneOperationCompleted Is Nothing) Then
                Me.DeleteProjectMileStoneOperationCompleted = AddressOf Me.OnDeleteProjectMileStoneOperationCompleted
            End If
            ' Starting the delete and then calling CancelAsync with the same state abandons only
            ' the local wait; whether the server already acted is not known from this side.
            Me.InvokeAsync("DeleteProjectMileStone", New Object() {psProjectID}, Me.DeleteProjectMileStoneOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteProjectMileStoneOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteProjectMileStoneCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' DeleteProjectMileStoneCompleted receives the args built here; with no subscriber
                ' the outcome is lost.
                RaiseEvent DeleteProjectMileStoneCompleted(Me, New DeleteProjectMileStoneCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The byte-array parameter is marked base64Binary, so it is written as base64 text inside
        ''' the XML body. That grows the payload by a third: 3,000 bytes become 4,000 characters.
        ''' The whole array also stays in memory for the call.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/FileTransfer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function FileTransfer(ByVal psGUID As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal objUploadedFile() As Byte, ByVal psFileName As String, ByVal bIsBatch As Boolean, ByVal bAlreadyStarted As String, ByVal sGUID As String) As ReturnValue
            ' Six arguments go out in declaration order. bIsBatch is sent as an XML boolean, while
            ' bAlreadyStarted is typed String, so with Option Strict Off a Boolean passed in
            ' becomes the text True or False before sending.
            Dim results() As Object = Me.Invoke("FileTransfer", New Object() {psGUID, objUploadedFile, psFileName, bIsBatch, bAlreadyStarted, sGUID})
            ' One call sends exactly the bytes given; nothing here splits, retries or resumes, and
            ' an empty array goes out as an empty element.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' The short overload passes Nothing as the state, so several uploads can be in flight at
        ''' once.
        ''' </summary>
        Public Overloads Sub FileTransferAsync(ByVal psGUID As String, ByVal objUploadedFile() As Byte, ByVal psFileName As String, ByVal bIsBatch As Boolean, ByVal bAlreadyStarted As String, ByVal sGUID As String)
            Me.FileTransferAsync(psGUID, objUploadedFile, psFileName, bIsBatch, bAlreadyStarted, sGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The pending call holds a reference to the caller's array rather than a copy, and writing
        ''' it out can happen after this method returns, so the array should not be changed until
        ''' FileTransferCompleted fires.
        ''' </summary>
        Public Overloads Sub FileTransferAsync(ByVal psGUID As String, ByVal objUploadedFile() As Byte, ByVal psFileName As String, ByVal bIsBatch As Boolean, ByVal bAlreadyStarted As String, ByVal sGUID As String, ByVal userState As Object)
            If (Me.FileTransferOperationCompleted Is Nothing) Then
                Me.FileTransferOperationCompleted = AddressOf Me.OnFileTransferOperationCompleted
            End If
            ' The request may take long for a large array; InvokeAsync keeps that wait off the
            ' calling thread.
            Me.InvokeAsync("FileTransfer", New Object() {psGUID, objUploadedFile, psFileName, bIsBatch, bAlreadyStarted, sGUID}, Me.FileTransferOperationCompleted, userState)
        End Sub
        
        Private Sub OnFileTransferOperationCompleted(ByVal arg As Object)
            If (Not (Me.FileTransferCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' On a failed upload, Error carries the exception that the blocking FileTransfer
                ' would have thrown.
                RaiseEvent FileTransferCompleted(Me, New FileTransferCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CompleteFileTransfer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CompleteFileTransfer(ByVal psGUID As String, ByVal FinalDestination As String) As ReturnValue
            ' Sends the identifier and the destination path as text; FinalDestination is neither
            ' checked nor normalized on this side.
            Dim results() As Object = Me.Invoke("CompleteFileTransfer", New Object() {psGUID, FinalDestination})
            ' The ReturnValue carries the service's verdict; the blocking form throws only on
            ' fault or transport failure.
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub CompleteFileTransferAsync(ByVal psGUID As String, ByVal FinalDestination As String)
            Me.CompleteFileTransferAsync(psGUID, FinalDestination, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the same request in the background; the reply comes through
        ''' CompleteFileTransferCompleted.
        ''' </summary>
        Public Overloads Sub CompleteFileTransferAsync(ByVal psGUID As String, ByVal FinalDestination As String, ByVal userState As Object)
            If (Me.CompleteFileTransferOperationCompleted Is Nothing) Then
                Me.CompleteFileTransferOperationCompleted = AddressOf Me.OnCompleteFileTransferOperationCompleted
            End If
            ' A userState here can tie this completion back to the uploads it belongs to in the
            ' caller's own bookkeeping.
            Me.InvokeAsync("CompleteFileTransfer", New Object() {psGUID, FinalDestination}, Me.CompleteFileTransferOperationCompleted, userState)
        End Sub
        
        Private Sub OnCompleteFileTransferOperationCompleted(ByVal arg As Object)
            If (Not (Me.CompleteFileTransferCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' CompleteFileTransferCompletedEventArgs exposes the same four values the base
                ' class supplied.
                RaiseEvent CompleteFileTransferCompleted(Me, New CompleteFileTransferCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTaskData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTaskData(ByVal TaskGUID As String) As stTasks
            ' Unlike most lookups here, this one returns a stTasks directly instead of a
            ' ReturnValue wrapper, so callers get the task without unpacking.
            Dim results() As Object = Me.Invoke("GetTaskData", New Object() {TaskGUID})
            ' The cast targets stTasks because the method is declared to return that type, which
            ' is what the deserializer produced.
            Return CType(results(0),stTasks)
        End Function
        
        Public Overloads Sub GetTaskDataAsync(ByVal TaskGUID As String)
            Me.GetTaskDataAsync(TaskGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetTaskDataAsync(ByVal TaskGUID As String, ByVal userState As Object)
            If (Me.GetTaskDataOperationCompleted Is Nothing) Then
                Me.GetTaskDataOperationCompleted = AddressOf Me.OnGetTaskDataOperationCompleted
            End If
            ' GetTaskDataCompleted is the only way the stTasks reaches an asynchronous caller.
            Me.InvokeAsync("GetTaskData", New Object() {TaskGUID}, Me.GetTaskDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTaskDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTaskDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers should read the stTasks only after confirming Error is Nothing and
                ' Cancelled is false.
                RaiseEvent GetTaskDataCompleted(Me, New GetTaskDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTaskDueDate", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTaskDueDate(ByVal TaskGUID As String) As ReturnValue
            ' The reply is a ReturnValue, not a date type, so any value has to be read out of that
            ' wrapper.
            Dim results() As Object = Me.Invoke("GetTaskDueDate", New Object() {TaskGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetTaskDueDateAsync(ByVal TaskGUID As String)
            Me.GetTaskDueDateAsync(TaskGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Reuses the cached GetTaskDueDateOperationCompleted delegate after the first call.
        ''' </summary>
        Public Overloads Sub GetTaskDueDateAsync(ByVal TaskGUID As String, ByVal userState As Object)
            If (Me.GetTaskDueDateOperationCompleted Is Nothing) Then
                Me.GetTaskDueDateOperationCompleted = AddressOf Me.OnGetTaskDueDateOperationCompleted
            End If
            Me.InvokeAsync("GetTaskDueDate", New Object() {TaskGUID}, Me.GetTaskDueDateOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTaskDueDateOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTaskDueDateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event args type is specific to this operation, so handlers for other task
                ' events cannot receive it.
                RaiseEvent GetTaskDueDateCompleted(Me, New GetTaskDueDateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertTask", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertTask(ByVal psTask As stTasks) As stTasks
            ' psTask is serialized into XML, not passed by reference, so any change the service
            ' makes appears only in the returned stTasks and never in psTask.
            Dim results() As Object = Me.Invoke("InsertTask", New Object() {psTask})
            ' The returned stTasks is a fresh object built from the reply.
            Return CType(results(0),stTasks)
        End Function
        
        Public Overloads Sub InsertTaskAsync(ByVal psTask As stTasks)
            Me.InsertTaskAsync(psTask, Nothing)
        End Sub
        
        ''' <summary>
        ''' InsertTaskCompleted gives the same returned stTasks for asynchronous callers.
        ''' </summary>
        Public Overloads Sub InsertTaskAsync(ByVal psTask As stTasks, ByVal userState As Object)
            If (Me.InsertTaskOperationCompleted Is Nothing) Then
                Me.InsertTaskOperationCompleted = AddressOf Me.OnInsertTaskOperationCompleted
            End If
            ' Starting two inserts with the same non-null state makes the second call throw an
            ' ArgumentException before anything is sent.
            Me.InvokeAsync("InsertTask", New Object() {psTask}, Me.InsertTaskOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertTaskOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertTaskCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertTaskCompleted(Me, New InsertTaskCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EditTask", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EditTask(ByVal psTask As stTasks) As stTasks
            ' Sends a whole stTasks and receives one back, like InsertTask; only the operation
            ' name decides whether an insert or an edit runs, so the two must not be swapped.
            Dim results() As Object = Me.Invoke("EditTask", New Object() {psTask})
            Return CType(results(0),stTasks)
        End Function
        
        Public Overloads Sub EditTaskAsync(ByVal psTask As stTasks)
            Me.EditTaskAsync(psTask, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same background pattern; the edited task arrives through EditTaskCompleted.
        ''' </summary>
        Public Overloads Sub EditTaskAsync(ByVal psTask As stTasks, ByVal userState As Object)
            If (Me.EditTaskOperationCompleted Is Nothing) Then
                Me.EditTaskOperationCompleted = AddressOf Me.OnEditTaskOperationCompleted
            End If
            Me.InvokeAsync("EditTask", New Object() {psTask}, Me.EditTaskOperationCompleted, userState)
        End Sub
        
        Private Sub OnEditTaskOperationCompleted(ByVal arg As Object)
            If (Not (Me.EditTaskCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled come straight from the base class and are not interpreted
                ' here.
                RaiseEvent EditTaskCompleted(Me, New EditTaskCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CancelTask", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CancelTask(ByVal psTaskGUID As String) As ReturnValue
            ' Asks the service to cancel a task by identifier; this is unrelated to the base
            ' class's CancelAsync, which only abandons a pending local request.
            Dim results() As Object = Me.Invoke("CancelTask", New Object() {psTaskGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub CancelTaskAsync(ByVal psTaskGUID As String)
            Me.CancelTaskAsync(psTaskGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The name is easy to confuse with CancelAsync: this method sends a request, while
        ''' CancelAsync(userState) withdraws one.
        ''' </summary>
        Public Overloads Sub CancelTaskAsync(ByVal psTaskGUID As String, ByVal userState As Object)
            If (Me.CancelTaskOperationCompleted Is Nothing) Then
                Me.CancelTaskOperationCompleted = AddressOf Me.OnCancelTaskOperationCompleted
            End If
            ' The task identifier is the only argument; the service's answer arrives in
            ' CancelTaskCompleted.
            Me.InvokeAsync("CancelTask", New Object() {psTaskGUID}, Me.CancelTaskOperationCompleted, userState)
        End Sub
        
        Private Sub OnCancelTaskOperationCompleted(ByVal arg As Object)
            If (Not (Me.CancelTaskCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CancelTaskCompleted(Me, New CancelTaskCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTasksByMachine", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTasksByMachine(ByVal psMachineGUID As String, ByVal psStatus As TaskStatus) As ReturnValue
            ' The status enum is written by the XML serializer as its member name, not its numeric
            ' value, so the enum names must match those in the service's schema.
            Dim results() As Object = Me.Invoke("GetTasksByMachine", New Object() {psMachineGUID, psStatus})
            ' The matching tasks come back inside a ReturnValue, not as an array.
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetTasksByMachineAsync(ByVal psMachineGUID As String, ByVal psStatus As TaskStatus)
            Me.GetTasksByMachineAsync(psMachineGUID, psStatus, Nothing)
        End Sub
        
        ''' <summary>
        ''' The status argument is stored in the argument array with the machine identifier and
        ''' serialized only when the request is sent.
        ''' </summary>
        Public Overloads Sub GetTasksByMachineAsync(ByVal psMachineGUID As String, ByVal psStatus As TaskStatus, ByVal userState As Object)
            If (Me.GetTasksByMachineOperationCompleted Is Nothing) Then
                Me.GetTasksByMachineOperationCompleted = AddressOf Me.OnGetTasksByMachineOperationCompleted
            End If
            Me.InvokeAsync("GetTasksByMachine", New Object() {psMachineGUID, psStatus}, Me.GetTasksByMachineOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTasksByMachineOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTasksByMachineCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised once per started call, as for every other operation.
                RaiseEvent GetTasksByMachineCompleted(Me, New GetTasksByMachineCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTasksByCustomer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTasksByCustomer(ByVal psCustGUID As String, ByVal psStatus As TaskStatus) As ReturnValue
            ' Same two-argument shape as GetTasksByMachine, with the customer identifier first;
            ' the order must match the declared parameters.
            Dim results() As Object = Me.Invoke("GetTasksByCustomer", New Object() {psCustGUID, psStatus})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetTasksByCustomerAsync(ByVal psCustGUID As String, ByVal psStatus As TaskStatus)
            Me.GetTasksByCustomerAsync(psCustGUID, psStatus, Nothing)
        End Sub
        
        ''' <summary>
        ''' A separate cached delegate and event keep customer results apart from machine results.
        ''' </summary>
        Public Overloads Sub GetTasksByCustomerAsync(ByVal psCustGUID As String, ByVal psStatus As TaskStatus, ByVal userState As Object)
            If (Me.GetTasksByCustomerOperationCompleted Is Nothing) Then
                Me.GetTasksByCustomerOperationCompleted = AddressOf Me.OnGetTasksByCustomerOperationCompleted
            End If
            Me.InvokeAsync("GetTasksByCustomer", New Object() {psCustGUID, psStatus}, Me.GetTasksByCustomerOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTasksByCustomerOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTasksByCustomerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' GetTasksByCustomerCompleted subscribers get the raw results wrapped in the typed
                ' args.
                RaiseEvent GetTasksByCustomerCompleted(Me, New GetTasksByCustomerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTasksByTicket", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTasksByTicket(ByVal psTicketGUID As String, ByVal psStatus As TaskStatus) As ReturnValue
            ' The status filter is serialized by name as in the other task lookups; the ticket
            ' identifier goes out as text.
            Dim results() As Object = Me.Invoke("GetTasksByTicket", New Object() {psTicketGUID, psStatus})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetTasksByTicketAsync(ByVal psTicketGUID As String, ByVal psStatus As TaskStatus)
            Me.GetTasksByTicketAsync(psTicketGUID, psStatus, Nothing)
        End Sub
        
        ''' <summary>
        ''' Overlapping ticket queries need distinct non-null states, or Nothing, to avoid an
        ''' ArgumentException.
        ''' </summary>
        Public Overloads Sub GetTasksByTicketAsync(ByVal psTicketGUID As String, ByVal psStatus As TaskStatus, ByVal userState As Object)
            If (Me.GetTasksByTicketOperationCompleted Is Nothing) Then
                Me.GetTasksByTicketOperationCompleted = AddressOf Me.OnGetTasksByTicketOperationCompleted
            End If
            Me.InvokeAsync("GetTasksByTicket", New Object() {psTicketGUID, psStatus}, Me.GetTasksByTicketOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTasksByTicketOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTasksByTicketCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The ticket results reach only subscribers of GetTasksByTicketCompleted.
                RaiseEvent GetTasksByTicketCompleted(Me, New GetTasksByTicketCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTasksByUserCreated", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTasksByUserCreated(ByVal psUserGUID As String, ByVal psStatus As TaskStatus) As ReturnValue
            ' Filters by the user identifier and the status; both are forwarded unchanged.
            Dim results() As Object = Me.Invoke("GetTasksByUserCreated", New Object() {psUserGUID, psStatus})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetTasksByUserCreatedAsync(ByVal psUserGUID As String, ByVal psStatus As TaskStatus)
            Me.GetTasksByUserCreatedAsync(psUserGUID, psStatus, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same pattern; the cached delegate is created once for the lifetime of this client
        ''' object.
        ''' </summary>
        Public Overloads Sub GetTasksByUserCreatedAsync(ByVal psUserGUID As String, ByVal psStatus As TaskStatus, ByVal userState As Object)
            If (Me.GetTasksByUserCreatedOperationCompleted Is Nothing) Then
                Me.GetTasksByUserCreatedOperationCompleted = AddressOf Me.OnGetTasksByUserCreatedOperationCompleted
            End If
            Me.InvokeAsync("GetTasksByUserCreated", New Object() {psUserGUID, psStatus}, Me.GetTasksByUserCreatedOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTasksByUserCreatedOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTasksByUserCreatedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args expose the ReturnValue produced by the service.
                RaiseEvent GetTasksByUserCreatedCompleted(Me, New GetTasksByUserCreatedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTasksAllOpenByUser", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTasksAllOpenByUser(ByVal psUserGUID As String) As ReturnValue
            ' Takes only the user identifier and no status argument; which tasks count as open is
            ' decided by the service.
            Dim results() As Object = Me.Invoke("GetTasksAllOpenByUser", New Object() {psUserGUID})
            ' Returns a ReturnValue like the other list queries.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as the state, so the completion event carries no caller state.
        ''' </summary>
        Public Overloads Sub GetTasksAllOpenByUserAsync(ByVal psUserGUID As String)
            Me.GetTasksAllOpenByUserAsync(psUserGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The delegate is cached in GetTasksAllOpenByUserOperationCompleted on first use, like
        ''' every other operation here.
        ''' </summary>
        Public Overloads Sub GetTasksAllOpenByUserAsync(ByVal psUserGUID As String, ByVal userState As Object)
            If (Me.GetTasksAllOpenByUserOperationCompleted Is Nothing) Then
                Me.GetTasksAllOpenByUserOperationCompleted = AddressOf Me.OnGetTasksAllOpenByUserOperationCompleted
            End If
            ' The request goes out in the background and the reply is routed through that
            ' delegate.
            Me.InvokeAsync("GetTasksAllOpenByUser", New Object() {psUserGUID}, Me.GetTasksAllOpenByUserOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
