' Sends project, requirement, testing-assignee and SOW operations to a remote SOAP service and
' returns its replies, on top of the request handling inherited from SoapHttpClientProtocol. Most
' operations come as a blocking function that calls Invoke and casts the first result slot, plus
' two Async subs, where the short form passes Nothing as userState to the long form. The long form
' creates a per-operation completion delegate once and then starts InvokeAsync with it. When the
' call ends, that delegate unpacks the InvokeCompletedEventArgs into an operation-specific args
' object and raises the matching Completed event. Option Strict Off permits implicit narrowing and
' late binding across the class.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Description
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TorraRex
Partial Public Class clsNewData
    Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
    
    '''<remarks/>
    Public Overloads Sub DeletePRAssigneeByUserAndPRAsync(ByVal psUserGUID As String, ByVal psPRGUID As String, ByVal userState As Object)
        ' The completion delegate is built only on the first asynchronous call of this operation
        ' and kept in the field. Later calls on the same client instance reuse that one delegate
        ' instead of allocating a new one each time.
        If (Me.DeletePRAssigneeByUserAndPROperationCompleted Is Nothing) Then
            ' AddressOf binds the handler to this instance, so the completion always raises events
            ' on the client object that started the call.
            Me.DeletePRAssigneeByUserAndPROperationCompleted = AddressOf Me.OnDeletePRAssigneeByUserAndPROperationCompleted
        End If
        ' The user GUID and PR GUID go in this order because the service parameters are matched by
        ' position, and swapping them would send each value as the other. InvokeAsync returns at
        ' once, and userState comes back unchanged in the completion args so that callers with
        ' several pending calls can tell them apart.
        Me.InvokeAsync("DeletePRAssigneeByUserAndPR", New Object() {psUserGUID, psPRGUID}, Me.DeletePRAssigneeByUserAndPROperationCompleted, userState)
    End Sub

    ''' <summary>
    ''' InvokeAsync posts this callback through the SynchronizationContext captured when the call
    ''' started. In a UI application it therefore runs on the thread that began the request.
    ''' </summary>
    Private Sub OnDeletePRAssigneeByUserAndPROperationCompleted(ByVal arg As Object)
        ' DeletePRAssigneeByUserAndPRCompletedEvent is the hidden delegate field that VB creates
        ' for the event, and it is Nothing while no handler is attached. In that case the outcome,
        ' including any error, is dropped without notice.
        If (Not (Me.DeletePRAssigneeByUserAndPRCompletedEvent) Is Nothing) Then
            ' The cast relies on arg being the InvokeCompletedEventArgs that the base class passes
            ' to the callback. Any other object would throw InvalidCastException on the completion
            ' thread.
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' On failure the exception is carried in Error instead of being thrown, so handlers
            ' see service faults and cancellations only through these args.
            RaiseEvent DeletePRAssigneeByUserAndPRCompleted(Me, New DeletePRAssigneeByUserAndPRCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertPRTestingAssignee", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function InsertPRTestingAssignee(ByVal psPRData As stPRAssignedList) As stPRAssignedList
        ' Invoke blocks until the reply arrives and serializes psPRData with XmlSerializer in the
        ' wrapped literal layout set by the attribute. On failure it throws, for example a
        ' SoapException for a server fault, instead of returning.
        Dim results() As Object = Me.Invoke("InsertPRTestingAssignee", New Object() {psPRData})
        ' The operation's return value is always in slot 0 of the results array. A nil reply
        ' element yields Nothing here rather than an exception.
        Return CType(results(0),stPRAssignedList)
    End Function

    '''<remarks/>
    Public Overloads Sub InsertPRTestingAssigneeAsync(ByVal psPRData As stPRAssignedList)
        ' This overload passes Nothing as userState, so completions of overlapping calls made
        ' through it carry no state to tell them apart.
        Me.InsertPRTestingAssigneeAsync(psPRData, Nothing)
    End Sub

    '''<remarks/>
    Public Overloads Sub InsertPRTestingAssigneeAsync(ByVal psPRData As stPRAssignedList, ByVal userState As Object)
        ' The completion delegate is created lazily, exactly as for the other operations, and is
        ' shared by all later InsertPRTestingAssignee async calls on this instance.
        If (Me.InsertPRTestingAssigneeOperationCompleted Is Nothing) Then
            Me.InsertPRTestingAssigneeOperationCompleted = AddressOf Me.OnInsertPRTestingAssigneeOperationCompleted
        End If
        ' InvokeAsync finds the request layout through the function named InsertPRTestingAssignee
        ' above. Renaming that function without changing this string makes the call fail.
        Me.InvokeAsync("InsertPRTestingAssignee", New Object() {psPRData}, Me.InsertPRTestingAssigneeOperationCompleted, userState)
    End Sub

    Private Sub OnInsertPRTestingAssigneeOperationCompleted(ByVal arg As Object)
        ' Nothing is raised unless some handler has subscribed to
        ' InsertPRTestingAssigneeCompleted.
        If (Not (Me.InsertPRTestingAssigneeCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The new args object receives the raw results array, and slot 0 of that array holds
            ' the service's returned record.
            RaiseEvent InsertPRTestingAssigneeCompleted(Me, New InsertPRTestingAssigneeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdatePRTestingAssignee", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function UpdatePRTestingAssignee(ByVal psPRData As stPRAssignedList) As stPRAssignedList
        ' Uses the same single-record round trip as the insert call, but with the
        ' UpdatePRTestingAssignee operation name and SOAP action. Invoke throws on transport
        ' errors or server faults.
        Dim results() As Object = Me.Invoke("UpdatePRTestingAssignee", New Object() {psPRData})
        ' The record returned by the service is read from slot 0. A nil element gives Nothing.
        Return CType(results(0),stPRAssignedList)
    End Function

    '''<remarks/>
    Public Overloads Sub UpdatePRTestingAssigneeAsync(ByVal psPRData As stPRAssignedList)
        ' Passes Nothing as userState to the two-argument overload.
        Me.UpdatePRTestingAssigneeAsync(psPRData, Nothing)
    End Sub

    '''<remarks/>
    Public Overloads Sub UpdatePRTestingAssigneeAsync(ByVal psPRData As stPRAssignedList, ByVal userState As Object)
        ' The callback field is checked and filled here, so the first async update on an instance
        ' pays for creating the delegate.
        If (Me.UpdatePRTestingAssigneeOperationCompleted Is Nothing) Then
            Me.UpdatePRTestingAssigneeOperationCompleted = AddressOf Me.OnUpdatePRTestingAssigneeOperationCompleted
        End If
        ' psPRData is wrapped in a one-element array, matching the single parameter of the
        ' UpdatePRTestingAssignee function.
        Me.InvokeAsync("UpdatePRTestingAssignee", New Object() {psPRData}, Me.UpdatePRTestingAssigneeOperationCompleted, userState)
    End Sub

    Private Sub OnUpdatePRTestingAssigneeOperationCompleted(ByVal arg As Object)
        ' Raising only when a handler exists keeps an unsubscribed event from causing a null
        ' delegate call. It also means an unobserved failure is silent.
        If (Not (Me.UpdatePRTestingAssigneeCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Cancelled is true when the base class's CancelAsync was used with this call's
            ' userState. Error is set when the request failed.
            RaiseEvent UpdatePRTestingAssigneeCompleted(Me, New UpdatePRTestingAssigneeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteTicketsFromSOW", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function DeleteTicketsFromSOW(ByVal psSOWName As String) As ReturnValue
        ' psSOWName is sent as the only argument, so the service receives the statement-of-work
        ' name as plain text rather than a GUID.
        Dim results() As Object = Me.Invoke("DeleteTicketsFromSOW", New Object() {psSOWName})
        ' The result is cast to ReturnValue, and a reply of any other type throws
        ' InvalidCastException here.
        Return CType(results(0),ReturnValue)
    End Function

    '''<remarks/>
    Public Overloads Sub DeleteTicketsFromSOWAsync(ByVal psSOWName As String)
        ' Forwards with Nothing as userState.
        Me.DeleteTicketsFromSOWAsync(psSOWName, Nothing)
    End Sub

    '''<remarks/>
    Public Overloads Sub DeleteTicketsFromSOWAsync(ByVal psSOWName As String, ByVal userState As Object)
        ' The delegate stored in DeleteTicketsFromSOWOperationCompleted is reused by every later
        ' asynchronous ticket deletion on this client.
        If (Me.DeleteTicketsFromSOWOperationCompleted Is Nothing) Then
            Me.DeleteTicketsFromSOWOperationCompleted = AddressOf Me.OnDeleteTicketsFromSOWOperationCompleted
        End If
        ' The string must match the DeleteTicketsFromSOW function above, because InvokeAsync uses
        ' it to find the serialization layout.
        Me.InvokeAsync("DeleteTicketsFromSOW", New Object() {psSOWName}, Me.DeleteTicketsFromSOWOperationCompleted, userState)
    End Sub

    Private Sub OnDeleteTicketsFromSOWOperationCompleted(ByVal arg As Object)
        ' If no handler is attached, the outcome of the deletion is discarded.
        If (Not (Me.DeleteTicketsFromSOWCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The ReturnValue sits in slot 0 of the Results array passed to the args object.
            RaiseEvent DeleteTicketsFromSOWCompleted(Me, New DeleteTicketsFromSOWCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteTasksFromSOW", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function DeleteTasksFromSOW(ByVal psSOWName As String) As ReturnValue
        ' Follows the same pattern as DeleteTicketsFromSOW: one name string goes out, a
        ' ReturnValue comes back, and any fault is raised as an exception from Invoke.
        Dim results() As Object = Me.Invoke("DeleteTasksFromSOW", New Object() {psSOWName})
        ' Slot 0 holds the operation's return value.
        Return CType(results(0),ReturnValue)
    End Function

    '''<remarks/>
    Public Overloads Sub DeleteTasksFromSOWAsync(ByVal psSOWName As String)
        ' Passes Nothing as userState.
        Me.DeleteTasksFromSOWAsync(psSOWName, Nothing)
    End Sub

    '''<remarks/>
    Public Overloads Sub DeleteTasksFromSOWAsync(ByVal psSOWName As String, ByVal userState As Object)
        ' The completion callback is created once per client instance.
        If (Me.DeleteTasksFromSOWOperationCompleted Is Nothing) Then
            Me.DeleteTasksFromSOWOperationCompleted = AddressOf Me.OnDeleteTasksFromSOWOperationCompleted
        End If
        ' The SOW name is the only positional argument.
        Me.InvokeAsync("DeleteTasksFromSOW", New Object() {psSOWName}, Me.DeleteTasksFromSOWOperationCompleted, userState)
    End Sub

    Private Sub OnDeleteTasksFromSOWOperationCompleted(ByVal arg As Object)
        ' The event is raised only when at least one handler is subscribed.
        If (Not (Me.DeleteTasksFromSOWCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Error, Cancelled and UserState are copied unchanged from the base class's completion
            ' args.
            RaiseEvent DeleteTasksFromSOWCompleted(Me, New DeleteTasksFromSOWCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProjectData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetProjectData(ByVal projectGUID As String) As stProjects
        ' projectGUID travels as a string, so it is not checked as a GUID on this side, and a
        ' malformed value reaches the service as is.
        Dim results() As Object = Me.Invoke("GetProjectData", New Object() {projectGUID})
        ' The reply is cast to stProjects. A nil element gives Nothing rather than an exception.
        Return CType(results(0),stProjects)
    End Function

    '''<remarks/>
    Public Overloads Sub GetProjectDataAsync(ByVal projectGUID As String)
        ' Forwards with Nothing as userState.
        Me.GetProjectDataAsync(projectGUID, Nothing)
    End Sub

    '''<remarks/>
    Public Overloads Sub GetProjectDataAsync(ByVal projectGUID As String, ByVal userState As Object)
        ' The callback is created lazily, so a client that never calls GetProjectDataAsync never
        ' allocates it.
        If (Me.GetProjectDataOperationCompleted Is Nothing) Then
            Me.GetProjectDataOperationCompleted = AddressOf Me.OnGetProjectDataOperationCompleted
        End If
        ' The request carries one element, the project GUID string.
        Me.InvokeAsync("GetProjectData", New Object() {projectGUID}, Me.GetProjectDataOperationCompleted, userState)
    End Sub

    Private Sub OnGetProjectDataOperationCompleted(ByVal arg As Object)
        ' Without a subscriber the fetched project data is dropped.
        If (Not (Me.GetProjectDataCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The stProjects result is inside Results at index 0.
            RaiseEvent GetProjectDataCompleted(Me, New GetProjectDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertProject", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function InsertProject(ByVal psProject As stProjects) As stProjects
        ' The whole stProjects value is serialized into the request, and the service's version of
        ' the record is returned. Callers that need server-side changes must use the returned
        ' value, not psProject.
        Dim results() As Object = Me.Invoke("InsertProject", New Object() {psProject})
        ' Slot 0 of the reply holds the service's stProjects.
        Return CType(results(0),stProjects)
    End Function

    '''<remarks/>
    Public Overloads Sub InsertProjectAsync(ByVal psProject As stProjects)
        ' Passes Nothing as userState.
        Me.InsertProjectAsync(psProject, Nothing)
    End Sub

    '''<remarks/>
    Public Overloads Sub InsertProjectAsync(ByVal psProject As stProjects, ByVal userState As Object)
        ' The delegate is stored once and reused by every later async insert on this instance.
        If (Me.InsertProjectOperationCompleted Is Nothing) Then
            Me.InsertProjectOperationCompleted = AddressOf Me.OnInsertProjectOperationCompleted
        End If
        ' psProject is the single parameter, in a one-element array.
        Me.InvokeAsync("InsertProject", New Object() {psProject}, Me.InsertProjectOperationCompleted, userState)
    End Sub

    Private Sub OnInsertProjectOperationCompleted(ByVal arg As Object)
        ' Completion is silent when no handler is attached.
        If (Not (Me.InsertProjectCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The args receive the service's stProjects inside Results.
            RaiseEvent InsertProjectCompleted(Me, New InsertProjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EditProject", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function EditProject(ByVal psProject As stProjects) As stProjects
        ' Sends the full stProjects record. The reply has the same type, so the edited record
        ' comes back from the service rather than being assumed unchanged.
        Dim results() As Object = Me.Invoke("EditProject", New Object() {psProject})
        ' The returned project is taken from slot 0.
        Return CType(results(0),stProjects)
    End Function

    '''<remarks/>
    Public Overloads Sub EditProjectAsync(ByVal psProject As stProjects)
        ' Forwards with Nothing as userState.
        Me.EditProjectAsync(psProject, Nothing)
    End Sub

    '''<remarks/>
    Public Overloads Sub EditProjectAsync(ByVal psProject As stProjects, ByVal userState As Object)
        ' The callback is created lazily for the EditProject operation.
        If (Me.EditProjectOperationCompleted Is Nothing) Then
            Me.EditProjectOperationCompleted = AddressOf Me.OnEditProjectOperationCompleted
        End If
        ' The operation string must stay in step with the EditProject function name.
        Me.InvokeAsync("EditProject", New Object() {psProject}, Me.EditProjectOperationCompleted, userState)
    End Sub

    Private Sub OnEditProjectOperationCompleted(ByVal arg As Object)
        ' No handler means the edit result, and any error, goes unreported.
        If (Not (Me.EditProjectCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Results, Error, Cancelled and UserState are passed through unchanged.
            RaiseEvent EditProjectCompleted(Me, New EditProjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MarkAsClosedProject", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function MarkAsClosedProject(ByVal psProjectGUID As String) As stProjects
        ' Only the project GUID is sent. The service returns a full stProjects, so callers get the
        ' record in its state after the close.
        Dim results() As Object = Me.Invoke("MarkAsClosedProject", New Object() {psProjectGUID})
        ' The reply is cast to stProjects from slot 0.
        Return CType(results(0),stProjects)
    End Function

    '''<remarks/>
    Public Overloads Sub MarkAsClosedProjectAsync(ByVal psProjectGUID As String)
        ' Passes Nothing as userState.
        Me.MarkAsClosedProjectAsync(psProjectGUID, Nothing)
    End Sub

    '''<remarks/>
    Public Overloads Sub MarkAsClosedProjectAsync(ByVal psProjectGUID As String, ByVal userState As Object)
        ' The delegate is created on first use and reused for every later call.
        If (Me.MarkAsClosedProjectOperationCompleted Is Nothing) Then
            Me.MarkAsClosedProjectOperationCompleted = AddressOf Me.OnMarkAsClosedProjectOperationCompleted
        End If
        ' The request carries just the project GUID.
        Me.InvokeAsync("MarkAsClosedProject", New Object() {psProjectGUID}, Me.MarkAsClosedProjectOperationCompleted, userState)
    End Sub

    Private Sub OnMarkAsClosedProjectOperationCompleted(ByVal arg As Object)
        ' The event is raised only for subscribed handlers.
        If (Not (Me.MarkAsClosedProjectCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The project record returned by the service is in Results at index 0.
            RaiseEvent MarkAsClosedProjectCompleted(Me, New MarkAsClosedProjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProjectsByTicket", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetProjectsByTicket(ByVal psTicketGUID As String, ByVal psStatus As ProjectStatus) As ReturnValue
        ' Two positional values are sent, the ticket GUID first and the ProjectStatus second.
        ' XmlSerializer writes the status as its own element in the wrapped request.
        Dim results() As Object = Me.Invoke("GetProjectsByTicket", New Object() {psTicketGUID, psStatus})
        ' The ReturnValue in slot 0 carries whatever the service returns for the ticket and status
        ' filter.
        Return CType(results(0),ReturnValue)
    End Function

    '''<remarks/>
    Public Overloads Sub GetProjectsByTicketAsync(ByVal psTicketGUID As String, ByVal psStatus As ProjectStatus)
        ' Keeps the argument order and adds Nothing as userState.
        Me.GetProjectsByTicketAsync(psTicketGUID, psStatus, Nothing)
    End Sub

    '''<remarks/>
    Public Overloads Sub GetProjectsByTicketAsync(ByVal psTicketGUID As String, ByVal psStatus As ProjectStatus, ByVal userState As Object)
        ' The callback is created once per instance.
        If (Me.GetProjectsByTicketOperationCompleted Is Nothing) Then
            Me.GetProjectsByTicketOperationCompleted = AddressOf Me.OnGetProjectsByTicketOperationCompleted
        End If
        ' The array order must match the parameter order of GetProjectsByTicket above.
        Me.InvokeAsync("GetProjectsByTicket", New Object() {psTicketGUID, psStatus}, Me.GetProjectsByTicketOperationCompleted, userState)
    End Sub

    Private Sub OnGetProjectsByTicketOperationCompleted(ByVal arg As Object)
        ' Without a subscriber the lookup result is dropped.
        If (Not (Me.GetProjectsByTicketCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The ReturnValue is carried in Results at index 0.
            RaiseEvent GetProjectsByTicketCompleted(Me, New GetProjectsByTicketCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProjectsByUserCreated", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetProjectsByUserCreated(ByVal psUserGUID As String) As ReturnValue
        ' Sends a single user GUID and receives a ReturnValue, with no status filter, unlike
        ' GetProjectsByUserAssigned.
        Dim results() As Object = Me.Invoke("GetProjectsByUserCreated", New Object() {psUserGUID})
        ' The reply is cast from slot 0.
        Return CType(results(0),ReturnValue)
    End Function

    '''<remarks/>
    Public Overloads Sub GetProjectsByUserCreatedAsync(ByVal psUserGUID As String)
        ' Passes Nothing as userState.
        Me.GetProjectsByUserCreatedAsync(psUserGUID, Nothing)
    End Sub

    '''<remarks/>
    Public Overloads Sub GetProjectsByUserCreatedAsync(ByVal psUserGUID As String, ByVal userState As Object)
        ' The delegate is stored once for reuse.
        If (Me.GetProjectsByUserCreatedOperationCompleted Is Nothing) Then
            Me.GetProjectsByUserCreatedOperationCompleted = AddressOf Me.OnGetProjectsByUserCreatedOperationCompleted
        End If
        ' The request carries one element, the user GUID.
        Me.InvokeAsync("GetProjectsByUserCreated", New Object() {psUserGUID}, Me.GetProjectsByUserCreatedOperationCompleted, userState)
    End Sub

    Private Sub OnGetProjectsByUserCreatedOperationCompleted(ByVal arg As Object)
        ' Completion is dropped when no handler is attached.
        If (Not (Me.GetProjectsByUserCreatedCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Error is set instead of a thrown exception when the call fails.
            RaiseEvent GetProjectsByUserCreatedCompleted(Me, New GetProjectsByUserCreatedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProjectsByUserAssigned", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetProjectsByUserAssigned(ByVal psUserGUID As String, ByVal psStatus As ProjectStatus) As ReturnValue
        ' Sends the user GUID and then the status, in the same two-value order as
        ' GetProjectsByTicket.
        Dim results() As Object = Me.Invoke("GetProjectsByUserAssigned", New Object() {psUserGUID, psStatus})
        ' The ReturnValue is read from slot 0.
        Return CType(results(0),ReturnValue)
    End Function

    '''<remarks/>
    Public Overloads Sub GetProjectsByUserAssignedAsync(ByVal psUserGUID As String, ByVal psStatus As ProjectStatus)
        ' Forwards both values with Nothing as userState.
        Me.GetProjectsByUserAssignedAsync(psUserGUID, psStatus, Nothing)
    End Sub

    '''<remarks/>
    Public Overloads Sub GetProjectsByUserAssignedAsync(ByVal psUserGUID As String, ByVal psStatus As ProjectStatus, ByVal userState As Object)
        ' The callback is created lazily for this operation.
        If (Me.GetProjectsByUserAssignedOperationCompleted Is Nothing) Then
            Me.GetProjectsByUserAssignedOperationCompleted = AddressOf Me.OnGetProjectsByUserAssignedOperationCompleted
        End If
        ' The positions in the array must match the two parameters of GetProjectsByUserAssigned
        ' above.
        Me.InvokeAsync("GetProjectsByUserAssigned", New Object() {psUserGUID, psStatus}, Me.GetProjectsByUserAssignedOperationCompleted, userState)
    End Sub

    Private Sub OnGetProjectsByUserAssignedOperationCompleted(ByVal arg As Object)
        ' Nothing is raised unless a handler is attached.
        If (Not (Me.GetProjectsByUserAssignedCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Cancelled is true when the call was cancelled through its userState.
            RaiseEvent GetProjectsByUserAssignedCompleted(Me, New GetProjectsByUserAssignedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteProject", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function DeleteProject(ByVal psProjectID As String) As ReturnValue
        ' psProjectID is sent as a string, and the service's ReturnValue is returned.
        Dim results() As Object = Me.Invoke("DeleteProject", New Object() {psProjectID})
        ' Slot 0 holds the ReturnValue.
        Return CType(results(0),ReturnValue)
    End Function

    '''<remarks/>
    Public Overloads Sub DeleteProjectAsync(ByVal psProjectID As String)
        ' Passes Nothing as userState.
        Me.DeleteProjectAsync(psProjectID, Nothing)
    End Sub

    '''<remarks/>
    Public Overloads Sub DeleteProjectAsync(ByVal psProjectID As String, ByVal userState As Object)
        ' The delegate is created once and reused.
        If (Me.DeleteProjectOperationCompleted Is Nothing) Then
            Me.DeleteProjectOperationCompleted = AddressOf Me.OnDeleteProjectOperationCompleted
        End If
        ' The request carries the single project identifier.
        Me.InvokeAsync("DeleteProject", New Object() {psProjectID}, Me.DeleteProjectOperationCompleted, userState)
    End Sub

    Private Sub OnDeleteProjectOperationCompleted(ByVal arg As Object)
        ' An unobserved deletion result is discarded here.
        If (Not (Me.DeleteProjectCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The ReturnValue travels in Results at index 0.
            RaiseEvent DeleteProjectCompleted(Me, New DeleteProjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProjectsShortList", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetProjectsShortList() As ReturnValue
        ' New Object(-1) {} declares an upper bound of -1, which gives an array of length 0. The
        ' request therefore carries an empty operation element with no arguments.
        Dim results() As Object = Me.Invoke("GetProjectsShortList", New Object(-1) {})
        ' Even with no arguments the reply still has one slot, and index 0 holds the ReturnValue.
        Return CType(results(0),ReturnValue)
    End Function

    '''<remarks/>
    Public Overloads Sub GetProjectsShortListAsync()
        ' Forwards with Nothing as userState, which is the only value this overload can pass.
        Me.GetProjectsShortListAsync(Nothing)
    End Sub

    '''<remarks/>
    Public Overloads Sub GetProjectsShortListAsync(ByVal userState As Object)
        ' The callback is created on the first async call and reused afterwards.
        If (Me.GetProjectsShortListOperationCompleted Is Nothing) Then
            Me.GetProjectsShortListOperationCompleted = AddressOf Me.OnGetProjectsShortListOperationCompleted
        End If
        ' The zero-length array again sends no parameters, matching the parameterless
        ' GetProjectsShortList function.
        Me.InvokeAsync("GetProjectsShortList", New Object(-1) {}, Me.GetProjectsShortListOperationCompleted, userState)
    End Sub

    Private Sub OnGetProjectsShortListOperationCompleted(ByVal arg As Object)
        ' Without a subscriber the list result is dropped.
        If (Not (Me.GetProjectsShortListCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The ReturnValue is in Results at index 0.
            RaiseEvent GetProjectsShortListCompleted(Me, New GetProjectsShortListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProjectsShortListNew", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetProjectsShortListNew(ByVal psGUID As String) As ReturnValue
        ' Unlike GetProjectsShortList, this operation sends one GUID string as its only argument.
        Dim results() As Object = Me.Invoke("GetProjectsShortListNew", New Object() {psGUID})
        ' The reply is cast to ReturnValue from slot 0.
        Return CType(results(0),ReturnValue)
    End Function

    '''<remarks/>
    Public Overloads Sub GetProjectsShortListNewAsync(ByVal psGUID As String)
        ' Passes Nothing as userState.
        Me.GetProjectsShortListNewAsync(psGUID, Nothing)
    End Sub

    '''<remarks/>
    Public Overloads Sub GetProjectsShortListNewAsync(ByVal psGUID As String, ByVal userState As Object)
        ' The delegate is stored once per instance.
        If (Me.GetProjectsShortListNewOperationCompleted Is Nothing) Then
            Me.GetProjectsShortListNewOperationCompleted = AddressOf Me.OnGetProjectsShortListNewOperationCompleted
        End If
        ' The one-element array matches the single psGUID parameter.
        Me.InvokeAsync("GetProjectsShortListNew", New Object() {psGUID}, Me.GetProjectsShortListNewOperationCompleted, userState)
    End Sub

    Private Sub OnGetProjectsShortListNewOperationCompleted(ByVal arg As Object)
        ' The event is raised only when some handler is attached.
        If (Not (Me.GetProjectsShortListNewCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Error is set instead of a thrown exception when the request fails.
            RaiseEvent GetProjectsShortListNewCompleted(Me, New GetProjectsShortListNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProjectRequirementsData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetProjectRequirementsData(ByVal projectGUID As String) As stProjectRequirements
        ' Sends the project GUID and receives an stProjectRequirements, not the stProjects that
        ' GetProjectData returns for the same GUID.
        Dim results() As Object = Me.Invoke("GetProjectRequirementsData", New Object() {projectGUID})
        ' The requirements record is taken from slot 0, and a nil element gives Nothing.
        Return CType(results(0),stProjectRequirements)
    End Function

    '''<remarks/>
    Public Overloads Sub GetProjectRequirementsDataAsync(ByVal projectGUID As String)
        ' Passes Nothing as userState.
        Me.GetProjectRequirementsDataAsync(projectGUID, Nothing)
    End Sub

    '''<remarks/>
    Public Overloads Sub GetProjectRequirementsDataAsync(ByVal projectGUID As String, ByVal userState As Object)
        ' The callback is created lazily and kept for reuse.
        If (Me.GetProjectRequirementsDataOperationCompleted Is Nothing) Then
            Me.GetProjectRequirementsDataOperationCompleted = AddressOf Me.OnGetProjectRequirementsDataOperationCompleted
        End If
        ' The request carries only the project GUID.
        Me.InvokeAsync("GetProjectRequirementsData", New Object() {projectGUID}, Me.GetProjectRequirementsDataOperationCompleted, userState)
    End Sub

    Private Sub OnGetProjectRequirementsDataOperationCompleted(ByVal arg As Object)
        ' Without a handler the requirements data is dropped.
        If (Not (Me.GetProjectRequirementsDataCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The stProjectRequirements result is in Results at index 0.
            RaiseEvent GetProjectRequirementsDataCompleted(Me, New GetProjectRequirementsDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertProjectRequirements", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function InsertProjectRequirements(ByVal psProject As stProjectRequirements) As stProjectRequirements
        ' Sends the full requirements record and returns the service's version of it, so
        ' server-assigned values appear only in the returned value.
        Dim results() As Object = Me.Invoke("InsertProjectRequirements", New Object() {psProject})
        ' The returned record is read from slot 0.
        Return CType(results(0),stProjectRequirements)
    End Function

    '''<remarks/>
    Public Overloads Sub InsertProjectRequirementsAsync(ByVal psProject As stProjectRequirements)
        ' Passes Nothing as userState.
        Me.InsertProjectRequirementsAsync(psProject, Nothing)
    End Sub

    '''<remarks/>
    Public Overloads Sub InsertProjectRequirementsAsync(ByVal psProject As stProjectRequirements, ByVal userState As Object)
        ' The delegate is created once and reused by later async inserts.
        If (Me.InsertProjectRequirementsOperationCompleted Is Nothing) Then
            Me.InsertProjectRequirementsOperationCompleted = AddressOf Me.OnInsertProjectRequirementsOperationCompleted
        End If
        ' The record is the single positional argument.
        Me.InvokeAsync("InsertProjectRequirements", New Object() {psProject}, Me.InsertProjectRequirementsOperationCompleted, userState)
    End Sub

    Private Sub OnInsertProjectRequirementsOperationCompleted(ByVal arg As Object)
        ' The event is raised only when a handler is subscribed.
        If (Not (Me.InsertProjectRequirementsCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Results, Error, Cancelled and UserState are copied into the operation-specific args.
            RaiseEvent InsertProjectRequirementsCompleted(Me, New InsertProjectRequirementsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EditProjectRequirements", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function EditProjectRequirements(ByVal psProject As stProjectRequirements) As stProjectRequirements
        ' Sends the edited requirements record, and the service's copy comes back with the same
        ' type.
        Dim results() As Object = Me.Invoke("EditProjectRequirements", New Object() {psProject})
        ' Slot 0 holds the returned stProjectRequirements.
        Return CType(results(0),stProjectRequirements)
    End Function

    '''<remarks/>
    Public Overloads Sub EditProjectRequirementsAsync(ByVal psProject As stProjectRequirements)
        ' Forwards psProject with Nothing as userState, so completions of overlapping edits cannot
        ' be told apart by state.
        Me.EditProjectRequirementsAsync(psProject, Nothing)
    End Sub

End Class

End Namespace
