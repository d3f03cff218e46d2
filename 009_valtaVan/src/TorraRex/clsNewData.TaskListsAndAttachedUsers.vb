' Wraps the task-list and user-attachment operations of a SOAP web service as methods on the proxy
' class, and most operations come in a blocking form and an event-based asynchronous form. A
' blocking method puts its arguments into an object array in declared order, passes that array and
' the operation name to the inherited Invoke, and casts the first returned element to the result
' type. An asynchronous method caches a callback delegate in a per-operation field the first time
' it is used, then starts InvokeAsync with it. That callback later raises the outcome as the
' operation's Completed event. Apart from these cached delegates and the event handler lists, the
' operations share no state.
Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TorraRex
    
    Partial Public Class clsNewData
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Runs as the InvokeAsync callback for a GetTasksAllOpenByUser call. InvokeAsync passes
        ''' the outcome as an InvokeCompletedEventArgs typed as Object, and posts it through the
        ''' synchronization context that was current when the call began.
        ''' </summary>
        Private Sub OnGetTasksAllOpenByUserOperationCompleted(ByVal arg As Object)
            ' GetTasksAllOpenByUserCompletedEvent is the hidden delegate field that VB creates for
            ' the event, so Nothing means no handler is subscribed and the outcome is discarded,
            ' including any error.
            If (Not (Me.GetTasksAllOpenByUserCompletedEvent) Is Nothing) Then
                ' InvokeAsync gives its callback an InvokeCompletedEventArgs, so this cast holds
                ' for every callback wired up by this class.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed on unchanged, so the event is
                ' raised for failed and cancelled calls as well. A handler has to check Error and
                ' Cancelled before it relies on the results.
                RaiseEvent GetTasksAllOpenByUserCompleted(Me, New GetTasksAllOpenByUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTasksAllByUser", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTasksAllByUser(ByVal psUserGUID As String) As ReturnValue
            ' Invoke uses the string to find this class's method of that name and reads its SOAP
            ' attribute for the action and namespaces. It serializes the array positionally as the
            ' wrapped request elements, blocks until the reply arrives, and throws on a SOAP fault
            ' or a transport error. Renaming the method without changing this string breaks the
            ' lookup.
            Dim results() As Object = Me.Invoke("GetTasksAllByUser", New Object() {psUserGUID})
            ' In wrapped style the operation's return value is element 0 of the results array, and
            ' the cast gives the caller the typed ReturnValue.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetTasksAllByUserAsync(ByVal psUserGUID As String)
            ' Passing Nothing as userState allows several such calls to run at once, but
            ' CancelAsync then cannot pick out this particular call.
            Me.GetTasksAllByUserAsync(psUserGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetTasksAllByUserAsync(ByVal psUserGUID As String, ByVal userState As Object)
            ' The delegate is created on the first asynchronous call and kept in this field, so
            ' later calls reuse the same delegate instead of allocating a new one each time.
            If (Me.GetTasksAllByUserOperationCompleted Is Nothing) Then
                Me.GetTasksAllByUserOperationCompleted = AddressOf Me.OnGetTasksAllByUserOperationCompleted
            End If
            ' InvokeAsync returns immediately. When the reply, fault or cancellation arrives, it
            ' calls the cached delegate with the outcome and with this userState. A non-Nothing
            ' userState must differ from the userState of every call still outstanding on this
            ' proxy.
            Me.InvokeAsync("GetTasksAllByUser", New Object() {psUserGUID}, Me.GetTasksAllByUserOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTasksAllByUserOperationCompleted(ByVal arg As Object)
            ' Same subscription test as the other callbacks: if no handler is attached, the
            ' finished call produces no visible effect.
            If (Not (Me.GetTasksAllByUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw results array goes into the event args uncast, whereas the blocking
                ' GetTasksAllByUser casts element 0 itself.
                RaiseEvent GetTasksAllByUserCompleted(Me, New GetTasksAllByUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTasksAllOpenCustomerByUser", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTasksAllOpenCustomerByUser(ByVal psUserGUID As String) As ReturnValue
            ' Same request shape as GetTasksAllByUser, a single user GUID string; only the
            ' operation name and SOAP action differ.
            Dim results() As Object = Me.Invoke("GetTasksAllOpenCustomerByUser", New Object() {psUserGUID})
            ' Element 0 holds the single wrapped return value, which is cast to ReturnValue the
            ' same way as in every other ReturnValue operation here.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetTasksAllOpenCustomerByUserAsync(ByVal psUserGUID As String)
            ' Forwards with a Nothing userState, which gives up the ability to cancel this call
            ' individually.
            Me.GetTasksAllOpenCustomerByUserAsync(psUserGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetTasksAllOpenCustomerByUserAsync(ByVal psUserGUID As String, ByVal userState As Object)
            ' Lazy creation of the callback delegate; without this check a new delegate would be
            ' built on every call.
            If (Me.GetTasksAllOpenCustomerByUserOperationCompleted Is Nothing) Then
                Me.GetTasksAllOpenCustomerByUserOperationCompleted = AddressOf Me.OnGetTasksAllOpenCustomerByUserOperationCompleted
            End If
            ' The single user GUID is sent in the same position as in the blocking
            ' GetTasksAllOpenCustomerByUser, so both forms send the same request.
            Me.InvokeAsync("GetTasksAllOpenCustomerByUser", New Object() {psUserGUID}, Me.GetTasksAllOpenCustomerByUserOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTasksAllOpenCustomerByUserOperationCompleted(ByVal arg As Object)
            ' Skips building event args when no handler has subscribed to
            ' GetTasksAllOpenCustomerByUserCompleted.
            If (Not (Me.GetTasksAllOpenCustomerByUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event is raised on the context captured when InvokeAsync started, so a
                ' handler subscribed from a UI thread runs back on that thread.
                RaiseEvent GetTasksAllOpenCustomerByUserCompleted(Me, New GetTasksAllOpenCustomerByUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTasksAllOpen", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTasksAllOpen() As ReturnValue
            ' New Object(-1) {} is an empty array (upper bound -1), so the request contains the
            ' operation's wrapper element and no parameter elements.
            Dim results() As Object = Me.Invoke("GetTasksAllOpen", New Object(-1) {})
            ' No input goes into this request, so the service alone decides which tasks come back
            ' in the ReturnValue.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetTasksAllOpenAsync()
            ' Forwards to the overload below with a Nothing userState.
            Me.GetTasksAllOpenAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetTasksAllOpenAsync(ByVal userState As Object)
            ' The cached delegate is bound to this instance through Me, so one proxy object never
            ' shares callbacks with another.
            If (Me.GetTasksAllOpenOperationCompleted Is Nothing) Then
                Me.GetTasksAllOpenOperationCompleted = AddressOf Me.OnGetTasksAllOpenOperationCompleted
            End If
            ' Sends the same empty argument array as the blocking form, so both forms produce the
            ' same request.
            Me.InvokeAsync("GetTasksAllOpen", New Object(-1) {}, Me.GetTasksAllOpenOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTasksAllOpenOperationCompleted(ByVal arg As Object)
            ' If no handler is attached, the result is dropped, including any fault reported by
            ' the service.
            If (Not (Me.GetTasksAllOpenCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error is passed through rather than thrown, so a fault in an asynchronous call
                ' surfaces only through the event args.
                RaiseEvent GetTasksAllOpenCompleted(Me, New GetTasksAllOpenCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTasksAllOpen30", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTasksAllOpen30() As ReturnValue
            ' The request carries no arguments, so whatever selects this list is applied by the
            ' service and cannot be set by the caller.
            Dim results() As Object = Me.Invoke("GetTasksAllOpen30", New Object(-1) {})
            ' Element 0 of the wrapped reply is cast to ReturnValue; a reply whose first element
            ' is of another type makes this cast throw.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetTasksAllOpen30Async()
            ' Forwards with a Nothing userState.
            Me.GetTasksAllOpen30Async(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetTasksAllOpen30Async(ByVal userState As Object)
            ' Lazy creation of the cached callback delegate, as in the other asynchronous methods.
            If (Me.GetTasksAllOpen30OperationCompleted Is Nothing) Then
                Me.GetTasksAllOpen30OperationCompleted = AddressOf Me.OnGetTasksAllOpen30OperationCompleted
            End If
            ' Empty argument array, the same as in the blocking GetTasksAllOpen30.
            Me.InvokeAsync("GetTasksAllOpen30", New Object(-1) {}, Me.GetTasksAllOpen30OperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTasksAllOpen30OperationCompleted(ByVal arg As Object)
            ' The operation's outcome is discarded when GetTasksAllOpen30Completed has no
            ' subscribers.
            If (Not (Me.GetTasksAllOpen30CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Cancelled is passed through so that a handler can tell a call stopped by
                ' CancelAsync apart from one that finished.
                RaiseEvent GetTasksAllOpen30Completed(Me, New GetTasksAllOpen30CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTasksAllOpenUnAttached", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTasksAllOpenUnAttached() As ReturnValue
            ' Another parameterless request; it differs from GetTasksAllOpen only in the operation
            ' name that Invoke uses to find the SOAP attribute.
            Dim results() As Object = Me.Invoke("GetTasksAllOpenUnAttached", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetTasksAllOpenUnAttachedAsync()
            ' Forwards with a Nothing userState.
            Me.GetTasksAllOpenUnAttachedAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetTasksAllOpenUnAttachedAsync(ByVal userState As Object)
            ' The callback delegate is built once per proxy instance and then reused.
            If (Me.GetTasksAllOpenUnAttachedOperationCompleted Is Nothing) Then
                Me.GetTasksAllOpenUnAttachedOperationCompleted = AddressOf Me.OnGetTasksAllOpenUnAttachedOperationCompleted
            End If
            ' InvokeAsync returns before the request is sent and answered; the result arrives only
            ' through GetTasksAllOpenUnAttachedCompleted.
            Me.InvokeAsync("GetTasksAllOpenUnAttached", New Object(-1) {}, Me.GetTasksAllOpenUnAttachedOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTasksAllOpenUnAttachedOperationCompleted(ByVal arg As Object)
            ' No subscriber means no event args are built and the result is lost.
            If (Not (Me.GetTasksAllOpenUnAttachedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' UserState is passed back so that a handler serving several outstanding calls can
                ' tell which one finished.
                RaiseEvent GetTasksAllOpenUnAttachedCompleted(Me, New GetTasksAllOpenUnAttachedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTasksByUserAssigned", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTasksByUserAssigned(ByVal psUserGUID As String, ByVal psStatus As TaskListType) As ReturnValue
            ' psStatus is sent as the second wrapped element after the user GUID. The array order
            ' has to match the method's parameter order, or the values go into the wrong request
            ' elements.
            Dim results() As Object = Me.Invoke("GetTasksByUserAssigned", New Object() {psUserGUID, psStatus})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetTasksByUserAssignedAsync(ByVal psUserGUID As String, ByVal psStatus As TaskListType)
            ' Forwards both arguments unchanged with a Nothing userState.
            Me.GetTasksByUserAssignedAsync(psUserGUID, psStatus, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetTasksByUserAssignedAsync(ByVal psUserGUID As String, ByVal psStatus As TaskListType, ByVal userState As Object)
            ' Lazy creation of the cached callback delegate.
            If (Me.GetTasksByUserAssignedOperationCompleted Is Nothing) Then
                Me.GetTasksByUserAssignedOperationCompleted = AddressOf Me.OnGetTasksByUserAssignedOperationCompleted
            End If
            ' The argument array has the same order as in the blocking GetTasksByUserAssigned:
            ' user GUID, then status.
            Me.InvokeAsync("GetTasksByUserAssigned", New Object() {psUserGUID, psStatus}, Me.GetTasksByUserAssignedOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTasksByUserAssignedOperationCompleted(ByVal arg As Object)
            ' Skips raising the event when there is no handler for
            ' GetTasksByUserAssignedCompleted.
            If (Not (Me.GetTasksByUserAssignedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error, Cancelled and the raw Results are forwarded together, so a failure still
                ' reaches the handler instead of being thrown on the callback thread.
                RaiseEvent GetTasksByUserAssignedCompleted(Me, New GetTasksByUserAssignedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTasksByUserAssignedRemindToday", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTasksByUserAssignedRemindToday(ByVal psUserGUID As String) As ReturnValue
            ' The request carries only the user GUID; no date is sent from this side.
            Dim results() As Object = Me.Invoke("GetTasksByUserAssignedRemindToday", New Object() {psUserGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetTasksByUserAssignedRemindTodayAsync(ByVal psUserGUID As String)
            ' Forwards with a Nothing userState.
            Me.GetTasksByUserAssignedRemindTodayAsync(psUserGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetTasksByUserAssignedRemindTodayAsync(ByVal psUserGUID As String, ByVal userState As Object)
            ' Lazy creation of the cached callback delegate.
            If (Me.GetTasksByUserAssignedRemindTodayOperationCompleted Is Nothing) Then
                Me.GetTasksByUserAssignedRemindTodayOperationCompleted = AddressOf Me.OnGetTasksByUserAssignedRemindTodayOperationCompleted
            End If
            ' Sends the same single-element array as the blocking form.
            Me.InvokeAsync("GetTasksByUserAssignedRemindToday", New Object() {psUserGUID}, Me.GetTasksByUserAssignedRemindTodayOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTasksByUserAssignedRemindTodayOperationCompleted(ByVal arg As Object)
            ' An unsubscribed event means the completed call has no visible effect.
            If (Not (Me.GetTasksByUserAssignedRemindTodayCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised on the context captured at the start of the call, with the outcome fields
                ' copied from invokeArgs.
                RaiseEvent GetTasksByUserAssignedRemindTodayCompleted(Me, New GetTasksByUserAssignedRemindTodayCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GenerateUserAttachList", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GenerateUserAttachList(ByVal psTask As stAttachUserList) As ReturnValue
            ' The whole stAttachUserList value is serialized as the only request element, so its
            ' serializable members, not separate arguments, carry everything the service receives
            ' for this operation.
            Dim results() As Object = Me.Invoke("GenerateUserAttachList", New Object() {psTask})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GenerateUserAttachListAsync(ByVal psTask As stAttachUserList)
            ' Forwards the same stAttachUserList value with a Nothing userState.
            Me.GenerateUserAttachListAsync(psTask, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GenerateUserAttachListAsync(ByVal psTask As stAttachUserList, ByVal userState As Object)
            ' Lazy creation of the cached callback delegate.
            If (Me.GenerateUserAttachListOperationCompleted Is Nothing) Then
                Me.GenerateUserAttachListOperationCompleted = AddressOf Me.OnGenerateUserAttachListOperationCompleted
            End If
            ' psTask is serialized when InvokeAsync builds the request, so the caller should not
            ' change the object until the call has started.
            Me.InvokeAsync("GenerateUserAttachList", New Object() {psTask}, Me.GenerateUserAttachListOperationCompleted, userState)
        End Sub
        
        Private Sub OnGenerateUserAttachListOperationCompleted(ByVal arg As Object)
            ' If no handler is attached, the outcome of GenerateUserAttachList is discarded.
            If (Not (Me.GenerateUserAttachListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The handler receives the raw results and must check Error first, because a fault
                ' in this operation is not thrown to the caller.
                RaiseEvent GenerateUserAttachListCompleted(Me, New GenerateUserAttachListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUserListAttachedToTask", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserListAttachedToTask(ByVal psTaskGUID As String) As ReturnValue
            ' Keyed by task GUID, not user GUID. Both are plain strings, so passing one in place
            ' of the other compiles but asks the service about the wrong thing.
            Dim results() As Object = Me.Invoke("GetUserListAttachedToTask", New Object() {psTaskGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetUserListAttachedToTaskAsync(ByVal psTaskGUID As String)
            ' Forwards with a Nothing userState.
            Me.GetUserListAttachedToTaskAsync(psTaskGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetUserListAttachedToTaskAsync(ByVal psTaskGUID As String, ByVal userState As Object)
            ' Lazy creation of the cached callback delegate.
            If (Me.GetUserListAttachedToTaskOperationCompleted Is Nothing) Then
                Me.GetUserListAttachedToTaskOperationCompleted = AddressOf Me.OnGetUserListAttachedToTaskOperationCompleted
            End If
            ' One-element array holding the task GUID, the same as in the blocking
            ' GetUserListAttachedToTask.
            Me.InvokeAsync("GetUserListAttachedToTask", New Object() {psTaskGUID}, Me.GetUserListAttachedToTaskOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUserListAttachedToTaskOperationCompleted(ByVal arg As Object)
            ' With no subscriber, the result is dropped.
            If (Not (Me.GetUserListAttachedToTaskCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' UserState comes back unchanged, so a handler can match the reply to the task it
                ' asked about.
                RaiseEvent GetUserListAttachedToTaskCompleted(Me, New GetUserListAttachedToTaskCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/PostponeTask", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PostponeTask(ByVal psTaskGUID As String, ByVal psUserGUID As String, ByVal psDate As Date) As ReturnValue
            ' The three values are sent in the order task GUID, user GUID, date; the Date is
            ' serialized by XmlSerializer as an xs:dateTime element.
            Dim results() As Object = Me.Invoke("PostponeTask", New Object() {psTaskGUID, psUserGUID, psDate})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub PostponeTaskAsync(ByVal psTaskGUID As String, ByVal psUserGUID As String, ByVal psDate As Date)
            ' Forwards all three arguments with a Nothing userState.
            Me.PostponeTaskAsync(psTaskGUID, psUserGUID, psDate, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PostponeTaskAsync(ByVal psTaskGUID As String, ByVal psUserGUID As String, ByVal psDate As Date, ByVal userState As Object)
            ' Lazy creation of the cached callback delegate.
            If (Me.PostponeTaskOperationCompleted Is Nothing) Then
                Me.PostponeTaskOperationCompleted = AddressOf Me.OnPostponeTaskOperationCompleted
            End If
            ' The argument order task, user, date must match the blocking PostponeTask so that
            ' both forms send the same request.
            Me.InvokeAsync("PostponeTask", New Object() {psTaskGUID, psUserGUID, psDate}, Me.PostponeTaskOperationCompleted, userState)
        End Sub
        
        Private Sub OnPostponeTaskOperationCompleted(ByVal arg As Object)
            ' If nobody subscribed to PostponeTaskCompleted, the result is dropped, including a
            ' failure to postpone.
            If (Not (Me.PostponeTaskCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error is passed through instead of thrown, so a handler that ignores it will
                ' treat a failed postponement as successful.
                RaiseEvent PostponeTaskCompleted(Me, New PostponeTaskCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/PostponeTaskDueDateReminderDate", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PostponeTaskDueDateReminderDate(ByVal psTaskGUID As String, ByVal psDueDate As Date, ByVal psReminderDate As Date) As ReturnValue
            ' Both dates are sent exactly as given; nothing on this side checks how the reminder
            ' date relates to the due date.
            Dim results() As Object = Me.Invoke("PostponeTaskDueDateReminderDate", New Object() {psTaskGUID, psDueDate, psReminderDate})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub PostponeTaskDueDateReminderDateAsync(ByVal psTaskGUID As String, ByVal psDueDate As Date, ByVal psReminderDate As Date)
            ' Forwards the task GUID and both dates with a Nothing userState.
            Me.PostponeTaskDueDateReminderDateAsync(psTaskGUID, psDueDate, psReminderDate, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PostponeTaskDueDateReminderDateAsync(ByVal psTaskGUID As String, ByVal psDueDate As Date, ByVal psReminderDate As Date, ByVal userState As Object)
            ' Lazy creation of the cached callback delegate.
            If (Me.PostponeTaskDueDateReminderDateOperationCompleted Is Nothing) Then
                Me.PostponeTaskDueDateReminderDateOperationCompleted = AddressOf Me.OnPostponeTaskDueDateReminderDateOperationCompleted
            End If
            ' Due date comes before reminder date in the array, matching the parameter order.
            ' Swapping the two Date arguments compiles without complaint.
            Me.InvokeAsync("PostponeTaskDueDateReminderDate", New Object() {psTaskGUID, psDueDate, psReminderDate}, Me.PostponeTaskDueDateReminderDateOperationCompleted, userState)
        End Sub
        
        Private Sub OnPostponeTaskDueDateReminderDateOperationCompleted(ByVal arg As Object)
            ' Skips raising the event when there are no handlers.
            If (Not (Me.PostponeTaskDueDateReminderDateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw results, error, cancel flag and userState go to the handler unchanged.
                RaiseEvent PostponeTaskDueDateReminderDateCompleted(Me, New PostponeTaskDueDateReminderDateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteTask", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteTask(ByVal psTaskGUID As String) As ReturnValue
            ' DeleteTask returns a ReturnValue like the queries, so the caller learns the result
            ' from that value or from an exception thrown by Invoke.
            Dim results() As Object = Me.Invoke("DeleteTask", New Object() {psTaskGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DeleteTaskAsync(ByVal psTaskGUID As String)
            ' Forwards with a Nothing userState.
            Me.DeleteTaskAsync(psTaskGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteTaskAsync(ByVal psTaskGUID As String, ByVal userState As Object)
            ' Lazy creation of the cached callback delegate.
            If (Me.DeleteTaskOperationCompleted Is Nothing) Then
                Me.DeleteTaskOperationCompleted = AddressOf Me.OnDeleteTaskOperationCompleted
            End If
            ' The delete request is sent asynchronously; completion is reported only through
            ' DeleteTaskCompleted.
            Me.InvokeAsync("DeleteTask", New Object() {psTaskGUID}, Me.DeleteTaskOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteTaskOperationCompleted(ByVal arg As Object)
            ' With no subscriber, neither success nor failure of the delete is reported anywhere.
            If (Not (Me.DeleteTaskCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers must check Error, because a failed delete surfaces here and is not
                ' thrown to the caller.
                RaiseEvent DeleteTaskCompleted(Me, New DeleteTaskCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTasksAllOpenNoCustomer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTasksAllOpenNoCustomer() As ReturnValue
            ' Parameterless request like GetTasksAllOpen; the two differ only in the operation
            ' name that Invoke uses.
            Dim results() As Object = Me.Invoke("GetTasksAllOpenNoCustomer", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetTasksAllOpenNoCustomerAsync()
            ' Forwards with a Nothing userState.
            Me.GetTasksAllOpenNoCustomerAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetTasksAllOpenNoCustomerAsync(ByVal userState As Object)
            ' Lazy creation of the cached callback delegate.
            If (Me.GetTasksAllOpenNoCustomerOperationCompleted Is Nothing) Then
                Me.GetTasksAllOpenNoCustomerOperationCompleted = AddressOf Me.OnGetTasksAllOpenNoCustomerOperationCompleted
            End If
            ' Sends the same empty argument array as the blocking form.
            Me.InvokeAsync("GetTasksAllOpenNoCustomer", New Object(-1) {}, Me.GetTasksAllOpenNoCustomerOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTasksAllOpenNoCustomerOperationCompleted(ByVal arg As Object)
            ' No handler means the result is discarded.
            If (Not (Me.GetTasksAllOpenNoCustomerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised on the context captured when the call began, with the outcome copied
                ' unchanged.
                RaiseEvent GetTasksAllOpenNoCustomerCompleted(Me, New GetTasksAllOpenNoCustomerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTasksAllForEveryone", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTasksAllForEveryone() As ReturnValue
            ' No input is sent; the returned ReturnValue depends only on the service.
            Dim results() As Object = Me.Invoke("GetTasksAllForEveryone", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetTasksAllForEveryoneAsync()
            ' Forwards with a Nothing userState.
            Me.GetTasksAllForEveryoneAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetTasksAllForEveryoneAsync(ByVal userState As Object)
            ' Lazy creation of the cached callback delegate.
            If (Me.GetTasksAllForEveryoneOperationCompleted Is Nothing) Then
                Me.GetTasksAllForEveryoneOperationCompleted = AddressOf Me.OnGetTasksAllForEveryoneOperationCompleted
            End If
            ' Empty argument array, as in the blocking GetTasksAllForEveryone.
            Me.InvokeAsync("GetTasksAllForEveryone", New Object(-1) {}, Me.GetTasksAllForEveryoneOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTasksAllForEveryoneOperationCompleted(ByVal arg As Object)
            ' Skips raising the event when GetTasksAllForEveryoneCompleted has no handlers.
            If (Not (Me.GetTasksAllForEveryoneCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the raw results and the error and cancel state to the handler.
                RaiseEvent GetTasksAllForEveryoneCompleted(Me, New GetTasksAllForEveryoneCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetXRefData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetXRefData(ByVal psUserGUID As String, ByVal psTaskGUID As String) As stTasksUserXref
            ' Argument order here is user GUID, then task GUID, the reverse of
            ' IsUserAttachedToTask below.
            Dim results() As Object = Me.Invoke("GetXRefData", New Object() {psUserGUID, psTaskGUID})
            ' Unlike every other operation here, element 0 is cast to stTasksUserXref rather than
            ' ReturnValue, so callers get that type directly.
            Return CType(results(0),stTasksUserXref)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetXRefDataAsync(ByVal psUserGUID As String, ByVal psTaskGUID As String)
            ' Forwards in the same user-then-task order with a Nothing userState.
            Me.GetXRefDataAsync(psUserGUID, psTaskGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetXRefDataAsync(ByVal psUserGUID As String, ByVal psTaskGUID As String, ByVal userState As Object)
            ' Lazy creation of the cached callback delegate.
            If (Me.GetXRefDataOperationCompleted Is Nothing) Then
                Me.GetXRefDataOperationCompleted = AddressOf Me.OnGetXRefDataOperationCompleted
            End If
            ' The array keeps the user-then-task order of the blocking GetXRefData.
            Me.InvokeAsync("GetXRefData", New Object() {psUserGUID, psTaskGUID}, Me.GetXRefDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetXRefDataOperationCompleted(ByVal arg As Object)
            ' No subscriber means the cross-reference result is discarded.
            If (Not (Me.GetXRefDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw results array is passed on, and the stTasksUserXref value inside it has
                ' not yet been cast here.
                RaiseEvent GetXRefDataCompleted(Me, New GetXRefDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IsUserAttachedToTask", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsUserAttachedToTask(ByVal psTaskGUID As String, ByVal psUserGUID As String) As ReturnValue
            ' Task GUID comes first, then user GUID, as in PostponeTask but opposite to
            ' GetXRefData. Both are strings, so a swap is not caught when compiling.
            Dim results() As Object = Me.Invoke("IsUserAttachedToTask", New Object() {psTaskGUID, psUserGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub IsUserAttachedToTaskAsync(ByVal psTaskGUID As String, ByVal psUserGUID As String)
            ' Forwards in task-then-user order with a Nothing userState.
            Me.IsUserAttachedToTaskAsync(psTaskGUID, psUserGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub IsUserAttachedToTaskAsync(ByVal psTaskGUID As String, ByVal psUserGUID As String, ByVal userState As Object)
            ' Lazy creation of the cached callback delegate.
            If (Me.IsUserAttachedToTaskOperationCompleted Is Nothing) Then
                Me.IsUserAttachedToTaskOperationCompleted = AddressOf Me.OnIsUserAttachedToTaskOperationCompleted
            End If
            ' The array order task, user must stay the same as the parameter order for the request
            ' elements to line up.
            Me.InvokeAsync("IsUserAttachedToTask", New Object() {psTaskGUID, psUserGUID}, Me.IsUserAttachedToTaskOperationCompleted, userState)
        End Sub
        
        Private Sub OnIsUserAttachedToTaskOperationCompleted(ByVal arg As Object)
            ' If IsUserAttachedToTaskCompleted has no handler, the answer is dropped.
            If (Not (Me.IsUserAttachedToTaskCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The handler gets the raw results together with Error and Cancelled, and should
                ' check both before reading the answer.
                RaiseEvent IsUserAttachedToTaskCompleted(Me, New IsUserAttachedToTaskCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
