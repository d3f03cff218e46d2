' Client-side proxy that exposes operations of a SOAP web service as ordinary methods, by
' extending the framework's SoapHttpClientProtocol. Each operation comes as up to three pieces. A
' blocking function passes its arguments to Invoke and casts the first element of the reply. A
' pair of Async overloads start the same call through InvokeAsync without waiting. A private
' completion handler turns the framework's InvokeCompletedEventArgs into an operation-specific
' Completed event. The callback delegate for each operation is created lazily on the first async
' call, then kept in a field and reused by later calls.
Imports System.Web.Services
Imports System.ComponentModel


Namespace TorraRex
Partial Public Class clsNewData
    Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

    ''' <summary>
    ''' Starts the call on the base class's async machinery and returns at once. The result comes
    ''' back only through the GetRptCustomerNoMaintWithZALRELIOCompleted event, never as a return
    ''' value.
    ''' </summary>
    Public Overloads Sub GetRptCustomerNoMaintWithZALRELIOAsync(ByVal userState As Object)
        ' The delegate is built on the first async call and then cached. Every later call of this
        ' operation shares the same handler, and only userState tells the calls apart.
        If (Me.GetRptCustomerNoMaintWithZALRELIOOperationCompleted Is Nothing) Then
            Me.GetRptCustomerNoMaintWithZALRELIOOperationCompleted = AddressOf Me.OnGetRptCustomerNoMaintWithZALRELIOOperationCompleted
        End If
        ' New Object(-1) {} is an array with upper bound -1, so its length is 0: the operation is
        ' sent with no parameters at all.
        Me.InvokeAsync("GetRptCustomerNoMaintWithZALRELIO", New Object(-1) {}, Me.GetRptCustomerNoMaintWithZALRELIOOperationCompleted, userState)
    End Sub

    ''' <summary>
    ''' Called by the base class when the request finishes, fails or is cancelled, through the
    ''' synchronization context captured when InvokeAsync was called. Under a UI message loop it
    ''' therefore runs on the thread that started the call.
    ''' </summary>
    Private Sub OnGetRptCustomerNoMaintWithZALRELIOOperationCompleted(ByVal arg As Object)
        ' Tests the event's backing delegate field. When nothing is subscribed, the reply is
        ' dropped without notice, and any transport or server error carried in it is dropped with
        ' it.
        If (Not (Me.GetRptCustomerNoMaintWithZALRELIOCompletedEvent) Is Nothing) Then
            ' The base class passes an InvokeCompletedEventArgs as the callback's Object argument,
            ' so this cast does not fail for callbacks started by InvokeAsync above.
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' All four values are forwarded unchanged. A subscriber must check Error and Cancelled
            ' before it reads the result, because on failure Results carries no reply to read.
            RaiseEvent GetRptCustomerNoMaintWithZALRELIOCompleted(Me, New GetRptCustomerNoMaintWithZALRELIOCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    ''' <summary>
    ''' Document/literal, wrapped style: the request body is one element named after the operation,
    ''' in the tempuri.org namespace, with one child element per parameter. The parameter name
    ''' psEndDate is that element's name on the wire, so renaming it breaks the contract with the
    ''' service.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetRptCustomerMaintAnestSerials", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetRptCustomerMaintAnestSerials(ByVal psEndDate As Date) As ReturnValue
        ' Invoke sends the request and blocks until the reply arrives or the timeout expires. A
        ' SOAP fault from the server surfaces here as a SoapException, and network failures
        ' surface as WebException. Element 0 of the returned array is the operation's return
        ' value.
        Dim results() As Object = Me.Invoke("GetRptCustomerMaintAnestSerials", New Object() {psEndDate})
        ' CType throws InvalidCastException if the deserialized value is not a ReturnValue. The
        ' caller gets the service's wrapper type and must read the outcome from it.
        Return CType(results(0), ReturnValue)
    End Function

    ''' <summary>
    ''' Convenience overload that passes Nothing as userState. Completed handlers then cannot tell
    ''' this call apart from others by UserState, and CancelAsync cannot single it out.
    ''' </summary>
    Public Overloads Sub GetRptCustomerMaintAnestSerialsAsync(ByVal psEndDate As Date)
        Me.GetRptCustomerMaintAnestSerialsAsync(psEndDate, Nothing)
    End Sub

    ''' <summary>
    ''' userState is handed to the base class unchanged. It returns as UserState in the Completed
    ''' event and is the key CancelAsync uses to find this call.
    ''' </summary>
    Public Overloads Sub GetRptCustomerMaintAnestSerialsAsync(ByVal psEndDate As Date, ByVal userState As Object)
        If (Me.GetRptCustomerMaintAnestSerialsOperationCompleted Is Nothing) Then
            Me.GetRptCustomerMaintAnestSerialsOperationCompleted = AddressOf Me.OnGetRptCustomerMaintAnestSerialsOperationCompleted
        End If
        ' The Date is boxed into the argument array and written by the XML serializer as a
        ' dateTime element named psEndDate.
        Me.InvokeAsync("GetRptCustomerMaintAnestSerials", New Object() {psEndDate}, Me.GetRptCustomerMaintAnestSerialsOperationCompleted, userState)
    End Sub

    Private Sub OnGetRptCustomerMaintAnestSerialsOperationCompleted(ByVal arg As Object)
        ' Same subscriber check as the other handlers: with no
        ' GetRptCustomerMaintAnestSerialsCompleted handler attached, the reply is discarded.
        If (Not (Me.GetRptCustomerMaintAnestSerialsCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetRptCustomerMaintAnestSerialsCompleted(Me, New GetRptCustomerMaintAnestSerialsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    ''' <summary>
    ''' Wrapped request named GetRptCustomerDataByName with a single child element psCustomerName.
    ''' The client sends the string as given, without trimming or validation.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetRptCustomerDataByName", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetRptCustomerDataByName(ByVal psCustomerName As String) As ReturnValue
        ' One-element argument array. Position 0 maps to the method's only parameter, because
        ' Invoke matches values to parameters by position, not by name.
        Dim results() As Object = Me.Invoke("GetRptCustomerDataByName", New Object() {psCustomerName})
        Return CType(results(0), ReturnValue)
    End Function

    Public Overloads Sub GetRptCustomerDataByNameAsync(ByVal psCustomerName As String)
        Me.GetRptCustomerDataByNameAsync(psCustomerName, Nothing)
    End Sub

    ''' <summary>
    ''' Shares the lazily created GetRptCustomerDataByNameOperationCompleted delegate with every
    ''' earlier call of this operation.
    ''' </summary>
    Public Overloads Sub GetRptCustomerDataByNameAsync(ByVal psCustomerName As String, ByVal userState As Object)
        If (Me.GetRptCustomerDataByNameOperationCompleted Is Nothing) Then
            Me.GetRptCustomerDataByNameOperationCompleted = AddressOf Me.OnGetRptCustomerDataByNameOperationCompleted
        End If
        Me.InvokeAsync("GetRptCustomerDataByName", New Object() {psCustomerName}, Me.GetRptCustomerDataByNameOperationCompleted, userState)
    End Sub

    Private Sub OnGetRptCustomerDataByNameOperationCompleted(ByVal arg As Object)
        ' Returns without raising anything when no handler is attached, so a caller relying on the
        ' event must subscribe before starting the call.
        If (Not (Me.GetRptCustomerDataByNameCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetRptCustomerDataByNameCompleted(Me, New GetRptCustomerDataByNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    ''' <summary>
    ''' Sends a whole stSerialInc object. The XML serializer writes its public fields and read/write
    ''' properties as children of the objSer element.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateSerialNumIncrementer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function UpdateSerialNumIncrementer(ByVal objSer As stSerialInc) As ReturnValue
        ' objSer travels by value over the wire. Changes the server makes to it do not flow back
        ' into the caller's object; the reply reaches the caller only as the returned ReturnValue.
        Dim results() As Object = Me.Invoke("UpdateSerialNumIncrementer", New Object() {objSer})
        Return CType(results(0), ReturnValue)
    End Function

    Public Overloads Sub UpdateSerialNumIncrementerAsync(ByVal objSer As stSerialInc)
        Me.UpdateSerialNumIncrementerAsync(objSer, Nothing)
    End Sub

    ''' <summary>
    ''' The userState overload is the one that does the work; the single-argument overload above
    ''' only forwards to it with Nothing.
    ''' </summary>
    Public Overloads Sub UpdateSerialNumIncrementerAsync(ByVal objSer As stSerialInc, ByVal userState As Object)
        If (Me.UpdateSerialNumIncrementerOperationCompleted Is Nothing) Then
            Me.UpdateSerialNumIncrementerOperationCompleted = AddressOf Me.OnUpdateSerialNumIncrementerOperationCompleted
        End If
        Me.InvokeAsync("UpdateSerialNumIncrementer", New Object() {objSer}, Me.UpdateSerialNumIncrementerOperationCompleted, userState)
    End Sub

    Private Sub OnUpdateSerialNumIncrementerOperationCompleted(ByVal arg As Object)
        If (Not (Me.UpdateSerialNumIncrementerCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent UpdateSerialNumIncrementerCompleted(Me, New UpdateSerialNumIncrementerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    ''' <summary>
    ''' Returns the stSerialInc type directly instead of a ReturnValue wrapper. This is the same
    ''' type UpdateSerialNumIncrementer accepts, so a value read here can be edited and sent back
    ''' through that call.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSerialNumIncrementer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetSerialNumIncrementer() As stSerialInc
        ' No arguments: the empty array (length 0, upper bound -1) matches the parameterless
        ' method signature.
        Dim results() As Object = Me.Invoke("GetSerialNumIncrementer", New Object(-1) {})
        ' If the reply holds a value of another type, the cast to stSerialInc fails with
        ' InvalidCastException instead of returning a partial object.
        Return CType(results(0), stSerialInc)
    End Function

    Public Overloads Sub GetSerialNumIncrementerAsync()
        Me.GetSerialNumIncrementerAsync(Nothing)
    End Sub

    Public Overloads Sub GetSerialNumIncrementerAsync(ByVal userState As Object)
        If (Me.GetSerialNumIncrementerOperationCompleted Is Nothing) Then
            Me.GetSerialNumIncrementerOperationCompleted = AddressOf Me.OnGetSerialNumIncrementerOperationCompleted
        End If
        Me.InvokeAsync("GetSerialNumIncrementer", New Object(-1) {}, Me.GetSerialNumIncrementerOperationCompleted, userState)
    End Sub

    Private Sub OnGetSerialNumIncrementerOperationCompleted(ByVal arg As Object)
        If (Not (Me.GetSerialNumIncrementerCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetSerialNumIncrementerCompleted(Me, New GetSerialNumIncrementerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    ''' <summary>
    ''' Parameterless operation. Each call, blocking or async, is a separate HTTP request, and this
    ''' proxy does no caching of the returned ReturnValue.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetNextSerialNumber", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetNextSerialNumber() As ReturnValue
        Dim results() As Object = Me.Invoke("GetNextSerialNumber", New Object(-1) {})
        Return CType(results(0), ReturnValue)
    End Function

    Public Overloads Sub GetNextSerialNumberAsync()
        Me.GetNextSerialNumberAsync(Nothing)
    End Sub

    ''' <summary>
    ''' The async form gives back nothing at call time; the next serial number reaches the caller
    ''' only in GetNextSerialNumberCompleted.
    ''' </summary>
    Public Overloads Sub GetNextSerialNumberAsync(ByVal userState As Object)
        If (Me.GetNextSerialNumberOperationCompleted Is Nothing) Then
            Me.GetNextSerialNumberOperationCompleted = AddressOf Me.OnGetNextSerialNumberOperationCompleted
        End If
        Me.InvokeAsync("GetNextSerialNumber", New Object(-1) {}, Me.GetNextSerialNumberOperationCompleted, userState)
    End Sub

    Private Sub OnGetNextSerialNumberOperationCompleted(ByVal arg As Object)
        If (Not (Me.GetNextSerialNumberCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetNextSerialNumberCompleted(Me, New GetNextSerialNumberCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    ''' <summary>
    ''' psTicketGUID is passed as a plain string. The client does not check that it parses as a
    ''' Guid, so any format problem is reported by the service, if at all.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetAttachmentsByTicket", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetAttachmentsByTicket(ByVal psTicketGUID As String) As ReturnValue
        Dim results() As Object = Me.Invoke("GetAttachmentsByTicket", New Object() {psTicketGUID})
        Return CType(results(0), ReturnValue)
    End Function

    Public Overloads Sub GetAttachmentsByTicketAsync(ByVal psTicketGUID As String)
        Me.GetAttachmentsByTicketAsync(psTicketGUID, Nothing)
    End Sub

    ''' <summary>
    ''' Concurrent calls of this operation all complete through
    ''' OnGetAttachmentsByTicketOperationCompleted. A distinct userState per call is the only way a
    ''' handler can pair a reply with its request.
    ''' </summary>
    Public Overloads Sub GetAttachmentsByTicketAsync(ByVal psTicketGUID As String, ByVal userState As Object)
        If (Me.GetAttachmentsByTicketOperationCompleted Is Nothing) Then
            Me.GetAttachmentsByTicketOperationCompleted = AddressOf Me.OnGetAttachmentsByTicketOperationCompleted
        End If
        Me.InvokeAsync("GetAttachmentsByTicket", New Object() {psTicketGUID}, Me.GetAttachmentsByTicketOperationCompleted, userState)
    End Sub

    Private Sub OnGetAttachmentsByTicketOperationCompleted(ByVal arg As Object)
        If (Not (Me.GetAttachmentsByTicketCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetAttachmentsByTicketCompleted(Me, New GetAttachmentsByTicketCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    ''' <summary>
    ''' attachmentPath is sent unchanged as the attachmentPath element. Whatever the string holds is
    ''' interpreted by the service, not by this proxy.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetAttachment", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetAttachment(ByVal attachmentPath As String) As ReturnValue
        Dim results() As Object = Me.Invoke("GetAttachment", New Object() {attachmentPath})
        Return CType(results(0), ReturnValue)
    End Function

    Public Overloads Sub GetAttachmentAsync(ByVal attachmentPath As String)
        Me.GetAttachmentAsync(attachmentPath, Nothing)
    End Sub

    ''' <summary>
    ''' First call creates and caches the completion delegate; later calls reuse it without
    ''' allocating a new one.
    ''' </summary>
    Public Overloads Sub GetAttachmentAsync(ByVal attachmentPath As String, ByVal userState As Object)
        If (Me.GetAttachmentOperationCompleted Is Nothing) Then
            Me.GetAttachmentOperationCompleted = AddressOf Me.OnGetAttachmentOperationCompleted
        End If
        Me.InvokeAsync("GetAttachment", New Object() {attachmentPath}, Me.GetAttachmentOperationCompleted, userState)
    End Sub

    Private Sub OnGetAttachmentOperationCompleted(ByVal arg As Object)
        If (Not (Me.GetAttachmentCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetAttachmentCompleted(Me, New GetAttachmentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    ''' <summary>
    ''' The stAttachments argument is serialized in full under the psAttachmentData element, so
    ''' every public member it exposes travels in the request.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertAttachment", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function InsertAttachment(ByVal psAttachmentData As stAttachments) As ReturnValue
        Dim results() As Object = Me.Invoke("InsertAttachment", New Object() {psAttachmentData})
        Return CType(results(0), ReturnValue)
    End Function

    Public Overloads Sub InsertAttachmentAsync(ByVal psAttachmentData As stAttachments)
        Me.InsertAttachmentAsync(psAttachmentData, Nothing)
    End Sub

    Public Overloads Sub InsertAttachmentAsync(ByVal psAttachmentData As stAttachments, ByVal userState As Object)
        If (Me.InsertAttachmentOperationCompleted Is Nothing) Then
            Me.InsertAttachmentOperationCompleted = AddressOf Me.OnInsertAttachmentOperationCompleted
        End If
        ' Once InvokeAsync has returned, the outcome of the insert reaches the caller only through
        ' InsertAttachmentCompleted.
        Me.InvokeAsync("InsertAttachment", New Object() {psAttachmentData}, Me.InsertAttachmentOperationCompleted, userState)
    End Sub

    Private Sub OnInsertAttachmentOperationCompleted(ByVal arg As Object)
        If (Not (Me.InsertAttachmentCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent InsertAttachmentCompleted(Me, New InsertAttachmentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    ''' <summary>
    ''' The parameter name AttachmentGUID, including its capitalization, is the XML element name the
    ''' service reads.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteAttachment", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function DeleteAttachment(ByVal AttachmentGUID As String) As ReturnValue
        Dim results() As Object = Me.Invoke("DeleteAttachment", New Object() {AttachmentGUID})
        Return CType(results(0), ReturnValue)
    End Function

    Public Overloads Sub DeleteAttachmentAsync(ByVal AttachmentGUID As String)
        Me.DeleteAttachmentAsync(AttachmentGUID, Nothing)
    End Sub

    ''' <summary>
    ''' Passing the same userState to two pending calls makes them indistinguishable in the shared
    ''' completion handler.
    ''' </summary>
    Public Overloads Sub DeleteAttachmentAsync(ByVal AttachmentGUID As String, ByVal userState As Object)
        If (Me.DeleteAttachmentOperationCompleted Is Nothing) Then
            Me.DeleteAttachmentOperationCompleted = AddressOf Me.OnDeleteAttachmentOperationCompleted
        End If
        Me.InvokeAsync("DeleteAttachment", New Object() {AttachmentGUID}, Me.DeleteAttachmentOperationCompleted, userState)
    End Sub

    Private Sub OnDeleteAttachmentOperationCompleted(ByVal arg As Object)
        If (Not (Me.DeleteAttachmentCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent DeleteAttachmentCompleted(Me, New DeleteAttachmentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    ''' <summary>
    ''' Answers through a ReturnValue rather than a Boolean, so the caller has to read the existence
    ''' result out of that wrapper.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DoesFileExist", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function DoesFileExist(ByVal FileName As String) As ReturnValue
        Dim results() As Object = Me.Invoke("DoesFileExist", New Object() {FileName})
        Return CType(results(0), ReturnValue)
    End Function

    Public Overloads Sub DoesFileExistAsync(ByVal FileName As String)
        Me.DoesFileExistAsync(FileName, Nothing)
    End Sub

    ''' <summary>
    ''' Lazily wires OnDoesFileExistOperationCompleted as the callback, as every async operation
    ''' here does.
    ''' </summary>
    Public Overloads Sub DoesFileExistAsync(ByVal FileName As String, ByVal userState As Object)
        If (Me.DoesFileExistOperationCompleted Is Nothing) Then
            Me.DoesFileExistOperationCompleted = AddressOf Me.OnDoesFileExistOperationCompleted
        End If
        Me.InvokeAsync("DoesFileExist", New Object() {FileName}, Me.DoesFileExistOperationCompleted, userState)
    End Sub

    Private Sub OnDoesFileExistOperationCompleted(ByVal arg As Object)
        If (Not (Me.DoesFileExistCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent DoesFileExistCompleted(Me, New DoesFileExistCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    ''' <summary>
    ''' Takes no parameters, so the client sends no criteria: what counts as orphaned is decided
    ''' entirely by the service.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteOrphanedAttachments", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function DeleteOrphanedAttachments() As ReturnValue
        Dim results() As Object = Me.Invoke("DeleteOrphanedAttachments", New Object(-1) {})
        Return CType(results(0), ReturnValue)
    End Function

    Public Overloads Sub DeleteOrphanedAttachmentsAsync()
        Me.DeleteOrphanedAttachmentsAsync(Nothing)
    End Sub

    ''' <summary>
    ''' Nothing on the client limits how many of these requests are in flight at once; each call
    ''' starts a new request.
    ''' </summary>
    Public Overloads Sub DeleteOrphanedAttachmentsAsync(ByVal userState As Object)
        If (Me.DeleteOrphanedAttachmentsOperationCompleted Is Nothing) Then
            Me.DeleteOrphanedAttachmentsOperationCompleted = AddressOf Me.OnDeleteOrphanedAttachmentsOperationCompleted
        End If
        Me.InvokeAsync("DeleteOrphanedAttachments", New Object(-1) {}, Me.DeleteOrphanedAttachmentsOperationCompleted, userState)
    End Sub

    Private Sub OnDeleteOrphanedAttachmentsOperationCompleted(ByVal arg As Object)
        If (Not (Me.DeleteOrphanedAttachmentsCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent DeleteOrphanedAttachmentsCompleted(Me, New DeleteOrphanedAttachmentsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    ''' <summary>
    ''' Returns the typed stSourceSafeData record directly, which is the type InsertSourceSafeData
    ''' and EditSourceSafeData accept and return.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSourceSafeData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetSourceSafeData(ByVal ssGUID As String) As stSourceSafeData
        Dim results() As Object = Me.Invoke("GetSourceSafeData", New Object() {ssGUID})
        Return CType(results(0), stSourceSafeData)
    End Function

    Public Overloads Sub GetSourceSafeDataAsync(ByVal ssGUID As String)
        Me.GetSourceSafeDataAsync(ssGUID, Nothing)
    End Sub

    ''' <summary>
    ''' ssGUID is forwarded unchanged into the request's ssGUID element.
    ''' </summary>
    Public Overloads Sub GetSourceSafeDataAsync(ByVal ssGUID As String, ByVal userState As Object)
        If (Me.GetSourceSafeDataOperationCompleted Is Nothing) Then
            Me.GetSourceSafeDataOperationCompleted = AddressOf Me.OnGetSourceSafeDataOperationCompleted
        End If
        Me.InvokeAsync("GetSourceSafeData", New Object() {ssGUID}, Me.GetSourceSafeDataOperationCompleted, userState)
    End Sub

    Private Sub OnGetSourceSafeDataOperationCompleted(ByVal arg As Object)
        If (Not (Me.GetSourceSafeDataCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetSourceSafeDataCompleted(Me, New GetSourceSafeDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    ''' <summary>
    ''' Returns a stSourceSafeData as well as taking one. Values the service fills in during the
    ''' insert reach the caller only through this returned object, not through the psSS argument.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertSourceSafeData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function InsertSourceSafeData(ByVal psSS As stSourceSafeData) As stSourceSafeData
        Dim results() As Object = Me.Invoke("InsertSourceSafeData", New Object() {psSS})
        Return CType(results(0), stSourceSafeData)
    End Function

    Public Overloads Sub InsertSourceSafeDataAsync(ByVal psSS As stSourceSafeData)
        Me.InsertSourceSafeDataAsync(psSS, Nothing)
    End Sub

    ''' <summary>
    ''' The asynchronous insert hands the returned record to InsertSourceSafeDataCompleted
    ''' subscribers instead of to the caller.
    ''' </summary>
    Public Overloads Sub InsertSourceSafeDataAsync(ByVal psSS As stSourceSafeData, ByVal userState As Object)
        If (Me.InsertSourceSafeDataOperationCompleted Is Nothing) Then
            Me.InsertSourceSafeDataOperationCompleted = AddressOf Me.OnInsertSourceSafeDataOperationCompleted
        End If
        Me.InvokeAsync("InsertSourceSafeData", New Object() {psSS}, Me.InsertSourceSafeDataOperationCompleted, userState)
    End Sub

    Private Sub OnInsertSourceSafeDataOperationCompleted(ByVal arg As Object)
        If (Not (Me.InsertSourceSafeDataCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent InsertSourceSafeDataCompleted(Me, New InsertSourceSafeDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    ''' <summary>
    ''' Same round trip as InsertSourceSafeData under a different SOAP action. The record sent and
    ''' the record returned are separate objects on the client.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EditSourceSafeData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function EditSourceSafeData(ByVal psSS As stSourceSafeData) As stSourceSafeData
        Dim results() As Object = Me.Invoke("EditSourceSafeData", New Object() {psSS})
        Return CType(results(0), stSourceSafeData)
    End Function

    Public Overloads Sub EditSourceSafeDataAsync(ByVal psSS As stSourceSafeData)
        Me.EditSourceSafeDataAsync(psSS, Nothing)
    End Sub

    ''' <summary>
    ''' Shares one cached callback, EditSourceSafeDataOperationCompleted, across all async edits.
    ''' </summary>
    Public Overloads Sub EditSourceSafeDataAsync(ByVal psSS As stSourceSafeData, ByVal userState As Object)
        If (Me.EditSourceSafeDataOperationCompleted Is Nothing) Then
            Me.EditSourceSafeDataOperationCompleted = AddressOf Me.OnEditSourceSafeDataOperationCompleted
        End If
        Me.InvokeAsync("EditSourceSafeData", New Object() {psSS}, Me.EditSourceSafeDataOperationCompleted, userState)
    End Sub

    Private Sub OnEditSourceSafeDataOperationCompleted(ByVal arg As Object)
        If (Not (Me.EditSourceSafeDataCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent EditSourceSafeDataCompleted(Me, New EditSourceSafeDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    ''' <summary>
    ''' No filter arguments: the reply carries whatever set of pending requests the service returns,
    ''' wrapped in a ReturnValue.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPendingSourceSafeRequests", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetPendingSourceSafeRequests() As ReturnValue
        Dim results() As Object = Me.Invoke("GetPendingSourceSafeRequests", New Object(-1) {})
        Return CType(results(0), ReturnValue)
    End Function

    Public Overloads Sub GetPendingSourceSafeRequestsAsync()
        Me.GetPendingSourceSafeRequestsAsync(Nothing)
    End Sub

    ''' <summary>
    ''' A Nothing userState is legal, but several pending calls made that way cannot be told apart
    ''' in the event.
    ''' </summary>
    Public Overloads Sub GetPendingSourceSafeRequestsAsync(ByVal userState As Object)
        If (Me.GetPendingSourceSafeRequestsOperationCompleted Is Nothing) Then
            Me.GetPendingSourceSafeRequestsOperationCompleted = AddressOf Me.OnGetPendingSourceSafeRequestsOperationCompleted
        End If
        Me.InvokeAsync("GetPendingSourceSafeRequests", New Object(-1) {}, Me.GetPendingSourceSafeRequestsOperationCompleted, userState)
    End Sub

    Private Sub OnGetPendingSourceSafeRequestsOperationCompleted(ByVal arg As Object)
        If (Not (Me.GetPendingSourceSafeRequestsCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetPendingSourceSafeRequestsCompleted(Me, New GetPendingSourceSafeRequestsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    ''' <summary>
    ''' Returns a stUsers record rather than a ReturnValue. UserID and Password are sent as sibling
    ''' child elements of the Login request element.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Login", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function Login(ByVal UserID As String, ByVal Password As String) As stUsers
        ' The array order UserID, Password must match the parameter order of Login, because Invoke
        ' maps the values to parameters by position.
        Dim results() As Object = Me.Invoke("Login", New Object() {UserID, Password})
        Return CType(results(0), stUsers)
    End Function

    Public Overloads Sub LoginAsync(ByVal UserID As String, ByVal Password As String)
        Me.LoginAsync(UserID, Password, Nothing)
    End Sub

    ''' <summary>
    ''' Three-argument overload: the credentials keep the same order here, followed by userState,
    ''' which the base class keeps only on the client side.
    ''' </summary>
    Public Overloads Sub LoginAsync(ByVal UserID As String, ByVal Password As String, ByVal userState As Object)
        If (Me.LoginOperationCompleted Is Nothing) Then
            Me.LoginOperationCompleted = AddressOf Me.OnLoginOperationCompleted
        End If
        ' Same positional order as the blocking Login; swapping the two array entries would send
        ' each value under the other element name.
        Me.InvokeAsync("Login", New Object() {UserID, Password}, Me.LoginOperationCompleted, userState)
    End Sub

    Private Sub OnLoginOperationCompleted(ByVal arg As Object)
        ' As with every handler here, the login result is discarded if nothing is subscribed to
        ' LoginCompleted when the reply arrives.
        If (Not (Me.LoginCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent LoginCompleted(Me, New LoginCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub

    ''' <summary>
    ''' Returns the service's clock reading as a Date, so callers can compare times against the
    ''' server's clock rather than the local one.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ReturnCurrentServerTime", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function ReturnCurrentServerTime() As Date
        Dim results() As Object = Me.Invoke("ReturnCurrentServerTime", New Object(-1) {})
        ' Unboxes element 0 to Date; if that element were Nothing, CType would yield the default
        ' Date instead of throwing.
        Return CType(results(0), Date)
    End Function

    ''' <summary>
    ''' Passes Nothing as userState to the two-argument overload of ReturnCurrentServerTimeAsync,
    ''' which does the actual InvokeAsync call.
    ''' </summary>
    Public Overloads Sub ReturnCurrentServerTimeAsync()
        Me.ReturnCurrentServerTimeAsync(Nothing)
    End Sub

End Class
End Namespace
