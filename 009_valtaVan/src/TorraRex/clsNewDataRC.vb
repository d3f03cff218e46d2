' Client-side SOAP calls for project requirements, project notes, to-do items and a user work log,
' built on the base SoapHttpClientProtocol. Each operation is a blocking method, an asynchronous
' start method, or both. A blocking call packs its arguments into an object array in signature
' order, hands them to Invoke under the operation's name, and casts the first result element to
' the declared type. An asynchronous call binds a per-operation completion delegate into a field
' on first use and starts InvokeAsync with the same array. When the base class calls back, a
' private handler wraps the outcome in typed event args and raises the matching Completed event.
Namespace TorraRex
Partial Public Class clsNewData

    Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

#Region "Edit Project Requirement"

    ''' <summary>
    ''' Starts the edit without blocking and returns nothing; the outcome arrives only through the
    ''' EditProjectRequirementsCompleted event. userState is passed through untouched and comes back
    ''' in the event args, so a caller running several edits at once can tell which completion
    ''' belongs to which request. The base class's CancelAsync uses the same value to pick the call
    ''' to cancel.
    ''' </summary>
    Public Overloads Sub EditProjectRequirementsAsync(psProject As stProjectRequirements, userState As Object)
        ' The completion delegate is created once and kept in the field, so every later call
        ' reuses the same callback instead of building a new one. A Nothing field only means no
        ' asynchronous edit has yet been started on this instance.
        If (Me.EditProjectRequirementsOperationCompleted Is Nothing) Then
            Me.EditProjectRequirementsOperationCompleted = AddressOf Me.OnEditProjectRequirementsOperationCompleted
        End If
        ' InvokeAsync returns at once and finds the operation's SOAP metadata through the method
        ' name string, so this name must stay spelled exactly like the attributed proxy method it
        ' refers to. The one-element array makes psProject the only message part. The base class
        ' later posts the callback to the synchronization context that was current when this line
        ' ran, so a call started on a UI thread completes on that thread.
        Me.InvokeAsync("EditProjectRequirements", New Object() {psProject}, Me.EditProjectRequirementsOperationCompleted, userState)
    End Sub

    ''' <summary>
    ''' Receives the base class's completion notice for an edit; arg is typed Object because the
    ''' callback delegate requires that signature, and it carries the InvokeCompletedEventArgs that
    ''' InvokeAsync built.
    ''' </summary>
    Private Sub OnEditProjectRequirementsOperationCompleted(arg As Object)
        ' EditProjectRequirementsCompletedEvent is the hidden backing field Visual Basic creates
        ' for the event, so this test asks whether any handler is subscribed at this moment. The
        ' check happens at completion, not at start, so a handler attached after the call began
        ' still receives it, while a call with no subscriber ends without any error being
        ' surfaced.
        If (Not (Me.EditProjectRequirementsCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The whole Results array is forwarded rather than Results(0), along with Error and
            ' Cancelled. A server fault or transport failure therefore does not throw here but
            ' travels in Error for the handler to inspect, and UserState is the object given to
            ' EditProjectRequirementsAsync.
            RaiseEvent EditProjectRequirementsCompleted(Me, New EditProjectRequirementsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

#End Region

#Region "Get Project Requirements By Project"

    ''' <summary>
    ''' Maps this proxy method to the service operation: the first argument becomes the SOAPAction
    ''' header, Literal use sends plain XML with no encoding attributes, and Wrapped style places
    ''' the parameters inside one element named after the operation. Wrapped child elements take
    ''' their names from the method's parameters, so renaming psProjectGUID changes the XML the
    ''' server receives.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProjectRequirementsByProject", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetProjectRequirementsByProject(psProjectGUID As String) As valtaVan.TorraRex.ReturnValue
        ' Blocks the calling thread until the reply arrives or the base class Timeout expires.
        ' Invoke finds this method's attributes by the name string, so the string must match the
        ' function name. A server fault surfaces here as a SoapException and a network failure as
        ' a WebException, not as a return value.
        Dim results() As Object = Me.Invoke("GetProjectRequirementsByProject", New Object() {psProjectGUID})
        ' With wrapped style the return value is element 0 of the results array; CType raises
        ' InvalidCastException if the reply deserialized to a different type.
        Return CType(results(0), valtaVan.TorraRex.ReturnValue)
    End Function
    ''' <summary>
    ''' Convenience overload that starts the same call with no userState; completions of several
    ''' such calls cannot be told apart through UserState, since each reports Nothing.
    ''' </summary>
    Public Overloads Sub GetProjectRequirementsByProjectAsync(psProjectGUID As String)
        Me.GetProjectRequirementsByProjectAsync(psProjectGUID, Nothing)
    End Sub
    ''' <summary>
    ''' Same lazy-delegate and InvokeAsync steps as the edit call, but keyed on this operation's own
    ''' field, so its completions are never routed to another operation's event.
    ''' </summary>
    Public Overloads Sub GetProjectRequirementsByProjectAsync(psProjectGUID As String, userState As Object)
        If (Me.GetProjectRequirementsByProjectOperationCompleted Is Nothing) Then
            Me.GetProjectRequirementsByProjectOperationCompleted = AddressOf Me.OnGetProjectRequirementsByProjectOperationCompleted
        End If
        Me.InvokeAsync("GetProjectRequirementsByProject", New Object() {psProjectGUID}, Me.GetProjectRequirementsByProjectOperationCompleted, userState)
    End Sub
    ''' <summary>
    ''' Runs on the captured context when the lookup finishes, successful or not.
    ''' </summary>
    Private Sub OnGetProjectRequirementsByProjectOperationCompleted(arg As Object)
        ' No subscriber at completion time means the lookup's result is discarded here.
        If (Not (Me.GetProjectRequirementsByProjectCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Results and Error are handed on unopened; the handler decides how to read the typed
            ' result after checking Error and Cancelled.
            RaiseEvent GetProjectRequirementsByProjectCompleted(Me, New GetProjectRequirementsByProjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

#End Region

#Region "Get Project Requirements By Project Active"

    ''' <summary>
    ''' Same wrapped literal binding as the plain by-project lookup, but with its own SOAPAction and
    ''' operation name, so the server routes it to a separate operation even though the argument is
    ''' identical.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProjectRequirementsByProjectActive", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetProjectRequirementsByProjectActive(psProjectGUID As String) As valtaVan.TorraRex.ReturnValue
        ' Blocking round trip shaped exactly like GetProjectRequirementsByProject; only the
        ' operation name string selects which server method runs.
        Dim results() As Object = Me.Invoke("GetProjectRequirementsByProjectActive", New Object() {psProjectGUID})
        Return CType(results(0), valtaVan.TorraRex.ReturnValue)
    End Function
    ''' <summary>
    ''' Passes Nothing as userState, so the completion cannot be matched to this call by state.
    ''' </summary>
    Public Overloads Sub GetProjectRequirementsByProjectActiveAsync(psProjectGUID As String)
        Me.GetProjectRequirementsByProjectActiveAsync(psProjectGUID, Nothing)
    End Sub
    Public Overloads Sub GetProjectRequirementsByProjectActiveAsync(psProjectGUID As String, userState As Object)
        ' This field is separate from the plain lookup's field, so both variants can be in flight
        ' on one instance with their own handlers.
        If (Me.GetProjectRequirementsByProjectActiveOperationCompleted Is Nothing) Then
            Me.GetProjectRequirementsByProjectActiveOperationCompleted = AddressOf Me.OnGetProjectRequirementsByProjectActiveOperationCompleted
        End If
        Me.InvokeAsync("GetProjectRequirementsByProjectActive", New Object() {psProjectGUID}, Me.GetProjectRequirementsByProjectActiveOperationCompleted, userState)
    End Sub
    Private Sub OnGetProjectRequirementsByProjectActiveOperationCompleted(arg As Object)
        If (Not (Me.GetProjectRequirementsByProjectActiveCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Forwards Results, Error and Cancelled so failures reach the handler instead of being
            ' thrown on the callback thread.
            RaiseEvent GetProjectRequirementsByProjectActiveCompleted(Me, New GetProjectRequirementsByProjectActiveCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

#End Region

#Region "Delete Project Requirement"

    ''' <summary>
    ''' The parameter is named psProjectID, and with wrapped style that name becomes the XML element
    ''' the server reads, so it must match the service's parameter name rather than the GUID naming
    ''' used by the lookups above.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteProjectRequirement", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function DeleteProjectRequirement(psProjectID As String) As valtaVan.TorraRex.ReturnValue
        ' Sends the identifier as the only part; a fault from the server is raised as an exception
        ' rather than returned.
        Dim results() As Object = Me.Invoke("DeleteProjectRequirement", New Object() {psProjectID})
        Return CType(results(0), valtaVan.TorraRex.ReturnValue)
    End Function

    ''' <summary>
    ''' Starts the delete with no userState, so a caller issuing several deletes cannot distinguish
    ''' their completions by state.
    ''' </summary>
    Public Overloads Sub DeleteProjectRequirementAsync(psProjectID As String)
        Me.DeleteProjectRequirementAsync(psProjectID, Nothing)
    End Sub

    Public Overloads Sub DeleteProjectRequirementAsync(psProjectID As String, userState As Object)
        ' First asynchronous delete on this instance creates the delegate; later ones reuse it.
        If (Me.DeleteProjectRequirementOperationCompleted Is Nothing) Then
            Me.DeleteProjectRequirementOperationCompleted = AddressOf Me.OnDeleteProjectRequirementOperationCompleted
        End If
        Me.InvokeAsync("DeleteProjectRequirement", New Object() {psProjectID}, Me.DeleteProjectRequirementOperationCompleted, userState)
    End Sub

    Private Sub OnDeleteProjectRequirementOperationCompleted(arg As Object)
        If (Not (Me.DeleteProjectRequirementCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The delete's outcome, including any server fault in Error, is reported only through
            ' this event.
            RaiseEvent DeleteProjectRequirementCompleted(Me, New DeleteProjectRequirementCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

#End Region

#Region "Insert Project Notes"

    ''' <summary>
    ''' Unlike the lookups, this operation's reply is deserialized into a stProjectNotes rather than
    ''' a ReturnValue.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertProjectNotes", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function InsertProjectNotes(psProject As stProjectNotes) As stProjectNotes
        ' psProject is serialized into the request when this line runs; the result is a separate
        ' object built from the reply, so values the reply carries appear only on the returned
        ' record, not on the argument.
        Dim results() As Object = Me.Invoke("InsertProjectNotes", New Object() {psProject})
        Return CType(results(0), stProjectNotes)
    End Function

    ''' <summary>
    ''' Forwards with Nothing as the state; the record is serialized only when the base class sends
    ''' the request.
    ''' </summary>
    Public Overloads Sub InsertProjectNotesAsync(psProject As stProjectNotes)
        Me.InsertProjectNotesAsync(psProject, Nothing)
    End Sub

    Public Overloads Sub InsertProjectNotesAsync(psProject As stProjectNotes, userState As Object)
        ' Lazily binds the insert's own completion delegate so insert and update completions stay
        ' on separate events.
        If (Me.InsertProjectNotesOperationCompleted Is Nothing) Then
            Me.InsertProjectNotesOperationCompleted = AddressOf Me.OnInsertProjectNotesOperationCompleted
        End If
        Me.InvokeAsync("InsertProjectNotes", New Object() {psProject}, Me.InsertProjectNotesOperationCompleted, userState)
    End Sub

    Private Sub OnInsertProjectNotesOperationCompleted(arg As Object)
        If (Not (Me.InsertProjectNotesCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The handler receives the reply in Results, not as a typed note; the event args type
            ' is responsible for exposing it.
            RaiseEvent InsertProjectNotesCompleted(Me, New InsertProjectNotesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

#End Region

#Region "Update Project Notes"

    ''' <summary>
    ''' Same request and reply type as InsertProjectNotes; only the SOAPAction and operation name
    ''' differ, and that alone tells the server which operation to run.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateProjectNotes", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function UpdateProjectNotes(psProject As stProjectNotes) As stProjectNotes
        ' Blocks for the reply; values it carries appear only on the returned record, not on
        ' psProject.
        Dim results() As Object = Me.Invoke("UpdateProjectNotes", New Object() {psProject})
        Return CType(results(0), stProjectNotes)
    End Function

    Public Overloads Sub UpdateProjectNotesAsync(psProject As stProjectNotes)
        Me.UpdateProjectNotesAsync(psProject, Nothing)
    End Sub

    ''' <summary>
    ''' Reuses the update's cached delegate after the first call.
    ''' </summary>
    Public Overloads Sub UpdateProjectNotesAsync(psProject As stProjectNotes, userState As Object)
        If (Me.UpdateProjectNotesOperationCompleted Is Nothing) Then
            Me.UpdateProjectNotesOperationCompleted = AddressOf Me.OnUpdateProjectNotesOperationCompleted
        End If
        Me.InvokeAsync("UpdateProjectNotes", New Object() {psProject}, Me.UpdateProjectNotesOperationCompleted, userState)
    End Sub

    Private Sub OnUpdateProjectNotesOperationCompleted(arg As Object)
        If (Not (Me.UpdateProjectNotesCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Raised once per completed update, with UserState identifying which update finished.
            RaiseEvent UpdateProjectNotesCompleted(Me, New UpdateProjectNotesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

#End Region

#Region "Mark As Complete Project Notes"

    ''' <summary>
    ''' Takes a single identifier string instead of a whole note record and returns the generic
    ''' ReturnValue.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MarkAsCompleteProjectNotes", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function MarkAsCompleteProjectNotes(psGUID As String) As valtaVan.TorraRex.ReturnValue
        ' The identifier is the only message part; an empty or malformed string is sent as is and
        ' judged by the server.
        Dim results() As Object = Me.Invoke("MarkAsCompleteProjectNotes", New Object() {psGUID})
        Return CType(results(0), valtaVan.TorraRex.ReturnValue)
    End Function

    Public Overloads Sub MarkAsCompleteProjectNotesAsync(psGUID As String)
        Me.MarkAsCompleteProjectNotesAsync(psGUID, Nothing)
    End Sub

    ''' <summary>
    ''' Same lazy-binding and InvokeAsync steps, keyed on this operation's field.
    ''' </summary>
    Public Overloads Sub MarkAsCompleteProjectNotesAsync(psGUID As String, userState As Object)
        If (Me.MarkAsCompleteProjectNotesOperationCompleted Is Nothing) Then
            Me.MarkAsCompleteProjectNotesOperationCompleted = AddressOf Me.OnMarkAsCompleteProjectNotesOperationCompleted
        End If
        Me.InvokeAsync("MarkAsCompleteProjectNotes", New Object() {psGUID}, Me.MarkAsCompleteProjectNotesOperationCompleted, userState)
    End Sub

    Private Sub OnMarkAsCompleteProjectNotesOperationCompleted(arg As Object)
        If (Not (Me.MarkAsCompleteProjectNotesCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Error and Cancelled are forwarded so the handler can tell a failed completion from a
            ' successful one.
            RaiseEvent MarkAsCompleteProjectNotesCompleted(Me, New MarkAsCompleteProjectNotesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

#End Region

#Region "Get Projects Notes By Project"

    ''' <summary>
    ''' Wrapped literal lookup of notes for one project, sent under its own SOAPAction.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProjectsNotesByProject", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetProjectsNotesByProject(psProjectGUID As String) As valtaVan.TorraRex.ReturnValue
        ' Blocking call whose first result element is cast to ReturnValue.
        Dim results() As Object = Me.Invoke("GetProjectsNotesByProject", New Object() {psProjectGUID})
        Return CType(results(0), valtaVan.TorraRex.ReturnValue)
    End Function
    Public Overloads Sub GetProjectsNotesByProjectAsync(psProjectGUID As String)
        Me.GetProjectsNotesByProjectAsync(psProjectGUID, Nothing)
    End Sub
    Public Overloads Sub GetProjectsNotesByProjectAsync(psProjectGUID As String, userState As Object)
        ' Delegate created on first asynchronous lookup, reused after.
        If (Me.GetProjectsNotesByProjectOperationCompleted Is Nothing) Then
            Me.GetProjectsNotesByProjectOperationCompleted = AddressOf Me.OnGetProjectsNotesByProjectOperationCompleted
        End If
        Me.InvokeAsync("GetProjectsNotesByProject", New Object() {psProjectGUID}, Me.GetProjectsNotesByProjectOperationCompleted, userState)
    End Sub
    Private Sub OnGetProjectsNotesByProjectOperationCompleted(arg As Object)
        If (Not (Me.GetProjectsNotesByProjectCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Forwards the raw Results array; no subscriber at completion means the reply is
            ' dropped.
            RaiseEvent GetProjectsNotesByProjectCompleted(Me, New GetProjectsNotesByProjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

#End Region

#Region "Get Projects Notes By Project Recent"

    ''' <summary>
    ''' A distinct operation from the plain notes lookup; only the action and operation name differ,
    ''' not the argument.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProjectsNotesByProjectRecent", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetProjectsNotesByProjectRecent(psProjectGUID As String) As valtaVan.TorraRex.ReturnValue
        ' Same shape as GetProjectsNotesByProject; the name string alone selects the server
        ' method.
        Dim results() As Object = Me.Invoke("GetProjectsNotesByProjectRecent", New Object() {psProjectGUID})
        Return CType(results(0), valtaVan.TorraRex.ReturnValue)
    End Function
    Public Overloads Sub GetProjectsNotesByProjectRecentAsync(psProjectGUID As String)
        Me.GetProjectsNotesByProjectRecentAsync(psProjectGUID, Nothing)
    End Sub
    Public Overloads Sub GetProjectsNotesByProjectRecentAsync(psProjectGUID As String, userState As Object)
        If (Me.GetProjectsNotesByProjectRecentOperationCompleted Is Nothing) Then
            Me.GetProjectsNotesByProjectRecentOperationCompleted = AddressOf Me.OnGetProjectsNotesByProjectRecentOperationCompleted
        End If
        ' Starts the lookup and returns immediately; the reply arrives through
        ' GetProjectsNotesByProjectRecentCompleted.
        Me.InvokeAsync("GetProjectsNotesByProjectRecent", New Object() {psProjectGUID}, Me.GetProjectsNotesByProjectRecentOperationCompleted, userState)
    End Sub
    Private Sub OnGetProjectsNotesByProjectRecentOperationCompleted(arg As Object)
        If (Not (Me.GetProjectsNotesByProjectRecentCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' UserState is the object given to the start method, handed back unchanged.
            RaiseEvent GetProjectsNotesByProjectRecentCompleted(Me, New GetProjectsNotesByProjectRecentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

#End Region

#Region "Get User Work Log"

    ''' <summary>
    ''' Three parameters become three child elements in signature order. Date is a value type, so
    ''' neither bound can be Nothing; each is serialized as xs:dateTime with the Kind and time of
    ''' day the caller gives it.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUserWorkLog", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetUserWorkLog(psUserGUID As String, psBeginDate As Date, psEndDate As Date) As valtaVan.TorraRex.ReturnValue
        ' The serializer pairs array slots with the signature's parameters by position, so
        ' swapping the two dates in this array would send the begin value under the end element
        ' and the end value under the begin element.
        Dim results() As Object = Me.Invoke("GetUserWorkLog", New Object() {psUserGUID, psBeginDate, psEndDate})
        Return CType(results(0), valtaVan.TorraRex.ReturnValue)
    End Function
    Public Overloads Sub GetUserWorkLogAsync(psUserGUID As String, psBeginDate As Date, psEndDate As Date)
        ' Forwards all three values unchanged, in the same order, with Nothing as the state.
        Me.GetUserWorkLogAsync(psUserGUID, psBeginDate, psEndDate, Nothing)
    End Sub
    Public Overloads Sub GetUserWorkLogAsync(psUserGUID As String, psBeginDate As Date, psEndDate As Date, userState As Object)
        If (Me.GetUserWorkLogOperationCompleted Is Nothing) Then
            Me.GetUserWorkLogOperationCompleted = AddressOf Me.OnGetUserWorkLogOperationCompleted
        End If
        ' The array order must match GetUserWorkLog's, because InvokeAsync reads the same method
        ' metadata and pairs slots to parameters by position.
        Me.InvokeAsync("GetUserWorkLog", New Object() {psUserGUID, psBeginDate, psEndDate}, Me.GetUserWorkLogOperationCompleted, userState)
    End Sub
    Private Sub OnGetUserWorkLogOperationCompleted(arg As Object)
        If (Not (Me.GetUserWorkLogCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The work log reply, or the failure in Error, reaches callers only through this
            ' event.
            RaiseEvent GetUserWorkLogCompleted(Me, New GetUserWorkLogCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

#End Region

#Region "Get Projects Notes By Project Build Notes"

    ''' <summary>
    ''' Another notes lookup for one project, routed by its own action name.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProjectsNotesByProjectBuildNotes", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetProjectsNotesByProjectBuildNotes(psProjectGUID As String) As valtaVan.TorraRex.ReturnValue
        ' Blocks, then casts element 0 of the reply to ReturnValue.
        Dim results() As Object = Me.Invoke("GetProjectsNotesByProjectBuildNotes", New Object() {psProjectGUID})
        Return CType(results(0), valtaVan.TorraRex.ReturnValue)
    End Function
    Public Overloads Sub GetProjectsNotesByProjectBuildNotesAsync(psProjectGUID As String)
        Me.GetProjectsNotesByProjectBuildNotesAsync(psProjectGUID, Nothing)
    End Sub
    Public Overloads Sub GetProjectsNotesByProjectBuildNotesAsync(psProjectGUID As String, userState As Object)
        If (Me.GetProjectsNotesByProjectBuildNotesOperationCompleted Is Nothing) Then
            Me.GetProjectsNotesByProjectBuildNotesOperationCompleted = AddressOf Me.OnGetProjectsNotesByProjectBuildNotesOperationCompleted
        End If
        ' Completion is posted to the context captured here.
        Me.InvokeAsync("GetProjectsNotesByProjectBuildNotes", New Object() {psProjectGUID}, Me.GetProjectsNotesByProjectBuildNotesOperationCompleted, userState)
    End Sub
    Private Sub OnGetProjectsNotesByProjectBuildNotesOperationCompleted(arg As Object)
        If (Not (Me.GetProjectsNotesByProjectBuildNotesCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetProjectsNotesByProjectBuildNotesCompleted(Me, New GetProjectsNotesByProjectBuildNotesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

#End Region

#Region "Get Projects Notes By Project ToDoItem"

    ''' <summary>
    ''' Notes lookup under the to-do item operation name, with the same single project identifier.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProjectsNotesByProjectToDoItem", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetProjectsNotesByProjectToDoItem(psProjectGUID As String) As valtaVan.TorraRex.ReturnValue
        ' The operation name string must match this function's name for Invoke to find its
        ' metadata.
        Dim results() As Object = Me.Invoke("GetProjectsNotesByProjectToDoItem", New Object() {psProjectGUID})
        Return CType(results(0), valtaVan.TorraRex.ReturnValue)
    End Function
    Public Overloads Sub GetProjectsNotesByProjectToDoItemAsync(psProjectGUID As String)
        Me.GetProjectsNotesByProjectToDoItemAsync(psProjectGUID, Nothing)
    End Sub
    Public Overloads Sub GetProjectsNotesByProjectToDoItemAsync(psProjectGUID As String, userState As Object)
        If (Me.GetProjectsNotesByProjectToDoItemOperationCompleted Is Nothing) Then
            Me.GetProjectsNotesByProjectToDoItemOperationCompleted = AddressOf Me.OnGetProjectsNotesByProjectToDoItemOperationCompleted
        End If
        ' Returns at once; the outcome comes back through
        ' GetProjectsNotesByProjectToDoItemCompleted.
        Me.InvokeAsync("GetProjectsNotesByProjectToDoItem", New Object() {psProjectGUID}, Me.GetProjectsNotesByProjectToDoItemOperationCompleted, userState)
    End Sub
    Private Sub OnGetProjectsNotesByProjectToDoItemOperationCompleted(arg As Object)
        If (Not (Me.GetProjectsNotesByProjectToDoItemCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetProjectsNotesByProjectToDoItemCompleted(Me, New GetProjectsNotesByProjectToDoItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

#End Region

#Region "Insert Project To Do Item"

    ''' <summary>
    ''' Sends a whole to-do record and gets back a record of the same type rather than a
    ''' ReturnValue.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertProjectToDoItem", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function InsertProjectToDoItem(psProjectToDoList As stProjectToDoList) As stProjectToDoList
        ' The returned record is a separate object built from the reply, not psProjectToDoList.
        Dim results() As Object = Me.Invoke("InsertProjectToDoItem", New Object() {psProjectToDoList})
        Return CType(results(0), stProjectToDoList)
    End Function

    Public Overloads Sub InsertProjectToDoItemAsync(psProjectToDoList As stProjectToDoList)
        Me.InsertProjectToDoItemAsync(psProjectToDoList, Nothing)
    End Sub

    Public Overloads Sub InsertProjectToDoItemAsync(psProjectToDoList As stProjectToDoList, userState As Object)
        ' Delegate bound once per instance for inserts.
        If (Me.InsertProjectToDoItemOperationCompleted Is Nothing) Then
            Me.InsertProjectToDoItemOperationCompleted = AddressOf Me.OnInsertProjectToDoItemOperationCompleted
        End If
        Me.InvokeAsync("InsertProjectToDoItem", New Object() {psProjectToDoList}, Me.InsertProjectToDoItemOperationCompleted, userState)
    End Sub

    Private Sub OnInsertProjectToDoItemOperationCompleted(arg As Object)
        If (Not (Me.InsertProjectToDoItemCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Reply data stays in Results for the event args to expose.
            RaiseEvent InsertProjectToDoItemCompleted(Me, New InsertProjectToDoItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

#End Region

#Region "Update Project To Do Item"

    ''' <summary>
    ''' Same request and reply type as the insert; only the action and operation name differ.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateProjectToDoItem", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function UpdateProjectToDoItem(psProjectToDoList As stProjectToDoList) As stProjectToDoList
        ' Blocks for the reply; values it carries appear on the returned record only.
        Dim results() As Object = Me.Invoke("UpdateProjectToDoItem", New Object() {psProjectToDoList})
        Return CType(results(0), stProjectToDoList)
    End Function

    Public Overloads Sub UpdateProjectToDoItemAsync(psProjectToDoList As stProjectToDoList)
        Me.UpdateProjectToDoItemAsync(psProjectToDoList, Nothing)
    End Sub

    Public Overloads Sub UpdateProjectToDoItemAsync(psProjectToDoList As stProjectToDoList, userState As Object)
        If (Me.UpdateProjectToDoItemOperationCompleted Is Nothing) Then
            Me.UpdateProjectToDoItemOperationCompleted = AddressOf Me.OnUpdateProjectToDoItemOperationCompleted
        End If
        ' Starts the update and returns immediately.
        Me.InvokeAsync("UpdateProjectToDoItem", New Object() {psProjectToDoList}, Me.UpdateProjectToDoItemOperationCompleted, userState)
    End Sub

    Private Sub OnUpdateProjectToDoItemOperationCompleted(arg As Object)
        If (Not (Me.UpdateProjectToDoItemCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent UpdateProjectToDoItemCompleted(Me, New UpdateProjectToDoItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

#End Region

#Region "Update Project To Do Item Complete"

    ''' <summary>
    ''' Takes only an identifier yet returns a full stProjectToDoList, whereas
    ''' MarkAsCompleteProjectToDoItem takes the same kind of argument and returns a ReturnValue.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateProjectToDoItemComplete", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function UpdateProjectToDoItemComplete(psGUID As String) As stProjectToDoList
        ' The cast to stProjectToDoList fails with InvalidCastException if the reply holds another
        ' type.
        Dim results() As Object = Me.Invoke("UpdateProjectToDoItemComplete", New Object() {psGUID})
        Return CType(results(0), stProjectToDoList)
    End Function

    Public Overloads Sub UpdateProjectToDoItemCompleteAsync(psGUID As String)
        Me.UpdateProjectToDoItemCompleteAsync(psGUID, Nothing)
    End Sub

    Public Overloads Sub UpdateProjectToDoItemCompleteAsync(psGUID As String, userState As Object)
        If (Me.UpdateProjectToDoItemCompleteOperationCompleted Is Nothing) Then
            Me.UpdateProjectToDoItemCompleteOperationCompleted = AddressOf Me.OnUpdateProjectToDoItemCompleteOperationCompleted
        End If
        ' The event fired for this call is UpdateProjectToDoItemCompleteCompleted, whose doubled
        ' suffix comes from the operation name plus Completed.
        Me.InvokeAsync("UpdateProjectToDoItemComplete", New Object() {psGUID}, Me.UpdateProjectToDoItemCompleteOperationCompleted, userState)
    End Sub

    Private Sub OnUpdateProjectToDoItemCompleteOperationCompleted(arg As Object)
        If (Not (Me.UpdateProjectToDoItemCompleteCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent UpdateProjectToDoItemCompleteCompleted(Me, New UpdateProjectToDoItemCompleteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

#End Region

#Region "Mark As Complete Project To Do Item"

    ''' <summary>
    ''' Identifier-only operation that reports through the generic ReturnValue instead of returning
    ''' the to-do record.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MarkAsCompleteProjectToDoItem", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function MarkAsCompleteProjectToDoItem(psGUID As String) As valtaVan.TorraRex.ReturnValue
        ' Blocks until the server replies or the call times out.
        Dim results() As Object = Me.Invoke("MarkAsCompleteProjectToDoItem", New Object() {psGUID})
        Return CType(results(0), valtaVan.TorraRex.ReturnValue)
    End Function

    Public Overloads Sub MarkAsCompleteProjectToDoItemAsync(psGUID As String)
        Me.MarkAsCompleteProjectToDoItemAsync(psGUID, Nothing)
    End Sub

    Public Overloads Sub MarkAsCompleteProjectToDoItemAsync(psGUID As String, userState As Object)
        ' Delegate field separate from the other to-do operations so each has its own event.
        If (Me.MarkAsCompleteProjectToDoItemOperationCompleted Is Nothing) Then
            Me.MarkAsCompleteProjectToDoItemOperationCompleted = AddressOf Me.OnMarkAsCompleteProjectToDoItemOperationCompleted
        End If
        Me.InvokeAsync("MarkAsCompleteProjectToDoItem", New Object() {psGUID}, Me.MarkAsCompleteProjectToDoItemOperationCompleted, userState)
    End Sub

    Private Sub OnMarkAsCompleteProjectToDoItemOperationCompleted(arg As Object)
        If (Not (Me.MarkAsCompleteProjectToDoItemCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Last step of the asynchronous path: the typed event args carry Results, Error,
            ' Cancelled and UserState to the handler.
            RaiseEvent MarkAsCompleteProjectToDoItemCompleted(Me, New MarkAsCompleteProjectToDoItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

#End Region

End Class
End Namespace
