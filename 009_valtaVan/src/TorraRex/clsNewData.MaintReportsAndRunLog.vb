Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols

Namespace TorraRex
    
    Partial Public Class clsNewData
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' The Date is serialized as xs:dateTime, and its Kind decides whether a time-zone offset
        ''' is written. Local and Unspecified dates can therefore reach the server differently.
        ''' </summary>
        Public Overloads Sub GetFrank1Async(ByVal psEndDate As Date, ByVal userState As Object)
            ' The callback delegate is created on the first async call and reused for every later
            ' call on this instance.
            If (Me.GetFrank1OperationCompleted Is Nothing) Then
                Me.GetFrank1OperationCompleted = AddressOf Me.OnGetFrank1OperationCompleted
            End If
            ' InvokeAsync posts the completion callback through the synchronization context
            ' current at this call. When called from the UI thread, the completed event is raised
            ' back on the UI thread.
            Me.InvokeAsync("GetFrank1", New Object() {psEndDate}, Me.GetFrank1OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' InvokeAsync calls this with a single Object argument. At run time that argument is the
        ''' InvokeCompletedEventArgs for the finished GetFrank1 request.
        ''' </summary>
        Private Sub OnGetFrank1OperationCompleted(ByVal arg As Object)
            ' If no handler is attached to the completed event, the result and any error of the
            ' call are discarded without notice.
            If (Not (Me.GetFrank1CompletedEvent) Is Nothing) Then
                ' Errors and cancellation arrive here in invokeArgs rather than being thrown.
                ' Handlers should check Error and Cancelled before using the result.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event args take the four parts of invokeArgs in a fixed order: results
                ' array, error, cancelled flag, then the caller's userState. The userState lets a
                ' handler pair this reply with the call that sent it.
                RaiseEvent GetFrank1Completed(Me, New GetFrank1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The SOAP action and both namespaces must match what the service publishes, or the server
        ''' rejects the call. In Wrapped Literal style each parameter name becomes an XML element
        ''' name, so renaming psEndDate or psSupportDaysBack changes the request on the wire even
        ''' though the code still compiles.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetExpiredSupportAndMaintByDate", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetExpiredSupportAndMaintByDate(ByVal psEndDate As Date, ByVal psSupportDaysBack As Integer) As ReturnValue
            ' Invoke looks up this method's SOAP metadata by this name string, so it must stay
            ' identical to the method name. The values in the array must follow the declared
            ' parameter order. The call blocks until the response arrives or Timeout elapses. A
            ' SOAP fault surfaces as SoapException and a transport failure as WebException.
            Dim results() As Object = Me.Invoke("GetExpiredSupportAndMaintByDate", New Object() {psEndDate, psSupportDaysBack})
            ' The first element of results is the operation's return value. The cast throws
            ' InvalidCastException if the deserialized value is not a ReturnValue.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Both asynchronous overloads end in the three-argument overload below. The callback setup
        ''' and the InvokeAsync call therefore exist in one place for this operation.
        ''' </summary>
        Public Overloads Sub GetExpiredSupportAndMaintByDateAsync(ByVal psEndDate As Date, ByVal psSupportDaysBack As Integer)
            ' With a Nothing userState, the completion handler cannot tell this call apart from
            ' others. It also cannot be cancelled on its own through CancelAsync.
            Me.GetExpiredSupportAndMaintByDateAsync(psEndDate, psSupportDaysBack, Nothing)
        End Sub
        
        ''' <summary>
        ''' The userState is returned unchanged in the completed event and is the key CancelAsync
        ''' uses to cancel this call.
        ''' </summary>
        Public Overloads Sub GetExpiredSupportAndMaintByDateAsync(ByVal psEndDate As Date, ByVal psSupportDaysBack As Integer, ByVal userState As Object)
            ' This field is shared by every GetExpiredSupportAndMaintByDateAsync call on this
            ' proxy. Several requests in flight all complete through the same handler and are told
            ' apart only by userState.
            If (Me.GetExpiredSupportAndMaintByDateOperationCompleted Is Nothing) Then
                Me.GetExpiredSupportAndMaintByDateOperationCompleted = AddressOf Me.OnGetExpiredSupportAndMaintByDateOperationCompleted
            End If
            ' The argument order matches the synchronous method: end date, then days back. This
            ' client does no range check on the Integer, so a zero or negative count reaches the
            ' server as given.
            Me.InvokeAsync("GetExpiredSupportAndMaintByDate", New Object() {psEndDate, psSupportDaysBack}, Me.GetExpiredSupportAndMaintByDateOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the outcome of requests started by the asynchronous overloads above, whether
        ''' they succeeded, failed or were cancelled.
        ''' </summary>
        Private Sub OnGetExpiredSupportAndMaintByDateOperationCompleted(ByVal arg As Object)
            ' GetExpiredSupportAndMaintByDateCompletedEvent is the hidden delegate field that
            ' Visual Basic declares behind the GetExpiredSupportAndMaintByDateCompleted event. It
            ' stays Nothing until a handler is attached with AddHandler or Handles.
            If (Not (Me.GetExpiredSupportAndMaintByDateCompletedEvent) Is Nothing) Then
                ' The cast expects the InvokeCompletedEventArgs that InvokeAsync supplies. Any
                ' other argument type would throw InvalidCastException here.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' RaiseEvent runs every attached handler synchronously inside this callback. A
                ' slow handler therefore holds up the thread or context that InvokeAsync posted
                ' to.
                RaiseEvent GetExpiredSupportAndMaintByDateCompleted(Me, New GetExpiredSupportAndMaintByDateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' In wrapped style the request wrapper element is named after the method. The name
        ''' GetExpiredMaintByDate must match the service, as must the action string and namespaces.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetExpiredMaintByDate", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetExpiredMaintByDate(ByVal psMaintEndDate As Date, ByVal psMaintDaysBack As Integer) As ReturnValue
            ' Example: GetExpiredMaintByDate(endDate, 30) sends two elements, psMaintEndDate
            ' holding endDate and psMaintDaysBack holding 30. How that pair becomes a date range
            ' is decided by the service.
            Dim results() As Object = Me.Invoke("GetExpiredMaintByDate", New Object() {psMaintEndDate, psMaintDaysBack})
            ' Any exception from Invoke propagates before this line runs, so the method never
            ' returns a result from a failed call.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Delegates to the three-argument overload with Nothing. The completion handler sees a
        ''' Nothing UserState for calls made this way.
        ''' </summary>
        Public Overloads Sub GetExpiredMaintByDateAsync(ByVal psMaintEndDate As Date, ByVal psMaintDaysBack As Integer)
            Me.GetExpiredMaintByDateAsync(psMaintEndDate, psMaintDaysBack, Nothing)
        End Sub
        
        Public Overloads Sub GetExpiredMaintByDateAsync(ByVal psMaintEndDate As Date, ByVal psMaintDaysBack As Integer, ByVal userState As Object)
            ' The check and the assignment are not locked. Two threads making the first call at
            ' the same moment may each assign a delegate, and either delegate routes to the same
            ' handler.
            If (Me.GetExpiredMaintByDateOperationCompleted Is Nothing) Then
                Me.GetExpiredMaintByDateOperationCompleted = AddressOf Me.OnGetExpiredMaintByDateOperationCompleted
            End If
            ' Uses the same operation name and argument order as the synchronous
            ' GetExpiredMaintByDate. Both paths send identical request bodies for the same inputs.
            Me.InvokeAsync("GetExpiredMaintByDate", New Object() {psMaintEndDate, psMaintDaysBack}, Me.GetExpiredMaintByDateOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Routes the outcome of GetExpiredMaintByDateAsync to its completed event. The flow
        ''' matches the other completion handlers in this class.
        ''' </summary>
        Private Sub OnGetExpiredMaintByDateOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetExpiredMaintByDateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' An exception thrown by a handler is raised on the thread running this callback,
                ' not in the code that called GetExpiredMaintByDateAsync.
                RaiseEvent GetExpiredMaintByDateCompleted(Me, New GetExpiredMaintByDateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The three expired-date queries share one shape, a Date plus an Integer. Only the action
        ''' string, the wrapper name and the parameter element names tell them apart on the wire.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetExpiredSupportByDate", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetExpiredSupportByDate(ByVal psSupportEndDate As Date, ByVal psSupportDaysBack As Integer) As ReturnValue
            ' The call holds this thread for the whole round trip. On a UI thread the form stops
            ' repainting until the reply arrives or Timeout elapses.
            Dim results() As Object = Me.Invoke("GetExpiredSupportByDate", New Object() {psSupportEndDate, psSupportDaysBack})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState, so calls from this overload carry no token for
        ''' matching or cancelling.
        ''' </summary>
        Public Overloads Sub GetExpiredSupportByDateAsync(ByVal psSupportEndDate As Date, ByVal psSupportDaysBack As Integer)
            Me.GetExpiredSupportByDateAsync(psSupportEndDate, psSupportDaysBack, Nothing)
        End Sub
        
        Public Overloads Sub GetExpiredSupportByDateAsync(ByVal psSupportEndDate As Date, ByVal psSupportDaysBack As Integer, ByVal userState As Object)
            ' Each operation in this file keeps its own completion delegate field. A
            ' GetExpiredSupportByDate reply therefore never reaches another operation's handler.
            If (Me.GetExpiredSupportByDateOperationCompleted Is Nothing) Then
                Me.GetExpiredSupportByDateOperationCompleted = AddressOf Me.OnGetExpiredSupportByDateOperationCompleted
            End If
            ' The support end date and the days-back count travel under the element names
            ' psSupportEndDate and psSupportDaysBack, in that order.
            Me.InvokeAsync("GetExpiredSupportByDate", New Object() {psSupportEndDate, psSupportDaysBack}, Me.GetExpiredSupportByDateOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetExpiredSupportByDateOperationCompleted(ByVal arg As Object)
            ' With no handler attached, a completed GetExpiredSupportByDate request leaves no
            ' trace on this proxy.
            If (Not (Me.GetExpiredSupportByDateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Cancelled is true when CancelAsync was called with this call's userState before
                ' the reply was processed.
                RaiseEvent GetExpiredSupportByDateCompleted(Me, New GetExpiredSupportByDateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes a single end date, unlike GetCurrentMaintCustomers, which takes an end date and a
        ''' start date. The two are separate operations on the service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCurrentMaintCustomersReport", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCurrentMaintCustomersReport(ByVal psEndDate As Date) As ReturnValue
            ' The one-element array maps to the psEndDate parameter by position. An array of a
            ' different length would not line up with the method's parameter list.
            Dim results() As Object = Me.Invoke("GetCurrentMaintCustomersReport", New Object() {psEndDate})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Forwards to the two-argument overload with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetCurrentMaintCustomersReportAsync(ByVal psEndDate As Date)
            Me.GetCurrentMaintCustomersReportAsync(psEndDate, Nothing)
        End Sub
        
        Public Overloads Sub GetCurrentMaintCustomersReportAsync(ByVal psEndDate As Date, ByVal userState As Object)
            If (Me.GetCurrentMaintCustomersReportOperationCompleted Is Nothing) Then
                Me.GetCurrentMaintCustomersReportOperationCompleted = AddressOf Me.OnGetCurrentMaintCustomersReportOperationCompleted
            End If
            ' The argument array must keep the single element of the synchronous
            ' GetCurrentMaintCustomersReport call so that both paths build the same request.
            Me.InvokeAsync("GetCurrentMaintCustomersReport", New Object() {psEndDate}, Me.GetCurrentMaintCustomersReportOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetCurrentMaintCustomersReportOperationCompleted(ByVal arg As Object)
            ' Raising the event only when a handler exists also skips building the event args when
            ' nobody is listening.
            If (Not (Me.GetCurrentMaintCustomersReportCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The report result is reachable only through the event args raised here. The
                ' asynchronous overloads themselves return nothing.
                RaiseEvent GetCurrentMaintCustomersReportCompleted(Me, New GetCurrentMaintCustomersReportCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCurrentMaintCustomers", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCurrentMaintCustomers(ByVal psEndDate As Date, ByVal psStartDate As Date) As ReturnValue
            ' The end date goes first and the start date second. Both are Date, so swapping them
            ' still compiles but queries a different range.
            Dim results() As Object = Me.Invoke("GetCurrentMaintCustomers", New Object() {psEndDate, psStartDate})
            ' Example: for a range from start S to end E, call GetCurrentMaintCustomers(E, S).
            ' Writing (S, E) sends S as psEndDate and E as psStartDate.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Keeps the end-then-start order of the synchronous method when forwarding.
        ''' </summary>
        Public Overloads Sub GetCurrentMaintCustomersAsync(ByVal psEndDate As Date, ByVal psStartDate As Date)
            Me.GetCurrentMaintCustomersAsync(psEndDate, psStartDate, Nothing)
        End Sub
        
        Public Overloads Sub GetCurrentMaintCustomersAsync(ByVal psEndDate As Date, ByVal psStartDate As Date, ByVal userState As Object)
            If (Me.GetCurrentMaintCustomersOperationCompleted Is Nothing) Then
                Me.GetCurrentMaintCustomersOperationCompleted = AddressOf Me.OnGetCurrentMaintCustomersOperationCompleted
            End If
            ' Same two-date array as the synchronous call, with the end date first.
            Me.InvokeAsync("GetCurrentMaintCustomers", New Object() {psEndDate, psStartDate}, Me.GetCurrentMaintCustomersOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetCurrentMaintCustomersOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCurrentMaintCustomersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The handler receives whatever ReturnValue the service sent for the requested
                ' range, or the error if the call failed.
                RaiseEvent GetCurrentMaintCustomersCompleted(Me, New GetCurrentMaintCustomersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' With no inputs, the request body of GetMaintRunMasterAll is only the empty wrapper
        ''' element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetMaintRunMasterAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetMaintRunMasterAll() As ReturnValue
            ' This operation takes no parameters, so a zero-length array is passed rather than
            ' Nothing.
            Dim results() As Object = Me.Invoke("GetMaintRunMasterAll", New Object(-1) {})
            ' The first result slot still holds the return value even though no arguments were
            ' sent.
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetMaintRunMasterAllAsync()
            ' The parameterless overload passes Nothing as the only argument of the overload
            ' below.
            Me.GetMaintRunMasterAllAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetMaintRunMasterAllAsync(ByVal userState As Object)
            If (Me.GetMaintRunMasterAllOperationCompleted Is Nothing) Then
                ' Like every operation here, the delegate is created once per proxy instance and
                ' kept in this operation's own field.
                Me.GetMaintRunMasterAllOperationCompleted = AddressOf Me.OnGetMaintRunMasterAllOperationCompleted
            End If
            ' The async call likewise passes the same zero-length array.
            Me.InvokeAsync("GetMaintRunMasterAll", New Object(-1) {}, Me.GetMaintRunMasterAllOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetMaintRunMasterAllOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetMaintRunMasterAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The handler gets the full master list result in one event. This client does no
                ' paging or partial delivery.
                RaiseEvent GetMaintRunMasterAllCompleted(Me, New GetMaintRunMasterAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The parameter is named psMaintMaster although it carries a run log. That name is the
        ''' element the server reads, so it must stay as declared.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertMaintRunLog", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertMaintRunLog(ByVal psMaintMaster As stMaintRunLog) As stMaintRunLog
            ' The whole record is serialized into the request as the psMaintMaster element.
            Dim results() As Object = Me.Invoke("InsertMaintRunLog", New Object() {psMaintMaster})
            ' The record returned is a new object built from the response; the instance passed in
            ' is not updated. Callers must use the return value to see what the service stored.
            Return CType(results(0),stMaintRunLog)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState. The stored record arrives only through
        ''' InsertMaintRunLogCompleted.
        ''' </summary>
        Public Overloads Sub InsertMaintRunLogAsync(ByVal psMaintMaster As stMaintRunLog)
            Me.InsertMaintRunLogAsync(psMaintMaster, Nothing)
        End Sub
        
        Public Overloads Sub InsertMaintRunLogAsync(ByVal psMaintMaster As stMaintRunLog, ByVal userState As Object)
            If (Me.InsertMaintRunLogOperationCompleted Is Nothing) Then
                Me.InsertMaintRunLogOperationCompleted = AddressOf Me.OnInsertMaintRunLogOperationCompleted
            End If
            ' The record is placed in the argument array as the operation's only value, matching
            ' the single parameter of InsertMaintRunLog.
            Me.InvokeAsync("InsertMaintRunLog", New Object() {psMaintMaster}, Me.InsertMaintRunLogOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertMaintRunLogOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertMaintRunLogCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The record in Results is deserialized from the response, so it is a different
                ' object from the one passed to InsertMaintRunLogAsync.
                RaiseEvent InsertMaintRunLogCompleted(Me, New InsertMaintRunLogCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes and returns a full stMaintRunLog. DeleteMaintRunLog, CompleteMaintRunLog and
        ''' ReverseCompleteMaintRunLog take only an identifier string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateMaintRunLog", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateMaintRunLog(ByVal psMaintLog As stMaintRunLog) As stMaintRunLog
            ' The record is sent under the element name psMaintLog. That name differs from
            ' psMaintMaster in InsertMaintRunLog, and each operation must keep its own name.
            Dim results() As Object = Me.Invoke("UpdateMaintRunLog", New Object() {psMaintLog})
            ' As with the insert, the caller's object is left as it was and the returned object
            ' reflects the response.
            Return CType(results(0),stMaintRunLog)
        End Function
        
        Public Overloads Sub UpdateMaintRunLogAsync(ByVal psMaintLog As stMaintRunLog)
            Me.UpdateMaintRunLogAsync(psMaintLog, Nothing)
        End Sub
        
        Public Overloads Sub UpdateMaintRunLogAsync(ByVal psMaintLog As stMaintRunLog, ByVal userState As Object)
            If (Me.UpdateMaintRunLogOperationCompleted Is Nothing) Then
                Me.UpdateMaintRunLogOperationCompleted = AddressOf Me.OnUpdateMaintRunLogOperationCompleted
            End If
            ' The update travels as one record element, like the synchronous UpdateMaintRunLog
            ' call.
            Me.InvokeAsync("UpdateMaintRunLog", New Object() {psMaintLog}, Me.UpdateMaintRunLogOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateMaintRunLogOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateMaintRunLogCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers reading the updated record should take it from these event args, since
                ' the object passed in is not changed.
                RaiseEvent UpdateMaintRunLogCompleted(Me, New UpdateMaintRunLogCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Identifies the run log by a string key rather than a record. The value is sent as given,
        ''' with no format or emptiness check in this client.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteMaintRunLog", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteMaintRunLog(ByVal psPrimGUID As String) As ReturnValue
            ' The key travels under the element name psPrimGUID, the name also used by
            ' CompleteMaintRunLog and ReverseCompleteMaintRunLog.
            Dim results() As Object = Me.Invoke("DeleteMaintRunLog", New Object() {psPrimGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub DeleteMaintRunLogAsync(ByVal psPrimGUID As String)
            Me.DeleteMaintRunLogAsync(psPrimGUID, Nothing)
        End Sub
        
        Public Overloads Sub DeleteMaintRunLogAsync(ByVal psPrimGUID As String, ByVal userState As Object)
            If (Me.DeleteMaintRunLogOperationCompleted Is Nothing) Then
                Me.DeleteMaintRunLogOperationCompleted = AddressOf Me.OnDeleteMaintRunLogOperationCompleted
            End If
            ' The delete runs when the service processes the request. Cancelling through
            ' CancelAsync stops this client from waiting but cannot be relied on to stop the
            ' delete on the server.
            Me.InvokeAsync("DeleteMaintRunLog", New Object() {psPrimGUID}, Me.DeleteMaintRunLogOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteMaintRunLogOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteMaintRunLogCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The delete's ReturnValue reaches the caller only through this event.
                RaiseEvent DeleteMaintRunLogCompleted(Me, New DeleteMaintRunLogCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Fetches one run log by key and returns it as a stMaintRunLog. The list queries below
        ''' return ReturnValue instead.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetMaintRunLog", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetMaintRunLog(ByVal psPrGUID As String) As stMaintRunLog
            ' The key goes out under the element name psPrGUID, which is spelled differently from
            ' psPrimGUID in the delete and complete operations. Each operation must keep its own
            ' spelling.
            Dim results() As Object = Me.Invoke("GetMaintRunLog", New Object() {psPrGUID})
            Return CType(results(0),stMaintRunLog)
        End Function
        
        Public Overloads Sub GetMaintRunLogAsync(ByVal psPrGUID As String)
            Me.GetMaintRunLogAsync(psPrGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetMaintRunLogAsync(ByVal psPrGUID As String, ByVal userState As Object)
            If (Me.GetMaintRunLogOperationCompleted Is Nothing) Then
                Me.GetMaintRunLogOperationCompleted = AddressOf Me.OnGetMaintRunLogOperationCompleted
            End If
            ' Same single-key array as the synchronous GetMaintRunLog.
            Me.InvokeAsync("GetMaintRunLog", New Object() {psPrGUID}, Me.GetMaintRunLogOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetMaintRunLogOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetMaintRunLogCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetMaintRunLogCompleted(Me, New GetMaintRunLogCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Looks up by the master key psMasterGUID, the element name also used by
        ''' GetMaintRunLogAllByMaintMaster.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCurrentActiveMaintRunLog", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCurrentActiveMaintRunLog(ByVal psMasterGUID As String) As ReturnValue
            Dim results() As Object = Me.Invoke("GetCurrentActiveMaintRunLog", New Object() {psMasterGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetCurrentActiveMaintRunLogAsync(ByVal psMasterGUID As String)
            Me.GetCurrentActiveMaintRunLogAsync(psMasterGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetCurrentActiveMaintRunLogAsync(ByVal psMasterGUID As String, ByVal userState As Object)
            If (Me.GetCurrentActiveMaintRunLogOperationCompleted Is Nothing) Then
                Me.GetCurrentActiveMaintRunLogOperationCompleted = AddressOf Me.OnGetCurrentActiveMaintRunLogOperationCompleted
            End If
            ' The master key is passed through unchanged; any matching is done by the service.
            Me.InvokeAsync("GetCurrentActiveMaintRunLog", New Object() {psMasterGUID}, Me.GetCurrentActiveMaintRunLogOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetCurrentActiveMaintRunLogOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCurrentActiveMaintRunLogCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCurrentActiveMaintRunLogCompleted(Me, New GetCurrentActiveMaintRunLogCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' CompleteMaintRunLog and ReverseCompleteMaintRunLog take the same psPrimGUID element and
        ''' differ only in the action and operation name. A swapped string would run the opposite
        ''' operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CompleteMaintRunLog", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CompleteMaintRunLog(ByVal psPrimGUID As String) As ReturnValue
            ' The operation name string selects completion here. It must not be copied unchanged
            ' into the reverse method.
            Dim results() As Object = Me.Invoke("CompleteMaintRunLog", New Object() {psPrimGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub CompleteMaintRunLogAsync(ByVal psPrimGUID As String)
            Me.CompleteMaintRunLogAsync(psPrimGUID, Nothing)
        End Sub
        
        Public Overloads Sub CompleteMaintRunLogAsync(ByVal psPrimGUID As String, ByVal userState As Object)
            If (Me.CompleteMaintRunLogOperationCompleted Is Nothing) Then
                Me.CompleteMaintRunLogOperationCompleted = AddressOf Me.OnCompleteMaintRunLogOperationCompleted
            End If
            ' Completion is sent under the CompleteMaintRunLog name, distinct from the reverse
            ' operation started by ReverseCompleteMaintRunLogAsync.
            Me.InvokeAsync("CompleteMaintRunLog", New Object() {psPrimGUID}, Me.CompleteMaintRunLogOperationCompleted, userState)
        End Sub
        
        Private Sub OnCompleteMaintRunLogOperationCompleted(ByVal arg As Object)
            If (Not (Me.CompleteMaintRunLogCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CompleteMaintRunLogCompleted(Me, New CompleteMaintRunLogCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Undoes a completion by the same key that CompleteMaintRunLog takes. The order of the two
        ''' calls is decided by the caller, since this client keeps no state between them.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ReverseCompleteMaintRunLog", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ReverseCompleteMaintRunLog(ByVal psPrimGUID As String) As ReturnValue
            ' Sends the same single key element as CompleteMaintRunLog, under the reverse
            ' operation's name.
            Dim results() As Object = Me.Invoke("ReverseCompleteMaintRunLog", New Object() {psPrimGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub ReverseCompleteMaintRunLogAsync(ByVal psPrimGUID As String)
            Me.ReverseCompleteMaintRunLogAsync(psPrimGUID, Nothing)
        End Sub
        
        Public Overloads Sub ReverseCompleteMaintRunLogAsync(ByVal psPrimGUID As String, ByVal userState As Object)
            If (Me.ReverseCompleteMaintRunLogOperationCompleted Is Nothing) Then
                Me.ReverseCompleteMaintRunLogOperationCompleted = AddressOf Me.OnReverseCompleteMaintRunLogOperationCompleted
            End If
            Me.InvokeAsync("ReverseCompleteMaintRunLog", New Object() {psPrimGUID}, Me.ReverseCompleteMaintRunLogOperationCompleted, userState)
        End Sub
        
        Private Sub OnReverseCompleteMaintRunLogOperationCompleted(ByVal arg As Object)
            If (Not (Me.ReverseCompleteMaintRunLogCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ReverseCompleteMaintRunLogCompleted(Me, New ReverseCompleteMaintRunLogCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns every run log tied to one master key, wrapped in a ReturnValue.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetMaintRunLogAllByMaintMaster", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetMaintRunLogAllByMaintMaster(ByVal psMasterGUID As String) As ReturnValue
            Dim results() As Object = Me.Invoke("GetMaintRunLogAllByMaintMaster", New Object() {psMasterGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetMaintRunLogAllByMaintMasterAsync(ByVal psMasterGUID As String)
            Me.GetMaintRunLogAllByMaintMasterAsync(psMasterGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetMaintRunLogAllByMaintMasterAsync(ByVal psMasterGUID As String, ByVal userState As Object)
            If (Me.GetMaintRunLogAllByMaintMasterOperationCompleted Is Nothing) Then
                Me.GetMaintRunLogAllByMaintMasterOperationCompleted = AddressOf Me.OnGetMaintRunLogAllByMaintMasterOperationCompleted
            End If
            ' The master key travels alone in the array, as in the synchronous call.
            Me.InvokeAsync("GetMaintRunLogAllByMaintMaster", New Object() {psMasterGUID}, Me.GetMaintRunLogAllByMaintMasterOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetMaintRunLogAllByMaintMasterOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetMaintRunLogAllByMaintMasterCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetMaintRunLogAllByMaintMasterCompleted(Me, New GetMaintRunLogAllByMaintMasterCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' TestEmail and SendEmail have identical parameter lists. Only the SOAP action and the
        ''' Invoke string select which operation runs, so copying one method to make the other
        ''' requires changing both.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/TestEmail", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TestEmail(ByVal SendTo As String, ByVal Subject As String, ByVal Message As String, ByVal psSMTPCLIENT As String) As ReturnValue
            ' psSMTPCLIENT is sent as a plain string in fourth place. This client checks neither
            ' it nor the recipient and leaves validation to the service.
            Dim results() As Object = Me.Invoke("TestEmail", New Object() {SendTo, Subject, Message, psSMTPCLIENT})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub TestEmailAsync(ByVal SendTo As String, ByVal Subject As String, ByVal Message As String, ByVal psSMTPCLIENT As String)
            ' Forwards all four strings unchanged, adding Nothing as userState.
            Me.TestEmailAsync(SendTo, Subject, Message, psSMTPCLIENT, Nothing)
        End Sub
        
        Public Overloads Sub TestEmailAsync(ByVal SendTo As String, ByVal Subject As String, ByVal Message As String, ByVal psSMTPCLIENT As String, ByVal userState As Object)
            If (Me.TestEmailOperationCompleted Is Nothing) Then
                Me.TestEmailOperationCompleted = AddressOf Me.OnTestEmailOperationCompleted
            End If
            ' The four strings keep the recipient, subject, message and mail-server order used by
            ' the synchronous TestEmail.
            Me.InvokeAsync("TestEmail", New Object() {SendTo, Subject, Message, psSMTPCLIENT}, Me.TestEmailOperationCompleted, userState)
        End Sub
        
        Private Sub OnTestEmailOperationCompleted(ByVal arg As Object)
            If (Not (Me.TestEmailCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The test outcome reaches the caller only through TestEmailCompleted, with any
                ' error carried in the event args.
                RaiseEvent TestEmailCompleted(Me, New TestEmailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Parameter names SendTo, Subject and Message are wire element names shared with
        ''' TestEmail. Renaming them in one method breaks that operation alone.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SendEmail", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendEmail(ByVal SendTo As String, ByVal Subject As String, ByVal Message As String, ByVal psSMTPCLIENT As String) As ReturnValue
            ' The argument order must match the declared order: recipient, subject, message, then
            ' mail server.
            Dim results() As Object = Me.Invoke("SendEmail", New Object() {SendTo, Subject, Message, psSMTPCLIENT})
            ' Only a ReturnValue comes back. Whether the message went out is known only from what
            ' the service puts in it.
            Return CType(results(0),ReturnValue)
        End Function
        
    End Class
    
End Namespace
