' Exposes the operations of a SOAP web service as ordinary methods on a SoapHttpClientProtocol
' proxy. The operations cover knowledge-base entries, remote-authorisation records, serial-number
' lookups and a server status message. Each operation has the same shape: a blocking function
' passes the operation name and an argument array to Invoke and casts the first result, and an
' Async overload pair passes the same name and arguments to InvokeAsync. A private callback then
' turns the framework's InvokeCompletedEventArgs into that operation's own Completed event. Each
' operation's completion delegate is created on its first Async call and reused afterwards. The
' name strings, the argument order and the parameter names all shape the SOAP message, so they
' must stay in step with what the service expects.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TorraRex
    
    Partial Public Class clsNewData
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Runs on completion of a GetKBData asynchronous call. GetKBDataCompletedEvent is the
        ''' hidden backing delegate that VB creates for the GetKBDataCompleted event, and it is
        ''' Nothing when no handler is attached.
        ''' </summary>
        Private Sub OnGetKBDataOperationCompleted(ByVal arg As Object)
            ' With no handler attached, the outcome of the call is dropped without any notice, and
            ' that includes a failure.
            If (Not (Me.GetKBDataCompletedEvent) Is Nothing) Then
                ' InvokeAsync hands its callback an InvokeCompletedEventArgs, so this narrowing
                ' from Object holds for every callback wired through InvokeAsync.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results holds the deserialised return values with the operation's return value
                ' at index 0. Error carries the exception if the call failed, Cancelled is set
                ' when CancelAsync stopped the call, and UserState is the token given when the
                ' call started.
                RaiseEvent GetKBDataCompleted(Me, New GetKBDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The first argument is sent as the SOAPAction header. Both namespaces qualify the request
        ''' and response wrapper elements. Literal use means the XML follows the schema rather than
        ''' SOAP encoding, and Wrapped means the parameters sit inside an element named after the
        ''' operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetKBListAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetKBListAll() As ReturnValue
            ' Invoke looks up this method by the name string to read its SOAP metadata, so the
            ' string must equal the method name exactly. New Object(-1) {} has an upper bound of
            ' -1 and therefore zero elements, which matches an operation with no parameters.
            Dim results() As Object = Me.Invoke("GetKBListAll", New Object(-1) {})
            ' Invoke blocks the calling thread until the response arrives. It throws SoapException
            ' for a server fault or WebException for a transport failure, so this line runs only
            ' once a response has been read, and index 0 is the return value.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState, so the call is not tied to a token that the caller could
        ''' later hand to CancelAsync.
        ''' </summary>
        Public Overloads Sub GetKBListAllAsync()
            ' Forwards to the two-argument overload, which is the only place the completion
            ' delegate is set up.
            Me.GetKBListAllAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' The userState comes back unchanged in the Completed event args, so a caller with several
        ''' calls in flight can tell their results apart by it.
        ''' </summary>
        Public Overloads Sub GetKBListAllAsync(ByVal userState As Object)
            ' The Nothing check creates the completion delegate once per proxy instance, and every
            ' later GetKBListAll call reuses the same delegate.
            If (Me.GetKBListAllOperationCompleted Is Nothing) Then
                ' AddressOf binds the callback to this instance, so the event is raised on the
                ' same proxy that started the call.
                Me.GetKBListAllOperationCompleted = AddressOf Me.OnGetKBListAllOperationCompleted
            End If
            ' InvokeAsync returns at once. The callback later runs through the
            ' SynchronizationContext that was current at this call, so in a Windows Forms or WPF
            ' program the Completed event fires on the UI thread. A non-Nothing userState must
            ' differ from that of any call still pending on this proxy, or InvokeAsync throws.
            Me.InvokeAsync("GetKBListAll", New Object(-1) {}, Me.GetKBListAllOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for GetKBListAll, reached only through the delegate stored by
        ''' GetKBListAllAsync.
        ''' </summary>
        Private Sub OnGetKBListAllOperationCompleted(ByVal arg As Object)
            ' Checks the event's backing delegate, not an event property. Handlers attached after
            ' the call started but before it finished still receive the result.
            If (Not (Me.GetKBListAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed event args wrap the raw Results array; the value at index 0 is the
                ' ReturnValue the service sent.
                RaiseEvent GetKBListAllCompleted(Me, New GetKBListAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' DeleteKB takes one string, which is serialised as an element named after the parameter.
        ''' Renaming psGUID would therefore change the request XML.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteKB", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteKB(ByVal psGUID As String) As ReturnValue
            ' For example, DeleteKB("abc") sends a DeleteKB wrapper element holding a psGUID
            ' element with the text abc, in the namespace given above.
            Dim results() As Object = Me.Invoke("DeleteKB", New Object() {psGUID})
            ' The ReturnValue is whatever the service reports for the delete. No check on the
            ' outcome happens here.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Single-argument form that forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub DeleteKBAsync(ByVal psGUID As String)
            Me.DeleteKBAsync(psGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same argument array as the blocking DeleteKB, so both paths produce the same request
        ''' body.
        ''' </summary>
        Public Overloads Sub DeleteKBAsync(ByVal psGUID As String, ByVal userState As Object)
            ' Lazily wires OnDeleteKBOperationCompleted, once per proxy instance.
            If (Me.DeleteKBOperationCompleted Is Nothing) Then
                Me.DeleteKBOperationCompleted = AddressOf Me.OnDeleteKBOperationCompleted
            End If
            ' The array element order must match the parameter order of DeleteKB, because Invoke
            ' and InvokeAsync map arguments by position.
            Me.InvokeAsync("DeleteKB", New Object() {psGUID}, Me.DeleteKBOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the framework completion into DeleteKBCompleted, and only does so when a handler
        ''' is attached.
        ''' </summary>
        Private Sub OnDeleteKBOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteKBCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error is set instead of a usable result when the delete call failed on the wire
                ' or on the server.
                RaiseEvent DeleteKBCompleted(Me, New DeleteKBCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Unlike the list and lookup calls, this operation's response is typed directly as
        ''' stRemoteAuth rather than ReturnValue.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetRemoteAuthData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRemoteAuthData(ByVal primGUID As String) As stRemoteAuth
            ' primGUID is sent as an element with that exact name inside the GetRemoteAuthData
            ' wrapper.
            Dim results() As Object = Me.Invoke("GetRemoteAuthData", New Object() {primGUID})
            ' The cast matches the declared response type. A mismatch between the service's schema
            ' and stRemoteAuth would show up during deserialisation inside Invoke, not on this
            ' line.
            Return CType(results(0),stRemoteAuth)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetRemoteAuthDataAsync(ByVal primGUID As String)
            Me.GetRemoteAuthDataAsync(primGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The delegate is set up once and shared by all GetRemoteAuthData calls on this instance.
        ''' </summary>
        Public Overloads Sub GetRemoteAuthDataAsync(ByVal primGUID As String, ByVal userState As Object)
            If (Me.GetRemoteAuthDataOperationCompleted Is Nothing) Then
                Me.GetRemoteAuthDataOperationCompleted = AddressOf Me.OnGetRemoteAuthDataOperationCompleted
            End If
            ' Completion is raised through OnGetRemoteAuthDataOperationCompleted as
            ' GetRemoteAuthDataCompleted.
            Me.InvokeAsync("GetRemoteAuthData", New Object() {primGUID}, Me.GetRemoteAuthDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetRemoteAuthDataCompleted only when something has subscribed to it.
        ''' </summary>
        Private Sub OnGetRemoteAuthDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetRemoteAuthDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetRemoteAuthDataCompleted(Me, New GetRemoteAuthDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a whole stRemoteAuth record, which XmlSerializer writes out field by field inside
        ''' the InsertRemoteAuth wrapper.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertRemoteAuth", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertRemoteAuth(ByVal psRemoteAuth As stRemoteAuth) As stRemoteAuth
            ' psRemoteAuth is serialised into the request, and nothing on this side changes it.
            Dim results() As Object = Me.Invoke("InsertRemoteAuth", New Object() {psRemoteAuth})
            ' The returned stRemoteAuth is a new instance deserialised from the response XML,
            ' separate from the psRemoteAuth that was passed in.
            Return CType(results(0),stRemoteAuth)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub InsertRemoteAuthAsync(ByVal psRemoteAuth As stRemoteAuth)
            Me.InsertRemoteAuthAsync(psRemoteAuth, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy delegate set-up as the other operations, kept in this operation's own delegate
        ''' field.
        ''' </summary>
        Public Overloads Sub InsertRemoteAuthAsync(ByVal psRemoteAuth As stRemoteAuth, ByVal userState As Object)
            If (Me.InsertRemoteAuthOperationCompleted Is Nothing) Then
                Me.InsertRemoteAuthOperationCompleted = AddressOf Me.OnInsertRemoteAuthOperationCompleted
            End If
            ' The record travels by position as the only element of the argument array.
            Me.InvokeAsync("InsertRemoteAuth", New Object() {psRemoteAuth}, Me.InsertRemoteAuthOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises InsertRemoteAuthCompleted when a handler exists. Without one, the server's copy
        ''' of the record is discarded.
        ''' </summary>
        Private Sub OnInsertRemoteAuthOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertRemoteAuthCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertRemoteAuthCompleted(Me, New InsertRemoteAuthCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same signature as InsertRemoteAuth. Only the action URI and the operation name tell the
        ''' two apart, so swapping them would edit where an insert was meant, or the reverse.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EditRemoteAuth", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EditRemoteAuth(ByVal psRemoteAuth As stRemoteAuth) As stRemoteAuth
            ' The operation name must match both this method's name and the action above.
            Dim results() As Object = Me.Invoke("EditRemoteAuth", New Object() {psRemoteAuth})
            ' As with InsertRemoteAuth, the returned record is the server's freshly deserialised
            ' copy.
            Return CType(results(0),stRemoteAuth)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub EditRemoteAuthAsync(ByVal psRemoteAuth As stRemoteAuth)
            Me.EditRemoteAuthAsync(psRemoteAuth, Nothing)
        End Sub
        
        ''' <summary>
        ''' Shares one completion delegate across all EditRemoteAuth calls on this proxy.
        ''' </summary>
        Public Overloads Sub EditRemoteAuthAsync(ByVal psRemoteAuth As stRemoteAuth, ByVal userState As Object)
            If (Me.EditRemoteAuthOperationCompleted Is Nothing) Then
                Me.EditRemoteAuthOperationCompleted = AddressOf Me.OnEditRemoteAuthOperationCompleted
            End If
            ' The callback routes to EditRemoteAuthCompleted.
            Me.InvokeAsync("EditRemoteAuth", New Object() {psRemoteAuth}, Me.EditRemoteAuthOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for EditRemoteAuth; it does nothing when no handler is subscribed.
        ''' </summary>
        Private Sub OnEditRemoteAuthOperationCompleted(ByVal arg As Object)
            If (Not (Me.EditRemoteAuthCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent EditRemoteAuthCompleted(Me, New EditRemoteAuthCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes no parameters, so the request is just an empty GetSerialNumberLog wrapper element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSerialNumberLog", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSerialNumberLog() As ReturnValue
            ' An empty argument array, which matches the parameterless signature.
            Dim results() As Object = Me.Invoke("GetSerialNumberLog", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetSerialNumberLogAsync()
            Me.GetSerialNumberLogAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazy set-up of this operation's completion delegate.
        ''' </summary>
        Public Overloads Sub GetSerialNumberLogAsync(ByVal userState As Object)
            If (Me.GetSerialNumberLogOperationCompleted Is Nothing) Then
                Me.GetSerialNumberLogOperationCompleted = AddressOf Me.OnGetSerialNumberLogOperationCompleted
            End If
            ' Passes the same empty array as the blocking form.
            Me.InvokeAsync("GetSerialNumberLog", New Object(-1) {}, Me.GetSerialNumberLogOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetSerialNumberLogCompleted with the ReturnValue at index 0 of Results.
        ''' </summary>
        Private Sub OnGetSerialNumberLogOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSerialNumberLogCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSerialNumberLogCompleted(Me, New GetSerialNumberLogCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' psSerialNum becomes the element name inside the SearchForSerialNumber wrapper.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SearchForSerialNumber", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SearchForSerialNumber(ByVal psSerialNum As String) As ReturnValue
            ' Invoke maps the single array element to psSerialNum by position.
            Dim results() As Object = Me.Invoke("SearchForSerialNumber", New Object() {psSerialNum})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub SearchForSerialNumberAsync(ByVal psSerialNum As String)
            Me.SearchForSerialNumberAsync(psSerialNum, Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazy set-up of this operation's completion delegate.
        ''' </summary>
        Public Overloads Sub SearchForSerialNumberAsync(ByVal psSerialNum As String, ByVal userState As Object)
            If (Me.SearchForSerialNumberOperationCompleted Is Nothing) Then
                Me.SearchForSerialNumberOperationCompleted = AddressOf Me.OnSearchForSerialNumberOperationCompleted
            End If
            ' Completion flows through OnSearchForSerialNumberOperationCompleted.
            Me.InvokeAsync("SearchForSerialNumber", New Object() {psSerialNum}, Me.SearchForSerialNumberOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises SearchForSerialNumberCompleted only when a handler is attached.
        ''' </summary>
        Private Sub OnSearchForSerialNumberOperationCompleted(ByVal arg As Object)
            If (Not (Me.SearchForSerialNumberCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SearchForSerialNumberCompleted(Me, New SearchForSerialNumberCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes a serial number and returns a ReturnValue. How that ReturnValue carries the
        ''' customer identifier is not decided in this class.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCustGUIDFromSerial", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCustGUIDFromSerial(ByVal psSerialNum As String) As ReturnValue
            ' The argument array holds one string, in step with the single parameter.
            Dim results() As Object = Me.Invoke("GetCustGUIDFromSerial", New Object() {psSerialNum})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetCustGUIDFromSerialAsync(ByVal psSerialNum As String)
            Me.GetCustGUIDFromSerialAsync(psSerialNum, Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazy set-up of this operation's completion delegate.
        ''' </summary>
        Public Overloads Sub GetCustGUIDFromSerialAsync(ByVal psSerialNum As String, ByVal userState As Object)
            If (Me.GetCustGUIDFromSerialOperationCompleted Is Nothing) Then
                Me.GetCustGUIDFromSerialOperationCompleted = AddressOf Me.OnGetCustGUIDFromSerialOperationCompleted
            End If
            ' Completion is routed to GetCustGUIDFromSerialCompleted.
            Me.InvokeAsync("GetCustGUIDFromSerial", New Object() {psSerialNum}, Me.GetCustGUIDFromSerialOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for GetCustGUIDFromSerial; without a subscriber it does nothing.
        ''' </summary>
        Private Sub OnGetCustGUIDFromSerialOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCustGUIDFromSerialCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCustGUIDFromSerialCompleted(Me, New GetCustGUIDFromSerialCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The leading underscore is part of the operation name, the action URI and the wrapper
        ''' element, so it must be kept exactly as written in all three places.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/_DoesZALRELIOSerialExist", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function _DoesZALRELIOSerialExist(ByVal psSerialNum As String) As ReturnValue
            ' The name string includes the underscore, so Invoke's lookup still matches the
            ' method.
            Dim results() As Object = Me.Invoke("_DoesZALRELIOSerialExist", New Object() {psSerialNum})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub _DoesZALRELIOSerialExistAsync(ByVal psSerialNum As String)
            Me._DoesZALRELIOSerialExistAsync(psSerialNum, Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazy set-up of this operation's completion delegate.
        ''' </summary>
        Public Overloads Sub _DoesZALRELIOSerialExistAsync(ByVal psSerialNum As String, ByVal userState As Object)
            If (Me._DoesZALRELIOSerialExistOperationCompleted Is Nothing) Then
                ' The callback name joins On with the underscored operation name.
                Me._DoesZALRELIOSerialExistOperationCompleted = AddressOf Me.On_DoesZALRELIOSerialExistOperationCompleted
            End If
            ' Sends psSerialNum by position as the only argument.
            Me.InvokeAsync("_DoesZALRELIOSerialExist", New Object() {psSerialNum}, Me._DoesZALRELIOSerialExistOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises _DoesZALRELIOSerialExistCompleted when subscribed.
        ''' </summary>
        Private Sub On_DoesZALRELIOSerialExistOperationCompleted(ByVal arg As Object)
            If (Not (Me._DoesZALRELIOSerialExistCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent _DoesZALRELIOSerialExistCompleted(Me, New _DoesZALRELIOSerialExistCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' psCustGUID is sent as a string element inside the GetRemoteAuthByCustomer wrapper.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetRemoteAuthByCustomer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRemoteAuthByCustomer(ByVal psCustGUID As String) As ReturnValue
            ' Single positional argument matching psCustGUID.
            Dim results() As Object = Me.Invoke("GetRemoteAuthByCustomer", New Object() {psCustGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetRemoteAuthByCustomerAsync(ByVal psCustGUID As String)
            Me.GetRemoteAuthByCustomerAsync(psCustGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazy set-up of this operation's completion delegate.
        ''' </summary>
        Public Overloads Sub GetRemoteAuthByCustomerAsync(ByVal psCustGUID As String, ByVal userState As Object)
            If (Me.GetRemoteAuthByCustomerOperationCompleted Is Nothing) Then
                Me.GetRemoteAuthByCustomerOperationCompleted = AddressOf Me.OnGetRemoteAuthByCustomerOperationCompleted
            End If
            ' Completion is routed to GetRemoteAuthByCustomerCompleted.
            Me.InvokeAsync("GetRemoteAuthByCustomer", New Object() {psCustGUID}, Me.GetRemoteAuthByCustomerOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises the event only when something listens.
        ''' </summary>
        Private Sub OnGetRemoteAuthByCustomerOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetRemoteAuthByCustomerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetRemoteAuthByCustomerCompleted(Me, New GetRemoteAuthByCustomerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The Boolean is serialised as xsd:boolean; for example, True goes out as the text true
        ''' inside a psPermAuth element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetRemoteAuthByPermAuth", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRemoteAuthByPermAuth(ByVal psPermAuth As Boolean) As ReturnValue
            ' VB boxes the Boolean into the Object array. Invoke then serialises it from the
            ' declared parameter type.
            Dim results() As Object = Me.Invoke("GetRemoteAuthByPermAuth", New Object() {psPermAuth})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetRemoteAuthByPermAuthAsync(ByVal psPermAuth As Boolean)
            Me.GetRemoteAuthByPermAuthAsync(psPermAuth, Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazy set-up of this operation's completion delegate.
        ''' </summary>
        Public Overloads Sub GetRemoteAuthByPermAuthAsync(ByVal psPermAuth As Boolean, ByVal userState As Object)
            If (Me.GetRemoteAuthByPermAuthOperationCompleted Is Nothing) Then
                Me.GetRemoteAuthByPermAuthOperationCompleted = AddressOf Me.OnGetRemoteAuthByPermAuthOperationCompleted
            End If
            ' The boxed Boolean is passed by position, just as in the blocking form.
            Me.InvokeAsync("GetRemoteAuthByPermAuth", New Object() {psPermAuth}, Me.GetRemoteAuthByPermAuthOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetRemoteAuthByPermAuthCompleted when a handler is attached.
        ''' </summary>
        Private Sub OnGetRemoteAuthByPermAuthOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetRemoteAuthByPermAuthCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetRemoteAuthByPermAuthCompleted(Me, New GetRemoteAuthByPermAuthCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Looks up by serial and, like GetRemoteAuthData, returns a stRemoteAuth directly rather
        ''' than a ReturnValue.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetRemoteAuthBySerial", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRemoteAuthBySerial(ByVal psSerial As String) As stRemoteAuth
            ' psSerial is the element name here, unlike the psSerialNum used by the other serial
            ' operations.
            Dim results() As Object = Me.Invoke("GetRemoteAuthBySerial", New Object() {psSerial})
            ' Casts index 0 to the record type declared for this operation.
            Return CType(results(0),stRemoteAuth)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetRemoteAuthBySerialAsync(ByVal psSerial As String)
            Me.GetRemoteAuthBySerialAsync(psSerial, Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazy set-up of this operation's completion delegate.
        ''' </summary>
        Public Overloads Sub GetRemoteAuthBySerialAsync(ByVal psSerial As String, ByVal userState As Object)
            If (Me.GetRemoteAuthBySerialOperationCompleted Is Nothing) Then
                Me.GetRemoteAuthBySerialOperationCompleted = AddressOf Me.OnGetRemoteAuthBySerialOperationCompleted
            End If
            ' Completion is routed to GetRemoteAuthBySerialCompleted.
            Me.InvokeAsync("GetRemoteAuthBySerial", New Object() {psSerial}, Me.GetRemoteAuthBySerialOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetRemoteAuthBySerialCompleted only when a handler is attached.
        ''' </summary>
        Private Sub OnGetRemoteAuthBySerialOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetRemoteAuthBySerialCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetRemoteAuthBySerialCompleted(Me, New GetRemoteAuthBySerialCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' _DoesSerialExist and _DoesZALRELIOSerialExist are separate operations with separate SOAP
        ''' actions. Swapping their strings would quietly call the other one.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/_DoesSerialExist", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function _DoesSerialExist(ByVal psSerial As String) As ReturnValue
            ' Uses the underscored name verbatim so that Invoke finds this method's metadata.
            Dim results() As Object = Me.Invoke("_DoesSerialExist", New Object() {psSerial})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub _DoesSerialExistAsync(ByVal psSerial As String)
            Me._DoesSerialExistAsync(psSerial, Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazy set-up of this operation's completion delegate.
        ''' </summary>
        Public Overloads Sub _DoesSerialExistAsync(ByVal psSerial As String, ByVal userState As Object)
            If (Me._DoesSerialExistOperationCompleted Is Nothing) Then
                Me._DoesSerialExistOperationCompleted = AddressOf Me.On_DoesSerialExistOperationCompleted
            End If
            ' The callback stored for this operation is On_DoesSerialExistOperationCompleted,
            ' which is distinct from the ZALRELIO callback.
            Me.InvokeAsync("_DoesSerialExist", New Object() {psSerial}, Me._DoesSerialExistOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises _DoesSerialExistCompleted when a handler is subscribed.
        ''' </summary>
        Private Sub On_DoesSerialExistOperationCompleted(ByVal arg As Object)
            If (Not (Me._DoesSerialExistCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent _DoesSerialExistCompleted(Me, New _DoesSerialExistCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Parameterless read of the current status message, returned as a ReturnValue.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCurrentCloudNestServerStatusMessage", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCurrentCloudNestServerStatusMessage() As ReturnValue
            ' Empty argument array, since the operation takes no parameters.
            Dim results() As Object = Me.Invoke("GetCurrentCloudNestServerStatusMessage", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetCurrentCloudNestServerStatusMessageAsync()
            Me.GetCurrentCloudNestServerStatusMessageAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazy set-up of this operation's completion delegate.
        ''' </summary>
        Public Overloads Sub GetCurrentCloudNestServerStatusMessageAsync(ByVal userState As Object)
            If (Me.GetCurrentCloudNestServerStatusMessageOperationCompleted Is Nothing) Then
                Me.GetCurrentCloudNestServerStatusMessageOperationCompleted = AddressOf Me.OnGetCurrentCloudNestServerStatusMessageOperationCompleted
            End If
            ' Completion is routed to GetCurrentCloudNestServerStatusMessageCompleted.
            Me.InvokeAsync("GetCurrentCloudNestServerStatusMessage", New Object(-1) {}, Me.GetCurrentCloudNestServerStatusMessageOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises the event only when a handler exists.
        ''' </summary>
        Private Sub OnGetCurrentCloudNestServerStatusMessageOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCurrentCloudNestServerStatusMessageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCurrentCloudNestServerStatusMessageCompleted(Me, New GetCurrentCloudNestServerStatusMessageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes two strings, which are written as psMessage then psCreatedBy inside the wrapper
        ''' element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateDefaultCloudNestServerStatusMessage", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateDefaultCloudNestServerStatusMessage(ByVal psMessage As String, ByVal psCreatedBy As String) As ReturnValue
            ' Argument order matters: {psMessage, psCreatedBy} maps by position to the two
            ' parameters, so swapping them would send the author as the message text.
            Dim results() As Object = Me.Invoke("UpdateDefaultCloudNestServerStatusMessage", New Object() {psMessage, psCreatedBy})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Forwards both strings with Nothing as userState.
        ''' </summary>
        Public Overloads Sub UpdateDefaultCloudNestServerStatusMessageAsync(ByVal psMessage As String, ByVal psCreatedBy As String)
            Me.UpdateDefaultCloudNestServerStatusMessageAsync(psMessage, psCreatedBy, Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazy set-up of this operation's completion delegate.
        ''' </summary>
        Public Overloads Sub UpdateDefaultCloudNestServerStatusMessageAsync(ByVal psMessage As String, ByVal psCreatedBy As String, ByVal userState As Object)
            If (Me.UpdateDefaultCloudNestServerStatusMessageOperationCompleted Is Nothing) Then
                Me.UpdateDefaultCloudNestServerStatusMessageOperationCompleted = AddressOf Me.OnUpdateDefaultCloudNestServerStatusMessageOperationCompleted
            End If
            ' The same two-element array, in the same order, as the blocking call.
            Me.InvokeAsync("UpdateDefaultCloudNestServerStatusMessage", New Object() {psMessage, psCreatedBy}, Me.UpdateDefaultCloudNestServerStatusMessageOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises UpdateDefaultCloudNestServerStatusMessageCompleted when a handler is attached.
        ''' </summary>
        Private Sub OnUpdateDefaultCloudNestServerStatusMessageOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateDefaultCloudNestServerStatusMessageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateDefaultCloudNestServerStatusMessageCompleted(Me, New UpdateDefaultCloudNestServerStatusMessageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same parameter pair as UpdateDefaultCloudNestServerStatusMessage but a different action,
        ''' so each call reaches its own server operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SetCurrentCloudNestServerStatus", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetCurrentCloudNestServerStatus(ByVal psMessage As String, ByVal psCreatedBy As String) As ReturnValue
            ' Positional mapping again: psMessage is first and psCreatedBy is second.
            Dim results() As Object = Me.Invoke("SetCurrentCloudNestServerStatus", New Object() {psMessage, psCreatedBy})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Forwards both strings with Nothing as userState.
        ''' </summary>
        Public Overloads Sub SetCurrentCloudNestServerStatusAsync(ByVal psMessage As String, ByVal psCreatedBy As String)
            Me.SetCurrentCloudNestServerStatusAsync(psMessage, psCreatedBy, Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazy set-up of this operation's completion delegate.
        ''' </summary>
        Public Overloads Sub SetCurrentCloudNestServerStatusAsync(ByVal psMessage As String, ByVal psCreatedBy As String, ByVal userState As Object)
            If (Me.SetCurrentCloudNestServerStatusOperationCompleted Is Nothing) Then
                Me.SetCurrentCloudNestServerStatusOperationCompleted = AddressOf Me.OnSetCurrentCloudNestServerStatusOperationCompleted
            End If
            ' Completion is routed to SetCurrentCloudNestServerStatusCompleted.
            Me.InvokeAsync("SetCurrentCloudNestServerStatus", New Object() {psMessage, psCreatedBy}, Me.SetCurrentCloudNestServerStatusOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises SetCurrentCloudNestServerStatusCompleted only when subscribed.
        ''' </summary>
        Private Sub OnSetCurrentCloudNestServerStatusOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetCurrentCloudNestServerStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetCurrentCloudNestServerStatusCompleted(Me, New SetCurrentCloudNestServerStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes no arguments, so the request is just the SetCloudNestServerStatusToDefault wrapper
        ''' element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SetCloudNestServerStatusToDefault", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetCloudNestServerStatusToDefault() As ReturnValue
            ' Blocks until the server replies, using an empty argument array.
            Dim results() As Object = Me.Invoke("SetCloudNestServerStatusToDefault", New Object(-1) {})
            ' Returns the ReturnValue reported by the server. A fault would already have been
            ' thrown by Invoke.
            Return CType(results(0),ReturnValue)
        End Function
        
    End Class
    
End Namespace
