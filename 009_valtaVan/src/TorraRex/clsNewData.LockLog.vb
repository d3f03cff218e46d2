' Calls a remote SOAP service for lock log records, subscription links, an authorization check and
' HTTP request headers, by inheriting SoapHttpClientProtocol and handing each operation's name and
' argument array to its Invoke or InvokeAsync method. Most operations here follow one pattern: a
' blocking function that returns element 0 of the results cast to the declared type, an Async
' overload that forwards Nothing as user state, an Async overload that lazily stores a completion
' delegate and starts the call, and a private handler that turns the framework's
' InvokeCompletedEventArgs into an operation-specific event. The SoapDocumentMethod attributes fix
' the SOAPAction, the namespaces and literal, wrapped encoding, so parameter names and order must
' match the service. Each delegate field is created once per instance and reused by every later
' call of that operation.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TorraRex
    
    Partial Public Class clsNewData
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Starts the insert without blocking and returns at once. The completion delegate is built
        ''' only when its field is still Nothing, so every later call on this instance reuses the
        ''' same delegate instead of creating one per request. userState is not inspected here; it
        ''' is carried through InvokeAsync and handed back in the completion event so a caller can
        ''' match a result to the request that produced it.
        ''' </summary>
        Public Overloads Sub Insertxref_Subscriptions_Cust_V2Async(ByVal psXREF As stxref_Subscriptions_Customer_V2, ByVal userState As Object)
            If (Me.Insertxref_Subscriptions_Cust_V2OperationCompleted Is Nothing) Then
                Me.Insertxref_Subscriptions_Cust_V2OperationCompleted = AddressOf Me.OnInsertxref_Subscriptions_Cust_V2OperationCompleted
            End If
            ' InvokeAsync looks up the method of this class with this exact name and uses its
            ' SoapDocumentMethod metadata to serialize the arguments, so renaming the string
            ' without renaming that method breaks the call. The array order must follow that
            ' method's parameter order.
            Me.InvokeAsync("Insertxref_Subscriptions_Cust_V2", New Object() {psXREF}, Me.Insertxref_Subscriptions_Cust_V2OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the finished call from the framework, which posts it through the
        ''' synchronization context captured when InvokeAsync began, so a caller that started on a
        ''' UI thread gets the event on that thread.
        ''' </summary>
        Private Sub OnInsertxref_Subscriptions_Cust_V2OperationCompleted(ByVal arg As Object)
            ' The event's backing field stays Nothing while no handler is attached; in that case
            ' the outcome is dropped and no event arguments are built.
            If (Not (Me.Insertxref_Subscriptions_Cust_V2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results carries the deserialized return value at index 0; when the call fails,
                ' Error holds the exception instead, and Cancelled reports cancellation, so
                ' handlers should check both before reading a result.
                RaiseEvent Insertxref_Subscriptions_Cust_V2Completed(Me, New Insertxref_Subscriptions_Cust_V2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Blocks until the service answers. Invoke sends both serial strings as child elements of
        ''' a wrapper element named after the operation and throws on a SOAP fault or transport
        ''' failure, so nothing is returned in those cases.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IsCustomerAuthorizedForCloudnest_V2", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsCustomerAuthorizedForCloudnest_V2(ByVal psSerial As String, ByVal psLockSerial As String) As stSubscriptions_V2
            ' Invoke returns the return value first, followed by any ByRef or out values; this
            ' operation declares none, so index 0 is the only element read.
            Dim results() As Object = Me.Invoke("IsCustomerAuthorizedForCloudnest_V2", New Object() {psSerial, psLockSerial})
            ' The cast works because the XML serializer builds an instance of the type named in
            ' the method signature from the response body.
            Return CType(results(0),stSubscriptions_V2)
        End Function
        
        ''' <summary>
        ''' Forwards Nothing as userState, so handlers of the completion event cannot tell this call
        ''' apart from others started the same way.
        ''' </summary>
        Public Overloads Sub IsCustomerAuthorizedForCloudnest_V2Async(ByVal psSerial As String, ByVal psLockSerial As String)
            Me.IsCustomerAuthorizedForCloudnest_V2Async(psSerial, psLockSerial, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy delegate setup as the other Async methods; the delegate points at the handler
        ''' below, which raises the public completion event.
        ''' </summary>
        Public Overloads Sub IsCustomerAuthorizedForCloudnest_V2Async(ByVal psSerial As String, ByVal psLockSerial As String, ByVal userState As Object)
            If (Me.IsCustomerAuthorizedForCloudnest_V2OperationCompleted Is Nothing) Then
                Me.IsCustomerAuthorizedForCloudnest_V2OperationCompleted = AddressOf Me.OnIsCustomerAuthorizedForCloudnest_V2OperationCompleted
            End If
            ' Both strings go in the same order as in the blocking version, since serialization is
            ' driven by the attributed method of this name.
            Me.InvokeAsync("IsCustomerAuthorizedForCloudnest_V2", New Object() {psSerial, psLockSerial}, Me.IsCustomerAuthorizedForCloudnest_V2OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Converts the generic completion data into this operation's event arguments so handlers
        ''' see a typed result instead of an object array.
        ''' </summary>
        Private Sub OnIsCustomerAuthorizedForCloudnest_V2OperationCompleted(ByVal arg As Object)
            If (Not (Me.IsCustomerAuthorizedForCloudnest_V2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The full Results array is handed on unchanged; index 0 is the authorization
                ' result when the call succeeded.
                RaiseEvent IsCustomerAuthorizedForCloudnest_V2Completed(Me, New IsCustomerAuthorizedForCloudnest_V2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Fetches one lock log record by a GUID given as a string; no format check is made here,
        ''' so any string, including Nothing, is passed to the service as is.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetLockLogData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLockLogData(ByVal primGUID As String) As stLockLog
            Dim results() As Object = Me.Invoke("GetLockLogData", New Object() {primGUID})
            ' The returned record is a fresh object built from the response XML, not a shared or
            ' cached instance, so callers may modify it freely.
            Return CType(results(0),stLockLog)
        End Function
        
        ''' <summary>
        ''' Convenience form with no user state; the event still fires, but UserState will be
        ''' Nothing.
        ''' </summary>
        Public Overloads Sub GetLockLogDataAsync(ByVal primGUID As String)
            Me.GetLockLogDataAsync(primGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The delegate field is checked before assignment so repeated lookups reuse one delegate;
        ''' the call itself is never queued or merged here.
        ''' </summary>
        Public Overloads Sub GetLockLogDataAsync(ByVal primGUID As String, ByVal userState As Object)
            If (Me.GetLockLogDataOperationCompleted Is Nothing) Then
                Me.GetLockLogDataOperationCompleted = AddressOf Me.OnGetLockLogDataOperationCompleted
            End If
            Me.InvokeAsync("GetLockLogData", New Object() {primGUID}, Me.GetLockLogDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Only raises the event when a handler is attached, so callers must subscribe before
        ''' starting the call or the result is lost.
        ''' </summary>
        Private Sub OnGetLockLogDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetLockLogDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetLockLogDataCompleted(Me, New GetLockLogDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a lock log record to be inserted and returns the record the service sends back.
        ''' The returned object is a new instance deserialized from the response, so any values the
        ''' service fills in appear only there, never in the argument object.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertLockLog", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertLockLog(ByVal psProject As stLockLog) As stLockLog
            ' The record is serialized by public fields and properties through the XML serializer;
            ' members it cannot serialize are not sent.
            Dim results() As Object = Me.Invoke("InsertLockLog", New Object() {psProject})
            Return CType(results(0),stLockLog)
        End Function
        
        ''' <summary>
        ''' Starts the insert with no user state; compare with the blocking form above for how the
        ''' returned record differs from the one passed in.
        ''' </summary>
        Public Overloads Sub InsertLockLogAsync(ByVal psProject As stLockLog)
            Me.InsertLockLogAsync(psProject, Nothing)
        End Sub
        
        ''' <summary>
        ''' The completion delegate is stored on first use, shared by every later insert started on
        ''' this instance.
        ''' </summary>
        Public Overloads Sub InsertLockLogAsync(ByVal psProject As stLockLog, ByVal userState As Object)
            If (Me.InsertLockLogOperationCompleted Is Nothing) Then
                Me.InsertLockLogOperationCompleted = AddressOf Me.OnInsertLockLogOperationCompleted
            End If
            Me.InvokeAsync("InsertLockLog", New Object() {psProject}, Me.InsertLockLogOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the framework result in the insert-specific event arguments; the record, if any,
        ''' sits at Results index 0.
        ''' </summary>
        Private Sub OnInsertLockLogOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertLockLogCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertLockLogCompleted(Me, New InsertLockLogCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends an HTTP request header record to the service and returns the record sent back in
        ''' reply, as a new deserialized object.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertHTTPRequestHeader", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertHTTPRequestHeader(ByVal psProject As stHTTPRequest) As stHTTPRequest
            ' The single argument is wrapped in an element named after the operation, as the
            ' Wrapped parameter style requires.
            Dim results() As Object = Me.Invoke("InsertHTTPRequestHeader", New Object() {psProject})
            Return CType(results(0),stHTTPRequest)
        End Function
        
        ''' <summary>
        ''' Forwards Nothing as userState to the full asynchronous overload.
        ''' </summary>
        Public Overloads Sub InsertHTTPRequestHeaderAsync(ByVal psProject As stHTTPRequest)
            Me.InsertHTTPRequestHeaderAsync(psProject, Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazily binds the completion handler, then starts the call without waiting for the
        ''' network.
        ''' </summary>
        Public Overloads Sub InsertHTTPRequestHeaderAsync(ByVal psProject As stHTTPRequest, ByVal userState As Object)
            If (Me.InsertHTTPRequestHeaderOperationCompleted Is Nothing) Then
                Me.InsertHTTPRequestHeaderOperationCompleted = AddressOf Me.OnInsertHTTPRequestHeaderOperationCompleted
            End If
            Me.InvokeAsync("InsertHTTPRequestHeader", New Object() {psProject}, Me.InsertHTTPRequestHeaderOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises the header-insert event only when a handler is attached, copying error,
        ''' cancellation and user state unchanged.
        ''' </summary>
        Private Sub OnInsertHTTPRequestHeaderOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertHTTPRequestHeaderCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertHTTPRequestHeaderCompleted(Me, New InsertHTTPRequestHeaderCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends an edited lock log record and returns the record the service replies with; as with
        ''' insert, the returned object and the argument are separate instances.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EditLockLog", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EditLockLog(ByVal psProject As stLockLog) As stLockLog
            ' Any SOAP fault raised by the service surfaces here as an exception from Invoke, so a
            ' failed edit never returns a value.
            Dim results() As Object = Me.Invoke("EditLockLog", New Object() {psProject})
            Return CType(results(0),stLockLog)
        End Function
        
        ''' <summary>
        ''' Starts the edit with no user state attached.
        ''' </summary>
        Public Overloads Sub EditLockLogAsync(ByVal psProject As stLockLog)
            Me.EditLockLogAsync(psProject, Nothing)
        End Sub
        
        ''' <summary>
        ''' The delegate field is filled on the first asynchronous edit and reused afterwards.
        ''' </summary>
        Public Overloads Sub EditLockLogAsync(ByVal psProject As stLockLog, ByVal userState As Object)
            If (Me.EditLockLogOperationCompleted Is Nothing) Then
                Me.EditLockLogOperationCompleted = AddressOf Me.OnEditLockLogOperationCompleted
            End If
            Me.InvokeAsync("EditLockLog", New Object() {psProject}, Me.EditLockLogOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Hands the edit outcome to subscribers as typed event arguments; nothing happens when no
        ''' handler is attached.
        ''' </summary>
        Private Sub OnEditLockLogOperationCompleted(ByVal arg As Object)
            If (Not (Me.EditLockLogCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent EditLockLogCompleted(Me, New EditLockLogCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Looks up lock log data by lock serial. Unlike the single-record calls above, the result
        ''' is a ReturnValue object rather than a stLockLog.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetLockLogByLockSerial", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLockLogByLockSerial(ByVal psLockSerial As String) As ReturnValue
            ' The serial string is sent as given; empty or Nothing values are not rejected here.
            Dim results() As Object = Me.Invoke("GetLockLogByLockSerial", New Object() {psLockSerial})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Forwards Nothing as userState to the full overload.
        ''' </summary>
        Public Overloads Sub GetLockLogByLockSerialAsync(ByVal psLockSerial As String)
            Me.GetLockLogByLockSerialAsync(psLockSerial, Nothing)
        End Sub
        
        ''' <summary>
        ''' Binds the completion handler once per instance, then starts the lookup without blocking.
        ''' </summary>
        Public Overloads Sub GetLockLogByLockSerialAsync(ByVal psLockSerial As String, ByVal userState As Object)
            If (Me.GetLockLogByLockSerialOperationCompleted Is Nothing) Then
                Me.GetLockLogByLockSerialOperationCompleted = AddressOf Me.OnGetLockLogByLockSerialOperationCompleted
            End If
            Me.InvokeAsync("GetLockLogByLockSerial", New Object() {psLockSerial}, Me.GetLockLogByLockSerialOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Repackages the finished lookup for subscribers of the lock serial event.
        ''' </summary>
        Private Sub OnGetLockLogByLockSerialOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetLockLogByLockSerialCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetLockLogByLockSerialCompleted(Me, New GetLockLogByLockSerialCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Looks up lock log data by product serial and returns a ReturnValue, following the same
        ''' path as the lock serial lookup with a different operation name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetLockLogByProdSerial", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLockLogByProdSerial(ByVal psProdSerial As String) As ReturnValue
            ' The operation name string must equal this method's name, because Invoke locates the
            ' attributed method by it.
            Dim results() As Object = Me.Invoke("GetLockLogByProdSerial", New Object() {psProdSerial})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Starts the product serial lookup with no user state.
        ''' </summary>
        Public Overloads Sub GetLockLogByProdSerialAsync(ByVal psProdSerial As String)
            Me.GetLockLogByProdSerialAsync(psProdSerial, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy delegate setup as the other asynchronous methods, keyed to this operation's
        ''' own field.
        ''' </summary>
        Public Overloads Sub GetLockLogByProdSerialAsync(ByVal psProdSerial As String, ByVal userState As Object)
            If (Me.GetLockLogByProdSerialOperationCompleted Is Nothing) Then
                Me.GetLockLogByProdSerialOperationCompleted = AddressOf Me.OnGetLockLogByProdSerialOperationCompleted
            End If
            Me.InvokeAsync("GetLockLogByProdSerial", New Object() {psProdSerial}, Me.GetLockLogByProdSerialOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises the product serial event only when a handler is attached.
        ''' </summary>
        Private Sub OnGetLockLogByProdSerialOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetLockLogByProdSerialCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetLockLogByProdSerialCompleted(Me, New GetLockLogByProdSerialCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Queries lock log data between two dates. Both Date values are serialized as XML
        ''' date-time values; nothing here checks that the begin date is not after the end date, so
        ''' that case reaches the service unchanged.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetLockLogByDateRange", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLockLogByDateRange(ByVal psBeginDate As Date, ByVal psEndDate As Date) As ReturnValue
            ' The dates are boxed into the argument array in begin, end order, matching the
            ' parameter order of this method.
            Dim results() As Object = Me.Invoke("GetLockLogByDateRange", New Object() {psBeginDate, psEndDate})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Forwards Nothing as userState while keeping the same begin, end argument order.
        ''' </summary>
        Public Overloads Sub GetLockLogByDateRangeAsync(ByVal psBeginDate As Date, ByVal psEndDate As Date)
            Me.GetLockLogByDateRangeAsync(psBeginDate, psEndDate, Nothing)
        End Sub
        
        ''' <summary>
        ''' Creates the completion delegate once, then starts the range query asynchronously.
        ''' </summary>
        Public Overloads Sub GetLockLogByDateRangeAsync(ByVal psBeginDate As Date, ByVal psEndDate As Date, ByVal userState As Object)
            If (Me.GetLockLogByDateRangeOperationCompleted Is Nothing) Then
                Me.GetLockLogByDateRangeOperationCompleted = AddressOf Me.OnGetLockLogByDateRangeOperationCompleted
            End If
            Me.InvokeAsync("GetLockLogByDateRange", New Object() {psBeginDate, psEndDate}, Me.GetLockLogByDateRangeOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Passes the range query outcome to subscribers; Results index 0 holds the ReturnValue
        ''' when the call succeeded.
        ''' </summary>
        Private Sub OnGetLockLogByDateRangeOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetLockLogByDateRangeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetLockLogByDateRangeCompleted(Me, New GetLockLogByDateRangeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Asks the service to delete lock log data identified by the given ID string and returns a
        ''' ReturnValue describing the outcome.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteLockLog", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteLockLog(ByVal psProjectID As String) As ReturnValue
            ' A SOAP fault from the delete comes back as an exception from Invoke rather than as a
            ' returned value.
            Dim results() As Object = Me.Invoke("DeleteLockLog", New Object() {psProjectID})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Starts the delete with no user state; UserState in the event will be Nothing.
        ''' </summary>
        Public Overloads Sub DeleteLockLogAsync(ByVal psProjectID As String)
            Me.DeleteLockLogAsync(psProjectID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The delete's completion delegate is stored on first use and shared by later deletes on
        ''' this instance.
        ''' </summary>
        Public Overloads Sub DeleteLockLogAsync(ByVal psProjectID As String, ByVal userState As Object)
            If (Me.DeleteLockLogOperationCompleted Is Nothing) Then
                Me.DeleteLockLogOperationCompleted = AddressOf Me.OnDeleteLockLogOperationCompleted
            End If
            Me.InvokeAsync("DeleteLockLog", New Object() {psProjectID}, Me.DeleteLockLogOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises the delete event only when a handler is attached.
        ''' </summary>
        Private Sub OnDeleteLockLogOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteLockLogCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteLockLogCompleted(Me, New DeleteLockLogCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Requests the extended detail set with no filter arguments.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetLockLogAllExtendedDetail", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLockLogAllExtendedDetail() As ReturnValue
            ' New Object(-1) {} has upper bound -1 and so zero elements, making the wrapper
            ' element empty; passing Nothing instead of an empty array is a different argument to
            ' Invoke.
            Dim results() As Object = Me.Invoke("GetLockLogAllExtendedDetail", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Forwards Nothing as userState to the overload below.
        ''' </summary>
        Public Overloads Sub GetLockLogAllExtendedDetailAsync()
            Me.GetLockLogAllExtendedDetailAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazily binds the completion handler, then starts the unfiltered query.
        ''' </summary>
        Public Overloads Sub GetLockLogAllExtendedDetailAsync(ByVal userState As Object)
            If (Me.GetLockLogAllExtendedDetailOperationCompleted Is Nothing) Then
                Me.GetLockLogAllExtendedDetailOperationCompleted = AddressOf Me.OnGetLockLogAllExtendedDetailOperationCompleted
            End If
            ' Uses the same empty argument array as the blocking call, since the operation takes
            ' no parameters.
            Me.InvokeAsync("GetLockLogAllExtendedDetail", New Object(-1) {}, Me.GetLockLogAllExtendedDetailOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises the unfiltered extended detail event only when a handler is attached.
        ''' </summary>
        Private Sub OnGetLockLogAllExtendedDetailOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetLockLogAllExtendedDetailCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetLockLogAllExtendedDetailCompleted(Me, New GetLockLogAllExtendedDetailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Extended detail limited to a date range; as with the other range queries, the order of
        ''' the two dates is not checked here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetLockLogAllExtendedDetailByDate", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLockLogAllExtendedDetailByDate(ByVal psStartDate As Date, ByVal psEndDate As Date) As ReturnValue
            ' Arguments go in start, end order to match the parameter list of this method.
            Dim results() As Object = Me.Invoke("GetLockLogAllExtendedDetailByDate", New Object() {psStartDate, psEndDate})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Forwards Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetLockLogAllExtendedDetailByDateAsync(ByVal psStartDate As Date, ByVal psEndDate As Date)
            Me.GetLockLogAllExtendedDetailByDateAsync(psStartDate, psEndDate, Nothing)
        End Sub
        
        ''' <summary>
        ''' Binds the completion handler once, then starts the dated query.
        ''' </summary>
        Public Overloads Sub GetLockLogAllExtendedDetailByDateAsync(ByVal psStartDate As Date, ByVal psEndDate As Date, ByVal userState As Object)
            If (Me.GetLockLogAllExtendedDetailByDateOperationCompleted Is Nothing) Then
                Me.GetLockLogAllExtendedDetailByDateOperationCompleted = AddressOf Me.OnGetLockLogAllExtendedDetailByDateOperationCompleted
            End If
            Me.InvokeAsync("GetLockLogAllExtendedDetailByDate", New Object() {psStartDate, psEndDate}, Me.GetLockLogAllExtendedDetailByDateOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Hands the dated extended detail result to subscribers.
        ''' </summary>
        Private Sub OnGetLockLogAllExtendedDetailByDateOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetLockLogAllExtendedDetailByDateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetLockLogAllExtendedDetailByDateCompleted(Me, New GetLockLogAllExtendedDetailByDateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Extended detail for a date range narrowed to one customer; the customer GUID is passed
        ''' as a string without format checks.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetLockLogAllExtendedDetailByDateByCust", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLockLogAllExtendedDetailByDateByCust(ByVal psStartDate As Date, ByVal psEndDate As Date, ByVal psCustGUID As String) As ReturnValue
            ' The three arguments are serialized in start, end, customer order; reordering the
            ' method parameters without updating this array would send values under the wrong
            ' element names.
            Dim results() As Object = Me.Invoke("GetLockLogAllExtendedDetailByDateByCust", New Object() {psStartDate, psEndDate, psCustGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Forwards all three filters and Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetLockLogAllExtendedDetailByDateByCustAsync(ByVal psStartDate As Date, ByVal psEndDate As Date, ByVal psCustGUID As String)
            Me.GetLockLogAllExtendedDetailByDateByCustAsync(psStartDate, psEndDate, psCustGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy delegate setup, then an asynchronous call with the three filters.
        ''' </summary>
        Public Overloads Sub GetLockLogAllExtendedDetailByDateByCustAsync(ByVal psStartDate As Date, ByVal psEndDate As Date, ByVal psCustGUID As String, ByVal userState As Object)
            If (Me.GetLockLogAllExtendedDetailByDateByCustOperationCompleted Is Nothing) Then
                Me.GetLockLogAllExtendedDetailByDateByCustOperationCompleted = AddressOf Me.OnGetLockLogAllExtendedDetailByDateByCustOperationCompleted
            End If
            Me.InvokeAsync("GetLockLogAllExtendedDetailByDateByCust", New Object() {psStartDate, psEndDate, psCustGUID}, Me.GetLockLogAllExtendedDetailByDateByCustOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises the per-customer event only when a handler is attached.
        ''' </summary>
        Private Sub OnGetLockLogAllExtendedDetailByDateByCustOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetLockLogAllExtendedDetailByDateByCustCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetLockLogAllExtendedDetailByDateByCustCompleted(Me, New GetLockLogAllExtendedDetailByDateByCustCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Extended detail for a date range narrowed to one lock serial; same shape as the
        ''' per-customer query with a serial string as the third filter.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetLockLogAllExtendedDetailByDateByLockSerial", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLockLogAllExtendedDetailByDateByLockSerial(ByVal psStartDate As Date, ByVal psEndDate As Date, ByVal psLockSerial As String) As ReturnValue
            ' Arguments go in start, end, serial order.
            Dim results() As Object = Me.Invoke("GetLockLogAllExtendedDetailByDateByLockSerial", New Object() {psStartDate, psEndDate, psLockSerial})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Forwards the three filters with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetLockLogAllExtendedDetailByDateByLockSerialAsync(ByVal psStartDate As Date, ByVal psEndDate As Date, ByVal psLockSerial As String)
            Me.GetLockLogAllExtendedDetailByDateByLockSerialAsync(psStartDate, psEndDate, psLockSerial, Nothing)
        End Sub
        
        ''' <summary>
        ''' Binds the completion handler once per instance, then starts the query.
        ''' </summary>
        Public Overloads Sub GetLockLogAllExtendedDetailByDateByLockSerialAsync(ByVal psStartDate As Date, ByVal psEndDate As Date, ByVal psLockSerial As String, ByVal userState As Object)
            If (Me.GetLockLogAllExtendedDetailByDateByLockSerialOperationCompleted Is Nothing) Then
                Me.GetLockLogAllExtendedDetailByDateByLockSerialOperationCompleted = AddressOf Me.OnGetLockLogAllExtendedDetailByDateByLockSerialOperationCompleted
            End If
            Me.InvokeAsync("GetLockLogAllExtendedDetailByDateByLockSerial", New Object() {psStartDate, psEndDate, psLockSerial}, Me.GetLockLogAllExtendedDetailByDateByLockSerialOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Passes the per-serial result to subscribers as typed event arguments.
        ''' </summary>
        Private Sub OnGetLockLogAllExtendedDetailByDateByLockSerialOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetLockLogAllExtendedDetailByDateByLockSerialCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetLockLogAllExtendedDetailByDateByLockSerialCompleted(Me, New GetLockLogAllExtendedDetailByDateByLockSerialCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Extended detail query over a date range under the Anchored operation; only the two dates
        ''' are sent, and the service alone decides how records are selected.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetLockLogAllExtendedDetailByAnchored", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLockLogAllExtendedDetailByAnchored(ByVal psStartDate As Date, ByVal psEndDate As Date) As ReturnValue
            ' Dates are sent in start, end order.
            Dim results() As Object = Me.Invoke("GetLockLogAllExtendedDetailByAnchored", New Object() {psStartDate, psEndDate})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Forwards Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetLockLogAllExtendedDetailByAnchoredAsync(ByVal psStartDate As Date, ByVal psEndDate As Date)
            Me.GetLockLogAllExtendedDetailByAnchoredAsync(psStartDate, psEndDate, Nothing)
        End Sub
        
        ''' <summary>
        ''' Creates the completion delegate once, then starts the Anchored query asynchronously.
        ''' </summary>
        Public Overloads Sub GetLockLogAllExtendedDetailByAnchoredAsync(ByVal psStartDate As Date, ByVal psEndDate As Date, ByVal userState As Object)
            If (Me.GetLockLogAllExtendedDetailByAnchoredOperationCompleted Is Nothing) Then
                Me.GetLockLogAllExtendedDetailByAnchoredOperationCompleted = AddressOf Me.OnGetLockLogAllExtendedDetailByAnchoredOperationCompleted
            End If
            Me.InvokeAsync("GetLockLogAllExtendedDetailByAnchored", New Object() {psStartDate, psEndDate}, Me.GetLockLogAllExtendedDetailByAnchoredOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises the Anchored event only when a handler is attached.
        ''' </summary>
        Private Sub OnGetLockLogAllExtendedDetailByAnchoredOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetLockLogAllExtendedDetailByAnchoredCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetLockLogAllExtendedDetailByAnchoredCompleted(Me, New GetLockLogAllExtendedDetailByAnchoredCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Extended detail query over a date range under the AnchoredWrongLock operation, taking
        ''' the same two dates as the Anchored query but calling a different service operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetLockLogAllExtendedDetailByAnchoredWrongLock", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLockLogAllExtendedDetailByAnchoredWrongLock(ByVal psStartDate As Date, ByVal psEndDate As Date) As ReturnValue
            ' The operation name differs from the Anchored query only by its suffix, so a typo
            ' here would call the other operation or none.
            Dim results() As Object = Me.Invoke("GetLockLogAllExtendedDetailByAnchoredWrongLock", New Object() {psStartDate, psEndDate})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Starts the AnchoredWrongLock query with Nothing as userState, passing the dates in
        ''' start, end order.
        ''' </summary>
        Public Overloads Sub GetLockLogAllExtendedDetailByAnchoredWrongLockAsync(ByVal psStartDate As Date, ByVal psEndDate As Date)
            Me.GetLockLogAllExtendedDetailByAnchoredWrongLockAsync(psStartDate, psEndDate, Nothing)
        End Sub
        
    End Class
    
End Namespace
