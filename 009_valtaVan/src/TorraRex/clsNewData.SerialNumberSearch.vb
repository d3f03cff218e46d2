' Calls serial-number operations on a SOAP web service through the SoapHttpClientProtocol base
' class, with every operation built the same way. A blocking function passes the operation name
' and a boxed argument array to Invoke, then casts element zero of the reply to ReturnValue or
' stSerialNumbers. Two Async overloads start the same call through InvokeAsync, and the shorter
' one passes Nothing as userState. Each stores its callback delegate in a per-operation field,
' creating it on first use. When the reply arrives, the matching On...Completed handler wraps the
' InvokeCompletedEventArgs in a typed args object and raises that operation's Completed event, so
' callers must subscribe before starting an async call.
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace TorraRex
    Partial Public Class clsNewData
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Runs when an EditSerialNumber async call finishes. It only turns the base class's
        ''' generic completion data into EditSerialNumberCompletedEventArgs and raises
        ''' EditSerialNumberCompleted, through the synchronization context that was captured when
        ''' the call started.
        ''' </summary>
        Private Sub OnEditSerialNumberOperationCompleted(ByVal arg As Object)
            ' EditSerialNumberCompletedEvent is the hidden delegate field that Visual Basic
            ' creates for the EditSerialNumberCompleted event. It is Nothing while no handler is
            ' attached, so a reply that arrives with no subscriber is dropped, together with any
            ' error it carried.
            If (Not (Me.EditSerialNumberCompletedEvent) Is Nothing) Then
                ' The base class hands this callback an InvokeCompletedEventArgs boxed as Object.
                ' The cast restores access to Results, Error, Cancelled and UserState.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled are passed along rather than thrown here. A failed or
                ' cancelled call therefore still reaches subscribers as an ordinary event, and the
                ' subscriber has to check those values itself.
                RaiseEvent EditSerialNumberCompleted(Me, New EditSerialNumberCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The SOAP action, request and response namespaces, literal use and wrapped parameter
        ''' style set here fix the exact message that is sent. Changing any of them changes what
        ''' goes on the wire, and the service has to expect that change.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSerialNumberLog_New", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSerialNumberLog_New() As ReturnValue
            ' New Object(-1) {} is a zero-length array because this operation sends no parameters.
            ' Invoke serializes the request, blocks until the reply has been read, and returns an
            ' array whose first element is the operation's return value.
            Dim results() As Object = Me.Invoke("GetSerialNumberLog_New", New Object(-1) {})
            ' CType throws InvalidCastException if the deserialized first element is not a
            ' ReturnValue. A SOAP fault never reaches this line, because Invoke raises it as a
            ' SoapException.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' With Nothing as userState, a subscriber cannot tell overlapping GetSerialNumberLog_New
        ''' calls apart in the Completed event. Use the two-argument form when several calls may be
        ''' pending.
        ''' </summary>
        Public Overloads Sub GetSerialNumberLog_NewAsync()
            Me.GetSerialNumberLog_NewAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' userState goes to the base class with the request and comes back unchanged in the
        ''' completion args. That is how a subscriber matches a reply to the call that produced it.
        ''' </summary>
        Public Overloads Sub GetSerialNumberLog_NewAsync(ByVal userState As Object)
            ' The callback delegate is created on the first async call and kept in the field, so
            ' later calls on the same proxy reuse one delegate instead of building a new one each
            ' time.
            If (Me.GetSerialNumberLog_NewOperationCompleted Is Nothing) Then
                Me.GetSerialNumberLog_NewOperationCompleted = AddressOf Me.OnGetSerialNumberLog_NewOperationCompleted
            End If
            ' InvokeAsync returns at once while the request runs in the background. The callback
            ' is posted through the synchronization context that is current at this call, so in a
            ' UI application the Completed event is raised on the thread that started the call.
            Me.InvokeAsync("GetSerialNumberLog_New", New Object(-1) {}, Me.GetSerialNumberLog_NewOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Works the same way as the other completion handlers. The raw Results array goes into
        ''' GetSerialNumberLog_NewCompletedEventArgs, and the ReturnValue sits at index zero, as it
        ''' does in the blocking call.
        ''' </summary>
        Private Sub OnGetSerialNumberLog_NewOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSerialNumberLog_NewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSerialNumberLog_NewCompleted(Me, New GetSerialNumberLog_NewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' In wrapped document/literal style, psSerialNum is written as a child element named after
        ''' the parameter, inside a SearchForSerialNumber_New wrapper element. Renaming the
        ''' parameter therefore changes the XML the service receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SearchForSerialNumber_New", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SearchForSerialNumber_New(ByVal psSerialNum As String) As ReturnValue
            ' The string must equal this method's name, because Invoke looks up the method's
            ' serialization settings by that name. A mismatch fails at run time, not at compile
            ' time.
            Dim results() As Object = Me.Invoke("SearchForSerialNumber_New", New Object() {psSerialNum})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' No argument check is made on this side. A null or empty psSerialNum goes to the service
        ''' as given, so any validation happens there.
        ''' </summary>
        Public Overloads Sub SearchForSerialNumber_NewAsync(ByVal psSerialNum As String)
            Me.SearchForSerialNumber_NewAsync(psSerialNum, Nothing)
        End Sub
        
        Public Overloads Sub SearchForSerialNumber_NewAsync(ByVal psSerialNum As String, ByVal userState As Object)
            If (Me.SearchForSerialNumber_NewOperationCompleted Is Nothing) Then
                Me.SearchForSerialNumber_NewOperationCompleted = AddressOf Me.OnSearchForSerialNumber_NewOperationCompleted
            End If
            ' The argument array is built again here rather than shared with the blocking method.
            ' When a parameter is added, both paths have to be changed together.
            Me.InvokeAsync("SearchForSerialNumber_New", New Object () {psSerialNum}, Me.SearchForSerialNumber_NewOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The event fires whether the call succeeded, failed or was cancelled, as long as
        ''' SearchForSerialNumber_NewCompleted has a handler. Its args carry the Error and Cancelled
        ''' values for the subscriber to inspect.
        ''' </summary>
        Private Sub OnSearchForSerialNumber_NewOperationCompleted(ByVal arg As Object)
            If (Not (Me.SearchForSerialNumber_NewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SearchForSerialNumber_NewCompleted(Me, New SearchForSerialNumber_NewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' psCompany travels as an element of that name under a SearchSerialNumberByCustName
        ''' wrapper. The namespaces match those of the other operations, so only the action and
        ''' operation name mark this call as different.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SearchSerialNumberByCustName", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SearchSerialNumberByCustName(ByVal psCompany As String) As ReturnValue
            ' The company text is sent exactly as passed, with no trimming or case change on the
            ' client. Any matching rules belong to the service.
            Dim results() As Object = Me.Invoke("SearchSerialNumberByCustName", New Object() {psCompany})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub SearchSerialNumberByCustNameAsync(ByVal psCompany As String)
            Me.SearchSerialNumberByCustNameAsync(psCompany, Nothing)
        End Sub
        
        Public Overloads Sub SearchSerialNumberByCustNameAsync(ByVal psCompany As String, ByVal userState As Object)
            ' Each operation has its own delegate field and its own event. Callbacks and
            ' subscribers for different operations never see each other's replies.
            If (Me.SearchSerialNumberByCustNameOperationCompleted Is Nothing) Then
                Me.SearchSerialNumberByCustNameOperationCompleted = AddressOf Me.OnSearchSerialNumberByCustNameOperationCompleted
            End If
            ' Passing the same non-null userState object for two calls that are still pending is
            ' rejected by the base class. Use a distinct object for each outstanding call, or
            ' Nothing.
            Me.InvokeAsync("SearchSerialNumberByCustName", New Object () {psCompany}, Me.SearchSerialNumberByCustNameOperationCompleted, userState)
        End Sub
        
        Private Sub OnSearchSerialNumberByCustNameOperationCompleted(ByVal arg As Object)
            If (Not (Me.SearchSerialNumberByCustNameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SearchSerialNumberByCustNameCompleted(Me, New SearchSerialNumberByCustNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a serial number and returns the service's ReturnValue. How any customer identifier
        ''' is laid out inside that result is decided by the service, not by this method.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCustGUIDFromSerial_New", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCustGUIDFromSerial_New(ByVal psSerialNum As String) As ReturnValue
            Dim results() As Object = Me.Invoke("GetCustGUIDFromSerial_New", New Object() {psSerialNum})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetCustGUIDFromSerial_NewAsync(ByVal psSerialNum As String)
            Me.GetCustGUIDFromSerial_NewAsync(psSerialNum, Nothing)
        End Sub
        
        ''' <summary>
        ''' The two-argument overload is the only place where the request is actually started. The
        ''' one-argument overload above simply forwards here with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetCustGUIDFromSerial_NewAsync(ByVal psSerialNum As String, ByVal userState As Object)
            If (Me.GetCustGUIDFromSerial_NewOperationCompleted Is Nothing) Then
                Me.GetCustGUIDFromSerial_NewOperationCompleted = AddressOf Me.OnGetCustGUIDFromSerial_NewOperationCompleted
            End If
            Me.InvokeAsync("GetCustGUIDFromSerial_New", New Object () {psSerialNum}, Me.GetCustGUIDFromSerial_NewOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetCustGUIDFromSerial_NewOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCustGUIDFromSerial_NewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCustGUIDFromSerial_NewCompleted(Me, New GetCustGUIDFromSerial_NewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The two existence checks also differ in their parameter names. This one sends
        ''' psSerialNum, while DoesSerialExist_New sends psSerial, because each wrapped request
        ''' names its child element after the parameter.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DoesZALRELIOSerialExist_New", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DoesZALRELIOSerialExist_New(ByVal psSerialNum As String) As ReturnValue
            ' DoesZALRELIOSerialExist_New and DoesSerialExist_New are separate operations with
            ' separate actions, so switching between them changes which service method answers.
            Dim results() As Object = Me.Invoke("DoesZALRELIOSerialExist_New", New Object() {psSerialNum})
            ' The answer comes back as a ReturnValue rather than a Boolean. Callers have to
            ' inspect that object to learn the outcome of the check.
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub DoesZALRELIOSerialExist_NewAsync(ByVal psSerialNum As String)
            Me.DoesZALRELIOSerialExist_NewAsync(psSerialNum, Nothing)
        End Sub
        
        Public Overloads Sub DoesZALRELIOSerialExist_NewAsync(ByVal psSerialNum As String, ByVal userState As Object)
            If (Me.DoesZALRELIOSerialExist_NewOperationCompleted Is Nothing) Then
                Me.DoesZALRELIOSerialExist_NewOperationCompleted = AddressOf Me.OnDoesZALRELIOSerialExist_NewOperationCompleted
            End If
            Me.InvokeAsync("DoesZALRELIOSerialExist_New", New Object () {psSerialNum}, Me.DoesZALRELIOSerialExist_NewOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' This handler raises only DoesZALRELIOSerialExist_NewCompleted. A subscriber to
        ''' DoesSerialExist_NewCompleted hears nothing about this call, even though both take a
        ''' serial.
        ''' </summary>
        Private Sub OnDoesZALRELIOSerialExist_NewOperationCompleted(ByVal arg As Object)
            If (Not (Me.DoesZALRELIOSerialExist_NewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DoesZALRELIOSerialExist_NewCompleted(Me, New DoesZALRELIOSerialExist_NewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' psCustGUID is declared as String, so the caller supplies the identifier already written
        ''' as text. No GUID parsing or format check happens before it is sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSerialNumberByCustomer_New", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSerialNumberByCustomer_New(ByVal psCustGUID As String) As ReturnValue
            Dim results() As Object = Me.Invoke("GetSerialNumberByCustomer_New", New Object() {psCustGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetSerialNumberByCustomer_NewAsync(ByVal psCustGUID As String)
            Me.GetSerialNumberByCustomer_NewAsync(psCustGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetSerialNumberByCustomer_NewAsync(ByVal psCustGUID As String, ByVal userState As Object)
            If (Me.GetSerialNumberByCustomer_NewOperationCompleted Is Nothing) Then
                Me.GetSerialNumberByCustomer_NewOperationCompleted = AddressOf Me.OnGetSerialNumberByCustomer_NewOperationCompleted
            End If
            ' The customer identifier goes into the array unchanged. Whatever text form the caller
            ' used is exactly what the service receives.
            Me.InvokeAsync("GetSerialNumberByCustomer_New", New Object () {psCustGUID}, Me.GetSerialNumberByCustomer_NewOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSerialNumberByCustomer_NewOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSerialNumberByCustomer_NewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSerialNumberByCustomer_NewCompleted(Me, New GetSerialNumberByCustomer_NewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' psPermAuth is a Boolean, so the request carries it as an XML Schema boolean (true or
        ''' false) rather than as free text.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSerialNumberByPermAuth_New", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSerialNumberByPermAuth_New(ByVal psPermAuth As Boolean) As ReturnValue
            ' The Boolean is boxed into the Object array. The serializer writes the element
            ' according to the parameter's declared type, so the boxing does not change the XML.
            Dim results() As Object = Me.Invoke("GetSerialNumberByPermAuth_New", New Object() {psPermAuth})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetSerialNumberByPermAuth_NewAsync(ByVal psPermAuth As Boolean)
            Me.GetSerialNumberByPermAuth_NewAsync(psPermAuth, Nothing)
        End Sub
        
        Public Overloads Sub GetSerialNumberByPermAuth_NewAsync(ByVal psPermAuth As Boolean, ByVal userState As Object)
            If (Me.GetSerialNumberByPermAuth_NewOperationCompleted Is Nothing) Then
                Me.GetSerialNumberByPermAuth_NewOperationCompleted = AddressOf Me.OnGetSerialNumberByPermAuth_NewOperationCompleted
            End If
            ' The boxed Boolean passes through InvokeAsync in the same way. A False argument is
            ' still sent as an element, never left out.
            Me.InvokeAsync("GetSerialNumberByPermAuth_New", New Object () {psPermAuth}, Me.GetSerialNumberByPermAuth_NewOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSerialNumberByPermAuth_NewOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSerialNumberByPermAuth_NewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSerialNumberByPermAuth_NewCompleted(Me, New GetSerialNumberByPermAuth_NewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Unlike the ReturnValue operations, this one and GetSerialNumberBySerial return
        ''' stSerialNumbers, so callers receive that structure directly without a wrapper.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetGeneralSerialNumberBySerial", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetGeneralSerialNumberBySerial(ByVal psSerial As String) As stSerialNumbers
            Dim results() As Object = Me.Invoke("GetGeneralSerialNumberBySerial", New Object() {psSerial})
            ' The cast has to name stSerialNumbers to match the declared return type. Copying the
            ' ReturnValue cast from a neighbouring method would throw InvalidCastException at run
            ' time.
            Return CType(results(0),stSerialNumbers)
        End Function
        
        Public Overloads Sub GetGeneralSerialNumberBySerialAsync(ByVal psSerial As String)
            Me.GetGeneralSerialNumberBySerialAsync(psSerial, Nothing)
        End Sub
        
        Public Overloads Sub GetGeneralSerialNumberBySerialAsync(ByVal psSerial As String, ByVal userState As Object)
            If (Me.GetGeneralSerialNumberBySerialOperationCompleted Is Nothing) Then
                Me.GetGeneralSerialNumberBySerialOperationCompleted = AddressOf Me.OnGetGeneralSerialNumberBySerialOperationCompleted
            End If
            Me.InvokeAsync("GetGeneralSerialNumberBySerial", New Object () {psSerial}, Me.GetGeneralSerialNumberBySerialOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The typed args for this event wrap an stSerialNumbers result, not a ReturnValue.
        ''' Subscribers therefore read a different result type here than they do for the ReturnValue
        ''' operations.
        ''' </summary>
        Private Sub OnGetGeneralSerialNumberBySerialOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetGeneralSerialNumberBySerialCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetGeneralSerialNumberBySerialCompleted(Me, New GetGeneralSerialNumberBySerialCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Has the same parameter name and return type as GetGeneralSerialNumberBySerial, so the
        ''' two are easy to swap by mistake. Only the action and operation name differ, and they
        ''' reach different service methods.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSerialNumberBySerial", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSerialNumberBySerial(ByVal psSerial As String) As stSerialNumbers
            Dim results() As Object = Me.Invoke("GetSerialNumberBySerial", New Object() {psSerial})
            ' The same stSerialNumbers cast as in GetGeneralSerialNumberBySerial. If either
            ' operation's declared return type changes, its cast must change with it.
            Return CType(results(0),stSerialNumbers)
        End Function
        
        Public Overloads Sub GetSerialNumberBySerialAsync(ByVal psSerial As String)
            Me.GetSerialNumberBySerialAsync(psSerial, Nothing)
        End Sub
        
        Public Overloads Sub GetSerialNumberBySerialAsync(ByVal psSerial As String, ByVal userState As Object)
            If (Me.GetSerialNumberBySerialOperationCompleted Is Nothing) Then
                Me.GetSerialNumberBySerialOperationCompleted = AddressOf Me.OnGetSerialNumberBySerialOperationCompleted
            End If
            Me.InvokeAsync("GetSerialNumberBySerial", New Object () {psSerial}, Me.GetSerialNumberBySerialOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSerialNumberBySerialOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSerialNumberBySerialCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSerialNumberBySerialCompleted(Me, New GetSerialNumberBySerialCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the same psSerial input as GetSerialNumberBySerial but returns a ReturnValue, so
        ''' its result is read through that type rather than as stSerialNumbers.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSerialNumberListBySerial", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSerialNumberListBySerial(ByVal psSerial As String) As ReturnValue
            Dim results() As Object = Me.Invoke("GetSerialNumberListBySerial", New Object() {psSerial})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetSerialNumberListBySerialAsync(ByVal psSerial As String)
            Me.GetSerialNumberListBySerialAsync(psSerial, Nothing)
        End Sub
        
        Public Overloads Sub GetSerialNumberListBySerialAsync(ByVal psSerial As String, ByVal userState As Object)
            If (Me.GetSerialNumberListBySerialOperationCompleted Is Nothing) Then
                Me.GetSerialNumberListBySerialOperationCompleted = AddressOf Me.OnGetSerialNumberListBySerialOperationCompleted
            End If
            Me.InvokeAsync("GetSerialNumberListBySerial", New Object () {psSerial}, Me.GetSerialNumberListBySerialOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The Results array is handed over without inspection. Converting it into the declared
        ''' ReturnValue is left to GetSerialNumberListBySerialCompletedEventArgs.
        ''' </summary>
        Private Sub OnGetSerialNumberListBySerialOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSerialNumberListBySerialCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSerialNumberListBySerialCompleted(Me, New GetSerialNumberListBySerialCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCustomersBySerial", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCustomersBySerial(ByVal psSerial As String) As ReturnValue
            Dim results() As Object = Me.Invoke("GetCustomersBySerial", New Object() {psSerial})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetCustomersBySerialAsync(ByVal psSerial As String)
            Me.GetCustomersBySerialAsync(psSerial, Nothing)
        End Sub
        
        Public Overloads Sub GetCustomersBySerialAsync(ByVal psSerial As String, ByVal userState As Object)
            If (Me.GetCustomersBySerialOperationCompleted Is Nothing) Then
                Me.GetCustomersBySerialOperationCompleted = AddressOf Me.OnGetCustomersBySerialOperationCompleted
            End If
            ' The operation name given to InvokeAsync must match this class's GetCustomersBySerial
            ' method, just as with Invoke. The base class uses the name to find how the method is
            ' serialized.
            Me.InvokeAsync("GetCustomersBySerial", New Object () {psSerial}, Me.GetCustomersBySerialOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetCustomersBySerialOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCustomersBySerialCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCustomersBySerialCompleted(Me, New GetCustomersBySerialCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DoesSerialExist_New", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DoesSerialExist_New(ByVal psSerial As String) As ReturnValue
            ' Whatever the service decides comes back inside a ReturnValue. Despite the
            ' question-style name there is no Boolean return, so the caller has to read the
            ' outcome from that object.
            Dim results() As Object = Me.Invoke("DoesSerialExist_New", New Object() {psSerial})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub DoesSerialExist_NewAsync(ByVal psSerial As String)
            Me.DoesSerialExist_NewAsync(psSerial, Nothing)
        End Sub
        
        Public Overloads Sub DoesSerialExist_NewAsync(ByVal psSerial As String, ByVal userState As Object)
            If (Me.DoesSerialExist_NewOperationCompleted Is Nothing) Then
                Me.DoesSerialExist_NewOperationCompleted = AddressOf Me.OnDoesSerialExist_NewOperationCompleted
            End If
            Me.InvokeAsync("DoesSerialExist_New", New Object () {psSerial}, Me.DoesSerialExist_NewOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raised only for DoesSerialExist_New calls. Its args come from the same base-class
        ''' completion data as every other operation here.
        ''' </summary>
        Private Sub OnDoesSerialExist_NewOperationCompleted(ByVal arg As Object)
            If (Not (Me.DoesSerialExist_NewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DoesSerialExist_NewCompleted(Me, New DoesSerialExist_NewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The only input is psRemoteAuthGUID, not a serial number, so the caller needs that
        ''' identifier before this delete can be sent. The blocking call returns only after the
        ''' service has replied.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteSerialNumber", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteSerialNumber(ByVal psRemoteAuthGUID As String) As ReturnValue
            Dim results() As Object = Me.Invoke("DeleteSerialNumber", New Object() {psRemoteAuthGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub DeleteSerialNumberAsync(ByVal psRemoteAuthGUID As String)
            Me.DeleteSerialNumberAsync(psRemoteAuthGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' When userState is Nothing, nothing on the client stops the same delete from being
        ''' started again while the first is still pending. Each call is sent to the service on its
        ''' own.
        ''' </summary>
        Public Overloads Sub DeleteSerialNumberAsync(ByVal psRemoteAuthGUID As String, ByVal userState As Object)
            If (Me.DeleteSerialNumberOperationCompleted Is Nothing) Then
                Me.DeleteSerialNumberOperationCompleted = AddressOf Me.OnDeleteSerialNumberOperationCompleted
            End If
            Me.InvokeAsync("DeleteSerialNumber", New Object () {psRemoteAuthGUID}, Me.DeleteSerialNumberOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' If no handler is attached, a delete started through DeleteSerialNumberAsync gives the
        ''' client no signal of success or failure. The reply is discarded at the check below.
        ''' </summary>
        Private Sub OnDeleteSerialNumberOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteSerialNumberCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteSerialNumberCompleted(Me, New DeleteSerialNumberCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' psDate is sent as an XML Schema dateTime. The serializer writes a UTC offset only for
        ''' values whose Kind is Local or Utc, so a date with Unspecified Kind reaches the service
        ''' without time-zone information.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetExpiringSerials_New", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetExpiringSerials_New(ByVal psDate As Date) As ReturnValue
            ' Date is a value type and is boxed here. Passing Nothing from Visual Basic yields
            ' Date.MinValue, which is still sent as an actual date.
            Dim results() As Object = Me.Invoke("GetExpiringSerials_New", New Object() {psDate})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetExpiringSerials_NewAsync(ByVal psDate As Date)
            Me.GetExpiringSerials_NewAsync(psDate, Nothing)
        End Sub
        
        Public Overloads Sub GetExpiringSerials_NewAsync(ByVal psDate As Date, ByVal userState As Object)
            If (Me.GetExpiringSerials_NewOperationCompleted Is Nothing) Then
                Me.GetExpiringSerials_NewOperationCompleted = AddressOf Me.OnGetExpiringSerials_NewOperationCompleted
            End If
            ' The date is captured when the call starts. Changing the caller's variable afterwards
            ' does not affect the request already in flight.
            Me.InvokeAsync("GetExpiringSerials_New", New Object () {psDate}, Me.GetExpiringSerials_NewOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetExpiringSerials_NewOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetExpiringSerials_NewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetExpiringSerials_NewCompleted(Me, New GetExpiringSerials_NewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' psSOWName is sent as plain text. DeleteSerialNumberBySOW uses the same parameter name,
        ''' so both operations take the same kind of input.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSerialNumberBySOW", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSerialNumberBySOW(ByVal psSOWName As String) As ReturnValue
            Dim results() As Object = Me.Invoke("GetSerialNumberBySOW", New Object() {psSOWName})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetSerialNumberBySOWAsync(ByVal psSOWName As String)
            Me.GetSerialNumberBySOWAsync(psSOWName, Nothing)
        End Sub
        
        Public Overloads Sub GetSerialNumberBySOWAsync(ByVal psSOWName As String, ByVal userState As Object)
            If (Me.GetSerialNumberBySOWOperationCompleted Is Nothing) Then
                Me.GetSerialNumberBySOWOperationCompleted = AddressOf Me.OnGetSerialNumberBySOWOperationCompleted
            End If
            Me.InvokeAsync("GetSerialNumberBySOW", New Object () {psSOWName}, Me.GetSerialNumberBySOWOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSerialNumberBySOWOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSerialNumberBySOWCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSerialNumberBySOWCompleted(Me, New GetSerialNumberBySOWCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Shares its input with GetSerialNumberBySOW but asks the service to delete. Nothing on
        ''' the client asks for confirmation or checks the name before the request goes out.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteSerialNumberBySOW", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteSerialNumberBySOW(ByVal psSOWName As String) As ReturnValue
            Dim results() As Object = Me.Invoke("DeleteSerialNumberBySOW", New Object() {psSOWName})
            ' The ReturnValue is the service's only answer to the delete. The caller has to read
            ' it to know what happened, because no exception is thrown unless the call itself
            ' faults.
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub DeleteSerialNumberBySOWAsync(ByVal psSOWName As String)
            Me.DeleteSerialNumberBySOWAsync(psSOWName, Nothing)
        End Sub
        
        Public Overloads Sub DeleteSerialNumberBySOWAsync(ByVal psSOWName As String, ByVal userState As Object)
            If (Me.DeleteSerialNumberBySOWOperationCompleted Is Nothing) Then
                Me.DeleteSerialNumberBySOWOperationCompleted = AddressOf Me.OnDeleteSerialNumberBySOWOperationCompleted
            End If
            ' Starting this asynchronously without a Completed handler sends the delete but leaves
            ' the caller with no way to see the service's reply.
            Me.InvokeAsync("DeleteSerialNumberBySOW", New Object () {psSOWName}, Me.DeleteSerialNumberBySOWOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Like every other completion handler in this class, it raises nothing when no handler is
        ''' attached. Subscribers must be in place before DeleteSerialNumberBySOWAsync is called.
        ''' </summary>
        Private Sub OnDeleteSerialNumberBySOWOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteSerialNumberBySOWCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteSerialNumberBySOWCompleted(Me, New DeleteSerialNumberBySOWCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
