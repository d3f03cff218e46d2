' Client-side proxy operations for a SOAP web service covering project to-do lists, TOP items and
' project milestones, added to clsNewData as one part of a partial class that derives from
' SoapHttpClientProtocol. Every operation comes in three pieces that must stay in step: a blocking
' function that calls Invoke and casts the first result, a pair of Async overloads that lazily
' create a callback field and call InvokeAsync, and a private handler that turns the finished call
' into a public event. State shared across calls is limited to each operation's callback field and
' its event's handler list, while endpoint settings such as the URL sit on the inherited base
' class. To receive an asynchronous result, subscribe to the matching Completed event before the
' handler runs; nothing else about call order is enforced.
Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TorraRex
    
    Partial Public Class clsNewData
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' The SOAP action and request and response namespaces must match what the service expects.
        ''' Wrapped literal style means the request body is one element named after the operation,
        ''' holding one child element per parameter, named exactly as the VB parameter, so renaming
        ''' psProjectGUID changes the XML sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProjectToDoListByProjectOpen", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProjectToDoListByProjectOpen(ByVal psProjectGUID As String) As ReturnValue
            ' Invoke finds this method's SOAP settings by the name string, so the string must
            ' equal the function's own name. It serializes the argument array in order and blocks
            ' the calling thread until the response arrives. It throws a SoapException if the
            ' service returns a fault, or a WebException on an HTTP or network failure.
            Dim results() As Object = Me.Invoke("GetProjectToDoListByProjectOpen", New Object() {psProjectGUID})
            ' The response's return value is the first element of the results array. A missing or
            ' nil return element comes back as Nothing, which the caller must check before use.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Passing Nothing as userState leaves the completion event unable to tell this call apart
        ''' from others started the same way, so use the two-argument overload when several calls
        ''' may be pending at once.
        ''' </summary>
        Public Overloads Sub GetProjectToDoListByProjectOpenAsync(ByVal psProjectGUID As String)
            Me.GetProjectToDoListByProjectOpenAsync(psProjectGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The callback field is created only on the first asynchronous call and reused afterwards,
        ''' so every asynchronous call of this operation shares one delegate that routes the
        ''' finished call to the private handler below.
        ''' </summary>
        Public Overloads Sub GetProjectToDoListByProjectOpenAsync(ByVal psProjectGUID As String, ByVal userState As Object)
            If (Me.GetProjectToDoListByProjectOpenOperationCompleted Is Nothing) Then
                Me.GetProjectToDoListByProjectOpenOperationCompleted = AddressOf Me.OnGetProjectToDoListByProjectOpenOperationCompleted
            End If
            ' InvokeAsync returns at once, and the result arrives later through the callback. That
            ' callback is posted to the synchronization context that was current when this call
            ' was made, so in a forms application the event is raised on the UI thread. A
            ' non-Nothing userState must be unique among this client's pending calls, or
            ' InvokeAsync throws an ArgumentException.
            Me.InvokeAsync("GetProjectToDoListByProjectOpen", New Object() {psProjectGUID}, Me.GetProjectToDoListByProjectOpenOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Called by the base class once per finished asynchronous call, whether the call
        ''' succeeded, failed or was cancelled.
        ''' </summary>
        Private Sub OnGetProjectToDoListByProjectOpenOperationCompleted(ByVal arg As Object)
            ' RaiseEvent already ignores an event with no handlers, so this test on the event's
            ' implicit backing field mainly skips the cast and the allocation of event arguments
            ' when nobody is subscribed. Because the check runs at completion time, a handler
            ' added after the call started still receives the result.
            If (Not (Me.GetProjectToDoListByProjectOpenCompletedEvent) Is Nothing) Then
                ' The object passed here carries the raw results array together with any error,
                ' the cancelled flag and the caller's user state.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The whole Results array is handed on unpacked. When Error is set or Cancelled is
                ' true the results may be Nothing, so handlers should check those two first.
                RaiseEvent GetProjectToDoListByProjectOpenCompleted(Me, New GetProjectToDoListByProjectOpenCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same SOAP settings as the open-items lookup except for the action. Both send a single
        ''' psProjectGUID element, so only the action and operation name distinguish them on the
        ''' wire.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProjectToDoListByProjectAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProjectToDoListByProjectAll(ByVal psProjectGUID As String) As ReturnValue
            ' If this string and the function name drift apart, Invoke cannot find the method's
            ' settings, so both must change together when the operation is renamed.
            Dim results() As Object = Me.Invoke("GetProjectToDoListByProjectAll", New Object() {psProjectGUID})
            ' The proxy adds no checking of its own; whatever ReturnValue the service sent is
            ' passed straight to the caller.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Delegates to the two-argument overload with no user state, so both entry points share
        ''' the same callback setup.
        ''' </summary>
        Public Overloads Sub GetProjectToDoListByProjectAllAsync(ByVal psProjectGUID As String)
            Me.GetProjectToDoListByProjectAllAsync(psProjectGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetProjectToDoListByProjectAllAsync(ByVal psProjectGUID As String, ByVal userState As Object)
            ' The test and assignment are not locked, so two threads making the first call
            ' together may each create a delegate. Both delegates point at the same handler, so
            ' the outcome is the same either way.
            If (Me.GetProjectToDoListByProjectAllOperationCompleted Is Nothing) Then
                Me.GetProjectToDoListByProjectAllOperationCompleted = AddressOf Me.OnGetProjectToDoListByProjectAllOperationCompleted
            End If
            ' The argument array sent here must match the synchronous Invoke above in order and
            ' count, because both are serialized against the same method signature.
            Me.InvokeAsync("GetProjectToDoListByProjectAll", New Object() {psProjectGUID}, Me.GetProjectToDoListByProjectAllOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs for every completed GetProjectToDoListByProjectAll call, whichever Async overload
        ''' started it.
        ''' </summary>
        Private Sub OnGetProjectToDoListByProjectAllOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProjectToDoListByProjectAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers receive this client as the sender, so one handler can serve several
                ' client instances and still tell them apart.
                RaiseEvent GetProjectToDoListByProjectAllCompleted(Me, New GetProjectToDoListByProjectAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Two parameters become two child elements in declaration order, psProjectGUID first and
        ''' psUserGUID second.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProjectToDoListByProjectByUserOpen", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProjectToDoListByProjectByUserOpen(ByVal psProjectGUID As String, ByVal psUserGUID As String) As ReturnValue
            ' The array order must follow the parameter order of this function. Swapping the two
            ' strings would put the project identifier in the user element and the reverse, and
            ' the proxy raises no error because both are strings.
            Dim results() As Object = Me.Invoke("GetProjectToDoListByProjectByUserOpen", New Object() {psProjectGUID, psUserGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Forwards both identifiers unchanged, with Nothing for user state.
        ''' </summary>
        Public Overloads Sub GetProjectToDoListByProjectByUserOpenAsync(ByVal psProjectGUID As String, ByVal psUserGUID As String)
            Me.GetProjectToDoListByProjectByUserOpenAsync(psProjectGUID, psUserGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetProjectToDoListByProjectByUserOpenAsync(ByVal psProjectGUID As String, ByVal psUserGUID As String, ByVal userState As Object)
            If (Me.GetProjectToDoListByProjectByUserOpenOperationCompleted Is Nothing) Then
                Me.GetProjectToDoListByProjectByUserOpenOperationCompleted = AddressOf Me.OnGetProjectToDoListByProjectByUserOpenOperationCompleted
            End If
            ' Both identifiers go in the same order as in the synchronous call, matching the
            ' element order the service reads.
            Me.InvokeAsync("GetProjectToDoListByProjectByUserOpen", New Object() {psProjectGUID, psUserGUID}, Me.GetProjectToDoListByProjectByUserOpenOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProjectToDoListByProjectByUserOpenOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProjectToDoListByProjectByUserOpenCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' As with every operation here, the event is raised even when the call failed. In
                ' that case Error carries the exception instead of an exception being thrown to
                ' the code that started the call.
                RaiseEvent GetProjectToDoListByProjectByUserOpenCompleted(Me, New GetProjectToDoListByProjectByUserOpenCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Unlike the project-scoped lookups, this operation sends only a user identifier, wrapped
        ''' in a psUserGUID element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProjectToDoListByUserAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProjectToDoListByUserAll(ByVal psUserGUID As String) As ReturnValue
            Dim results() As Object = Me.Invoke("GetProjectToDoListByUserAll", New Object() {psUserGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Single-argument form of the user-wide lookup, with no user state to tell concurrent
        ''' calls apart.
        ''' </summary>
        Public Overloads Sub GetProjectToDoListByUserAllAsync(ByVal psUserGUID As String)
            Me.GetProjectToDoListByUserAllAsync(psUserGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetProjectToDoListByUserAllAsync(ByVal psUserGUID As String, ByVal userState As Object)
            If (Me.GetProjectToDoListByUserAllOperationCompleted Is Nothing) Then
                Me.GetProjectToDoListByUserAllOperationCompleted = AddressOf Me.OnGetProjectToDoListByUserAllOperationCompleted
            End If
            ' Only psUserGUID is packed, so the array has exactly one element, matching the
            ' synchronous form.
            Me.InvokeAsync("GetProjectToDoListByUserAll", New Object() {psUserGUID}, Me.GetProjectToDoListByUserAllOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProjectToDoListByUserAllOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProjectToDoListByUserAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A failed or cancelled user-wide lookup still reaches this event, with Error or
                ' Cancelled set.
                RaiseEvent GetProjectToDoListByUserAllCompleted(Me, New GetProjectToDoListByUserAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same two-parameter shape as the open-items lookup by project and user, differing only in
        ''' action and operation name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProjectToDoListByProjectByUserAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProjectToDoListByProjectByUserAll(ByVal psProjectGUID As String, ByVal psUserGUID As String) As ReturnValue
            Dim results() As Object = Me.Invoke("GetProjectToDoListByProjectByUserAll", New Object() {psProjectGUID, psUserGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetProjectToDoListByProjectByUserAllAsync(ByVal psProjectGUID As String, ByVal psUserGUID As String)
            Me.GetProjectToDoListByProjectByUserAllAsync(psProjectGUID, psUserGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Shares the pattern of the other two-identifier lookups: lazy callback creation followed
        ''' by a non-blocking InvokeAsync.
        ''' </summary>
        Public Overloads Sub GetProjectToDoListByProjectByUserAllAsync(ByVal psProjectGUID As String, ByVal psUserGUID As String, ByVal userState As Object)
            If (Me.GetProjectToDoListByProjectByUserAllOperationCompleted Is Nothing) Then
                Me.GetProjectToDoListByProjectByUserAllOperationCompleted = AddressOf Me.OnGetProjectToDoListByProjectByUserAllOperationCompleted
            End If
            Me.InvokeAsync("GetProjectToDoListByProjectByUserAll", New Object() {psProjectGUID, psUserGUID}, Me.GetProjectToDoListByProjectByUserAllOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Handler names, callback fields and event names follow one pattern per operation. A new
        ''' operation copied from any block here must rename all of them, or its results would be
        ''' raised on another operation's event.
        ''' </summary>
        Private Sub OnGetProjectToDoListByProjectByUserAllOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProjectToDoListByProjectByUserAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProjectToDoListByProjectByUserAllCompleted(Me, New GetProjectToDoListByProjectByUserAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The single argument goes on the wire as an element named psRemoteAuthGUID, so that name
        ''' is part of the contract with the service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteProjectToDoItem", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteProjectToDoItem(ByVal psRemoteAuthGUID As String) As ReturnValue
            Dim results() As Object = Me.Invoke("DeleteProjectToDoItem", New Object() {psRemoteAuthGUID})
            ' The delete outcome reaches the caller only through the returned ReturnValue. Nothing
            ' is thrown here unless the service faults or the transport fails.
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub DeleteProjectToDoItemAsync(ByVal psRemoteAuthGUID As String)
            Me.DeleteProjectToDoItemAsync(psRemoteAuthGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Repeated asynchronous deletes reuse the same callback, and each call is told apart only
        ''' by its userState.
        ''' </summary>
        Public Overloads Sub DeleteProjectToDoItemAsync(ByVal psRemoteAuthGUID As String, ByVal userState As Object)
            If (Me.DeleteProjectToDoItemOperationCompleted Is Nothing) Then
                Me.DeleteProjectToDoItemOperationCompleted = AddressOf Me.OnDeleteProjectToDoItemOperationCompleted
            End If
            Me.InvokeAsync("DeleteProjectToDoItem", New Object() {psRemoteAuthGUID}, Me.DeleteProjectToDoItemOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteProjectToDoItemOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteProjectToDoItemCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers learn which delete finished only through UserState, since the
                ' identifier sent is not part of the event arguments built here.
                RaiseEvent DeleteProjectToDoItemCompleted(Me, New DeleteProjectToDoItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The parameter here is named projectGUID, without the ps prefix, and the request element
        ''' carries that exact name. The response is deserialized as stProjectToDoList rather than
        ''' ReturnValue.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProjectToDoListData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProjectToDoListData(ByVal projectGUID As String) As stProjectToDoList
            Dim results() As Object = Me.Invoke("GetProjectToDoListData", New Object() {projectGUID})
            ' The cast target must match the function's return type, which is also the type the
            ' response was deserialized into.
            Return CType(results(0),stProjectToDoList)
        End Function
        
        Public Overloads Sub GetProjectToDoListDataAsync(ByVal projectGUID As String)
            Me.GetProjectToDoListDataAsync(projectGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy callback setup as the ReturnValue operations. Only the event arguments type
        ''' and what handlers read from Results differ.
        ''' </summary>
        Public Overloads Sub GetProjectToDoListDataAsync(ByVal projectGUID As String, ByVal userState As Object)
            If (Me.GetProjectToDoListDataOperationCompleted Is Nothing) Then
                Me.GetProjectToDoListDataOperationCompleted = AddressOf Me.OnGetProjectToDoListDataOperationCompleted
            End If
            Me.InvokeAsync("GetProjectToDoListData", New Object() {projectGUID}, Me.GetProjectToDoListDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProjectToDoListDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProjectToDoListDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results here holds the deserialized stProjectToDoList as its first element when
                ' the call succeeded.
                RaiseEvent GetProjectToDoListDataCompleted(Me, New GetProjectToDoListDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The whole stTimeOnProject value is sent, with its public fields and properties written
        ''' by XmlSerializer under the namespace given here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertTOPItem", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertTOPItem(ByVal psTimeOnProject As stTimeOnProject) As stTimeOnProject
            ' The proxy does no validation of the argument before sending it.
            Dim results() As Object = Me.Invoke("InsertTOPItem", New Object() {psTimeOnProject})
            ' The returned value is a fresh object deserialized from the response, distinct from
            ' the argument. The argument itself is not updated, so callers that need the values
            ' the response carries must use the return value.
            Return CType(results(0),stTimeOnProject)
        End Function
        
        Public Overloads Sub InsertTOPItemAsync(ByVal psTimeOnProject As stTimeOnProject)
            Me.InsertTOPItemAsync(psTimeOnProject, Nothing)
        End Sub
        
        ''' <summary>
        ''' The asynchronous form sends the same structure. Its completion event, not a return
        ''' value, carries the response copy.
        ''' </summary>
        Public Overloads Sub InsertTOPItemAsync(ByVal psTimeOnProject As stTimeOnProject, ByVal userState As Object)
            If (Me.InsertTOPItemOperationCompleted Is Nothing) Then
                Me.InsertTOPItemOperationCompleted = AddressOf Me.OnInsertTOPItemOperationCompleted
            End If
            Me.InvokeAsync("InsertTOPItem", New Object() {psTimeOnProject}, Me.InsertTOPItemOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertTOPItemOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertTOPItemCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers read the response's stTimeOnProject from the results passed on here,
                ' not from the object they originally sent.
                RaiseEvent InsertTOPItemCompleted(Me, New InsertTOPItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Shares its signature with InsertTOPItem; only the action and operation name differ, so
        ''' calling the wrong one of the two is not caught by the compiler.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateTOPItem", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateTOPItem(ByVal psTimeOnProject As stTimeOnProject) As stTimeOnProject
            Dim results() As Object = Me.Invoke("UpdateTOPItem", New Object() {psTimeOnProject})
            ' As with InsertTOPItem, read the resulting data from the return value, not from the
            ' argument.
            Return CType(results(0),stTimeOnProject)
        End Function
        
        Public Overloads Sub UpdateTOPItemAsync(ByVal psTimeOnProject As stTimeOnProject)
            Me.UpdateTOPItemAsync(psTimeOnProject, Nothing)
        End Sub
        
        ''' <summary>
        ''' Uses its own callback field and handler, so update and insert completions never arrive
        ''' on each other's events.
        ''' </summary>
        Public Overloads Sub UpdateTOPItemAsync(ByVal psTimeOnProject As stTimeOnProject, ByVal userState As Object)
            If (Me.UpdateTOPItemOperationCompleted Is Nothing) Then
                Me.UpdateTOPItemOperationCompleted = AddressOf Me.OnUpdateTOPItemOperationCompleted
            End If
            Me.InvokeAsync("UpdateTOPItem", New Object() {psTimeOnProject}, Me.UpdateTOPItemOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateTOPItemOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateTOPItemCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateTOPItemCompleted(Me, New UpdateTOPItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Project-scoped lookup returning a ReturnValue; it reuses the psProjectGUID element name
        ''' used by the to-do list lookups.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTOPByProject", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTOPByProject(ByVal psProjectGUID As String) As ReturnValue
            Dim results() As Object = Me.Invoke("GetTOPByProject", New Object() {psProjectGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetTOPByProjectAsync(ByVal psProjectGUID As String)
            Me.GetTOPByProjectAsync(psProjectGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' A second asynchronous call started before the first finishes runs alongside it, sharing
        ''' the callback but told apart by userState.
        ''' </summary>
        Public Overloads Sub GetTOPByProjectAsync(ByVal psProjectGUID As String, ByVal userState As Object)
            If (Me.GetTOPByProjectOperationCompleted Is Nothing) Then
                Me.GetTOPByProjectOperationCompleted = AddressOf Me.OnGetTOPByProjectOperationCompleted
            End If
            Me.InvokeAsync("GetTOPByProject", New Object() {psProjectGUID}, Me.GetTOPByProjectOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTOPByProjectOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTOPByProjectCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTOPByProjectCompleted(Me, New GetTOPByProjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends both identifiers as psProjectGUID then psUserGUID, in the same order as the other
        ''' two-identifier lookups.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTOPByProjectByUserOnProject", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTOPByProjectByUserOnProject(ByVal psProjectGUID As String, ByVal psUserGUID As String) As ReturnValue
            ' The two strings must stay in declaration order in this array, matching the element
            ' order of the wrapped request.
            Dim results() As Object = Me.Invoke("GetTOPByProjectByUserOnProject", New Object() {psProjectGUID, psUserGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetTOPByProjectByUserOnProjectAsync(ByVal psProjectGUID As String, ByVal psUserGUID As String)
            Me.GetTOPByProjectByUserOnProjectAsync(psProjectGUID, psUserGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazy callback creation here is independent of the other operations, so starting this
        ''' lookup does not touch any other operation's field.
        ''' </summary>
        Public Overloads Sub GetTOPByProjectByUserOnProjectAsync(ByVal psProjectGUID As String, ByVal psUserGUID As String, ByVal userState As Object)
            If (Me.GetTOPByProjectByUserOnProjectOperationCompleted Is Nothing) Then
                Me.GetTOPByProjectByUserOnProjectOperationCompleted = AddressOf Me.OnGetTOPByProjectByUserOnProjectOperationCompleted
            End If
            Me.InvokeAsync("GetTOPByProjectByUserOnProject", New Object() {psProjectGUID, psUserGUID}, Me.GetTOPByProjectByUserOnProjectOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTOPByProjectByUserOnProjectOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTOPByProjectByUserOnProjectCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTOPByProjectByUserOnProjectCompleted(Me, New GetTOPByProjectByUserOnProjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Although ByProjectByUser appears in its name, this operation sends only psUserGUID; no
        ''' project identifier is part of the request.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTOPByProjectByUserAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTOPByProjectByUserAll(ByVal psUserGUID As String) As ReturnValue
            ' The array holds one element, so passing a project identifier here would be sent as
            ' the user identifier.
            Dim results() As Object = Me.Invoke("GetTOPByProjectByUserAll", New Object() {psUserGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetTOPByProjectByUserAllAsync(ByVal psUserGUID As String)
            Me.GetTOPByProjectByUserAllAsync(psUserGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetTOPByProjectByUserAllAsync(ByVal psUserGUID As String, ByVal userState As Object)
            If (Me.GetTOPByProjectByUserAllOperationCompleted Is Nothing) Then
                Me.GetTOPByProjectByUserAllOperationCompleted = AddressOf Me.OnGetTOPByProjectByUserAllOperationCompleted
            End If
            Me.InvokeAsync("GetTOPByProjectByUserAll", New Object() {psUserGUID}, Me.GetTOPByProjectByUserAllOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTOPByProjectByUserAllOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTOPByProjectByUserAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTOPByProjectByUserAllCompleted(Me, New GetTOPByProjectByUserAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The element is named pstopGUID in this exact casing. XML element names are
        ''' case-sensitive, so the parameter's casing matters on the wire even though VB identifiers
        ''' are not case-sensitive.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteTOPItem", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteTOPItem(ByVal pstopGUID As String) As ReturnValue
            Dim results() As Object = Me.Invoke("DeleteTOPItem", New Object() {pstopGUID})
            ' The delete outcome is reported only through the returned ReturnValue, as with
            ' DeleteProjectToDoItem.
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub DeleteTOPItemAsync(ByVal pstopGUID As String)
            Me.DeleteTOPItemAsync(pstopGUID, Nothing)
        End Sub
        
        Public Overloads Sub DeleteTOPItemAsync(ByVal pstopGUID As String, ByVal userState As Object)
            If (Me.DeleteTOPItemOperationCompleted Is Nothing) Then
                Me.DeleteTOPItemOperationCompleted = AddressOf Me.OnDeleteTOPItemOperationCompleted
            End If
            Me.InvokeAsync("DeleteTOPItem", New Object() {pstopGUID}, Me.DeleteTOPItemOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteTOPItemOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteTOPItemCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteTOPItemCompleted(Me, New DeleteTOPItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends the same pstopGUID element as DeleteTOPItem but returns a deserialized
        ''' stTimeOnProject instead of a ReturnValue.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTOPData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTOPData(ByVal pstopGUID As String) As stTimeOnProject
            Dim results() As Object = Me.Invoke("GetTOPData", New Object() {pstopGUID})
            ' A missing or nil return element yields Nothing, so callers must check before reading
            ' fields.
            Return CType(results(0),stTimeOnProject)
        End Function
        
        Public Overloads Sub GetTOPDataAsync(ByVal pstopGUID As String)
            Me.GetTOPDataAsync(pstopGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetTOPDataAsync(ByVal pstopGUID As String, ByVal userState As Object)
            If (Me.GetTOPDataOperationCompleted Is Nothing) Then
                Me.GetTOPDataOperationCompleted = AddressOf Me.OnGetTOPDataOperationCompleted
            End If
            Me.InvokeAsync("GetTOPData", New Object() {pstopGUID}, Me.GetTOPDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTOPDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTOPDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTOPDataCompleted(Me, New GetTOPDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes projectGUID without a prefix, like GetProjectToDoListData, and returns a single
        ''' stProjectMileStone.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProjectMileStoneData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProjectMileStoneData(ByVal projectGUID As String) As stProjectMileStone
            Dim results() As Object = Me.Invoke("GetProjectMileStoneData", New Object() {projectGUID})
            Return CType(results(0),stProjectMileStone)
        End Function
        
        Public Overloads Sub GetProjectMileStoneDataAsync(ByVal projectGUID As String)
            Me.GetProjectMileStoneDataAsync(projectGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy setup as the other operations, using this operation's own callback field.
        ''' </summary>
        Public Overloads Sub GetProjectMileStoneDataAsync(ByVal projectGUID As String, ByVal userState As Object)
            If (Me.GetProjectMileStoneDataOperationCompleted Is Nothing) Then
                Me.GetProjectMileStoneDataOperationCompleted = AddressOf Me.OnGetProjectMileStoneDataOperationCompleted
            End If
            Me.InvokeAsync("GetProjectMileStoneData", New Object() {projectGUID}, Me.GetProjectMileStoneDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProjectMileStoneDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProjectMileStoneDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results carries the stProjectMileStone from the response when the call
                ' succeeded.
                RaiseEvent GetProjectMileStoneDataCompleted(Me, New GetProjectMileStoneDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The parameter is named psProject, and that name becomes the request element, even though
        ''' its type is stProjectMileStone.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertProjectMileStone", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertProjectMileStone(ByVal psProject As stProjectMileStone) As stProjectMileStone
            Dim results() As Object = Me.Invoke("InsertProjectMileStone", New Object() {psProject})
            ' A fresh stProjectMileStone built from the response is returned; the argument object
            ' is left as it was.
            Return CType(results(0),stProjectMileStone)
        End Function
        
        Public Overloads Sub InsertProjectMileStoneAsync(ByVal psProject As stProjectMileStone)
            Me.InsertProjectMileStoneAsync(psProject, Nothing)
        End Sub
        
        ''' <summary>
        ''' The insert's result reaches asynchronous callers only through the completion event
        ''' raised by the handler below.
        ''' </summary>
        Public Overloads Sub InsertProjectMileStoneAsync(ByVal psProject As stProjectMileStone, ByVal userState As Object)
            If (Me.InsertProjectMileStoneOperationCompleted Is Nothing) Then
                Me.InsertProjectMileStoneOperationCompleted = AddressOf Me.OnInsertProjectMileStoneOperationCompleted
            End If
            Me.InvokeAsync("InsertProjectMileStone", New Object() {psProject}, Me.InsertProjectMileStoneOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertProjectMileStoneOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertProjectMileStoneCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Last operation in this part; like the others, it raises its event on success,
                ' failure and cancellation alike, leaving the check of Error and Cancelled to the
                ' handlers.
                RaiseEvent InsertProjectMileStoneCompleted(Me, New InsertProjectMileStoneCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
