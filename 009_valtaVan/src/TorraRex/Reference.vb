' Client-side SOAP proxy for a set of remote operations, together with the serializable record
' types those operations send and receive. Each remote operation in clsNewData can be called in
' two ways. The blocking form sends its arguments through Invoke and casts the first result. The
' Async form caches a completion callback in a private field, starts InvokeAsync, and later turns
' the framework's InvokeCompletedEventArgs into a typed Completed event. The record classes are
' plain property bags that XmlSerializer maps to and from the message body in one XML namespace,
' and every one of them carries the same ReturnStatus, ReturnStatusMessage and ReturnValue trio.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TorraRex
    
    Partial Public Class clsNewData
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each SendOrPostCallback field holds the delegate that InvokeAsync calls when one
        ''' operation finishes. The operation's Async method creates it on first use and reuses it
        ''' afterwards, so one field serves every outstanding call of that operation on this proxy
        ''' instance.
        ''' </summary>
        Private GetToDoCustomerXRefDataByToDoItemOperationCompleted As System.Threading.SendOrPostCallback
        
        Private IsContactAlreadyAttachedToCustomerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteToDoCustomerXRefDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callbacks are kept per operation rather than shared, because each handler must build a
        ''' different typed event args object and raise a different event.
        ''' </summary>
        Private InsertWebLeadsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateWebLeadsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetWebLeadsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertInstalledSoftwareDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Each Completed event is raised only from its matching On...OperationCompleted handler.
        ''' VB exposes the event's delegate as a hidden field named after the event plus Event, and
        ''' the handlers test that field. A handler attached after a call starts still receives that
        ''' call's completion, because the test happens at completion time.
        ''' </summary>
        Public Event GetToDoCustomerXRefDataByToDoItemCompleted As GetToDoCustomerXRefDataByToDoItemCompletedEventHandler
        
        Public Event IsContactAlreadyAttachedToCustomerCompleted As IsContactAlreadyAttachedToCustomerCompletedEventHandler
        
        Public Event DeleteToDoCustomerXRefDataCompleted As DeleteToDoCustomerXRefDataCompletedEventHandler
        
        Public Event InsertWebLeadsCompleted As InsertWebLeadsCompletedEventHandler
        
        Public Event UpdateWebLeadsCompleted As UpdateWebLeadsCompletedEventHandler
        
        Public Event GetWebLeadsCompleted As GetWebLeadsCompletedEventHandler
        
        Public Event InsertInstalledSoftwareDataCompleted As InsertInstalledSoftwareDataCompletedEventHandler
        
        ''' <summary>
        ''' Starts the operation without blocking, with psGUID as its only argument. userState
        ''' travels unchanged to the Completed event and is also the key CancelAsync matches. Pass a
        ''' distinct object per call to cancel one call or to tell overlapping results apart.
        ''' </summary>
        Public Overloads Sub GetToDoCustomerXRefDataByToDoItemAsync(ByVal psGUID As String, ByVal userState As Object)
            ' Created once and then reused, so later calls skip this assignment and no new
            ' delegate is allocated per request.
            If (Me.GetToDoCustomerXRefDataByToDoItemOperationCompleted Is Nothing) Then
                Me.GetToDoCustomerXRefDataByToDoItemOperationCompleted = AddressOf Me.OnGetToDoCustomerXRefDataByToDoItemOperationCompleted
            End If
            ' InvokeAsync finds the operation's SOAP metadata by this name string, so it must
            ' match the server's method exactly. It returns at once, and the cached callback later
            ' receives an InvokeCompletedEventArgs with the outcome.
            Me.InvokeAsync("GetToDoCustomerXRefDataByToDoItem", New Object() {psGUID}, Me.GetToDoCustomerXRefDataByToDoItemOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' InvokeAsync posts this callback through the SynchronizationContext captured when the
        ''' call began, so in a UI application subscribers run on the thread that started the call.
        ''' arg is the InvokeCompletedEventArgs built by the framework.
        ''' </summary>
        Private Sub OnGetToDoCustomerXRefDataByToDoItemOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetToDoCustomerXRefDataByToDoItemCompletedEvent) Is Nothing) Then
                ' Results holds the deserialized return values. The typed args are built even when
                ' Error is set or the call was cancelled, so subscribers should check Error and
                ' Cancelled before using the result.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetToDoCustomerXRefDataByToDoItemCompleted(Me, New GetToDoCustomerXRefDataByToDoItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Blocking call. The attribute fixes the SOAPAction header and the request and response
        ''' wrapper namespaces. Literal use with Wrapped style sends both strings as child elements
        ''' of one element named after the operation. The parameter names become those element
        ''' names, so renaming a parameter changes the message the server receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IsContactAlreadyAttachedToCustomer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsContactAlreadyAttachedToCustomer(ByVal pscustGUID As String, ByVal pscontactGUID As String) As ReturnValue
            ' Invoke serializes the arguments in array order, sends the request and waits for the
            ' reply. A SOAP fault arrives as a SoapException and a transport failure as a
            ' WebException, so on failure this line throws instead of returning.
            Dim results() As Object = Me.Invoke("IsContactAlreadyAttachedToCustomer", New Object() {pscustGUID, pscontactGUID})
            ' The operation's single return value sits in the first slot. The serializer has
            ' already produced an instance of the declared return type, so this cast only narrows
            ' from Object.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState. Calls started this way cannot be singled out by
        ''' CancelAsync, and their Completed event reports UserState as Nothing.
        ''' </summary>
        Public Overloads Sub IsContactAlreadyAttachedToCustomerAsync(ByVal pscustGUID As String, ByVal pscontactGUID As String)
            Me.IsContactAlreadyAttachedToCustomerAsync(pscustGUID, pscontactGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same two steps as the other Async methods: make sure the callback exists, then start the
        ''' call with both GUID strings in the order the blocking method sends them.
        ''' </summary>
        Public Overloads Sub IsContactAlreadyAttachedToCustomerAsync(ByVal pscustGUID As String, ByVal pscontactGUID As String, ByVal userState As Object)
            If (Me.IsContactAlreadyAttachedToCustomerOperationCompleted Is Nothing) Then
                Me.IsContactAlreadyAttachedToCustomerOperationCompleted = AddressOf Me.OnIsContactAlreadyAttachedToCustomerOperationCompleted
            End If
            Me.InvokeAsync("IsContactAlreadyAttachedToCustomer", New Object() {pscustGUID, pscontactGUID}, Me.IsContactAlreadyAttachedToCustomerOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the outcome as IsContactAlreadyAttachedToCustomerCompleted. With no subscriber
        ''' the outcome is dropped, including any Error, so a failed call can pass unnoticed.
        ''' </summary>
        Private Sub OnIsContactAlreadyAttachedToCustomerOperationCompleted(ByVal arg As Object)
            If (Not (Me.IsContactAlreadyAttachedToCustomerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent IsContactAlreadyAttachedToCustomerCompleted(Me, New IsContactAlreadyAttachedToCustomerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Declared as a Sub, so the operation returns nothing to read. Success shows only as
        ''' Invoke returning without an exception.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteToDoCustomerXRefData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub DeleteToDoCustomerXRefData(ByVal psGUID As String)
            ' The result array from Invoke is discarded, since the operation defines no return
            ' value.
            Me.Invoke("DeleteToDoCustomerXRefData", New Object() {psGUID})
        End Sub
        
        ''' <summary>
        ''' Convenience overload with a Nothing userState, with the same cancellation limits as the
        ''' other short overloads.
        ''' </summary>
        Public Overloads Sub DeleteToDoCustomerXRefDataAsync(ByVal psGUID As String)
            Me.DeleteToDoCustomerXRefDataAsync(psGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Caches the callback on first use, then starts the call with the single GUID argument.
        ''' </summary>
        Public Overloads Sub DeleteToDoCustomerXRefDataAsync(ByVal psGUID As String, ByVal userState As Object)
            If (Me.DeleteToDoCustomerXRefDataOperationCompleted Is Nothing) Then
                Me.DeleteToDoCustomerXRefDataOperationCompleted = AddressOf Me.OnDeleteToDoCustomerXRefDataOperationCompleted
            End If
            Me.InvokeAsync("DeleteToDoCustomerXRefData", New Object() {psGUID}, Me.DeleteToDoCustomerXRefDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Called on completion of DeleteToDoCustomerXRefData and raises its event only when a
        ''' handler is attached.
        ''' </summary>
        Private Sub OnDeleteToDoCustomerXRefDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteToDoCustomerXRefDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' With no result to carry, the plain AsyncCompletedEventArgs is used, so
                ' subscribers can read only Error, Cancelled and UserState.
                RaiseEvent DeleteToDoCustomerXRefDataCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a whole stWebLeads record and gets one back. The returned object is a new instance
        ''' deserialized from the response, so psWebLeads is not changed by the call. Any value the
        ''' server set, including the status trio, must be read from the return value.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertWebLeads", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertWebLeads(ByVal psWebLeads As stWebLeads) As stWebLeads
            ' XmlSerializer writes the record through its public properties. String properties
            ' left as Nothing are left out of the request, while Boolean, Date and Integer members
            ' are always sent.
            Dim results() As Object = Me.Invoke("InsertWebLeads", New Object() {psWebLeads})
            Return CType(results(0),stWebLeads)
        End Function
        
        ''' <summary>
        ''' Short overload; userState is Nothing.
        ''' </summary>
        Public Overloads Sub InsertWebLeadsAsync(ByVal psWebLeads As stWebLeads)
            Me.InsertWebLeadsAsync(psWebLeads, Nothing)
        End Sub
        
        ''' <summary>
        ''' Caches the callback on first use and starts the call with the record as the only
        ''' argument. The record is serialized when the request is sent, so later changes to it can
        ''' still reach the request.
        ''' </summary>
        Public Overloads Sub InsertWebLeadsAsync(ByVal psWebLeads As stWebLeads, ByVal userState As Object)
            If (Me.InsertWebLeadsOperationCompleted Is Nothing) Then
                Me.InsertWebLeadsOperationCompleted = AddressOf Me.OnInsertWebLeadsOperationCompleted
            End If
            Me.InvokeAsync("InsertWebLeads", New Object() {psWebLeads}, Me.InsertWebLeadsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the deserialized stWebLeads result in InsertWebLeadsCompletedEventArgs together
        ''' with the error, cancel flag and userState.
        ''' </summary>
        Private Sub OnInsertWebLeadsOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertWebLeadsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertWebLeadsCompleted(Me, New InsertWebLeadsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape as InsertWebLeads under its own SOAPAction. The result is again a separate
        ''' deserialized stWebLeads, not the object passed in.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateWebLeads", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateWebLeads(ByVal psWebLeads As stWebLeads) As stWebLeads
            ' Blocks until the service answers or a SoapException or WebException is thrown.
            Dim results() As Object = Me.Invoke("UpdateWebLeads", New Object() {psWebLeads})
            Return CType(results(0),stWebLeads)
        End Function
        
        ''' <summary>
        ''' Short overload; userState is Nothing.
        ''' </summary>
        Public Overloads Sub UpdateWebLeadsAsync(ByVal psWebLeads As stWebLeads)
            Me.UpdateWebLeadsAsync(psWebLeads, Nothing)
        End Sub
        
        ''' <summary>
        ''' Caches the callback on first use, then starts the call with the record as its only
        ''' argument.
        ''' </summary>
        Public Overloads Sub UpdateWebLeadsAsync(ByVal psWebLeads As stWebLeads, ByVal userState As Object)
            If (Me.UpdateWebLeadsOperationCompleted Is Nothing) Then
                Me.UpdateWebLeadsOperationCompleted = AddressOf Me.OnUpdateWebLeadsOperationCompleted
            End If
            Me.InvokeAsync("UpdateWebLeads", New Object() {psWebLeads}, Me.UpdateWebLeadsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises UpdateWebLeadsCompleted only when a handler is attached, so an unobserved failure
        ''' is not reported anywhere.
        ''' </summary>
        Private Sub OnUpdateWebLeadsOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateWebLeadsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateWebLeadsCompleted(Me, New UpdateWebLeadsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes no arguments, so the request body holds only the empty wrapper element named after
        ''' the operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetWebLeads", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetWebLeads() As ReturnValue
            ' New Object(-1) {} is a zero-length array, because an upper bound of -1 gives no
            ' elements. Invoke needs an array even when there are no parameters.
            Dim results() As Object = Me.Invoke("GetWebLeads", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Short overload; userState is Nothing.
        ''' </summary>
        Public Overloads Sub GetWebLeadsAsync()
            Me.GetWebLeadsAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Caches the callback on first use and starts the call with no arguments.
        ''' </summary>
        Public Overloads Sub GetWebLeadsAsync(ByVal userState As Object)
            If (Me.GetWebLeadsOperationCompleted Is Nothing) Then
                Me.GetWebLeadsOperationCompleted = AddressOf Me.OnGetWebLeadsOperationCompleted
            End If
            ' Passes an empty argument array for the same reason as the blocking call.
            Me.InvokeAsync("GetWebLeads", New Object(-1) {}, Me.GetWebLeadsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetWebLeadsCompleted with the result wrapped in GetWebLeadsCompletedEventArgs.
        ''' </summary>
        Private Sub OnGetWebLeadsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetWebLeadsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetWebLeadsCompleted(Me, New GetWebLeadsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends one stInstalledSoftwareData record and returns a freshly deserialized record of
        ''' the same type from the response.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertInstalledSoftwareData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertInstalledSoftwareData(ByVal psInstalledSoftwareData As stInstalledSoftwareData) As stInstalledSoftwareData
            ' Only the record's public members reach the request. The blocking call throws on a
            ' SOAP fault or a transport error.
            Dim results() As Object = Me.Invoke("InsertInstalledSoftwareData", New Object() {psInstalledSoftwareData})
            Return CType(results(0),stInstalledSoftwareData)
        End Function
        
        ''' <summary>
        ''' Short overload; userState is Nothing.
        ''' </summary>
        Public Overloads Sub InsertInstalledSoftwareDataAsync(ByVal psInstalledSoftwareData As stInstalledSoftwareData)
            Me.InsertInstalledSoftwareDataAsync(psInstalledSoftwareData, Nothing)
        End Sub
        
        ''' <summary>
        ''' Caches the callback on first use, then starts the call with the record as the only
        ''' argument.
        ''' </summary>
        Public Overloads Sub InsertInstalledSoftwareDataAsync(ByVal psInstalledSoftwareData As stInstalledSoftwareData, ByVal userState As Object)
            If (Me.InsertInstalledSoftwareDataOperationCompleted Is Nothing) Then
                Me.InsertInstalledSoftwareDataOperationCompleted = AddressOf Me.OnInsertInstalledSoftwareDataOperationCompleted
            End If
            Me.InvokeAsync("InsertInstalledSoftwareData", New Object() {psInstalledSoftwareData}, Me.InsertInstalledSoftwareDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises InsertInstalledSoftwareDataCompleted when subscribed, carrying the result, error,
        ''' cancel flag and userState.
        ''' </summary>
        Private Sub OnInsertInstalledSoftwareDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertInstalledSoftwareDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertInstalledSoftwareDataCompleted(Me, New InsertInstalledSoftwareDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows hides the inherited member by name, and the body just forwards to it, so
        ''' behaviour matches the base. The pending call whose userState equals the argument is
        ''' cancelled, and its Completed event reports Cancelled as True. A call through a variable
        ''' typed as the base class reaches the same base method.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Returns True only for a URL whose host name is localhost, in any letter case, and whose
        ''' port is 1024 or higher.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing is rejected before parsing, so it returns False instead of reaching the Uri
            ' constructor.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' Text that is not an absolute URI makes the Uri constructor throw UriFormatException,
            ' so such input ends in an exception, not in a False result.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' For localhost on port 8080 both tests hold and the result is True. With no port
            ' written for http, Port reports the scheme default of 80, which is below 1024, so the
            ' same host gives False. A numerically written loopback address also gives False,
            ' because only the host name text is compared.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Record exchanged with the service. XmlSerializer maps it through its public read/write
    ''' properties into the namespace set by XmlTypeAttribute. Each property name becomes an XML
    ''' element name, so renaming a property changes the wire format. DebuggerStepThrough makes the
    ''' debugger step over these accessors.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class stPRAssignedList
        
        ''' <summary>
        ''' Backing fields for the properties below. Value-type fields start at False, 0 or
        ''' Date.MinValue and are always serialized. String fields left as Nothing are left out of
        ''' the XML.
        ''' </summary>
        Private primGUIDField As String
        
        Private prGUIDField As String
        
        Private userGUIDField As String
        
        ''' <summary>
        ''' A non-nullable Date, so an unset DateCreated is sent as Date.MinValue rather than
        ''' omitted.
        ''' </summary>
        Private dateCreatedField As Date
        
        Private createdByField As String
        
        Private primaryAssigneeField As Boolean
        
        Private returnStatusField As Boolean
        
        Private returnStatusMessageField As String
        
        Private returnValueField As Integer
        
        ''' <summary>
        ''' primGUID starts lower case while UserGUID and the others start upper case. XML element
        ''' names are case-sensitive, so this casing must stay exactly as the service expects.
        ''' </summary>
        Public Property primGUID() As String
            Get
                Return Me.primGUIDField
            End Get
            Set
                Me.primGUIDField = value
            End Set
        End Property
        
        Public Property prGUID() As String
            Get
                Return Me.prGUIDField
            End Get
            Set
                Me.prGUIDField = value
            End Set
        End Property
        
        Public Property UserGUID() As String
            Get
                Return Me.userGUIDField
            End Get
            Set
                Me.userGUIDField = value
            End Set
        End Property
        
        Public Property DateCreated() As Date
            Get
                Return Me.dateCreatedField
            End Get
            Set
                Me.dateCreatedField = value
            End Set
        End Property
        
        Public Property CreatedBy() As String
            Get
                Return Me.createdByField
            End Get
            Set
                Me.createdByField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Boolean, so it is always sent, and an unset value reads as False rather than as unknown.
        ''' </summary>
        Public Property PrimaryAssignee() As Boolean
            Get
                Return Me.primaryAssigneeField
            End Get
            Set
                Me.primaryAssigneeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The ReturnStatus, ReturnStatusMessage and ReturnValue trio appears on every record class
        ''' in this namespace. It lets a result carry a flag, text and an integer alongside the
        ''' data. Nothing in these classes keeps the three consistent with each other.
        ''' </summary>
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set
                Me.returnStatusField = value
            End Set
        End Property
        
        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set
                Me.returnStatusMessageField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer, defaulting to 0 when the response has no element for it.
        ''' </summary>
        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set
                Me.returnValueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Record sent to and returned from InsertWebLeads and UpdateWebLeads. Apart from Processed,
    ''' DateAdded and the status trio, every member is a String and is omitted when Nothing.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class stWebLeads
        
        Private primGUIDField As String
        
        Private firstNameField As String
        
        Private lastNameField As String
        
        Private companyField As String
        
        Private phoneField As String
        
        Private emailField As String
        
        Private commentsField As String
        
        Private cNCEquipmentField As String
        
        Private cADCAMSoftwareField As String
        
        ''' <summary>
        ''' Boolean, so Processed is always sent and reads False on a new instance.
        ''' </summary>
        Private processedField As Boolean
        
        ''' <summary>
        ''' A new instance holds Date.MinValue here until a value is assigned or deserialized.
        ''' </summary>
        Private dateAddedField As Date
        
        Private assignedToField As String
        
        Private returnStatusField As Boolean
        
        Private returnStatusMessageField As String
        
        Private returnValueField As Integer
        
        ''' <summary>
        ''' Lower-case primGUID matches the casing used by the other record classes here; changing
        ''' it breaks matching with the service's element.
        ''' </summary>
        Public Property primGUID() As String
            Get
                Return Me.primGUIDField
            End Get
            Set
                Me.primGUIDField = value
            End Set
        End Property
        
        Public Property FirstName() As String
            Get
                Return Me.firstNameField
            End Get
            Set
                Me.firstNameField = value
            End Set
        End Property
        
        Public Property LastName() As String
            Get
                Return Me.lastNameField
            End Get
            Set
                Me.lastNameField = value
            End Set
        End Property
        
        Public Property Company() As String
            Get
                Return Me.companyField
            End Get
            Set
                Me.companyField = value
            End Set
        End Property
        
        Public Property Phone() As String
            Get
                Return Me.phoneField
            End Get
            Set
                Me.phoneField = value
            End Set
        End Property
        
        Public Property Email() As String
            Get
                Return Me.emailField
            End Get
            Set
                Me.emailField = value
            End Set
        End Property
        
        Public Property Comments() As String
            Get
                Return Me.commentsField
            End Get
            Set
                Me.commentsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The element is named after the property, CNCEquipment. The differently cased field name
        ''' never appears in the XML.
        ''' </summary>
        Public Property CNCEquipment() As String
            Get
                Return Me.cNCEquipmentField
            End Get
            Set
                Me.cNCEquipmentField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same rule as CNCEquipment: only the property name CADCAMSoftware reaches the wire.
        ''' </summary>
        Public Property CADCAMSoftware() As String
            Get
                Return Me.cADCAMSoftwareField
            End Get
            Set
                Me.cADCAMSoftwareField = value
            End Set
        End Property
        
        Public Property Processed() As Boolean
            Get
                Return Me.processedField
            End Get
            Set
                Me.processedField = value
            End Set
        End Property
        
        Public Property DateAdded() As Date
            Get
                Return Me.dateAddedField
            End Get
            Set
                Me.dateAddedField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Plain string with no format check in this class.
        ''' </summary>
        Public Property AssignedTo() As String
            Get
                Return Me.assignedToField
            End Get
            Set
                Me.assignedToField = value
            End Set
        End Property
        
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set
                Me.returnStatusField = value
            End Set
        End Property
        
        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set
                Me.returnStatusMessageField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer status value, 0 on a new instance or when the response leaves it out.
        ''' </summary>
        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set
                Me.returnValueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Cross-reference record pairing a customer GUID with a to-do GUID, plus free-text
    ''' RelationNotes and the status trio.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class stXREF_CustomerToDo
        
        Private primGUIDField As String
        
        Private custGUIDField As String
        
        Private toDoGUIDField As String
        
        Private relationNotesField As String
        
        Private returnStatusField As Boolean
        
        Private returnStatusMessageField As String
        
        Private returnValueField As Integer
        
        Public Property primGUID() As String
            Get
                Return Me.primGUIDField
            End Get
            Set
                Me.primGUIDField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Lower-case custGUID here, while stXREF_CustomerPrimaryToLocation uses CustGUID. The two
        ''' classes produce different element names, so each must keep its own casing.
        ''' </summary>
        Public Property custGUID() As String
            Get
                Return Me.custGUIDField
            End Get
            Set
                Me.custGUIDField = value
            End Set
        End Property
        
        Public Property ToDoGUID() As String
            Get
                Return Me.toDoGUIDField
            End Get
            Set
                Me.toDoGUIDField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Free text with no length or content check in this class.
        ''' </summary>
        Public Property RelationNotes() As String
            Get
                Return Me.relationNotesField
            End Get
            Set
                Me.relationNotesField = value
            End Set
        End Property
        
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set
                Me.returnStatusField = value
            End Set
        End Property
        
        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set
                Me.returnStatusMessageField = value
            End Set
        End Property
        
        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set
                Me.returnValueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Record with sender and target user GUIDs, a command or message text, creation and processing
    ''' dates, and the status trio.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class stInterClientMessages
        
        Private primGUIDField As String
        
        Private targetUserGUIDField As String
        
        Private sendingUserGUIDField As String
        
        ''' <summary>
        ''' IsCommand and IsMessage are independent Booleans. Nothing here stops both from being
        ''' True or both False, so readers must decide which of Command and Message to use.
        ''' </summary>
        Private isCommandField As Boolean
        
        Private isMessageField As Boolean
        
        Private commandField As String
        
        Private messageField As String
        
        Private dateCreatedField As Date
        
        ''' <summary>
        ''' WasProcessed and DateProcessed are not tied together. DateProcessed always has a value
        ''' and holds Date.MinValue until one is set.
        ''' </summary>
        Private wasProcessedField As Boolean
        
        Private dateProcessedField As Date
        
        Private returnStatusField As Boolean
        
        Private returnStatusMessageField As String
        
        Private returnValueField As Integer
        
        Public Property primGUID() As String
            Get
                Return Me.primGUIDField
            End Get
            Set
                Me.primGUIDField = value
            End Set
        End Property
        
        Public Property TargetUserGUID() As String
            Get
                Return Me.targetUserGUIDField
            End Get
            Set
                Me.targetUserGUIDField = value
            End Set
        End Property
        
        Public Property SendingUserGUID() As String
            Get
                Return Me.sendingUserGUIDField
            End Get
            Set
                Me.sendingUserGUIDField = value
            End Set
        End Property
        
        Public Property IsCommand() As Boolean
            Get
                Return Me.isCommandField
            End Get
            Set
                Me.isCommandField = value
            End Set
        End Property
        
        Public Property IsMessage() As Boolean
            Get
                Return Me.isMessageField
            End Get
            Set
                Me.isMessageField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Command and Message are separate strings, each omitted from the XML when Nothing.
        ''' </summary>
        Public Property Command() As String
            Get
                Return Me.commandField
            End Get
            Set
                Me.commandField = value
            End Set
        End Property
        
        Public Property Message() As String
            Get
                Return Me.messageField
            End Get
            Set
                Me.messageField = value
            End Set
        End Property
        
        Public Property DateCreated() As Date
            Get
                Return Me.dateCreatedField
            End Get
            Set
                Me.dateCreatedField = value
            End Set
        End Property
        
        Public Property WasProcessed() As Boolean
            Get
                Return Me.wasProcessedField
            End Get
            Set
                Me.wasProcessedField = value
            End Set
        End Property
        
        Public Property DateProcessed() As Date
            Get
                Return Me.dateProcessedField
            End Get
            Set
                Me.dateProcessedField = value
            End Set
        End Property
        
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set
                Me.returnStatusField = value
            End Set
        End Property
        
        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set
                Me.returnStatusMessageField = value
            End Set
        End Property
        
        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set
                Me.returnValueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Per-customer flag record with display text, six independent ShowOn switches, an integer
    ''' colour and the status trio.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class stAccountFlags
        
        Private primGUIDField As String
        
        Private custGUIDField As String
        
        Private flagTextField As String
        
        ''' <summary>
        ''' Each ShowOn flag is a separate Boolean defaulting to False. Any combination, including
        ''' none at all, is accepted.
        ''' </summary>
        Private showOnTicketField As Boolean
        
        Private showOnSOWField As Boolean
        
        Private showOnMaintField As Boolean
        
        Private showOnPRField As Boolean
        
        Private showOnProjectField As Boolean
        
        Private showOnTaskField As Boolean
        
        ''' <summary>
        ''' FlagColor is kept as a plain Integer and serialized as its decimal number. This class
        ''' does not interpret it.
        ''' </summary>
        Private flagColorField As Integer
        
        Private returnStatusField As Boolean
        
        Private returnStatusMessageField As String
        
        Private returnValueField As Integer
        
        Public Property primGUID() As String
            Get
                Return Me.primGUIDField
            End Get
            Set
                Me.primGUIDField = value
            End Set
        End Property
        
        Public Property custGUID() As String
            Get
                Return Me.custGUIDField
            End Get
            Set
                Me.custGUIDField = value
            End Set
        End Property
        
        Public Property FlagText() As String
            Get
                Return Me.flagTextField
            End Get
            Set
                Me.flagTextField = value
            End Set
        End Property
        
        Public Property ShowOnTicket() As Boolean
            Get
                Return Me.showOnTicketField
            End Get
            Set
                Me.showOnTicketField = value
            End Set
        End Property
        
        Public Property ShowOnSOW() As Boolean
            Get
                Return Me.showOnSOWField
            End Get
            Set
                Me.showOnSOWField = value
            End Set
        End Property
        
        Public Property ShowOnMaint() As Boolean
            Get
                Return Me.showOnMaintField
            End Get
            Set
                Me.showOnMaintField = value
            End Set
        End Property
        
        Public Property ShowOnPR() As Boolean
            Get
                Return Me.showOnPRField
            End Get
            Set
                Me.showOnPRField = value
            End Set
        End Property
        
        Public Property ShowOnProject() As Boolean
            Get
                Return Me.showOnProjectField
            End Get
            Set
                Me.showOnProjectField = value
            End Set
        End Property
        
        Public Property ShowOnTask() As Boolean
            Get
                Return Me.showOnTaskField
            End Get
            Set
                Me.showOnTaskField = value
            End Set
        End Property
        
        Public Property FlagColor() As Integer
            Get
                Return Me.flagColorField
            End Get
            Set
                Me.flagColorField = value
            End Set
        End Property
        
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set
                Me.returnStatusField = value
            End Set
        End Property
        
        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set
                Me.returnStatusMessageField = value
            End Set
        End Property
        
        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set
                Me.returnValueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Record pairing a customer GUID with a location GUID, with an ActiveLocation switch and the
    ''' status trio.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class stXREF_CustomerPrimaryToLocation
        
        Private primGUIDField As String
        
        Private custGUIDField As String
        
        Private locationGUIDField As String
        
        Private activeLocationField As Boolean
        
        Private returnStatusField As Boolean
        
        Private returnStatusMessageField As String
        
        Private returnValueField As Integer
        
        Public Property primGUID() As String
            Get
                Return Me.primGUIDField
            End Get
            Set
                Me.primGUIDField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Upper-case CustGUID, unlike the lower-case custGUID in stXREF_CustomerToDo and
        ''' stAccountFlags. The serialized element names differ accordingly.
        ''' </summary>
        Public Property CustGUID() As String
            Get
                Return Me.custGUIDField
            End Get
            Set
                Me.custGUIDField = value
            End Set
        End Property
        
        Public Property LocationGUID() As String
            Get
                Return Me.locationGUIDField
            End Get
            Set
                Me.locationGUIDField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Boolean, so a record built without setting it is sent as False.
        ''' </summary>
        Public Property ActiveLocation() As Boolean
            Get
                Return Me.activeLocationField
            End Get
            Set
                Me.activeLocationField = value
            End Set
        End Property
        
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set
                Me.returnStatusField = value
            End Set
        End Property
        
        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set
                Me.returnStatusMessageField = value
            End Set
        End Property
        
        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set
                Me.returnValueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Build record with a title, four integer version parts, three build-kind flags, notes, an
    ''' application GUID, three link strings and the status trio.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class stBuildData
        
        Private primGUIDField As String
        
        Private titleField As String
        
        ''' <summary>
        ''' Major, MajorRevision, Minor and MinorRevision are stored separately and never combined
        ''' here. Each defaults to 0 and is always serialized.
        ''' </summary>
        Private majorField As Integer
        
        Private majorRevisionField As Integer
        
        Private minorField As Integer
        
        Private minorRevisionField As Integer
        
        ''' <summary>
        ''' AlphaBuild, BetaBuild and ReleaseBuild are independent Booleans. The class does not
        ''' require exactly one of them to be True.
        ''' </summary>
        Private alphaBuildField As Boolean
        
        Private betaBuildField As Boolean
        
        Private releaseBuildField As Boolean
        
        Private notesField As String
        
        Private applicationGUIDField As String
        
        ''' <summary>
        ''' The three link members are plain strings with no URI parsing or validation, and each is
        ''' omitted when Nothing.
        ''' </summary>
        Private fullBuildLinkField As String
        
        Private updateBuildLinkField As String
        
        Private sQLUtilityLinkField As String
        
        Private returnStatusField As Boolean
        
        Private returnStatusMessageField As String
        
        Private returnValueField As Integer
        
        Public Property primGUID() As String
            Get
                Return Me.primGUIDField
            End Get
            Set
                Me.primGUIDField = value
            End Set
        End Property
        
        Public Property Title() As String
            Get
                Return Me.titleField
            End Get
            Set
                Me.titleField = value
            End Set
        End Property
        
        Public Property Major() As Integer
            Get
                Return Me.majorField
            End Get
            Set
                Me.majorField = value
            End Set
        End Property
        
        Public Property MajorRevision() As Integer
            Get
                Return Me.majorRevisionField
            End Get
            Set
                Me.majorRevisionField = value
            End Set
        End Property
        
        Public Property Minor() As Integer
            Get
                Return Me.minorField
            End Get
            Set
                Me.minorField = value
            End Set
        End Property
        
        Public Property MinorRevision() As Integer
            Get
                Return Me.minorRevisionField
            End Get
            Set
                Me.minorRevisionField = value
            End Set
        End Property
        
        Public Property AlphaBuild() As Boolean
            Get
                Return Me.alphaBuildField
            End Get
            Set
                Me.alphaBuildField = value
            End Set
        End Property
        
        Public Property BetaBuild() As Boolean
            Get
                Return Me.betaBuildField
            End Get
            Set
                Me.betaBuildField = value
            End Set
        End Property
        
        Public Property ReleaseBuild() As Boolean
            Get
                Return Me.releaseBuildField
            End Get
            Set
                Me.releaseBuildField = value
            End Set
        End Property
        
        Public Property Notes() As String
            Get
                Return Me.notesField
            End Get
            Set
                Me.notesField = value
            End Set
        End Property
        
        Public Property ApplicationGUID() As String
            Get
                Return Me.applicationGUIDField
            End Get
            Set
                Me.applicationGUIDField = value
            End Set
        End Property
        
        Public Property FullBuildLink() As String
            Get
                Return Me.fullBuildLinkField
            End Get
            Set
                Me.fullBuildLinkField = value
            End Set
        End Property
        
        Public Property UpdateBuildLink() As String
            Get
                Return Me.updateBuildLinkField
            End Get
            Set
                Me.updateBuildLinkField = value
            End Set
        End Property
        
        Public Property SQLUtilityLink() As String
            Get
                Return Me.sQLUtilityLinkField
            End Get
            Set
                Me.sQLUtilityLinkField = value
            End Set
        End Property
        
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set
                Me.returnStatusField = value
            End Set
        End Property
        
        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set
                Me.returnStatusMessageField = value
            End Set
        End Property
        
        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set
                Me.returnValueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Tag cross-reference with no primGUID member. It is identified by the table GUID, the
    ''' referring GUID and the tag GUID together, all strings.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class stXREF_Tags
        
        Private xrefTableGUIDField As String
        
        Private xrefReferingGUIDField As String
        
        Private tagGUIDField As String
        
        Private returnStatusField As Boolean
        
        Private returnStatusMessageField As String
        
        Private returnValueField As Integer
        
        ''' <summary>
        ''' Lower-case xref prefix on the first two properties. Element names follow this casing
        ''' exactly.
        ''' </summary>
        Public Property xrefTableGUID() As String
            Get
                Return Me.xrefTableGUIDField
            End Get
            Set
                Me.xrefTableGUIDField = value
            End Set
        End Property
        
        Public Property xrefReferingGUID() As String
            Get
                Return Me.xrefReferingGUIDField
            End Get
            Set
                Me.xrefReferingGUIDField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same element name, TagGUID, as in stTags. The two classes live in one XML namespace but
        ''' remain distinct types.
        ''' </summary>
        Public Property TagGUID() As String
            Get
                Return Me.tagGUIDField
            End Get
            Set
                Me.tagGUIDField = value
            End Set
        End Property
        
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set
                Me.returnStatusField = value
            End Set
        End Property
        
        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set
                Me.returnStatusMessageField = value
            End Set
        End Property
        
        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set
                Me.returnValueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Minimal tag record holding a GUID and a name alongside the status trio.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class stTags
        
        Private tagGUIDField As String
        
        Private tagNameField As String
        
        Private returnStatusField As Boolean
        
        Private returnStatusMessageField As String
        
        Private returnValueField As Integer
        
        Public Property TagGUID() As String
            Get
                Return Me.tagGUIDField
            End Get
            Set
                Me.tagGUIDField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Plain string with no uniqueness or length rule in this class.
        ''' </summary>
        Public Property TagName() As String
            Get
                Return Me.tagNameField
            End Get
            Set
                Me.tagNameField = value
            End Set
        End Property
        
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set
                Me.returnStatusField = value
            End Set
        End Property
        
        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set
                Me.returnStatusMessageField = value
            End Set
        End Property
        
        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set
                Me.returnValueField = value
            End Set
        End Property
    End Class
    
End Namespace
