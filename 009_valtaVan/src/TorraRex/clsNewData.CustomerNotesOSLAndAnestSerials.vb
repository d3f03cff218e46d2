' Sends SOAP requests from clsNewData to a remote web service for operations named for contact
' migration and contact roles, customer notes, OSL records and stANESTSerial records. Every
' operation has the same shape. A blocking function calls Invoke and casts the first result. Two
' async overloads start the same request through InvokeAsync. A private callback turns the
' finished call into a typed Completed event. Async results reach callers only through that event,
' so handlers must be attached before the call starts, and each operation's callback delegate is
' created on first use and then shared by every later call.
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
        ''' The attribute binds the method to its SOAP action and to its request and response
        ''' namespaces. Literal use with Wrapped style means the request body is one element named
        ''' after the operation, with one child element per argument, and the response is unwrapped
        ''' the same way.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetContactBasicMigrationList", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetContactBasicMigrationList() As ReturnValue
            ' Invoke looks up this method's metadata by the name string, so the string must match
            ' the method name exactly, or the request cannot be built. New Object(-1) {} is an
            ' empty array, with upper bound -1 and zero elements, because the operation takes no
            ' arguments. Invoke blocks until the response arrives and throws on a SOAP fault or
            ' transport failure instead of returning.
            Dim results() As Object = Me.Invoke("GetContactBasicMigrationList", New Object(-1) {})
            ' Invoke puts the deserialized return value at index 0 of results, and any ByRef
            ' values would follow it. This operation has none, so only element 0 is read and cast
            ' to ReturnValue.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' This overload passes Nothing as userState, so Completed handlers get Nothing back and
        ''' cannot tell concurrent calls of this operation apart by their state.
        ''' </summary>
        Public Overloads Sub GetContactBasicMigrationListAsync()
            Me.GetContactBasicMigrationListAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetContactBasicMigrationListAsync(ByVal userState As Object)
            ' The delegate is built on the first async call of this operation on this proxy
            ' instance and kept in the field. Later calls reuse it rather than allocating a new
            ' one each time.
            If (Me.GetContactBasicMigrationListOperationCompleted Is Nothing) Then
                Me.GetContactBasicMigrationListOperationCompleted = AddressOf Me.OnGetContactBasicMigrationListOperationCompleted
            End If
            ' InvokeAsync returns at once. When the call ends, whether it succeeded, failed or was
            ' cancelled, it calls the delegate with an InvokeCompletedEventArgs holding results,
            ' error, cancel flag and userState. That callback runs on the synchronization context
            ' captured when the call started, which on a UI thread means the UI thread.
            Me.InvokeAsync("GetContactBasicMigrationList", New Object(-1) {}, Me.GetContactBasicMigrationListOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetContactBasicMigrationListOperationCompleted(ByVal arg As Object)
            ' Visual Basic creates GetContactBasicMigrationListCompletedEvent as the backing
            ' delegate of the GetContactBasicMigrationListCompleted event. It is Nothing while no
            ' handler is attached, and in that case the outcome of the call, including any error,
            ' is dropped without notice.
            If (Not (Me.GetContactBasicMigrationListCompletedEvent) Is Nothing) Then
                ' The callback parameter is typed Object to fit the delegate signature.
                ' InvokeAsync hands it an InvokeCompletedEventArgs, and this cast recovers the
                ' results, error and state from it.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' All four parts of the finished call are passed on unchanged. A failure or
                ' cancellation therefore reaches handlers through the event args rather than as an
                ' exception on the caller's thread.
                RaiseEvent GetContactBasicMigrationListCompleted(Me, New GetContactBasicMigrationListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The binding matches the list operation above, except that the wrapped request holds two
        ''' child elements, psContactGUID then psCustGUID.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateContactToShippingContact", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateContactToShippingContact(ByVal psContactGUID As String, ByVal psCustGUID As String) As ReturnValue
            ' Invoke pairs array entries with this method's parameters by position, so the array
            ' order must follow the parameter list. Swapping the two strings would send the
            ' contact value as the customer value, and the proxy raises no error because both are
            ' plain strings.
            Dim results() As Object = Me.Invoke("UpdateContactToShippingContact", New Object() {psContactGUID, psCustGUID})
            ' The server's reply arrives as a ReturnValue at index 0. The proxy does not inspect
            ' it, so any success or failure information inside it is for the caller to check.
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub UpdateContactToShippingContactAsync(ByVal psContactGUID As String, ByVal psCustGUID As String)
            ' Forwards with Nothing as userState to the three-argument overload, which holds the
            ' whole async path.
            Me.UpdateContactToShippingContactAsync(psContactGUID, psCustGUID, Nothing)
        End Sub
        
        Public Overloads Sub UpdateContactToShippingContactAsync(ByVal psContactGUID As String, ByVal psCustGUID As String, ByVal userState As Object)
            If (Me.UpdateContactToShippingContactOperationCompleted Is Nothing) Then
                Me.UpdateContactToShippingContactOperationCompleted = AddressOf Me.OnUpdateContactToShippingContactOperationCompleted
            End If
            ' The async path builds the same two-element array in the same order as the blocking
            ' call, so both paths produce identical requests.
            Me.InvokeAsync("UpdateContactToShippingContact", New Object() {psContactGUID, psCustGUID}, Me.UpdateContactToShippingContactOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateContactToShippingContactOperationCompleted(ByVal arg As Object)
            ' Only handlers of UpdateContactToShippingContactCompleted hear about this call. Each
            ' operation has its own event, so a handler on one never sees another's results.
            If (Not (Me.UpdateContactToShippingContactCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateContactToShippingContactCompleted(Me, New UpdateContactToShippingContactCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape and argument order as UpdateContactToShippingContact. Only the operation name
        ''' and SOAP action differ, so the server, not this proxy, decides what the two operations
        ''' do differently.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateContactToBillingContact", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateContactToBillingContact(ByVal psContactGUID As String, ByVal psCustGUID As String) As ReturnValue
            ' The name string sent here must stay in step with the method name, and the parameters
            ' must keep the order psContactGUID, psCustGUID.
            Dim results() As Object = Me.Invoke("UpdateContactToBillingContact", New Object() {psContactGUID, psCustGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub UpdateContactToBillingContactAsync(ByVal psContactGUID As String, ByVal psCustGUID As String)
            Me.UpdateContactToBillingContactAsync(psContactGUID, psCustGUID, Nothing)
        End Sub
        
        Public Overloads Sub UpdateContactToBillingContactAsync(ByVal psContactGUID As String, ByVal psCustGUID As String, ByVal userState As Object)
            If (Me.UpdateContactToBillingContactOperationCompleted Is Nothing) Then
                ' Filled lazily like the other operation delegates. Setting this field to Nothing
                ' before a call only makes the next call rebuild it, because the check above runs
                ' on every call.
                Me.UpdateContactToBillingContactOperationCompleted = AddressOf Me.OnUpdateContactToBillingContactOperationCompleted
            End If
            Me.InvokeAsync("UpdateContactToBillingContact", New Object() {psContactGUID, psCustGUID}, Me.UpdateContactToBillingContactOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateContactToBillingContactOperationCompleted(ByVal arg As Object)
            ' With no subscriber the completion is discarded, so a fire-and-forget call gives no
            ' signal that the update failed.
            If (Not (Me.UpdateContactToBillingContactCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateContactToBillingContactCompleted(Me, New UpdateContactToBillingContactCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The argument is a whole stCustomerNotes value, serialized through the XML serializer
        ''' from its public fields and properties into a single child element of the wrapped
        ''' request.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertCustomerNotes", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertCustomerNotes(ByVal psCustomerNotes As stCustomerNotes) As stCustomerNotes
            ' The object passed in is serialized, not sent by reference. Changes the server makes
            ' to it are never written back into psCustomerNotes.
            Dim results() As Object = Me.Invoke("InsertCustomerNotes", New Object() {psCustomerNotes})
            ' The result is a new stCustomerNotes deserialized from the response. Values the
            ' server fills in, such as identifiers, are seen only on the returned value, so
            ' callers that need them must use it rather than the argument.
            Return CType(results(0),stCustomerNotes)
        End Function
        
        Public Overloads Sub InsertCustomerNotesAsync(ByVal psCustomerNotes As stCustomerNotes)
            Me.InsertCustomerNotesAsync(psCustomerNotes, Nothing)
        End Sub
        
        Public Overloads Sub InsertCustomerNotesAsync(ByVal psCustomerNotes As stCustomerNotes, ByVal userState As Object)
            If (Me.InsertCustomerNotesOperationCompleted Is Nothing) Then
                Me.InsertCustomerNotesOperationCompleted = AddressOf Me.OnInsertCustomerNotesOperationCompleted
            End If
            ' The stCustomerNotes reference goes into the argument array now, but serialization
            ' happens as the request is sent. Changing the object right after this call may
            ' therefore affect what is sent.
            Me.InvokeAsync("InsertCustomerNotes", New Object() {psCustomerNotes}, Me.InsertCustomerNotesOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertCustomerNotesOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertCustomerNotesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Results array passed on holds the returned stCustomerNotes at index 0, in
                ' the same form the blocking call reads.
                RaiseEvent InsertCustomerNotesCompleted(Me, New InsertCustomerNotesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Shares its payload and return type with InsertCustomerNotes. Only the operation name and
        ''' SOAP action tell the server to update instead of insert.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateCustomerNotes", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateCustomerNotes(ByVal psCustomerNotes As stCustomerNotes) As stCustomerNotes
            ' Picking InsertCustomerNotes instead of UpdateCustomerNotes sends the same XML to a
            ' different server operation. The proxy cannot catch that mistake.
            Dim results() As Object = Me.Invoke("UpdateCustomerNotes", New Object() {psCustomerNotes})
            Return CType(results(0),stCustomerNotes)
        End Function
        
        Public Overloads Sub UpdateCustomerNotesAsync(ByVal psCustomerNotes As stCustomerNotes)
            Me.UpdateCustomerNotesAsync(psCustomerNotes, Nothing)
        End Sub
        
        Public Overloads Sub UpdateCustomerNotesAsync(ByVal psCustomerNotes As stCustomerNotes, ByVal userState As Object)
            If (Me.UpdateCustomerNotesOperationCompleted Is Nothing) Then
                Me.UpdateCustomerNotesOperationCompleted = AddressOf Me.OnUpdateCustomerNotesOperationCompleted
            End If
            Me.InvokeAsync("UpdateCustomerNotes", New Object() {psCustomerNotes}, Me.UpdateCustomerNotesOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateCustomerNotesOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateCustomerNotesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateCustomerNotesCompleted(Me, New UpdateCustomerNotesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' On the wire the argument element takes the parameter name psCustomerNotesGUID. Renaming
        ''' the parameter therefore changes the request XML and needs a matching change on the
        ''' server.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCustomerNotesByCustomer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCustomerNotesByCustomer(ByVal psCustomerNotesGUID As String) As ReturnValue
            ' A single string is passed. A Nothing argument is still serialized and sent rather
            ' than rejected here, so any check on it happens on the server.
            Dim results() As Object = Me.Invoke("GetCustomerNotesByCustomer", New Object() {psCustomerNotesGUID})
            ' Unlike Insert and UpdateCustomerNotes, this operation returns a ReturnValue, so
            ' callers read the notes out of that container rather than getting a stCustomerNotes
            ' directly.
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetCustomerNotesByCustomerAsync(ByVal psCustomerNotesGUID As String)
            Me.GetCustomerNotesByCustomerAsync(psCustomerNotesGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetCustomerNotesByCustomerAsync(ByVal psCustomerNotesGUID As String, ByVal userState As Object)
            If (Me.GetCustomerNotesByCustomerOperationCompleted Is Nothing) Then
                Me.GetCustomerNotesByCustomerOperationCompleted = AddressOf Me.OnGetCustomerNotesByCustomerOperationCompleted
            End If
            ' The async request carries the same single argument as the blocking call. Only the
            ' delivery of the result differs.
            Me.InvokeAsync("GetCustomerNotesByCustomer", New Object() {psCustomerNotesGUID}, Me.GetCustomerNotesByCustomerOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetCustomerNotesByCustomerOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCustomerNotesByCustomerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCustomerNotesByCustomerCompleted(Me, New GetCustomerNotesByCustomerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' InsertOSL, UpdateOSL and UpdateOSLStatus all send and receive stOSL. They differ only in
        ''' operation name and SOAP action, so the method chosen decides which server operation
        ''' handles the same XML.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertOSL", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertOSL(ByVal psOSLData As stOSL) As stOSL
            ' psOSLData is serialized whole into the request, so every public member of stOSL is
            ' sent, even for operations that may use only some of them.
            Dim results() As Object = Me.Invoke("InsertOSL", New Object() {psOSLData})
            ' The returned stOSL is a fresh value deserialized from the response, separate from
            ' psOSLData.
            Return CType(results(0),stOSL)
        End Function
        
        Public Overloads Sub InsertOSLAsync(ByVal psOSLData As stOSL)
            Me.InsertOSLAsync(psOSLData, Nothing)
        End Sub
        
        Public Overloads Sub InsertOSLAsync(ByVal psOSLData As stOSL, ByVal userState As Object)
            If (Me.InsertOSLOperationCompleted Is Nothing) Then
                Me.InsertOSLOperationCompleted = AddressOf Me.OnInsertOSLOperationCompleted
            End If
            Me.InvokeAsync("InsertOSL", New Object() {psOSLData}, Me.InsertOSLOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertOSLOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertOSLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertOSLCompleted(Me, New InsertOSLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateOSL", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateOSL(ByVal psOSLData As stOSL) As stOSL
            ' Same request shape as InsertOSL. Only the name string and the attribute's action
            ' pick the update operation.
            Dim results() As Object = Me.Invoke("UpdateOSL", New Object() {psOSLData})
            Return CType(results(0),stOSL)
        End Function
        
        Public Overloads Sub UpdateOSLAsync(ByVal psOSLData As stOSL)
            Me.UpdateOSLAsync(psOSLData, Nothing)
        End Sub
        
        Public Overloads Sub UpdateOSLAsync(ByVal psOSLData As stOSL, ByVal userState As Object)
            If (Me.UpdateOSLOperationCompleted Is Nothing) Then
                Me.UpdateOSLOperationCompleted = AddressOf Me.OnUpdateOSLOperationCompleted
            End If
            Me.InvokeAsync("UpdateOSL", New Object() {psOSLData}, Me.UpdateOSLOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateOSLOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateOSLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateOSLCompleted(Me, New UpdateOSLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends the full stOSL although the operation name mentions only status. What the server
        ''' reads from it is decided remotely.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateOSLStatus", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateOSLStatus(ByVal psOSLData As stOSL) As stOSL
            ' The name string must match UpdateOSLStatus exactly, or Invoke cannot find the
            ' method's SOAP metadata.
            Dim results() As Object = Me.Invoke("UpdateOSLStatus", New Object() {psOSLData})
            Return CType(results(0),stOSL)
        End Function
        
        Public Overloads Sub UpdateOSLStatusAsync(ByVal psOSLData As stOSL)
            Me.UpdateOSLStatusAsync(psOSLData, Nothing)
        End Sub
        
        Public Overloads Sub UpdateOSLStatusAsync(ByVal psOSLData As stOSL, ByVal userState As Object)
            If (Me.UpdateOSLStatusOperationCompleted Is Nothing) Then
                Me.UpdateOSLStatusOperationCompleted = AddressOf Me.OnUpdateOSLStatusOperationCompleted
            End If
            Me.InvokeAsync("UpdateOSLStatus", New Object() {psOSLData}, Me.UpdateOSLStatusOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateOSLStatusOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateOSLStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateOSLStatusCompleted(Me, New UpdateOSLStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Looks up one stOSL by a single string argument, serialized as an element named psPrGUID.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetOSLData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetOSLData(ByVal psPrGUID As String) As stOSL
            Dim results() As Object = Me.Invoke("GetOSLData", New Object() {psPrGUID})
            ' The cast expects the response to hold an stOSL at index 0, because the response
            ' element is deserialized using this method's declared return type.
            Return CType(results(0),stOSL)
        End Function
        
        Public Overloads Sub GetOSLDataAsync(ByVal psPrGUID As String)
            Me.GetOSLDataAsync(psPrGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetOSLDataAsync(ByVal psPrGUID As String, ByVal userState As Object)
            If (Me.GetOSLDataOperationCompleted Is Nothing) Then
                Me.GetOSLDataOperationCompleted = AddressOf Me.OnGetOSLDataOperationCompleted
            End If
            Me.InvokeAsync("GetOSLData", New Object() {psPrGUID}, Me.GetOSLDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetOSLDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetOSLDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetOSLDataCompleted(Me, New GetOSLDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes no arguments, like GetContactBasicMigrationList, and returns the whole result
        ''' wrapped in a ReturnValue.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetOSLListAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetOSLListAll() As ReturnValue
            ' The empty argument array matches the empty parameter list. Adding a parameter to the
            ' method would require adding it to this array and to the async array too.
            Dim results() As Object = Me.Invoke("GetOSLListAll", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetOSLListAllAsync()
            Me.GetOSLListAllAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetOSLListAllAsync(ByVal userState As Object)
            If (Me.GetOSLListAllOperationCompleted Is Nothing) Then
                Me.GetOSLListAllOperationCompleted = AddressOf Me.OnGetOSLListAllOperationCompleted
            End If
            ' The async call also passes an empty argument array and must stay in step with the
            ' blocking call above.
            Me.InvokeAsync("GetOSLListAll", New Object(-1) {}, Me.GetOSLListAllOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetOSLListAllOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetOSLListAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetOSLListAllCompleted(Me, New GetOSLListAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' DeleteAllOSL and DeleteOSL share one signature and one string argument. Only the
        ''' operation name tells the server how broadly to delete, so calling the wrong one is not
        ''' caught here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteAllOSL", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteAllOSL(ByVal psGUID As String) As ReturnValue
            ' The single psGUID string is the only input the server gets for this delete.
            Dim results() As Object = Me.Invoke("DeleteAllOSL", New Object() {psGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub DeleteAllOSLAsync(ByVal psGUID As String)
            Me.DeleteAllOSLAsync(psGUID, Nothing)
        End Sub
        
        Public Overloads Sub DeleteAllOSLAsync(ByVal psGUID As String, ByVal userState As Object)
            If (Me.DeleteAllOSLOperationCompleted Is Nothing) Then
                Me.DeleteAllOSLOperationCompleted = AddressOf Me.OnDeleteAllOSLOperationCompleted
            End If
            Me.InvokeAsync("DeleteAllOSL", New Object() {psGUID}, Me.DeleteAllOSLOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteAllOSLOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteAllOSLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Delete results, errors included, reach the caller only through
                ' DeleteAllOSLCompleted. An unobserved async delete gives no sign of failure.
                RaiseEvent DeleteAllOSLCompleted(Me, New DeleteAllOSLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The same one-string shape as DeleteAllOSL, bound to a different SOAP action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteOSL", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteOSL(ByVal psGUID As String) As ReturnValue
            Dim results() As Object = Me.Invoke("DeleteOSL", New Object() {psGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub DeleteOSLAsync(ByVal psGUID As String)
            Me.DeleteOSLAsync(psGUID, Nothing)
        End Sub
        
        Public Overloads Sub DeleteOSLAsync(ByVal psGUID As String, ByVal userState As Object)
            If (Me.DeleteOSLOperationCompleted Is Nothing) Then
                Me.DeleteOSLOperationCompleted = AddressOf Me.OnDeleteOSLOperationCompleted
            End If
            Me.InvokeAsync("DeleteOSL", New Object() {psGUID}, Me.DeleteOSLOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteOSLOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteOSLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteOSLCompleted(Me, New DeleteOSLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The stANESTSerial operations follow the same pattern as the OSL ones. The value passed
        ''' in is serialized whole, and a new deserialized stANESTSerial comes back.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertAnestSerial", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertAnestSerial(ByVal psAnestSerialData As stANESTSerial) As stANESTSerial
            ' Invoke serializes psAnestSerialData as the only child of the wrapped
            ' InsertAnestSerial request element.
            Dim results() As Object = Me.Invoke("InsertAnestSerial", New Object() {psAnestSerialData})
            Return CType(results(0),stANESTSerial)
        End Function
        
        Public Overloads Sub InsertAnestSerialAsync(ByVal psAnestSerialData As stANESTSerial)
            Me.InsertAnestSerialAsync(psAnestSerialData, Nothing)
        End Sub
        
        Public Overloads Sub InsertAnestSerialAsync(ByVal psAnestSerialData As stANESTSerial, ByVal userState As Object)
            If (Me.InsertAnestSerialOperationCompleted Is Nothing) Then
                Me.InsertAnestSerialOperationCompleted = AddressOf Me.OnInsertAnestSerialOperationCompleted
            End If
            Me.InvokeAsync("InsertAnestSerial", New Object() {psAnestSerialData}, Me.InsertAnestSerialOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertAnestSerialOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertAnestSerialCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertAnestSerialCompleted(Me, New InsertAnestSerialCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same payload and return type as InsertAnestSerial. Only the operation name and SOAP
        ''' action select the update.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateAnestSerial", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateAnestSerial(ByVal psAnestSerialData As stANESTSerial) As stANESTSerial
            Dim results() As Object = Me.Invoke("UpdateAnestSerial", New Object() {psAnestSerialData})
            Return CType(results(0),stANESTSerial)
        End Function
        
        Public Overloads Sub UpdateAnestSerialAsync(ByVal psAnestSerialData As stANESTSerial)
            Me.UpdateAnestSerialAsync(psAnestSerialData, Nothing)
        End Sub
        
        Public Overloads Sub UpdateAnestSerialAsync(ByVal psAnestSerialData As stANESTSerial, ByVal userState As Object)
            If (Me.UpdateAnestSerialOperationCompleted Is Nothing) Then
                Me.UpdateAnestSerialOperationCompleted = AddressOf Me.OnUpdateAnestSerialOperationCompleted
            End If
            Me.InvokeAsync("UpdateAnestSerial", New Object() {psAnestSerialData}, Me.UpdateAnestSerialOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateAnestSerialOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateAnestSerialCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateAnestSerialCompleted(Me, New UpdateAnestSerialCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The arguments go in the order psCustGUID, psGUID, with the customer value first. The
        ''' contact update operations put the customer value second, so callers moving between them
        ''' must watch the order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/TransferAnestSerial", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TransferAnestSerial(ByVal psCustGUID As String, ByVal psGUID As String) As stANESTSerial
            ' The array order must match the parameter list, because Invoke pairs entries with
            ' parameters by position. Swapped strings would be sent without complaint.
            Dim results() As Object = Me.Invoke("TransferAnestSerial", New Object() {psCustGUID, psGUID})
            ' Returns an stANESTSerial rather than a ReturnValue. The transferred record comes
            ' back as a new value deserialized from the response.
            Return CType(results(0),stANESTSerial)
        End Function
        
        Public Overloads Sub TransferAnestSerialAsync(ByVal psCustGUID As String, ByVal psGUID As String)
            Me.TransferAnestSerialAsync(psCustGUID, psGUID, Nothing)
        End Sub
        
        Public Overloads Sub TransferAnestSerialAsync(ByVal psCustGUID As String, ByVal psGUID As String, ByVal userState As Object)
            If (Me.TransferAnestSerialOperationCompleted Is Nothing) Then
                Me.TransferAnestSerialOperationCompleted = AddressOf Me.OnTransferAnestSerialOperationCompleted
            End If
            ' The async path sends the same two-element array in the same customer-first order.
            Me.InvokeAsync("TransferAnestSerial", New Object() {psCustGUID, psGUID}, Me.TransferAnestSerialOperationCompleted, userState)
        End Sub
        
        Private Sub OnTransferAnestSerialOperationCompleted(ByVal arg As Object)
            If (Not (Me.TransferAnestSerialCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TransferAnestSerialCompleted(Me, New TransferAnestSerialCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Fetches one stANESTSerial by a single string, sent as an element named psPrGUID, in the
        ''' same shape as GetOSLData.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetAnestSerialData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAnestSerialData(ByVal psPrGUID As String) As stANESTSerial
            Dim results() As Object = Me.Invoke("GetAnestSerialData", New Object() {psPrGUID})
            Return CType(results(0),stANESTSerial)
        End Function
        
        Public Overloads Sub GetAnestSerialDataAsync(ByVal psPrGUID As String)
            Me.GetAnestSerialDataAsync(psPrGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetAnestSerialDataAsync(ByVal psPrGUID As String, ByVal userState As Object)
            If (Me.GetAnestSerialDataOperationCompleted Is Nothing) Then
                Me.GetAnestSerialDataOperationCompleted = AddressOf Me.OnGetAnestSerialDataOperationCompleted
            End If
            ' Starts the lookup without blocking. The record arrives only through
            ' GetAnestSerialDataCompleted.
            Me.InvokeAsync("GetAnestSerialData", New Object() {psPrGUID}, Me.GetAnestSerialDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAnestSerialDataOperationCompleted(ByVal arg As Object)
            ' As with every operation here, the completion is dropped when no handler is attached
            ' to GetAnestSerialDataCompleted.
            If (Not (Me.GetAnestSerialDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAnestSerialDataCompleted(Me, New GetAnestSerialDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
