' Client-side SOAP calls to a remote web service that checks, lists, fetches, inserts, updates and
' deletes ANEST serial records, ANEST serial history records and location records. Most operations
' appear as a blocking method plus two Async overloads: the shorter overload forwards Nothing as
' userState, the longer one lazily stores a callback delegate and queues the request, and a
' private completion handler turns the raw result into an operation-specific event. The delegate
' fields and the event backing fields are shared by every call to the same operation on one
' instance. Handlers must be attached before an async call finishes, or its result is silently
' dropped.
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
        ''' The action URI here becomes the SOAPAction header and must match the service's
        ''' operation. Literal use with Wrapped style puts the arguments inside an element named
        ''' after the method, in the request namespace. The VB parameter names are written as the
        ''' child element names, so renaming psPrGUID or psANESTSerial changes the message on the
        ''' wire and the service will no longer read them.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DoesImportedANESTSerialExist", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DoesImportedANESTSerialExist(ByVal psPrGUID As String, ByVal psANESTSerial As String) As ReturnValue
            ' Invoke blocks until the response arrives and returns one array slot per return or
            ' out value, in declaration order. A SOAP fault from the service surfaces here as an
            ' exception rather than as a returned value, so callers must catch it around this
            ' call.
            Dim results() As Object = Me.Invoke("DoesImportedANESTSerialExist", New Object() {psPrGUID, psANESTSerial})
            ' Slot 0 holds the deserialized return element; CType turns Nothing into Nothing
            ' without throwing, so an empty response reaches the caller as Nothing.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Because userState is Nothing, the completed event for overlapping calls made through
        ''' this overload carries no value that tells the calls apart.
        ''' </summary>
        Public Overloads Sub DoesImportedANESTSerialExistAsync(ByVal psPrGUID As String, ByVal psANESTSerial As String)
            Me.DoesImportedANESTSerialExistAsync(psPrGUID, psANESTSerial, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState is handed back unchanged in the completed event and is the key
        ''' HttpWebClientProtocol.CancelAsync uses to cancel this particular request.
        ''' </summary>
        Public Overloads Sub DoesImportedANESTSerialExistAsync(ByVal psPrGUID As String, ByVal psANESTSerial As String, ByVal userState As Object)
            ' The callback delegate is created once per instance and reused by every later call,
            ' so repeated async calls do not allocate a new delegate each time.
            If (Me.DoesImportedANESTSerialExistOperationCompleted Is Nothing) Then
                Me.DoesImportedANESTSerialExistOperationCompleted = AddressOf Me.OnDoesImportedANESTSerialExistOperationCompleted
            End If
            ' InvokeAsync returns at once; on completion the framework calls the stored callback
            ' through the synchronization context captured at this call, which on a UI thread
            ' means the handler runs on that UI thread.
            Me.InvokeAsync("DoesImportedANESTSerialExist", New Object() {psPrGUID, psANESTSerial}, Me.DoesImportedANESTSerialExistOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' arg is typed Object because the callback is a general send-or-post delegate; the
        ''' framework always passes an InvokeCompletedEventArgs, which makes the cast below valid.
        ''' </summary>
        Private Sub OnDoesImportedANESTSerialExistOperationCompleted(ByVal arg As Object)
            ' VB binds Is more tightly than Not, so this reads Not ((event field) Is Nothing):
            ' with no subscribers the result is discarded and no event args are built.
            If (Not (Me.DoesImportedANESTSerialExistCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied into the operation-specific
                ' event args, so a failed call still raises the event, with Error set instead of a
                ' thrown exception.
                RaiseEvent DoesImportedANESTSerialExistCompleted(Me, New DoesImportedANESTSerialExistCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same Literal, Wrapped binding as the other operations; with no parameters the request is
        ''' an empty element named after the method.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetAnestSerialListAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAnestSerialListAll() As ReturnValue
            ' New Object(-1) {} declares an upper bound of -1, which gives a zero-length array,
            ' matching the zero parameters of this operation.
            Dim results() As Object = Me.Invoke("GetAnestSerialListAll", New Object(-1) {})
            ' The whole list arrives in the single ReturnValue in slot 0; its shape is defined by
            ' that type, not here.
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetAnestSerialListAllAsync()
            ' Forwards Nothing as userState, the same as the parameterless overloads of the other
            ' operations.
            Me.GetAnestSerialListAllAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetAnestSerialListAllAsync(ByVal userState As Object)
            ' Stored in its own field, separate from the other operations' callbacks, so
            ' completions of different operations never share a handler.
            If (Me.GetAnestSerialListAllOperationCompleted Is Nothing) Then
                Me.GetAnestSerialListAllOperationCompleted = AddressOf Me.OnGetAnestSerialListAllOperationCompleted
            End If
            ' The empty argument array must stay zero-length; adding entries would produce child
            ' elements the service does not expect.
            Me.InvokeAsync("GetAnestSerialListAll", New Object(-1) {}, Me.GetAnestSerialListAllOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAnestSerialListAllOperationCompleted(ByVal arg As Object)
            ' Skips all work when no handler is attached to GetAnestSerialListAllCompleted.
            If (Not (Me.GetAnestSerialListAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised from the thread chosen by the captured synchronization context, not
                ' necessarily the thread that started the call.
                RaiseEvent GetAnestSerialListAllCompleted(Me, New GetAnestSerialListAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The single psGUID argument is written as a child element named psGUID inside the
        ''' DeleteAnestSerial wrapper.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteAnestSerial", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteAnestSerial(ByVal psGUID As String) As ReturnValue
            ' Any success or failure reported by the service comes back inside the ReturnValue;
            ' transport errors and SOAP faults throw from Invoke instead.
            Dim results() As Object = Me.Invoke("DeleteAnestSerial", New Object() {psGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub DeleteAnestSerialAsync(ByVal psGUID As String)
            ' Delegates to the two-argument overload below with no userState.
            Me.DeleteAnestSerialAsync(psGUID, Nothing)
        End Sub
        
        Public Overloads Sub DeleteAnestSerialAsync(ByVal psGUID As String, ByVal userState As Object)
            ' Lazily binds OnDeleteAnestSerialOperationCompleted the first time any delete is
            ' started asynchronously on this instance.
            If (Me.DeleteAnestSerialOperationCompleted Is Nothing) Then
                Me.DeleteAnestSerialOperationCompleted = AddressOf Me.OnDeleteAnestSerialOperationCompleted
            End If
            ' The GUID is boxed into a one-element argument array whose order matches the method's
            ' parameter order.
            Me.InvokeAsync("DeleteAnestSerial", New Object() {psGUID}, Me.DeleteAnestSerialOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteAnestSerialOperationCompleted(ByVal arg As Object)
            ' No subscribers means the delete outcome, including any error, is not reported
            ' anywhere.
            If (Not (Me.DeleteAnestSerialCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event args carry the original userState so a handler can match the result to
                ' its request.
                RaiseEvent DeleteAnestSerialCompleted(Me, New DeleteAnestSerialCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The customer key is sent as an element named psCustGUID; the same name is used by the
        ''' Retrieve variant below, which is a separate service operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetAnestSerialByCustomer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAnestSerialByCustomer(ByVal psCustGUID As String) As ReturnValue
            ' Blocking call; the caller's thread waits for the full round trip.
            Dim results() As Object = Me.Invoke("GetAnestSerialByCustomer", New Object() {psCustGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetAnestSerialByCustomerAsync(ByVal psCustGUID As String)
            ' Convenience overload with no userState.
            Me.GetAnestSerialByCustomerAsync(psCustGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetAnestSerialByCustomerAsync(ByVal psCustGUID As String, ByVal userState As Object)
            ' Each operation keeps its own lazily created delegate; this one is used only for
            ' GetAnestSerialByCustomer.
            If (Me.GetAnestSerialByCustomerOperationCompleted Is Nothing) Then
                Me.GetAnestSerialByCustomerOperationCompleted = AddressOf Me.OnGetAnestSerialByCustomerOperationCompleted
            End If
            ' Queues the request and returns immediately; the result is delivered only through
            ' GetAnestSerialByCustomerCompleted.
            Me.InvokeAsync("GetAnestSerialByCustomer", New Object() {psCustGUID}, Me.GetAnestSerialByCustomerOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAnestSerialByCustomerOperationCompleted(ByVal arg As Object)
            ' Checks the event's backing field before casting, so nothing is allocated when nobody
            ' listens.
            If (Not (Me.GetAnestSerialByCustomerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Errors and cancellation both arrive through this event rather than as exceptions
                ' on the calling thread.
                RaiseEvent GetAnestSerialByCustomerCompleted(Me, New GetAnestSerialByCustomerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' A distinct service operation from GetAnestSerialByCustomer despite taking the same
        ''' psCustGUID argument; the action URI decides which one the service runs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetAnestSerialByCustomerRetrieve", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAnestSerialByCustomerRetrieve(ByVal psCustGUID As String) As ReturnValue
            ' Sends the customer key and blocks until the service replies.
            Dim results() As Object = Me.Invoke("GetAnestSerialByCustomerRetrieve", New Object() {psCustGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetAnestSerialByCustomerRetrieveAsync(ByVal psCustGUID As String)
            ' Passes Nothing as userState to the full overload.
            Me.GetAnestSerialByCustomerRetrieveAsync(psCustGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetAnestSerialByCustomerRetrieveAsync(ByVal psCustGUID As String, ByVal userState As Object)
            ' The delegate is created on first use and kept for the lifetime of this instance.
            If (Me.GetAnestSerialByCustomerRetrieveOperationCompleted Is Nothing) Then
                Me.GetAnestSerialByCustomerRetrieveOperationCompleted = AddressOf Me.OnGetAnestSerialByCustomerRetrieveOperationCompleted
            End If
            ' The operation name string must match the method name that carries the SOAP
            ' attribute, because InvokeAsync looks up the method's binding by this name.
            Me.InvokeAsync("GetAnestSerialByCustomerRetrieve", New Object() {psCustGUID}, Me.GetAnestSerialByCustomerRetrieveOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAnestSerialByCustomerRetrieveOperationCompleted(ByVal arg As Object)
            ' Without subscribers the completion is ignored.
            If (Not (Me.GetAnestSerialByCustomerRetrieveCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the raw completion data in the Retrieve-specific event args type.
                RaiseEvent GetAnestSerialByCustomerRetrieveCompleted(Me, New GetAnestSerialByCustomerRetrieveCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Looks up data by a serial value sent as the psSerial element rather than by a GUID.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetAnestSerialDataBySerial", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAnestSerialDataBySerial(ByVal psSerial As String) As ReturnValue
            ' The serial string is passed exactly as given; no trimming or validation happens
            ' before sending.
            Dim results() As Object = Me.Invoke("GetAnestSerialDataBySerial", New Object() {psSerial})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetAnestSerialDataBySerialAsync(ByVal psSerial As String)
            ' Short form with no userState.
            Me.GetAnestSerialDataBySerialAsync(psSerial, Nothing)
        End Sub
        
        Public Overloads Sub GetAnestSerialDataBySerialAsync(ByVal psSerial As String, ByVal userState As Object)
            ' Binds the completion handler once, on the first asynchronous lookup.
            If (Me.GetAnestSerialDataBySerialOperationCompleted Is Nothing) Then
                Me.GetAnestSerialDataBySerialOperationCompleted = AddressOf Me.OnGetAnestSerialDataBySerialOperationCompleted
            End If
            ' Returns before the service answers; the result comes through
            ' GetAnestSerialDataBySerialCompleted.
            Me.InvokeAsync("GetAnestSerialDataBySerial", New Object() {psSerial}, Me.GetAnestSerialDataBySerialOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAnestSerialDataBySerialOperationCompleted(ByVal arg As Object)
            ' Skips raising when no handler is attached.
            If (Not (Me.GetAnestSerialDataBySerialCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raised args hold the completion data copied from invokeArgs.
                RaiseEvent GetAnestSerialDataBySerialCompleted(Me, New GetAnestSerialDataBySerialCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes and returns a whole stANESTSerial, which is serialized as XML under the
        ''' psAnestSerialData element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertAnestSerialHistory", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertAnestSerialHistory(ByVal psAnestSerialData As stANESTSerial) As stANESTSerial
            ' The argument is only serialized into the request, so values the service fills in
            ' reach the caller solely through the returned object.
            Dim results() As Object = Me.Invoke("InsertAnestSerialHistory", New Object() {psAnestSerialData})
            ' Slot 0 is deserialized as stANESTSerial instead of ReturnValue, unlike the lookup
            ' and delete calls.
            Return CType(results(0),stANESTSerial)
        End Function
        
        Public Overloads Sub InsertAnestSerialHistoryAsync(ByVal psAnestSerialData As stANESTSerial)
            ' Forwards with a Nothing userState.
            Me.InsertAnestSerialHistoryAsync(psAnestSerialData, Nothing)
        End Sub
        
        Public Overloads Sub InsertAnestSerialHistoryAsync(ByVal psAnestSerialData As stANESTSerial, ByVal userState As Object)
            ' Lazily stores the insert completion callback.
            If (Me.InsertAnestSerialHistoryOperationCompleted Is Nothing) Then
                Me.InsertAnestSerialHistoryOperationCompleted = AddressOf Me.OnInsertAnestSerialHistoryOperationCompleted
            End If
            ' The record is boxed into the argument array; it is serialized when the request is
            ' sent.
            Me.InvokeAsync("InsertAnestSerialHistory", New Object() {psAnestSerialData}, Me.InsertAnestSerialHistoryOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertAnestSerialHistoryOperationCompleted(ByVal arg As Object)
            ' Does nothing when InsertAnestSerialHistoryCompleted has no handlers.
            If (Not (Me.InsertAnestSerialHistoryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results from the insert, or its error, are passed on in the event args.
                RaiseEvent InsertAnestSerialHistoryCompleted(Me, New InsertAnestSerialHistoryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same message shape as the insert: one stANESTSerial in and one out; only the action URI
        ''' tells the service to update rather than insert.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateAnestSerialHistory", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateAnestSerialHistory(ByVal psAnestSerialData As stANESTSerial) As stANESTSerial
            ' Blocks until the update's response arrives.
            Dim results() As Object = Me.Invoke("UpdateAnestSerialHistory", New Object() {psAnestSerialData})
            ' Callers should use this returned record, since server-side changes are not copied
            ' back into the argument.
            Return CType(results(0),stANESTSerial)
        End Function
        
        Public Overloads Sub UpdateAnestSerialHistoryAsync(ByVal psAnestSerialData As stANESTSerial)
            ' Calls the full overload with no userState.
            Me.UpdateAnestSerialHistoryAsync(psAnestSerialData, Nothing)
        End Sub
        
        Public Overloads Sub UpdateAnestSerialHistoryAsync(ByVal psAnestSerialData As stANESTSerial, ByVal userState As Object)
            ' The update callback field is independent of the insert callback field.
            If (Me.UpdateAnestSerialHistoryOperationCompleted Is Nothing) Then
                Me.UpdateAnestSerialHistoryOperationCompleted = AddressOf Me.OnUpdateAnestSerialHistoryOperationCompleted
            End If
            ' Asynchronous update; completion is reported through
            ' UpdateAnestSerialHistoryCompleted.
            Me.InvokeAsync("UpdateAnestSerialHistory", New Object() {psAnestSerialData}, Me.UpdateAnestSerialHistoryOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateAnestSerialHistoryOperationCompleted(ByVal arg As Object)
            ' Avoids the cast and allocation when no one is listening.
            If (Not (Me.UpdateAnestSerialHistoryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the update-specific event with the copied completion data.
                RaiseEvent UpdateAnestSerialHistoryCompleted(Me, New UpdateAnestSerialHistoryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns a single stANESTSerial for one psPrGUID, where most lookups in this file return
        ''' a ReturnValue.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetAnestSerialHistoryData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAnestSerialHistoryData(ByVal psPrGUID As String) As stANESTSerial
            ' Sends the GUID and waits for the record.
            Dim results() As Object = Me.Invoke("GetAnestSerialHistoryData", New Object() {psPrGUID})
            ' A response with no record element comes back as Nothing here rather than as an
            ' exception.
            Return CType(results(0),stANESTSerial)
        End Function
        
        Public Overloads Sub GetAnestSerialHistoryDataAsync(ByVal psPrGUID As String)
            ' Short overload without userState.
            Me.GetAnestSerialHistoryDataAsync(psPrGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetAnestSerialHistoryDataAsync(ByVal psPrGUID As String, ByVal userState As Object)
            ' Lazily creates and keeps the history-data completion delegate.
            If (Me.GetAnestSerialHistoryDataOperationCompleted Is Nothing) Then
                Me.GetAnestSerialHistoryDataOperationCompleted = AddressOf Me.OnGetAnestSerialHistoryDataOperationCompleted
            End If
            ' Returns at once; the record arrives in GetAnestSerialHistoryDataCompleted.
            Me.InvokeAsync("GetAnestSerialHistoryData", New Object() {psPrGUID}, Me.GetAnestSerialHistoryDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAnestSerialHistoryDataOperationCompleted(ByVal arg As Object)
            ' No handlers, no event.
            If (Not (Me.GetAnestSerialHistoryDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Builds the event args from the raw completion values.
                RaiseEvent GetAnestSerialHistoryDataCompleted(Me, New GetAnestSerialHistoryDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes only psPrGUID, unlike DoesImportedANESTSerialExist, which also sends a serial
        ''' value.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DoesImportedANESTSerialHistoryExist", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DoesImportedANESTSerialHistoryExist(ByVal psPrGUID As String) As ReturnValue
            ' Blocking existence check against history records.
            Dim results() As Object = Me.Invoke("DoesImportedANESTSerialHistoryExist", New Object() {psPrGUID})
            ' The answer is carried inside ReturnValue; this code does not interpret it.
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub DoesImportedANESTSerialHistoryExistAsync(ByVal psPrGUID As String)
            ' Forwards with no userState.
            Me.DoesImportedANESTSerialHistoryExistAsync(psPrGUID, Nothing)
        End Sub
        
        Public Overloads Sub DoesImportedANESTSerialHistoryExistAsync(ByVal psPrGUID As String, ByVal userState As Object)
            ' First async existence check on this instance binds the handler.
            If (Me.DoesImportedANESTSerialHistoryExistOperationCompleted Is Nothing) Then
                Me.DoesImportedANESTSerialHistoryExistOperationCompleted = AddressOf Me.OnDoesImportedANESTSerialHistoryExistOperationCompleted
            End If
            ' Queued; the answer is delivered by DoesImportedANESTSerialHistoryExistCompleted.
            Me.InvokeAsync("DoesImportedANESTSerialHistoryExist", New Object() {psPrGUID}, Me.DoesImportedANESTSerialHistoryExistOperationCompleted, userState)
        End Sub
        
        Private Sub OnDoesImportedANESTSerialHistoryExistOperationCompleted(ByVal arg As Object)
            ' Skipped when the event has no subscribers.
            If (Not (Me.DoesImportedANESTSerialHistoryExistCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes along results, error, cancellation flag and userState.
                RaiseEvent DoesImportedANESTSerialHistoryExistCompleted(Me, New DoesImportedANESTSerialHistoryExistCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Parameterless list of all history records; the request wrapper element is empty.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetAnestSerialHistoryListAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAnestSerialHistoryListAll() As ReturnValue
            ' Zero-length argument array, as in GetAnestSerialListAll.
            Dim results() As Object = Me.Invoke("GetAnestSerialHistoryListAll", New Object(-1) {})
            ' The full history list arrives in one ReturnValue.
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetAnestSerialHistoryListAllAsync()
            ' Nothing is used as userState.
            Me.GetAnestSerialHistoryListAllAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetAnestSerialHistoryListAllAsync(ByVal userState As Object)
            ' Binds the history-list completion handler once.
            If (Me.GetAnestSerialHistoryListAllOperationCompleted Is Nothing) Then
                Me.GetAnestSerialHistoryListAllOperationCompleted = AddressOf Me.OnGetAnestSerialHistoryListAllOperationCompleted
            End If
            ' Keep this array empty to match the operation's lack of parameters.
            Me.InvokeAsync("GetAnestSerialHistoryListAll", New Object(-1) {}, Me.GetAnestSerialHistoryListAllOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAnestSerialHistoryListAllOperationCompleted(ByVal arg As Object)
            ' Without subscribers, the list result is discarded.
            If (Not (Me.GetAnestSerialHistoryListAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised through the captured synchronization context.
                RaiseEvent GetAnestSerialHistoryListAllCompleted(Me, New GetAnestSerialHistoryListAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Deletes a history record by the GUID sent as psGUID; this is a separate operation from
        ''' DeleteAnestSerial, chosen by its action URI.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteAnestSerialHistory", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteAnestSerialHistory(ByVal psGUID As String) As ReturnValue
            ' Blocks until the service confirms or reports the deletion.
            Dim results() As Object = Me.Invoke("DeleteAnestSerialHistory", New Object() {psGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub DeleteAnestSerialHistoryAsync(ByVal psGUID As String)
            ' Short overload forwarding Nothing.
            Me.DeleteAnestSerialHistoryAsync(psGUID, Nothing)
        End Sub
        
        Public Overloads Sub DeleteAnestSerialHistoryAsync(ByVal psGUID As String, ByVal userState As Object)
            ' The history-delete callback is separate from the serial-delete callback.
            If (Me.DeleteAnestSerialHistoryOperationCompleted Is Nothing) Then
                Me.DeleteAnestSerialHistoryOperationCompleted = AddressOf Me.OnDeleteAnestSerialHistoryOperationCompleted
            End If
            ' Returns immediately; the outcome arrives via DeleteAnestSerialHistoryCompleted.
            Me.InvokeAsync("DeleteAnestSerialHistory", New Object() {psGUID}, Me.DeleteAnestSerialHistoryOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteAnestSerialHistoryOperationCompleted(ByVal arg As Object)
            ' Skips building args when nobody subscribes.
            If (Not (Me.DeleteAnestSerialHistoryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event args expose Error when the delete failed on the wire.
                RaiseEvent DeleteAnestSerialHistoryCompleted(Me, New DeleteAnestSerialHistoryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Customer-keyed history lookup, sent as the psCustGUID element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetAnestSerialHistoryByCustomer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAnestSerialHistoryByCustomer(ByVal psCustGUID As String) As ReturnValue
            ' Blocking call for this customer's history.
            Dim results() As Object = Me.Invoke("GetAnestSerialHistoryByCustomer", New Object() {psCustGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetAnestSerialHistoryByCustomerAsync(ByVal psCustGUID As String)
            ' No userState overload.
            Me.GetAnestSerialHistoryByCustomerAsync(psCustGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetAnestSerialHistoryByCustomerAsync(ByVal psCustGUID As String, ByVal userState As Object)
            ' Binds this operation's callback on first use.
            If (Me.GetAnestSerialHistoryByCustomerOperationCompleted Is Nothing) Then
                Me.GetAnestSerialHistoryByCustomerOperationCompleted = AddressOf Me.OnGetAnestSerialHistoryByCustomerOperationCompleted
            End If
            ' Asynchronous customer history lookup.
            Me.InvokeAsync("GetAnestSerialHistoryByCustomer", New Object() {psCustGUID}, Me.GetAnestSerialHistoryByCustomerOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAnestSerialHistoryByCustomerOperationCompleted(ByVal arg As Object)
            ' Handles the no-subscriber case by doing nothing.
            If (Not (Me.GetAnestSerialHistoryByCustomerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delivers the customer history completion data.
                RaiseEvent GetAnestSerialHistoryByCustomerCompleted(Me, New GetAnestSerialHistoryByCustomerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' History lookup by serial value rather than by GUID.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetAnestSerialHistoryDataBySerial", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAnestSerialHistoryDataBySerial(ByVal psSerial As String) As ReturnValue
            ' Sends psSerial and waits.
            Dim results() As Object = Me.Invoke("GetAnestSerialHistoryDataBySerial", New Object() {psSerial})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetAnestSerialHistoryDataBySerialAsync(ByVal psSerial As String)
            ' Forwards with Nothing userState.
            Me.GetAnestSerialHistoryDataBySerialAsync(psSerial, Nothing)
        End Sub
        
        Public Overloads Sub GetAnestSerialHistoryDataBySerialAsync(ByVal psSerial As String, ByVal userState As Object)
            ' Lazily stores the completion delegate for this lookup.
            If (Me.GetAnestSerialHistoryDataBySerialOperationCompleted Is Nothing) Then
                Me.GetAnestSerialHistoryDataBySerialOperationCompleted = AddressOf Me.OnGetAnestSerialHistoryDataBySerialOperationCompleted
            End If
            ' Queued request; the answer comes through GetAnestSerialHistoryDataBySerialCompleted.
            Me.InvokeAsync("GetAnestSerialHistoryDataBySerial", New Object() {psSerial}, Me.GetAnestSerialHistoryDataBySerialOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAnestSerialHistoryDataBySerialOperationCompleted(ByVal arg As Object)
            ' No handlers means no event and no allocation.
            If (Not (Me.GetAnestSerialHistoryDataBySerialCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Copies completion data into the serial-history event args.
                RaiseEvent GetAnestSerialHistoryDataBySerialCompleted(Me, New GetAnestSerialHistoryDataBySerialCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The location key is sent under the element name primGUID, which differs from the ps
        ''' prefix used by the other key parameters; keep it as is to match the service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetLocationData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLocationData(ByVal primGUID As String) As stLocations
            ' Blocks until the location record is returned.
            Dim results() As Object = Me.Invoke("GetLocationData", New Object() {primGUID})
            ' Deserialized as stLocations; an empty response yields Nothing.
            Return CType(results(0),stLocations)
        End Function
        
        Public Overloads Sub GetLocationDataAsync(ByVal primGUID As String)
            ' Short form without userState.
            Me.GetLocationDataAsync(primGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetLocationDataAsync(ByVal primGUID As String, ByVal userState As Object)
            ' Binds the location-fetch callback once per instance.
            If (Me.GetLocationDataOperationCompleted Is Nothing) Then
                Me.GetLocationDataOperationCompleted = AddressOf Me.OnGetLocationDataOperationCompleted
            End If
            ' Asynchronous location fetch.
            Me.InvokeAsync("GetLocationData", New Object() {primGUID}, Me.GetLocationDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetLocationDataOperationCompleted(ByVal arg As Object)
            ' Skipped when no one listens to GetLocationDataCompleted.
            If (Not (Me.GetLocationDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the location event with the completion values.
                RaiseEvent GetLocationDataCompleted(Me, New GetLocationDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a whole stLocations as psLocation and returns a stLocations from the response.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertLocation", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertLocation(ByVal psLocation As stLocations) As stLocations
            ' The argument is only serialized, so any key the service assigns is visible only in
            ' the returned location.
            Dim results() As Object = Me.Invoke("InsertLocation", New Object() {psLocation})
            ' Use the returned location, not the argument, for values assigned by the service.
            Return CType(results(0),stLocations)
        End Function
        
        Public Overloads Sub InsertLocationAsync(ByVal psLocation As stLocations)
            ' Forwards with Nothing userState.
            Me.InsertLocationAsync(psLocation, Nothing)
        End Sub
        
        Public Overloads Sub InsertLocationAsync(ByVal psLocation As stLocations, ByVal userState As Object)
            ' Lazily binds the insert-location completion handler.
            If (Me.InsertLocationOperationCompleted Is Nothing) Then
                Me.InsertLocationOperationCompleted = AddressOf Me.OnInsertLocationOperationCompleted
            End If
            ' Queued insert; the result arrives through InsertLocationCompleted.
            Me.InvokeAsync("InsertLocation", New Object() {psLocation}, Me.InsertLocationOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertLocationOperationCompleted(ByVal arg As Object)
            ' No subscribers means the insert result is dropped.
            If (Not (Me.InsertLocationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the insert outcome, error and userState to handlers.
                RaiseEvent InsertLocationCompleted(Me, New InsertLocationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same message shape as InsertLocation; the action URI makes the service edit an existing
        ''' location instead of creating one.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EditLocation", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EditLocation(ByVal psLocation As stLocations) As stLocations
            ' Blocking edit call; SOAP faults propagate as exceptions.
            Dim results() As Object = Me.Invoke("EditLocation", New Object() {psLocation})
            ' Returns the location as sent back by the service after the edit.
            Return CType(results(0),stLocations)
        End Function
        
    End Class
    
End Namespace
