' Client-side proxy for a SOAP web service covering email sending, a query for contacts with bad
' data, and creating, updating, changing the status of, closing, fetching and listing problem
' reports. A blocking function packs its arguments into an object array, passes them with the
' operation name to the base class's Invoke, and casts the first returned element to the declared
' result type. The paired Async subs start the same request without blocking and pass a callback
' delegate that is cached in a per-operation field the first time it is needed. When a request
' finishes, the matching On…OperationCompleted handler copies the base class's
' InvokeCompletedEventArgs into an operation-specific args object and raises the completion event,
' but only when a handler is attached.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TorraRex
    
    Partial Public Class clsNewData
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Forwards to the five-argument overload with a Nothing user state, so the completion
        ''' event for this call reports UserState as Nothing and cannot be told apart from other
        ''' calls started the same way.
        ''' </summary>
        Public Overloads Sub SendEmailAsync(ByVal SendTo As String, ByVal Subject As String, ByVal Message As String, ByVal psSMTPCLIENT As String)
            Me.SendEmailAsync(SendTo, Subject, Message, psSMTPCLIENT, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the SendEmail operation without blocking. The four values travel in the array in
        ''' the same order as the parameters, because the request is built by pairing array elements
        ''' with parameters by position. The userState object is handed back unchanged in the
        ''' completion event, which is how a caller with several sends in flight finds out which one
        ''' finished.
        ''' </summary>
        Public Overloads Sub SendEmailAsync(ByVal SendTo As String, ByVal Subject As String, ByVal Message As String, ByVal psSMTPCLIENT As String, ByVal userState As Object)
            ' The callback delegate is created on the first asynchronous call and then reused, so
            ' later calls skip building a new delegate and all share the same instance.
            If (Me.SendEmailOperationCompleted Is Nothing) Then
                Me.SendEmailOperationCompleted = AddressOf Me.OnSendEmailOperationCompleted
            End If
            ' InvokeAsync returns at once. The base class sends the request and later calls the
            ' stored delegate through the synchronization context that was current when this line
            ' ran, so in a forms application the completion code runs back on the UI thread.
            Me.InvokeAsync("SendEmail", New Object() {SendTo, Subject, Message, psSMTPCLIENT}, Me.SendEmailOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the completion callback. Its argument is typed Object because InvokeAsync takes
        ''' a SendOrPostCallback, so it has to be cast to InvokeCompletedEventArgs before Results,
        ''' Error, Cancelled or UserState can be read.
        ''' </summary>
        Private Sub OnSendEmailOperationCompleted(ByVal arg As Object)
            ' Checks the event's hidden backing field. When nothing is subscribed, the outcome is
            ' discarded, including any Error from a failed send, and no event is raised.
            If (Not (Me.SendEmailCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A failed request reaches subscribers through the Error value passed here, not as
                ' an exception thrown by this handler, so subscribers must check it before using
                ' any result.
                RaiseEvent SendEmailCompleted(Me, New SendEmailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Document/literal wrapped binding: the request body is one element named after the
        ''' operation, in the request namespace, with one child per parameter in signature order,
        ''' and the first string is sent as the SOAPAction header.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SendEmailSpecial1", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendEmailSpecial1(ByVal SendTo() As Object, ByVal Subject As String, ByVal Message As String, ByVal psSMTPCLIENT As String, ByVal SendingEmailAdd As String) As ReturnValue
            ' Invoke blocks until the reply arrives and throws on a SOAP fault or a transport
            ' error. The SendTo array is serialized as a repeated list of elements inside the
            ' request, and the five values must stay in the same order as the parameter list.
            Dim results() As Object = Me.Invoke("SendEmailSpecial1", New Object() {SendTo, Subject, Message, psSMTPCLIENT, SendingEmailAdd})
            ' Element 0 of the results array holds the operation's return value. Out parameters
            ' would follow it, and this operation declares none.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as the user state. The completion handler still runs, but subscribers see
        ''' no token identifying this particular call.
        ''' </summary>
        Public Overloads Sub SendEmailSpecial1Async(ByVal SendTo() As Object, ByVal Subject As String, ByVal Message As String, ByVal psSMTPCLIENT As String, ByVal SendingEmailAdd As String)
            Me.SendEmailSpecial1Async(SendTo, Subject, Message, psSMTPCLIENT, SendingEmailAdd, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking form of SendEmailSpecial1. The argument array matches the blocking version
        ''' exactly, so a change to one parameter list has to be made in both places.
        ''' </summary>
        Public Overloads Sub SendEmailSpecial1Async(ByVal SendTo() As Object, ByVal Subject As String, ByVal Message As String, ByVal psSMTPCLIENT As String, ByVal SendingEmailAdd As String, ByVal userState As Object)
            ' The cached delegate is built once per proxy instance. Later calls reuse it, so
            ' subscribing or unsubscribing the event between calls has no effect on this field.
            If (Me.SendEmailSpecial1OperationCompleted Is Nothing) Then
                Me.SendEmailSpecial1OperationCompleted = AddressOf Me.OnSendEmailSpecial1OperationCompleted
            End If
            ' The operation name string has to match the blocking method carrying the SOAP
            ' attribute, because the base class looks up that method's binding by this name when
            ' it serializes the request.
            Me.InvokeAsync("SendEmailSpecial1", New Object() {SendTo, Subject, Message, psSMTPCLIENT, SendingEmailAdd}, Me.SendEmailSpecial1OperationCompleted, userState)
        End Sub
        
        Private Sub OnSendEmailSpecial1OperationCompleted(ByVal arg As Object)
            ' Nothing is raised when no handler is attached, so a caller that subscribes only
            ' after the request finishes never learns the outcome.
            If (Not (Me.SendEmailSpecial1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results here is the same object array the blocking call would index at 0. The
                ' args object built around it is what subscribers read.
                RaiseEvent SendEmailSpecial1Completed(Me, New SendEmailSpecial1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same binding shape as the other operations. This one identifies the sender by a user
        ''' GUID string rather than by an SMTP client setting.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SendEmailAsUser", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendEmailAsUser(ByVal SendTo As String, ByVal Subject As String, ByVal Message As String, ByVal psUserGUID As String) As ReturnValue
            ' The recipient is a single string here, unlike the array taken by SendEmailSpecial1.
            ' The GUID is sent as text, and no format check happens on this side.
            Dim results() As Object = Me.Invoke("SendEmailAsUser", New Object() {SendTo, Subject, Message, psUserGUID})
            ' The server's reply is deserialized into a ReturnValue and taken from element 0.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Shortcut overload that leaves the user state as Nothing.
        ''' </summary>
        Public Overloads Sub SendEmailAsUserAsync(ByVal SendTo As String, ByVal Subject As String, ByVal Message As String, ByVal psUserGUID As String)
            Me.SendEmailAsUserAsync(SendTo, Subject, Message, psUserGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Arguments follow the same order as SendEmailAsUser. The completion arrives through
        ''' SendEmailAsUserCompleted, not through a return value.
        ''' </summary>
        Public Overloads Sub SendEmailAsUserAsync(ByVal SendTo As String, ByVal Subject As String, ByVal Message As String, ByVal psUserGUID As String, ByVal userState As Object)
            If (Me.SendEmailAsUserOperationCompleted Is Nothing) Then
                Me.SendEmailAsUserOperationCompleted = AddressOf Me.OnSendEmailAsUserOperationCompleted
            End If
            ' The completion delegate stored in the field above is the one InvokeAsync calls when
            ' the request ends, whether it succeeded, failed or was cancelled.
            Me.InvokeAsync("SendEmailAsUser", New Object() {SendTo, Subject, Message, psUserGUID}, Me.SendEmailAsUserOperationCompleted, userState)
        End Sub
        
        Private Sub OnSendEmailAsUserOperationCompleted(ByVal arg As Object)
            If (Not (Me.SendEmailAsUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Cancelled and Error are passed through as received, so subscribers must check
                ' both before trusting the result carried in the args.
                RaiseEvent SendEmailAsUserCompleted(Me, New SendEmailAsUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Operation with no input. Its request element is empty apart from the wrapper.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetContactsWithBadData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetContactsWithBadData() As ReturnValue
            ' New Object(-1) {} declares an array whose upper bound is -1, so it has zero
            ' elements, which matches the empty parameter list of this method.
            Dim results() As Object = Me.Invoke("GetContactsWithBadData", New Object(-1) {})
            ' The single return value arrives at index 0 even though no arguments were sent.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' No arguments besides the user state, which is Nothing here.
        ''' </summary>
        Public Overloads Sub GetContactsWithBadDataAsync()
            Me.GetContactsWithBadDataAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetContactsWithBadDataAsync(ByVal userState As Object)
            If (Me.GetContactsWithBadDataOperationCompleted Is Nothing) Then
                Me.GetContactsWithBadDataOperationCompleted = AddressOf Me.OnGetContactsWithBadDataOperationCompleted
            End If
            ' Uses the same empty argument array as the blocking call, because an asynchronous
            ' request has to be built the same way as its synchronous counterpart.
            Me.InvokeAsync("GetContactsWithBadData", New Object(-1) {}, Me.GetContactsWithBadDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetContactsWithBadDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetContactsWithBadDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The args type is specific to this operation, so subscribers to other completion
                ' events never receive this result.
                RaiseEvent GetContactsWithBadDataCompleted(Me, New GetContactsWithBadDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The _V2 suffix names a separate server operation with its own SOAP action. Choosing this
        ''' method or InsertProblemReport selects which server method runs, and nothing on this side
        ''' converts between them.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertProblemReport_V2", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertProblemReport_V2(ByVal psPRData As stProblemReport) As stProblemReport
            ' The whole stProblemReport is serialized into the request, and the reply is
            ' deserialized into a new object. The caller's psPRData instance is not updated in
            ' place, so any values filled in by the server are only in the returned object.
            Dim results() As Object = Me.Invoke("InsertProblemReport_V2", New Object() {psPRData})
            ' The returned report is cast from element 0. Callers should use this object rather
            ' than the one they passed in.
            Return CType(results(0),stProblemReport)
        End Function
        
        ''' <summary>
        ''' Shortcut that starts the insert with no user state.
        ''' </summary>
        Public Overloads Sub InsertProblemReport_V2Async(ByVal psPRData As stProblemReport)
            Me.InsertProblemReport_V2Async(psPRData, Nothing)
        End Sub
        
        ''' <summary>
        ''' Passing a distinct userState per report lets a caller that submits several reports match
        ''' each completion to its report.
        ''' </summary>
        Public Overloads Sub InsertProblemReport_V2Async(ByVal psPRData As stProblemReport, ByVal userState As Object)
            If (Me.InsertProblemReport_V2OperationCompleted Is Nothing) Then
                Me.InsertProblemReport_V2OperationCompleted = AddressOf Me.OnInsertProblemReport_V2OperationCompleted
            End If
            ' psPRData is read when the request is serialized. Changing the object before then
            ' could change what gets sent.
            Me.InvokeAsync("InsertProblemReport_V2", New Object() {psPRData}, Me.InsertProblemReport_V2OperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertProblemReport_V2OperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertProblemReport_V2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertProblemReport_V2Completed(Me, New InsertProblemReport_V2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Non-V2 insert, bound to its own SOAP action. It takes and returns the same
        ''' stProblemReport type as the V2 form.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertProblemReport", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertProblemReport(ByVal psPRData As stProblemReport) As stProblemReport
            ' Blocks for the round trip and throws on a fault. No retry happens here, so a caller
            ' that retries after a timeout may end up with a second report if the first one was
            ' stored.
            Dim results() As Object = Me.Invoke("InsertProblemReport", New Object() {psPRData})
            Return CType(results(0),stProblemReport)
        End Function
        
        Public Overloads Sub InsertProblemReportAsync(ByVal psPRData As stProblemReport)
            Me.InsertProblemReportAsync(psPRData, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same argument array as the blocking insert. The result is delivered later through
        ''' InsertProblemReportCompleted.
        ''' </summary>
        Public Overloads Sub InsertProblemReportAsync(ByVal psPRData As stProblemReport, ByVal userState As Object)
            If (Me.InsertProblemReportOperationCompleted Is Nothing) Then
                Me.InsertProblemReportOperationCompleted = AddressOf Me.OnInsertProblemReportOperationCompleted
            End If
            Me.InvokeAsync("InsertProblemReport", New Object() {psPRData}, Me.InsertProblemReportOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertProblemReportOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertProblemReportCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised on the thread chosen by the synchronization context captured when
                ' InsertProblemReportAsync was called.
                RaiseEvent InsertProblemReportCompleted(Me, New InsertProblemReportCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Update sends the full report object rather than separate changed fields, so whatever the
        ''' object holds at call time is what goes to the server.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateProblemReport", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateProblemReport(ByVal psPRData As stProblemReport) As stProblemReport
            ' The report passes by position as the only element of the argument array.
            Dim results() As Object = Me.Invoke("UpdateProblemReport", New Object() {psPRData})
            ' The server's version of the report comes back as a new instance from element 0.
            Return CType(results(0),stProblemReport)
        End Function
        
        Public Overloads Sub UpdateProblemReportAsync(ByVal psPRData As stProblemReport)
            Me.UpdateProblemReportAsync(psPRData, Nothing)
        End Sub
        
        ''' <summary>
        ''' Like the insert, psPRData is serialized when the request is built, not when this sub is
        ''' entered.
        ''' </summary>
        Public Overloads Sub UpdateProblemReportAsync(ByVal psPRData As stProblemReport, ByVal userState As Object)
            If (Me.UpdateProblemReportOperationCompleted Is Nothing) Then
                Me.UpdateProblemReportOperationCompleted = AddressOf Me.OnUpdateProblemReportOperationCompleted
            End If
            Me.InvokeAsync("UpdateProblemReport", New Object() {psPRData}, Me.UpdateProblemReportOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateProblemReportOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateProblemReportCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateProblemReportCompleted(Me, New UpdateProblemReportCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' V2 update, bound to a different SOAP action from UpdateProblemReport but with the same
        ''' parameter and return types.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateProblemReport_V2", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateProblemReport_V2(ByVal psPRData As stProblemReport) As stProblemReport
            ' Only the operation name differs from the non-V2 update, so a mistyped name here
            ' would send the call to a different server method.
            Dim results() As Object = Me.Invoke("UpdateProblemReport_V2", New Object() {psPRData})
            Return CType(results(0),stProblemReport)
        End Function
        
        Public Overloads Sub UpdateProblemReport_V2Async(ByVal psPRData As stProblemReport)
            Me.UpdateProblemReport_V2Async(psPRData, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking V2 update. Its own cached delegate keeps its completions separate from
        ''' those of the non-V2 update.
        ''' </summary>
        Public Overloads Sub UpdateProblemReport_V2Async(ByVal psPRData As stProblemReport, ByVal userState As Object)
            If (Me.UpdateProblemReport_V2OperationCompleted Is Nothing) Then
                Me.UpdateProblemReport_V2OperationCompleted = AddressOf Me.OnUpdateProblemReport_V2OperationCompleted
            End If
            Me.InvokeAsync("UpdateProblemReport_V2", New Object() {psPRData}, Me.UpdateProblemReport_V2OperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateProblemReport_V2OperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateProblemReport_V2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateProblemReport_V2Completed(Me, New UpdateProblemReport_V2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Changes only the status of one report. psStatus is sent as a plain integer, and its
        ''' meaning is decided by the server.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateProblemReportStatus_V2", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateProblemReportStatus_V2(ByVal psPRGUID As String, ByVal psStatus As Integer, ByVal psUserGUID As String) As ReturnValue
            ' The order is report GUID, status, then user GUID. Because pairing is by position,
            ' swapping the two GUID strings would still compile but would send the wrong values.
            Dim results() As Object = Me.Invoke("UpdateProblemReportStatus_V2", New Object() {psPRGUID, psStatus, psUserGUID})
            ' The outcome is a ReturnValue, not the updated report, so a caller that needs the new
            ' state must fetch it with GetPRData or GetPRData_V2.
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub UpdateProblemReportStatus_V2Async(ByVal psPRGUID As String, ByVal psStatus As Integer, ByVal psUserGUID As String)
            Me.UpdateProblemReportStatus_V2Async(psPRGUID, psStatus, psUserGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The three values plus the user state follow the same order as the blocking form.
        ''' </summary>
        Public Overloads Sub UpdateProblemReportStatus_V2Async(ByVal psPRGUID As String, ByVal psStatus As Integer, ByVal psUserGUID As String, ByVal userState As Object)
            If (Me.UpdateProblemReportStatus_V2OperationCompleted Is Nothing) Then
                Me.UpdateProblemReportStatus_V2OperationCompleted = AddressOf Me.OnUpdateProblemReportStatus_V2OperationCompleted
            End If
            ' Each operation keeps its own completion field, so status changes and full updates
            ' running at the same time raise separate events.
            Me.InvokeAsync("UpdateProblemReportStatus_V2", New Object() {psPRGUID, psStatus, psUserGUID}, Me.UpdateProblemReportStatus_V2OperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateProblemReportStatus_V2OperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateProblemReportStatus_V2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateProblemReportStatus_V2Completed(Me, New UpdateProblemReportStatus_V2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Status-only change with no user GUID. This is the only difference from
        ''' UpdateProblemReportStatus_V2.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateProblemReportStatus", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateProblemReportStatus(ByVal psPRGUID As String, ByVal psStatus As Integer) As ReturnValue
            ' Two arguments, in the order report GUID then status.
            Dim results() As Object = Me.Invoke("UpdateProblemReportStatus", New Object() {psPRGUID, psStatus})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub UpdateProblemReportStatusAsync(ByVal psPRGUID As String, ByVal psStatus As Integer)
            Me.UpdateProblemReportStatusAsync(psPRGUID, psStatus, Nothing)
        End Sub
        
        ''' <summary>
        ''' The result is reported through UpdateProblemReportStatusCompleted with the given
        ''' userState.
        ''' </summary>
        Public Overloads Sub UpdateProblemReportStatusAsync(ByVal psPRGUID As String, ByVal psStatus As Integer, ByVal userState As Object)
            If (Me.UpdateProblemReportStatusOperationCompleted Is Nothing) Then
                Me.UpdateProblemReportStatusOperationCompleted = AddressOf Me.OnUpdateProblemReportStatusOperationCompleted
            End If
            Me.InvokeAsync("UpdateProblemReportStatus", New Object() {psPRGUID, psStatus}, Me.UpdateProblemReportStatusOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateProblemReportStatusOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateProblemReportStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateProblemReportStatusCompleted(Me, New UpdateProblemReportStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Closes a report identified by its GUID on behalf of the given user GUID. Both are sent
        ''' as strings.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CloseProblemReport", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CloseProblemReport(ByVal psGUID As String, ByVal psUserGUID As String) As ReturnValue
            ' psGUID goes first and psUserGUID second, as the server's wrapped parameters expect
            ' by position.
            Dim results() As Object = Me.Invoke("CloseProblemReport", New Object() {psGUID, psUserGUID})
            ' The server's answer comes back as a ReturnValue from element 0, not as the closed
            ' report.
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub CloseProblemReportAsync(ByVal psGUID As String, ByVal psUserGUID As String)
            Me.CloseProblemReportAsync(psGUID, psUserGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The close request is started without blocking. Failures appear later in the Error value
        ''' of CloseProblemReportCompleted.
        ''' </summary>
        Public Overloads Sub CloseProblemReportAsync(ByVal psGUID As String, ByVal psUserGUID As String, ByVal userState As Object)
            If (Me.CloseProblemReportOperationCompleted Is Nothing) Then
                Me.CloseProblemReportOperationCompleted = AddressOf Me.OnCloseProblemReportOperationCompleted
            End If
            Me.InvokeAsync("CloseProblemReport", New Object() {psGUID, psUserGUID}, Me.CloseProblemReportOperationCompleted, userState)
        End Sub
        
        Private Sub OnCloseProblemReportOperationCompleted(ByVal arg As Object)
            If (Not (Me.CloseProblemReportCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CloseProblemReportCompleted(Me, New CloseProblemReportCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Fetches one report by GUID through the V2 server operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPRData_V2", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPRData_V2(ByVal psPrGUID As String) As stProblemReport
            ' The GUID is the only argument. No check that it is a valid GUID happens on this
            ' side.
            Dim results() As Object = Me.Invoke("GetPRData_V2", New Object() {psPrGUID})
            ' The report is deserialized from element 0 and returned.
            Return CType(results(0),stProblemReport)
        End Function
        
        Public Overloads Sub GetPRData_V2Async(ByVal psPrGUID As String)
            Me.GetPRData_V2Async(psPrGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking fetch. The report reaches subscribers inside
        ''' GetPRData_V2CompletedEventArgs.
        ''' </summary>
        Public Overloads Sub GetPRData_V2Async(ByVal psPrGUID As String, ByVal userState As Object)
            If (Me.GetPRData_V2OperationCompleted Is Nothing) Then
                Me.GetPRData_V2OperationCompleted = AddressOf Me.OnGetPRData_V2OperationCompleted
            End If
            Me.InvokeAsync("GetPRData_V2", New Object() {psPrGUID}, Me.GetPRData_V2OperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPRData_V2OperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPRData_V2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPRData_V2Completed(Me, New GetPRData_V2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Fetch by GUID through the non-V2 server operation, with the same signature as
        ''' GetPRData_V2.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPRData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPRData(ByVal psPrGUID As String) As stProblemReport
            ' Blocks until the report arrives or a fault is thrown.
            Dim results() As Object = Me.Invoke("GetPRData", New Object() {psPrGUID})
            Return CType(results(0),stProblemReport)
        End Function
        
        Public Overloads Sub GetPRDataAsync(ByVal psPrGUID As String)
            Me.GetPRDataAsync(psPrGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same single-argument array as the blocking fetch, plus the user state.
        ''' </summary>
        Public Overloads Sub GetPRDataAsync(ByVal psPrGUID As String, ByVal userState As Object)
            If (Me.GetPRDataOperationCompleted Is Nothing) Then
                Me.GetPRDataOperationCompleted = AddressOf Me.OnGetPRDataOperationCompleted
            End If
            Me.InvokeAsync("GetPRData", New Object() {psPrGUID}, Me.GetPRDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPRDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPRDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPRDataCompleted(Me, New GetPRDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Looks up a report by its number instead of its GUID. The number is a Long, so it is sent
        ''' as a 64-bit integer.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPRDataByPRNum", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPRDataByPRNum(ByVal psPrNum As Long) As stProblemReport
            ' The boxed Long is serialized as the only parameter.
            Dim results() As Object = Me.Invoke("GetPRDataByPRNum", New Object() {psPrNum})
            Return CType(results(0),stProblemReport)
        End Function
        
        Public Overloads Sub GetPRDataByPRNumAsync(ByVal psPrNum As Long)
            Me.GetPRDataByPRNumAsync(psPrNum, Nothing)
        End Sub
        
        ''' <summary>
        ''' The numeric argument is boxed into the object array in the same way as for the blocking
        ''' call.
        ''' </summary>
        Public Overloads Sub GetPRDataByPRNumAsync(ByVal psPrNum As Long, ByVal userState As Object)
            If (Me.GetPRDataByPRNumOperationCompleted Is Nothing) Then
                Me.GetPRDataByPRNumOperationCompleted = AddressOf Me.OnGetPRDataByPRNumOperationCompleted
            End If
            Me.InvokeAsync("GetPRDataByPRNum", New Object() {psPrNum}, Me.GetPRDataByPRNumOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPRDataByPRNumOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPRDataByPRNumCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPRDataByPRNumCompleted(Me, New GetPRDataByPRNumCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Lists problem reports for one user, identified by GUID. The list comes back wrapped in a
        ''' ReturnValue rather than as a typed collection.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProblemReportListAllUser", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProblemReportListAllUser(ByVal psUserGUID As String) As ReturnValue
            ' The user GUID is the single argument.
            Dim results() As Object = Me.Invoke("GetProblemReportListAllUser", New Object() {psUserGUID})
            ' The caller has to read the list out of the ReturnValue taken from element 0.
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetProblemReportListAllUserAsync(ByVal psUserGUID As String)
            Me.GetProblemReportListAllUserAsync(psUserGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The list arrives later through GetProblemReportListAllUserCompleted.
        ''' </summary>
        Public Overloads Sub GetProblemReportListAllUserAsync(ByVal psUserGUID As String, ByVal userState As Object)
            If (Me.GetProblemReportListAllUserOperationCompleted Is Nothing) Then
                Me.GetProblemReportListAllUserOperationCompleted = AddressOf Me.OnGetProblemReportListAllUserOperationCompleted
            End If
            Me.InvokeAsync("GetProblemReportListAllUser", New Object() {psUserGUID}, Me.GetProblemReportListAllUserOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProblemReportListAllUserOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProblemReportListAllUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProblemReportListAllUserCompleted(Me, New GetProblemReportListAllUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape as the all-user listing but a different server operation, so the server
        ''' decides which reports count as needing testing.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProblemReportListNeedsTestingByUser", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProblemReportListNeedsTestingByUser(ByVal psUserGUID As String) As ReturnValue
            ' A single user GUID argument, sent by position.
            Dim results() As Object = Me.Invoke("GetProblemReportListNeedsTestingByUser", New Object() {psUserGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetProblemReportListNeedsTestingByUserAsync(ByVal psUserGUID As String)
            Me.GetProblemReportListNeedsTestingByUserAsync(psUserGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The non-blocking form shares nothing with the all-user listing except the base class,
        ''' because each keeps its own delegate field.
        ''' </summary>
        Public Overloads Sub GetProblemReportListNeedsTestingByUserAsync(ByVal psUserGUID As String, ByVal userState As Object)
            If (Me.GetProblemReportListNeedsTestingByUserOperationCompleted Is Nothing) Then
                Me.GetProblemReportListNeedsTestingByUserOperationCompleted = AddressOf Me.OnGetProblemReportListNeedsTestingByUserOperationCompleted
            End If
            Me.InvokeAsync("GetProblemReportListNeedsTestingByUser", New Object() {psUserGUID}, Me.GetProblemReportListNeedsTestingByUserOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProblemReportListNeedsTestingByUserOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProblemReportListNeedsTestingByUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProblemReportListNeedsTestingByUserCompleted(Me, New GetProblemReportListNeedsTestingByUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Lists reports for one project, identified by a GUID string, and returns them in a
        ''' ReturnValue.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProblemReportListAllProject", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProblemReportListAllProject(ByVal psProjectGUID As String) As ReturnValue
            ' The project GUID is the only argument.
            Dim results() As Object = Me.Invoke("GetProblemReportListAllProject", New Object() {psProjectGUID})
            ' As with the other listings, the result from element 0 is a ReturnValue that callers
            ' have to unpack.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Starts the project listing with no user state.
        ''' </summary>
        Public Overloads Sub GetProblemReportListAllProjectAsync(ByVal psProjectGUID As String)
            Me.GetProblemReportListAllProjectAsync(psProjectGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same delegate caching as the other operations. The first call stores the completion
        ''' callback in the field and later calls reuse it.
        ''' </summary>
        Public Overloads Sub GetProblemReportListAllProjectAsync(ByVal psProjectGUID As String, ByVal userState As Object)
            If (Me.GetProblemReportListAllProjectOperationCompleted Is Nothing) Then
                Me.GetProblemReportListAllProjectOperationCompleted = AddressOf Me.OnGetProblemReportListAllProjectOperationCompleted
            End If
            ' The request is sent without blocking, and
            ' OnGetProblemReportListAllProjectOperationCompleted receives the outcome when it
            ' ends.
            Me.InvokeAsync("GetProblemReportListAllProject", New Object() {psProjectGUID}, Me.GetProblemReportListAllProjectOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
