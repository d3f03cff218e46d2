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
        ''' Completion callback passed to InvokeAsync for DeleteCompanyInformation. Like each
        ''' On...OperationCompleted method in this class, it turns the base class's generic
        ''' completion data into that operation's own event and arguments type.
        ''' </summary>
        Private Sub OnDeleteCompanyInformationOperationCompleted(ByVal arg As Object)
            ' CompletedEvent is the backing delegate field Visual Basic creates for the event.
            ' When no handler is attached, the result and any error of the finished call are
            ' dropped without notice.
            If (Not (Me.DeleteCompanyInformationCompletedEvent) Is Nothing) Then
                ' The cast holds because the base class always hands this callback an
                ' InvokeCompletedEventArgs.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed through unchanged, so the
                ' handler sees the same outcome the base class recorded. A failed call arrives
                ' here with Error set instead of being thrown to the code that started it.
                RaiseEvent DeleteCompanyInformationCompleted(Me, New DeleteCompanyInformationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertAutocadProduct", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertAutocadProduct(ByVal psCompanyInfo As stAutocadProduct) As stAutocadProduct
            ' The string passed to Invoke must stay equal to this method's own name. The base
            ' class finds the SOAP attribute and parameter metadata by looking up the method with
            ' that name, so renaming one without the other makes every call fail. The object array
            ' must list the arguments in the order they are declared.
            Dim results() As Object = Me.Invoke("InsertAutocadProduct", New Object() {psCompanyInfo})
            ' With a wrapped literal response the return value sits at index 0 of results. A SOAP
            ' fault from the service is thrown by Invoke as a SoapException before this line runs,
            ' so a failure never reaches the cast.
            Return CType(results(0),stAutocadProduct)
        End Function
        
        '''<remarks/>
        Public Overloads Sub InsertAutocadProductAsync(ByVal psCompanyInfo As stAutocadProduct)
            ' Passing Nothing as userState leaves handlers no state to tell several pending calls
            ' of this operation apart.
            Me.InsertAutocadProductAsync(psCompanyInfo, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub InsertAutocadProductAsync(ByVal psCompanyInfo As stAutocadProduct, ByVal userState As Object)
            ' The completion delegate is built on the first asynchronous call and reused by every
            ' later call of this operation, so all of them report through the same handler on this
            ' instance.
            If (Me.InsertAutocadProductOperationCompleted Is Nothing) Then
                ' Keeping the delegate in a field ties it to this client instance. Another
                ' clsNewData object builds and keeps its own, and its
                ' InsertAutocadProductCompleted event fires only for calls started on that object.
                Me.InsertAutocadProductOperationCompleted = AddressOf Me.OnInsertAutocadProductOperationCompleted
            End If
            ' InvokeAsync returns at once. The outcome, including any exception, arrives only
            ' through the completion callback and is never thrown to this caller. userState is
            ' handed back in the completion arguments so handlers can tell overlapping calls
            ' apart.
            Me.InvokeAsync("InsertAutocadProduct", New Object() {psCompanyInfo}, Me.InsertAutocadProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback handed to InvokeAsync for InsertAutocadProduct. The base class
        ''' delivers it through the AsyncOperation created when the call started. In a Windows Forms
        ''' or WPF program, InsertAutocadProductCompleted handlers therefore run on the thread that
        ''' called InsertAutocadProductAsync and can update controls without marshalling.
        ''' </summary>
        Private Sub OnInsertAutocadProductOperationCompleted(ByVal arg As Object)
            ' The subscriber test comes before the arguments object is built, so a call with no
            ' listener allocates nothing here.
            If (Not (Me.InsertAutocadProductCompletedEvent) Is Nothing) Then
                ' arg is typed Object because InvokeAsync takes a SendOrPostCallback, whose single
                ' parameter is Object.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A handler should test Error and Cancelled before it reads the inserted record,
                ' because a failed or cancelled call has no reply to read.
                RaiseEvent InsertAutocadProductCompleted(Me, New InsertAutocadProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateAutocadProduct", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateAutocadProduct(ByVal psCompanyInfo As stAutocadProduct) As stAutocadProduct
            ' The argument is serialized into the request. Any change the service makes comes back
            ' only in the returned object, so callers that need the stored state must use the
            ' return value.
            Dim results() As Object = Me.Invoke("UpdateAutocadProduct", New Object() {psCompanyInfo})
            ' Index 0 is the only slot that a wrapped reply with one return value fills. If the
            ' operation gained an out or ByRef parameter, its value would follow at index 1, so a
            ' change to the signature means reading more indexes here.
            Return CType(results(0),stAutocadProduct)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateAutocadProductAsync(ByVal psCompanyInfo As stAutocadProduct)
            ' The base class keys pending asynchronous calls by their userState. With Nothing
            ' passed here, a second call on this client that also uses Nothing is refused with an
            ' ArgumentException while this one is still pending. Overlapping updates need the
            ' two-argument form with distinct states.
            Me.UpdateAutocadProductAsync(psCompanyInfo, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateAutocadProductAsync(ByVal psCompanyInfo As stAutocadProduct, ByVal userState As Object)
            ' Only the delegate field is tested, not whether anyone listens to
            ' UpdateAutocadProductCompleted. The request is sent either way, and the callback
            ' discards a reply that nobody hears.
            If (Me.UpdateAutocadProductOperationCompleted Is Nothing) Then
                Me.UpdateAutocadProductOperationCompleted = AddressOf Me.OnUpdateAutocadProductOperationCompleted
            End If
            ' Passing the synchronous operation's name makes both forms use the SOAP attribute on
            ' UpdateAutocadProduct. The asynchronous request is therefore identical on the wire,
            ' and only the way the reply is delivered differs.
            Me.InvokeAsync("UpdateAutocadProduct", New Object() {psCompanyInfo}, Me.UpdateAutocadProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for UpdateAutocadProductAsync. It runs once for each call that was
        ''' started, whether the service answered, the request failed or the call was cancelled. The
        ''' Cancelled flag is how a handler tells the last case apart.
        ''' </summary>
        Private Sub OnUpdateAutocadProductOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateAutocadProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The record a handler receives is built from the reply. It is a new object,
                ' separate from the one passed to UpdateAutocadProductAsync, which keeps the
                ' caller's values.
                RaiseEvent UpdateAutocadProductCompleted(Me, New UpdateAutocadProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetAutocadProduct", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAutocadProduct(ByVal psAccountFlagGUID As String) As stAutocadProduct
            ' The key travels as a plain string. The client does no GUID format check, so a
            ' malformed or empty value is sent to the service as it stands.
            Dim results() As Object = Me.Invoke("GetAutocadProduct", New Object() {psAccountFlagGUID})
            ' Invoke blocks the calling thread until the reply arrives or the Timeout property
            ' runs out. A timeout surfaces as a WebException from Invoke, so this cast is reached
            ' only when a reply was received.
            Return CType(results(0),stAutocadProduct)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetAutocadProductAsync(ByVal psAccountFlagGUID As String)
            ' Example: calling GetAutocadProductAsync("k1") and then GetAutocadProductAsync("k2")
            ' before the first returns puts two calls under the same Nothing state, and the base
            ' class refuses the second. GetAutocadProductAsync("k1", 1) and
            ' GetAutocadProductAsync("k2", 2) are both accepted, and each completion event carries
            ' 1 or 2 back.
            Me.GetAutocadProductAsync(psAccountFlagGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetAutocadProductAsync(ByVal psAccountFlagGUID As String, ByVal userState As Object)
            If (Me.GetAutocadProductOperationCompleted Is Nothing) Then
                Me.GetAutocadProductOperationCompleted = AddressOf Me.OnGetAutocadProductOperationCompleted
            End If
            ' Replies need not come back in call order. With several reads pending, the completion
            ' events can arrive in any order, and UserState is the only link from a result to the
            ' key that asked for it.
            Me.InvokeAsync("GetAutocadProduct", New Object() {psAccountFlagGUID}, Me.GetAutocadProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Callback for GetAutocadProductAsync. The event arguments are built only from Results,
        ''' Error, Cancelled and UserState, so the requested key is not among them. A handler that
        ''' needs the key must have put it into userState.
        ''' </summary>
        Private Sub OnGetAutocadProductOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAutocadProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAutocadProductCompleted(Me, New GetAutocadProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetAutocadProductAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAutocadProductAll() As ReturnValue
            ' New Object(-1) {} is an empty array: Visual Basic reads -1 as the upper bound,
            ' giving 0 elements. This matches an operation that takes no parameters, while New
            ' Object() {x} gives the 1 element used by the other calls.
            Dim results() As Object = Me.Invoke("GetAutocadProductAll", New Object(-1) {})
            ' Nothing here pages or limits the answer. The whole reply is read and deserialized
            ' before Invoke returns, so a large result set lengthens the time this thread waits.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetAutocadProductAllAsync()
            ' A list request started through this overload can be stopped while pending with
            ' CancelAsync(Nothing). Cancelling only ends the client's wait for the reply.
            Me.GetAutocadProductAllAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetAutocadProductAllAsync(ByVal userState As Object)
            If (Me.GetAutocadProductAllOperationCompleted Is Nothing) Then
                Me.GetAutocadProductAllOperationCompleted = AddressOf Me.OnGetAutocadProductAllOperationCompleted
            End If
            ' The same empty array is sent for the asynchronous form, so both forms put an
            ' identical request on the wire.
            Me.InvokeAsync("GetAutocadProductAll", New Object(-1) {}, Me.GetAutocadProductAllOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Callback for GetAutocadProductAllAsync. Every request body for this operation is
        ''' identical, so UserState is the only thing that tells two list replies apart in the
        ''' handler.
        ''' </summary>
        Private Sub OnGetAutocadProductAllOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAutocadProductAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAutocadProductAllCompleted(Me, New GetAutocadProductAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteAutocadProduct", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteAutocadProduct(ByVal psGUID As String) As ReturnValue
            ' Delete sends only the key, so the record contents play no part in the request.
            Dim results() As Object = Me.Invoke("DeleteAutocadProduct", New Object() {psGUID})
            ' The ReturnValue is passed back exactly as received and is not inspected here. The
            ' caller must judge whether the delete took effect from that object, or from the SOAP
            ' fault that Invoke raises instead.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DeleteAutocadProductAsync(ByVal psGUID As String)
            ' A pending delete started here can be aborted with CancelAsync(Nothing), but that
            ' only stops the client waiting. If the request already reached the service, the
            ' delete may still have been carried out.
            Me.DeleteAutocadProductAsync(psGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteAutocadProductAsync(ByVal psGUID As String, ByVal userState As Object)
            If (Me.DeleteAutocadProductOperationCompleted Is Nothing) Then
                ' Binding to OnDeleteAutocadProductOperationCompleted is what routes this reply to
                ' DeleteAutocadProductCompleted. Pointing the field at another operation's
                ' callback would raise a different event with a different arguments type.
                Me.DeleteAutocadProductOperationCompleted = AddressOf Me.OnDeleteAutocadProductOperationCompleted
            End If
            Me.InvokeAsync("DeleteAutocadProduct", New Object() {psGUID}, Me.DeleteAutocadProductOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Callback for DeleteAutocadProductAsync. A delete the service rejects with a SOAP fault
        ''' reaches the handler with Error set. A delete the service answers normally reports
        ''' through the ReturnValue in the results.
        ''' </summary>
        Private Sub OnDeleteAutocadProductOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteAutocadProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteAutocadProductCompleted(Me, New DeleteAutocadProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertReportRecipient", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertReportRecipient(ByVal psReportRecipients As stReportRecipients) As stReportRecipients
            ' The operation name, argument order and result index 0 follow the same rule as the
            ' other calls and must stay in step with this method's declaration.
            Dim results() As Object = Me.Invoke("InsertReportRecipient", New Object() {psReportRecipients})
            ' The returned record is a new object built from the reply, separate from
            ' psReportRecipients. Any value the service filled in is seen only through the return
            ' value.
            Return CType(results(0),stReportRecipients)
        End Function
        
        '''<remarks/>
        Public Overloads Sub InsertReportRecipientAsync(ByVal psReportRecipients As stReportRecipients)
            ' Example: InsertReportRecipientAsync(a, "a") followed by
            ' InsertReportRecipientAsync(b, "b") lets each InsertReportRecipientCompleted call be
            ' matched by its UserState. Through this overload both calls would share the Nothing
            ' state, and the second would be refused while the first is pending.
            Me.InsertReportRecipientAsync(psReportRecipients, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub InsertReportRecipientAsync(ByVal psReportRecipients As stReportRecipients, ByVal userState As Object)
            ' Each operation has its own delegate field. The insert and update callbacks for
            ' recipients stay apart even though both take a stReportRecipients argument.
            If (Me.InsertReportRecipientOperationCompleted Is Nothing) Then
                Me.InsertReportRecipientOperationCompleted = AddressOf Me.OnInsertReportRecipientOperationCompleted
            End If
            Me.InvokeAsync("InsertReportRecipient", New Object() {psReportRecipients}, Me.InsertReportRecipientOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Callback for InsertReportRecipientAsync. It is the only place where the result of the
        ''' asynchronous insert becomes visible, through the InsertReportRecipientCompleted event.
        ''' </summary>
        Private Sub OnInsertReportRecipientOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertReportRecipientCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertReportRecipientCompleted(Me, New InsertReportRecipientCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateReportRecipient", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateReportRecipient(ByVal psReportRecipients As stReportRecipients) As stReportRecipients
            ' This has the same shape and argument type as InsertReportRecipient. Swapping the two
            ' operation name strings would compile and run while sending an update as an insert.
            Dim results() As Object = Me.Invoke("UpdateReportRecipient", New Object() {psReportRecipients})
            Return CType(results(0),stReportRecipients)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateReportRecipientAsync(ByVal psReportRecipients As stReportRecipients)
            ' Forwards with Nothing as state, so only one call started this way can be pending on
            ' this client at a time.
            Me.UpdateReportRecipientAsync(psReportRecipients, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateReportRecipientAsync(ByVal psReportRecipients As stReportRecipients, ByVal userState As Object)
            If (Me.UpdateReportRecipientOperationCompleted Is Nothing) Then
                Me.UpdateReportRecipientOperationCompleted = AddressOf Me.OnUpdateReportRecipientOperationCompleted
            End If
            ' The request is built from the metadata of UpdateReportRecipient. A change to that
            ' method's attribute or parameters changes the asynchronous request as well.
            Me.InvokeAsync("UpdateReportRecipient", New Object() {psReportRecipients}, Me.UpdateReportRecipientOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Callback for UpdateReportRecipientAsync. The handler receives the service's copy of the
        ''' recipient record as it came back in the reply.
        ''' </summary>
        Private Sub OnUpdateReportRecipientOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateReportRecipientCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateReportRecipientCompleted(Me, New UpdateReportRecipientCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetReportRecipient", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetReportRecipient(ByVal psReportGUID As String) As stReportRecipients
            ' The report key is sent unchecked, as with the other string-keyed reads.
            Dim results() As Object = Me.Invoke("GetReportRecipient", New Object() {psReportGUID})
            ' This read returns one stReportRecipients for the report key.
            ' GetReportRecipientAllByReport takes the same kind of key and returns a ReturnValue,
            ' so callers choose by the result type they need.
            Return CType(results(0),stReportRecipients)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetReportRecipientAsync(ByVal psReportGUID As String)
            ' This overload suits a single pending read. To read several reports at once, use the
            ' two-argument form and pass the report key as userState, so each handler knows which
            ' report its record belongs to.
            Me.GetReportRecipientAsync(psReportGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetReportRecipientAsync(ByVal psReportGUID As String, ByVal userState As Object)
            If (Me.GetReportRecipientOperationCompleted Is Nothing) Then
                Me.GetReportRecipientOperationCompleted = AddressOf Me.OnGetReportRecipientOperationCompleted
            End If
            Me.InvokeAsync("GetReportRecipient", New Object() {psReportGUID}, Me.GetReportRecipientOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Callback for GetReportRecipientAsync. Error is set when the read failed, and the record
        ''' can be read only when Error is empty and Cancelled is false.
        ''' </summary>
        Private Sub OnGetReportRecipientOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetReportRecipientCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetReportRecipientCompleted(Me, New GetReportRecipientCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetReportRecipientAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetReportRecipientAll() As ReturnValue
            ' The request carries no arguments, so the operation name alone decides what comes
            ' back.
            Dim results() As Object = Me.Invoke("GetReportRecipientAll", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetReportRecipientAllAsync()
            ' Forwards with Nothing as state, so this request cannot be pending at the same time
            ' as another call on this client that also uses Nothing.
            Me.GetReportRecipientAllAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetReportRecipientAllAsync(ByVal userState As Object)
            If (Me.GetReportRecipientAllOperationCompleted Is Nothing) Then
                Me.GetReportRecipientAllOperationCompleted = AddressOf Me.OnGetReportRecipientAllOperationCompleted
            End If
            ' The empty argument array matches the parameterless GetReportRecipientAll declaration
            ' whose metadata the base class reads. Any value placed here would not line up with
            ' it.
            Me.InvokeAsync("GetReportRecipientAll", New Object(-1) {}, Me.GetReportRecipientAllOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Callback for GetReportRecipientAllAsync. It raises GetReportRecipientAllCompleted, a
        ''' separate event from the one for the per-report list, so a handler on one never sees the
        ''' other's replies.
        ''' </summary>
        Private Sub OnGetReportRecipientAllOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetReportRecipientAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetReportRecipientAllCompleted(Me, New GetReportRecipientAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetReportRecipientAllByReport", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetReportRecipientAllByReport(ByVal psReportGUID As String) As ReturnValue
            ' The report key filters the list on the service side. The client sends it as given
            ' and returns whatever list comes back.
            Dim results() As Object = Me.Invoke("GetReportRecipientAllByReport", New Object() {psReportGUID})
            ' The list for the report comes back as a single ReturnValue. An empty or unknown key
            ' is still sent, and the caller receives whatever the service returns for it.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetReportRecipientAllByReportAsync(ByVal psReportGUID As String)
            ' Forwards with Nothing as state. Callers reading lists for several reports at once
            ' should use the two-argument form and pass the report key as state.
            Me.GetReportRecipientAllByReportAsync(psReportGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetReportRecipientAllByReportAsync(ByVal psReportGUID As String, ByVal userState As Object)
            If (Me.GetReportRecipientAllByReportOperationCompleted Is Nothing) Then
                Me.GetReportRecipientAllByReportOperationCompleted = AddressOf Me.OnGetReportRecipientAllByReportOperationCompleted
            End If
            ' As in the synchronous form, psReportGUID is the only argument, so the report key
            ' sent is exactly the one given here.
            Me.InvokeAsync("GetReportRecipientAllByReport", New Object() {psReportGUID}, Me.GetReportRecipientAllByReportOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Callback for GetReportRecipientAllByReportAsync. The report the list belongs to is not
        ''' in the event arguments unless the caller put it into userState.
        ''' </summary>
        Private Sub OnGetReportRecipientAllByReportOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetReportRecipientAllByReportCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetReportRecipientAllByReportCompleted(Me, New GetReportRecipientAllByReportCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteReportRecipient", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteReportRecipient(ByVal psGUID As String) As ReturnValue
            ' With the wrapped parameter style, the request body holds one element named after the
            ' operation and a child element for each parameter, named after that parameter. The
            ' name psGUID is therefore part of the wire format, and renaming it changes what the
            ' service receives.
            Dim results() As Object = Me.Invoke("DeleteReportRecipient", New Object() {psGUID})
            ' The ReturnValue is handed back as received. This client adds no check of its own on
            ' whether the recipient was removed.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DeleteReportRecipientAsync(ByVal psGUID As String)
            ' Forwards with Nothing as state. A second delete started this way while the first is
            ' pending is refused, so removing several recipients at once needs a distinct state
            ' for each.
            Me.DeleteReportRecipientAsync(psGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteReportRecipientAsync(ByVal psGUID As String, ByVal userState As Object)
            If (Me.DeleteReportRecipientOperationCompleted Is Nothing) Then
                Me.DeleteReportRecipientOperationCompleted = AddressOf Me.OnDeleteReportRecipientOperationCompleted
            End If
            ' The recipient key is the only element of the argument array, matching the single
            ' parameter of DeleteReportRecipient.
            Me.InvokeAsync("DeleteReportRecipient", New Object() {psGUID}, Me.DeleteReportRecipientOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Callback for DeleteReportRecipientAsync. A handler finds the outcome in the ReturnValue
        ''' of the reply, or in Error when the service answered with a fault or the request failed.
        ''' </summary>
        Private Sub OnDeleteReportRecipientOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteReportRecipientCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteReportRecipientCompleted(Me, New DeleteReportRecipientCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetReportRecipientDistributionList", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetReportRecipientDistributionList() As ReturnValue
            ' This call has no parameters, so the empty array is the whole request body.
            Dim results() As Object = Me.Invoke("GetReportRecipientDistributionList", New Object(-1) {})
            ' The distribution list is returned exactly as received, with no filtering or
            ' reshaping on this side.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetReportRecipientDistributionListAsync()
            ' Forwards with Nothing as state, so CancelAsync(Nothing) is how to stop this request
            ' while it is pending.
            Me.GetReportRecipientDistributionListAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetReportRecipientDistributionListAsync(ByVal userState As Object)
            If (Me.GetReportRecipientDistributionListOperationCompleted Is Nothing) Then
                Me.GetReportRecipientDistributionListOperationCompleted = AddressOf Me.OnGetReportRecipientDistributionListOperationCompleted
            End If
            ' Apart from the callback and state, this call matches the synchronous form, including
            ' the empty argument array. Both forms ask for the same thing as long as the operation
            ' strings agree.
            Me.InvokeAsync("GetReportRecipientDistributionList", New Object(-1) {}, Me.GetReportRecipientDistributionListOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Callback for GetReportRecipientDistributionListAsync. The handler receives the
        ''' ReturnValue through GetReportRecipientDistributionListCompleted, or Error when the call
        ''' failed.
        ''' </summary>
        Private Sub OnGetReportRecipientDistributionListOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetReportRecipientDistributionListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetReportRecipientDistributionListCompleted(Me, New GetReportRecipientDistributionListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertTag", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertTag(ByVal psTagData As stTags) As stTags
            ' The tag record is serialized as a whole. Fields left unset are sent with their
            ' default values, and the service decides how to treat them.
            Dim results() As Object = Me.Invoke("InsertTag", New Object() {psTagData})
            ' psTagData keeps the values the caller set. Any value the service adds on insert is
            ' only in the returned stTags, so code that needs it must keep the return value rather
            ' than the argument.
            Return CType(results(0),stTags)
        End Function
        
        '''<remarks/>
        Public Overloads Sub InsertTagAsync(ByVal psTagData As stTags)
            ' Forwards with Nothing as state. Tag inserts that overlap need the two-argument form
            ' with a distinct state for each.
            Me.InsertTagAsync(psTagData, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub InsertTagAsync(ByVal psTagData As stTags, ByVal userState As Object)
            ' The tag insert keeps its own delegate field, separate from the one for the tag
            ' update, so their completion events never mix.
            If (Me.InsertTagOperationCompleted Is Nothing) Then
                Me.InsertTagOperationCompleted = AddressOf Me.OnInsertTagOperationCompleted
            End If
            Me.InvokeAsync("InsertTag", New Object() {psTagData}, Me.InsertTagOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Callback for InsertTagAsync. The tag record that reaches the handler is the one built
        ''' from the reply, so it can differ from psTagData in any field the service set.
        ''' </summary>
        Private Sub OnInsertTagOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertTagCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertTagCompleted(Me, New InsertTagCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateTag", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateTag(ByVal psTagData As stTags) As stTags
            ' Update and insert of a tag differ only in the operation name. The same stTags can be
            ' passed to either, and the service decides what each does with it.
            Dim results() As Object = Me.Invoke("UpdateTag", New Object() {psTagData})
            Return CType(results(0),stTags)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateTagAsync(ByVal psTagData As stTags)
            ' Forwards with Nothing as state. The update can then be cancelled with
            ' CancelAsync(Nothing), but it cannot be pending alongside another call on this client
            ' that uses Nothing.
            Me.UpdateTagAsync(psTagData, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateTagAsync(ByVal psTagData As stTags, ByVal userState As Object)
            If (Me.UpdateTagOperationCompleted Is Nothing) Then
                Me.UpdateTagOperationCompleted = AddressOf Me.OnUpdateTagOperationCompleted
            End If
            Me.InvokeAsync("UpdateTag", New Object() {psTagData}, Me.UpdateTagOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Callback for UpdateTagAsync. Cancelled is true only when CancelAsync stopped the
        ''' request, and it says nothing about whether the service applied the update.
        ''' </summary>
        Private Sub OnUpdateTagOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateTagCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateTagCompleted(Me, New UpdateTagCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTag", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTag(ByVal psTagGUID As String) As stTags
            ' The tag key is sent as a plain string without any format check.
            Dim results() As Object = Me.Invoke("GetTag", New Object() {psTagGUID})
            ' The key is not trimmed or case-folded here, so two spellings of the same key reach
            ' the service as two different strings.
            Return CType(results(0),stTags)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetTagAsync(ByVal psTagGUID As String)
            ' Example: GetTagAsync("t1", "t1") and GetTagAsync("t2", "t2") can be pending
            ' together, and each GetTagCompleted handler knows its key from UserState. Two calls
            ' through this overload cannot be pending together.
            Me.GetTagAsync(psTagGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetTagAsync(ByVal psTagGUID As String, ByVal userState As Object)
            If (Me.GetTagOperationCompleted Is Nothing) Then
                Me.GetTagOperationCompleted = AddressOf Me.OnGetTagOperationCompleted
            End If
            ' The tag key is the single argument, in the same position as in GetTag.
            Me.InvokeAsync("GetTag", New Object() {psTagGUID}, Me.GetTagOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Callback for GetTagAsync. It fires once for each started read, including reads that
        ''' failed or were cancelled.
        ''' </summary>
        Private Sub OnGetTagOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTagCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTagCompleted(Me, New GetTagCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTagsAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTagsAll() As ReturnValue
            ' GetTagsAll takes no key, while GetTagsAllPerTicket takes a ticket key. Both return a
            ' ReturnValue.
            Dim results() As Object = Me.Invoke("GetTagsAll", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetTagsAllAsync()
            ' Forwards with Nothing as state, so this list request is tracked under the same null
            ' key as every other call on this client that passes Nothing.
            Me.GetTagsAllAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetTagsAllAsync(ByVal userState As Object)
            If (Me.GetTagsAllOperationCompleted Is Nothing) Then
                Me.GetTagsAllOperationCompleted = AddressOf Me.OnGetTagsAllOperationCompleted
            End If
            Me.InvokeAsync("GetTagsAll", New Object(-1) {}, Me.GetTagsAllOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Callback for GetTagsAllAsync. Because the request has no arguments, a handler that must
        ''' tell two list requests apart has only UserState to go on.
        ''' </summary>
        Private Sub OnGetTagsAllOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTagsAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTagsAllCompleted(Me, New GetTagsAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTagsAllPerTicket", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTagsAllPerTicket(ByVal psTicketGUID As String) As ReturnValue
            ' The ticket key scopes the tag list on the service side. It is passed through
            ' unchanged, so a wrong key gives whatever result the service returns for it.
            Dim results() As Object = Me.Invoke("GetTagsAllPerTicket", New Object() {psTicketGUID})
            ' The ReturnValue for the ticket is returned unchanged. This method does not look
            ' inside it.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetTagsAllPerTicketAsync(ByVal psTicketGUID As String)
            ' Forwards with Nothing as state. Reading tags for several tickets at once needs the
            ' two-argument form with a distinct state for each ticket.
            Me.GetTagsAllPerTicketAsync(psTicketGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetTagsAllPerTicketAsync(ByVal psTicketGUID As String, ByVal userState As Object)
            If (Me.GetTagsAllPerTicketOperationCompleted Is Nothing) Then
                Me.GetTagsAllPerTicketOperationCompleted = AddressOf Me.OnGetTagsAllPerTicketOperationCompleted
            End If
            ' The completion event does not include the ticket key that was sent. Passing the key
            ' itself as userState is one way to match each reply to its ticket.
            Me.InvokeAsync("GetTagsAllPerTicket", New Object() {psTicketGUID}, Me.GetTagsAllPerTicketOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Callback for GetTagsAllPerTicketAsync. Error is set when the request failed, and the
        ''' list can be read only when Error is empty and Cancelled is false.
        ''' </summary>
        Private Sub OnGetTagsAllPerTicketOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTagsAllPerTicketCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTagsAllPerTicketCompleted(Me, New GetTagsAllPerTicketCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteTag", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteTag(ByVal psGUID As String) As ReturnValue
            ' As with the other deletes, only the key is sent and the outcome comes back as the
            ' returned value.
            Dim results() As Object = Me.Invoke("DeleteTag", New Object() {psGUID})
            ' The ReturnValue reports the delete as the service described it. A SOAP fault is
            ' thrown by Invoke before this line runs.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DeleteTagAsync(ByVal psGUID As String)
            ' Forwards with Nothing as state. Tag deletes started this way cannot be told apart in
            ' their completion events, and only one can be pending on this client at a time.
            Me.DeleteTagAsync(psGUID, Nothing)
        End Sub
        
    End Class
    
End Namespace
