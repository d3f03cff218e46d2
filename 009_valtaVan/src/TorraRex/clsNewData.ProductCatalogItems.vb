' Makes client-side SOAP calls to a remote web service that reads and updates product catalog
' entries, with each operation offered as a blocking function plus a pair of event-based
' asynchronous overloads. The blocking function hands its arguments, in declared order, to the
' inherited Invoke. Invoke serializes them as a literal, wrapped document request and returns the
' response values, the first of which is cast to ReturnValue. The asynchronous overloads funnel
' into one that caches a completion delegate on first use and calls InvokeAsync. When the call
' finishes, the matching On...OperationCompleted handler repackages the result, error, cancel flag
' and user state into a typed event. Each operation's cached delegate and event backing field are
' per-instance state shared by every call to that operation on the same proxy.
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
        ''' Completion callback for the IncludeInUpgradeNotSelected operation. InvokeAsync calls it
        ''' with an InvokeCompletedEventArgs boxed as Object, and it forwards that outcome to
        ''' subscribers of GetProductCatalogListAllIncludeInUpgradeNotSelectedCompleted.
        ''' </summary>
        Private Sub OnGetProductCatalogListAllIncludeInUpgradeNotSelectedOperationCompleted(ByVal arg As Object)
            ' GetProductCatalogListAllIncludeInUpgradeNotSelectedCompletedEvent is the hidden
            ' backing delegate that VB creates for the event. When nobody has subscribed it is
            ' Nothing, so the outcome is dropped without building any event arguments.
            If (Not (GetProductCatalogListAllIncludeInUpgradeNotSelectedCompletedEvent) Is Nothing) Then
                ' InvokeAsync passes an InvokeCompletedEventArgs to its callback, so this cast
                ' matches what it delivers. When Error is set or the call was cancelled, Results
                ' carries no usable response.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The whole Results array is handed on, not just element zero, and the typed
                ' event-args class decides how to expose it. Handlers run in the synchronization
                ' context captured when InvokeAsync was called, such as the UI thread of a Windows
                ' Forms caller.
                RaiseEvent GetProductCatalogListAllIncludeInUpgradeNotSelectedCompleted(Me, New GetProductCatalogListAllIncludeInUpgradeNotSelectedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
		''' <summary>
		''' The attribute binds this method to the SOAPAction and namespaces of the service
		''' operation. Literal use with Wrapped style means the request body is one element named
		''' after the operation, holding the arguments as child elements serialized by schema rather
		''' than SOAP encoding. Invoke finds this metadata by the method name string, so renaming
		''' the method without also changing its Invoke strings breaks the call.
		''' </summary>
		<System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProductCatalogListAllNextGenIsSame", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [GetProductCatalogListAllNextGenIsSame]() As ReturnValue
            ' New Object(-1) {} has an upper bound of -1, so it is a zero-length array and the
            ' request element has no children. Invoke blocks the calling thread until the response
            ' arrives or the proxy Timeout elapses, and a SOAP fault surfaces as a thrown
            ' exception rather than a return value.
            Dim results() As Object = Me.Invoke("GetProductCatalogListAllNextGenIsSame", New Object(-1) {})
            ' Element zero of the response array is the operation's return value. If the response
            ' deserializes to something other than ReturnValue, CType raises InvalidCastException
            ' here.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Passing Nothing as user state means completion handlers cannot tell concurrent
        ''' NextGenIsSame calls apart, so callers that issue several at once should use the overload
        ''' below.
        ''' </summary>
        Public Overloads Sub GetProductCatalogListAllNextGenIsSameAsync()
            Me.GetProductCatalogListAllNextGenIsSameAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetProductCatalogListAllNextGenIsSameAsync(ByVal userState As Object)
            ' Creates the completion delegate on first use and reuses it afterwards, so every
            ' asynchronous NextGenIsSame call on this proxy instance shares one delegate and
            ' therefore one event.
            If (Me.GetProductCatalogListAllNextGenIsSameOperationCompleted Is Nothing) Then
                Me.GetProductCatalogListAllNextGenIsSameOperationCompleted = AddressOf Me.OnGetProductCatalogListAllNextGenIsSameOperationCompleted
            End If
            ' InvokeAsync returns immediately. The user state travels unchanged to the completion
            ' handler, and the same value can be passed to the inherited CancelAsync to abandon
            ' this particular call, which then completes with Cancelled set.
            Me.InvokeAsync("GetProductCatalogListAllNextGenIsSame", New Object(-1) {}, Me.GetProductCatalogListAllNextGenIsSameOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Same relay pattern as the handler above, but it raises
        ''' GetProductCatalogListAllNextGenIsSameCompleted; handlers that read results should check
        ''' Error and Cancelled on the event arguments first.
        ''' </summary>
        Private Sub OnGetProductCatalogListAllNextGenIsSameOperationCompleted(ByVal arg As Object)
            If (Not (GetProductCatalogListAllNextGenIsSameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProductCatalogListAllNextGenIsSameCompleted(Me, New GetProductCatalogListAllNextGenIsSameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
		''' <summary>
		''' Sends psGUID as given, with no client-side validation, so an empty or malformed
		''' identifier is judged only by the service and comes back through ReturnValue or a fault.
		''' </summary>
		<System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteProductCatalog", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [DeleteProductCatalog](ByVal psGUID As String) As ReturnValue
            ' Invoke pairs array elements with the declared parameters by position, so the array
            ' order must match this method's parameter order; here the single element becomes the
            ' psGUID child of the request.
            Dim results() As Object = Me.Invoke("DeleteProductCatalog", New Object() {psGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as user state, like the other convenience overloads in this class.
        ''' </summary>
        Public Overloads Sub DeleteProductCatalogAsync(ByVal psGUID As String)
            Me.DeleteProductCatalogAsync(psGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Each call builds its own argument array, so overlapping DeleteProductCatalog requests
        ''' share no argument storage; only the completion delegate is shared.
        ''' </summary>
        Public Overloads Sub DeleteProductCatalogAsync(ByVal psGUID As String, ByVal userState As Object)
            If (Me.DeleteProductCatalogOperationCompleted Is Nothing) Then
                Me.DeleteProductCatalogOperationCompleted = AddressOf Me.OnDeleteProductCatalogOperationCompleted
            End If
            ' If DeleteProductCatalogCompleted has no subscribers when the call finishes, the
            ' request has still been sent, but its outcome, including any error, is silently
            ' discarded.
            Me.InvokeAsync("DeleteProductCatalog", New Object() {psGUID}, Me.DeleteProductCatalogOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Relays delete outcomes to DeleteProductCatalogCompleted. A server-side failure arrives
        ''' in invokeArgs.Error rather than as an exception, so nothing is thrown on this path.
        ''' </summary>
        Private Sub OnDeleteProductCatalogOperationCompleted(ByVal arg As Object)
            If (Not (DeleteProductCatalogCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteProductCatalogCompleted(Me, New DeleteProductCatalogCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
		''' <summary>
		''' No value other than the identifier is sent, so the resulting support-eligibility state
		''' is decided by the service, not by this call.
		''' </summary>
		<System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateProductItemSupportEligible", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [UpdateProductItemSupportEligible](ByVal psGUID As String) As ReturnValue
            ' A one-element array: a call with any identifier produces an
            ' UpdateProductItemSupportEligible request element with a single psGUID child.
            Dim results() As Object = Me.Invoke("UpdateProductItemSupportEligible", New Object() {psGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub UpdateProductItemSupportEligibleAsync(ByVal psGUID As String)
            Me.UpdateProductItemSupportEligibleAsync(psGUID, Nothing)
        End Sub
        
        Public Overloads Sub UpdateProductItemSupportEligibleAsync(ByVal psGUID As String, ByVal userState As Object)
            ' Binds OnUpdateProductItemSupportEligibleOperationCompleted as the callback only when
            ' the field is still empty, which keeps one delegate per proxy instance instead of
            ' allocating one per call.
            If (Me.UpdateProductItemSupportEligibleOperationCompleted Is Nothing) Then
                Me.UpdateProductItemSupportEligibleOperationCompleted = AddressOf Me.OnUpdateProductItemSupportEligibleOperationCompleted
            End If
            Me.InvokeAsync("UpdateProductItemSupportEligible", New Object() {psGUID}, Me.UpdateProductItemSupportEligibleOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises UpdateProductItemSupportEligibleCompleted only when it has handlers; with none,
        ''' the result and any error are discarded.
        ''' </summary>
        Private Sub OnUpdateProductItemSupportEligibleOperationCompleted(ByVal arg As Object)
            If (Not (UpdateProductItemSupportEligibleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateProductItemSupportEligibleCompleted(Me, New UpdateProductItemSupportEligibleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
		''' <summary>
		''' One of the two updates here that sends a value along with the identifier. psProductCycle
		''' is a free-form string passed on unchanged, with no client-side format or range check.
		''' </summary>
		<System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateProductItemProductCycle", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [UpdateProductItemProductCycle](ByVal psGUID As String, ByVal psProductCycle As String) As ReturnValue
            ' The identifier comes first and the cycle second, matching the parameter list.
            ' Swapping them would send the cycle as psGUID and the identifier as psProductCycle,
            ' with no error raised on the client.
            Dim results() As Object = Me.Invoke("UpdateProductItemProductCycle", New Object() {psGUID, psProductCycle})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Forwards both data arguments in their original order, with Nothing as user state.
        ''' </summary>
        Public Overloads Sub UpdateProductItemProductCycleAsync(ByVal psGUID As String, ByVal psProductCycle As String)
            Me.UpdateProductItemProductCycleAsync(psGUID, psProductCycle, Nothing)
        End Sub
        
        Public Overloads Sub UpdateProductItemProductCycleAsync(ByVal psGUID As String, ByVal psProductCycle As String, ByVal userState As Object)
            If (Me.UpdateProductItemProductCycleOperationCompleted Is Nothing) Then
                Me.UpdateProductItemProductCycleOperationCompleted = AddressOf Me.OnUpdateProductItemProductCycleOperationCompleted
            End If
            ' Builds a fresh two-element array for each call, so concurrent cycle updates with
            ' different values do not interfere before serialization.
            Me.InvokeAsync("UpdateProductItemProductCycle", New Object() {psGUID, psProductCycle}, Me.UpdateProductItemProductCycleOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateProductItemProductCycleOperationCompleted(ByVal arg As Object)
            ' Skips event-argument construction when UpdateProductItemProductCycleCompleted has no
            ' subscribers.
            If (Not (UpdateProductItemProductCycleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateProductItemProductCycleCompleted(Me, New UpdateProductItemProductCycleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
		''' <summary>
		''' Only psGUID is sent, with no target value alongside it, so which value gets stored is up
		''' to the service.
		''' </summary>
		<System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateProductItemNextGenProductNumberGUID", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [UpdateProductItemNextGenProductNumberGUID](ByVal psGUID As String) As ReturnValue
            Dim results() As Object = Me.Invoke("UpdateProductItemNextGenProductNumberGUID", New Object() {psGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub UpdateProductItemNextGenProductNumberGUIDAsync(ByVal psGUID As String)
            Me.UpdateProductItemNextGenProductNumberGUIDAsync(psGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The user state given here comes back unchanged in the completion event, which is how
        ''' callers match overlapping updates to their items.
        ''' </summary>
        Public Overloads Sub UpdateProductItemNextGenProductNumberGUIDAsync(ByVal psGUID As String, ByVal userState As Object)
            If (Me.UpdateProductItemNextGenProductNumberGUIDOperationCompleted Is Nothing) Then
                Me.UpdateProductItemNextGenProductNumberGUIDOperationCompleted = AddressOf Me.OnUpdateProductItemNextGenProductNumberGUIDOperationCompleted
            End If
            Me.InvokeAsync("UpdateProductItemNextGenProductNumberGUID", New Object() {psGUID}, Me.UpdateProductItemNextGenProductNumberGUIDOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateProductItemNextGenProductNumberGUIDOperationCompleted(ByVal arg As Object)
            ' Relays to UpdateProductItemNextGenProductNumberGUIDCompleted only when handlers are
            ' attached.
            If (Not (UpdateProductItemNextGenProductNumberGUIDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateProductItemNextGenProductNumberGUIDCompleted(Me, New UpdateProductItemNextGenProductNumberGUIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
		''' <summary>
		''' Differs from the next-generation update above only in the operation name, so calling the
		''' wrong one cannot be detected on the client.
		''' </summary>
		<System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateProductItemPriorProductNumberGUID", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [UpdateProductItemPriorProductNumberGUID](ByVal psGUID As String) As ReturnValue
            Dim results() As Object = Me.Invoke("UpdateProductItemPriorProductNumberGUID", New Object() {psGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Convenience overload that passes Nothing as user state.
        ''' </summary>
        Public Overloads Sub UpdateProductItemPriorProductNumberGUIDAsync(ByVal psGUID As String)
            Me.UpdateProductItemPriorProductNumberGUIDAsync(psGUID, Nothing)
        End Sub
        
        Public Overloads Sub UpdateProductItemPriorProductNumberGUIDAsync(ByVal psGUID As String, ByVal userState As Object)
            If (Me.UpdateProductItemPriorProductNumberGUIDOperationCompleted Is Nothing) Then
                Me.UpdateProductItemPriorProductNumberGUIDOperationCompleted = AddressOf Me.OnUpdateProductItemPriorProductNumberGUIDOperationCompleted
            End If
            Me.InvokeAsync("UpdateProductItemPriorProductNumberGUID", New Object() {psGUID}, Me.UpdateProductItemPriorProductNumberGUIDOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateProductItemPriorProductNumberGUIDOperationCompleted(ByVal arg As Object)
            ' Same relay as the other handlers; any fault from the service is carried in
            ' invokeArgs.Error.
            If (Not (UpdateProductItemPriorProductNumberGUIDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateProductItemPriorProductNumberGUIDCompleted(Me, New UpdateProductItemPriorProductNumberGUIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
		''' <summary>
		''' An identifier-only update. Its synchronous form throws on a SOAP fault or timeout, while
		''' the asynchronous form reports those through the Error of the completed event.
		''' </summary>
		<System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateProductItemMaintEligible", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [UpdateProductItemMaintEligible](ByVal psGUID As String) As ReturnValue
            Dim results() As Object = Me.Invoke("UpdateProductItemMaintEligible", New Object() {psGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub UpdateProductItemMaintEligibleAsync(ByVal psGUID As String)
            Me.UpdateProductItemMaintEligibleAsync(psGUID, Nothing)
        End Sub
        
        Public Overloads Sub UpdateProductItemMaintEligibleAsync(ByVal psGUID As String, ByVal userState As Object)
            ' Lazily caches the callback delegate, which is shared by every asynchronous call of
            ' this operation on the instance.
            If (Me.UpdateProductItemMaintEligibleOperationCompleted Is Nothing) Then
                Me.UpdateProductItemMaintEligibleOperationCompleted = AddressOf Me.OnUpdateProductItemMaintEligibleOperationCompleted
            End If
            Me.InvokeAsync("UpdateProductItemMaintEligible", New Object() {psGUID}, Me.UpdateProductItemMaintEligibleOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateProductItemMaintEligibleOperationCompleted(ByVal arg As Object)
            If (Not (UpdateProductItemMaintEligibleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateProductItemMaintEligibleCompleted(Me, New UpdateProductItemMaintEligibleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
		''' <summary>
		''' A query rather than an update, so the answer comes back inside ReturnValue and callers
		''' must read it from there. The parameter is named psPrGUID, unlike the psGUID used
		''' elsewhere, and must keep that name because Wrapped style emits parameter names as
		''' request element names.
		''' </summary>
		<System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IsProductCatalogItemSuppressed", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [IsProductCatalogItemSuppressed](ByVal psPrGUID As String) As ReturnValue
            ' Blocks until the service answers; the array holds the single identifier being
            ' checked.
            Dim results() As Object = Me.Invoke("IsProductCatalogItemSuppressed", New Object() {psPrGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub IsProductCatalogItemSuppressedAsync(ByVal psPrGUID As String)
            Me.IsProductCatalogItemSuppressedAsync(psPrGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' When several checks are in flight, the user state lets a caller match each answer to the
        ''' identifier it asked about, since all answers raise the same event.
        ''' </summary>
        Public Overloads Sub IsProductCatalogItemSuppressedAsync(ByVal psPrGUID As String, ByVal userState As Object)
            If (Me.IsProductCatalogItemSuppressedOperationCompleted Is Nothing) Then
                Me.IsProductCatalogItemSuppressedOperationCompleted = AddressOf Me.OnIsProductCatalogItemSuppressedOperationCompleted
            End If
            Me.InvokeAsync("IsProductCatalogItemSuppressed", New Object() {psPrGUID}, Me.IsProductCatalogItemSuppressedOperationCompleted, userState)
        End Sub
        
        Private Sub OnIsProductCatalogItemSuppressedOperationCompleted(ByVal arg As Object)
            If (Not (IsProductCatalogItemSuppressedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent IsProductCatalogItemSuppressedCompleted(Me, New IsProductCatalogItemSuppressedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
		''' <summary>
		''' Fetches a list without arguments; the shape of the data inside ReturnValue is set by the
		''' service and the ReturnValue type, not by this method.
		''' </summary>
		<System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProductCatalogListPopulateCombo", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [GetProductCatalogListPopulateCombo]() As ReturnValue
            ' Empty argument array, as in the other parameterless list calls.
            Dim results() As Object = Me.Invoke("GetProductCatalogListPopulateCombo", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetProductCatalogListPopulateComboAsync()
            Me.GetProductCatalogListPopulateComboAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetProductCatalogListPopulateComboAsync(ByVal userState As Object)
            If (Me.GetProductCatalogListPopulateComboOperationCompleted Is Nothing) Then
                Me.GetProductCatalogListPopulateComboOperationCompleted = AddressOf Me.OnGetProductCatalogListPopulateComboOperationCompleted
            End If
            ' Every parameterless list call sends an empty array, so only the operation name
            ' distinguishes one request from another.
            Me.InvokeAsync("GetProductCatalogListPopulateCombo", New Object(-1) {}, Me.GetProductCatalogListPopulateComboOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProductCatalogListPopulateComboOperationCompleted(ByVal arg As Object)
            If (Not (GetProductCatalogListPopulateComboCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProductCatalogListPopulateComboCompleted(Me, New GetProductCatalogListPopulateComboCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
		''' <summary>
		''' Including and excluding items from the maintenance package are separate operations, each
		''' taking only the identifier. There is no toggle call, so callers pick the direction by
		''' choosing which method to invoke.
		''' </summary>
		<System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateProductItemIncludeInMaintPackage", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [UpdateProductItemIncludeInMaintPackage](ByVal psGUID As String) As ReturnValue
            Dim results() As Object = Me.Invoke("UpdateProductItemIncludeInMaintPackage", New Object() {psGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub UpdateProductItemIncludeInMaintPackageAsync(ByVal psGUID As String)
            Me.UpdateProductItemIncludeInMaintPackageAsync(psGUID, Nothing)
        End Sub
        
        Public Overloads Sub UpdateProductItemIncludeInMaintPackageAsync(ByVal psGUID As String, ByVal userState As Object)
            ' Assigns the include callback once; it is separate from the exclude callback, so the
            ' two operations raise different events.
            If (Me.UpdateProductItemIncludeInMaintPackageOperationCompleted Is Nothing) Then
                Me.UpdateProductItemIncludeInMaintPackageOperationCompleted = AddressOf Me.OnUpdateProductItemIncludeInMaintPackageOperationCompleted
            End If
            Me.InvokeAsync("UpdateProductItemIncludeInMaintPackage", New Object() {psGUID}, Me.UpdateProductItemIncludeInMaintPackageOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateProductItemIncludeInMaintPackageOperationCompleted(ByVal arg As Object)
            If (Not (UpdateProductItemIncludeInMaintPackageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateProductItemIncludeInMaintPackageCompleted(Me, New UpdateProductItemIncludeInMaintPackageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
		''' <summary>
		''' psProductGroupGUID is sent unchanged, and nothing on the client checks that it names an
		''' existing group; that is left to the service.
		''' </summary>
		<System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateProductItemProductGroup", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [UpdateProductItemProductGroup](ByVal psGUID As String, ByVal psProductGroupGUID As String) As ReturnValue
            ' The item identifier comes first and the group identifier second, matching the
            ' parameter list and the child order of the wrapped request.
            Dim results() As Object = Me.Invoke("UpdateProductItemProductGroup", New Object() {psGUID, psProductGroupGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub UpdateProductItemProductGroupAsync(ByVal psGUID As String, ByVal psProductGroupGUID As String)
            Me.UpdateProductItemProductGroupAsync(psGUID, psProductGroupGUID, Nothing)
        End Sub
        
        Public Overloads Sub UpdateProductItemProductGroupAsync(ByVal psGUID As String, ByVal psProductGroupGUID As String, ByVal userState As Object)
            If (Me.UpdateProductItemProductGroupOperationCompleted Is Nothing) Then
                Me.UpdateProductItemProductGroupOperationCompleted = AddressOf Me.OnUpdateProductItemProductGroupOperationCompleted
            End If
            ' Both strings go into a fresh array for each call; the completion delegate is the
            ' only thing shared between overlapping group updates.
            Me.InvokeAsync("UpdateProductItemProductGroup", New Object() {psGUID, psProductGroupGUID}, Me.UpdateProductItemProductGroupOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateProductItemProductGroupOperationCompleted(ByVal arg As Object)
            If (Not (UpdateProductItemProductGroupCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateProductItemProductGroupCompleted(Me, New UpdateProductItemProductGroupCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
		''' <summary>
		''' The counterpart of UpdateProductItemIncludeInMaintPackage, with the same
		''' single-identifier request shape but a different operation name and SOAPAction.
		''' </summary>
		<System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateProductItemExcludeFromMaintPackage", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [UpdateProductItemExcludeFromMaintPackage](ByVal psGUID As String) As ReturnValue
            Dim results() As Object = Me.Invoke("UpdateProductItemExcludeFromMaintPackage", New Object() {psGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub UpdateProductItemExcludeFromMaintPackageAsync(ByVal psGUID As String)
            Me.UpdateProductItemExcludeFromMaintPackageAsync(psGUID, Nothing)
        End Sub
        
        Public Overloads Sub UpdateProductItemExcludeFromMaintPackageAsync(ByVal psGUID As String, ByVal userState As Object)
            If (Me.UpdateProductItemExcludeFromMaintPackageOperationCompleted Is Nothing) Then
                Me.UpdateProductItemExcludeFromMaintPackageOperationCompleted = AddressOf Me.OnUpdateProductItemExcludeFromMaintPackageOperationCompleted
            End If
            Me.InvokeAsync("UpdateProductItemExcludeFromMaintPackage", New Object() {psGUID}, Me.UpdateProductItemExcludeFromMaintPackageOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateProductItemExcludeFromMaintPackageOperationCompleted(ByVal arg As Object)
            ' Relays to UpdateProductItemExcludeFromMaintPackageCompleted, which is distinct from
            ' the include event, so handlers on one never see results of the other.
            If (Not (UpdateProductItemExcludeFromMaintPackageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateProductItemExcludeFromMaintPackageCompleted(Me, New UpdateProductItemExcludeFromMaintPackageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
		''' <summary>
		''' Takes no filter; the companion operation below sends psProductID as its only argument.
		''' </summary>
		<System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProductCatalogListAllForSelection", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [GetProductCatalogListAllForSelection]() As ReturnValue
            Dim results() As Object = Me.Invoke("GetProductCatalogListAllForSelection", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetProductCatalogListAllForSelectionAsync()
            Me.GetProductCatalogListAllForSelectionAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetProductCatalogListAllForSelectionAsync(ByVal userState As Object)
            If (Me.GetProductCatalogListAllForSelectionOperationCompleted Is Nothing) Then
                Me.GetProductCatalogListAllForSelectionOperationCompleted = AddressOf Me.OnGetProductCatalogListAllForSelectionOperationCompleted
            End If
            ' The empty array means no criteria are sent; the user state is still passed through
            ' to the completion event.
            Me.InvokeAsync("GetProductCatalogListAllForSelection", New Object(-1) {}, Me.GetProductCatalogListAllForSelectionOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProductCatalogListAllForSelectionOperationCompleted(ByVal arg As Object)
            If (Not (GetProductCatalogListAllForSelectionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProductCatalogListAllForSelectionCompleted(Me, New GetProductCatalogListAllForSelectionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
		''' <summary>
		''' psProductID is passed through unchanged, so Nothing or an empty string goes to the
		''' service as given, and how it is treated is decided there.
		''' </summary>
		<System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProductCatalogListAllForSelectionSearch", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [GetProductCatalogListAllForSelectionSearch](ByVal psProductID As String) As ReturnValue
            Dim results() As Object = Me.Invoke("GetProductCatalogListAllForSelectionSearch", New Object() {psProductID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetProductCatalogListAllForSelectionSearchAsync(ByVal psProductID As String)
            Me.GetProductCatalogListAllForSelectionSearchAsync(psProductID, Nothing)
        End Sub
        
        Public Overloads Sub GetProductCatalogListAllForSelectionSearchAsync(ByVal psProductID As String, ByVal userState As Object)
            If (Me.GetProductCatalogListAllForSelectionSearchOperationCompleted Is Nothing) Then
                Me.GetProductCatalogListAllForSelectionSearchOperationCompleted = AddressOf Me.OnGetProductCatalogListAllForSelectionSearchOperationCompleted
            End If
            ' Results for different search terms can be told apart only through userState, because
            ' all of them raise the same event.
            Me.InvokeAsync("GetProductCatalogListAllForSelectionSearch", New Object() {psProductID}, Me.GetProductCatalogListAllForSelectionSearchOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProductCatalogListAllForSelectionSearchOperationCompleted(ByVal arg As Object)
            If (Not (GetProductCatalogListAllForSelectionSearchCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProductCatalogListAllForSelectionSearchCompleted(Me, New GetProductCatalogListAllForSelectionSearchCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
		''' <summary>
		''' An identifier-only request. The SOAPAction in the attribute, the Invoke strings and the
		''' method name must agree, as they do for every operation here.
		''' </summary>
		<System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateProductItemRequiresProductSerialOn", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [UpdateProductItemRequiresProductSerialOn](ByVal psGUID As String) As ReturnValue
            Dim results() As Object = Me.Invoke("UpdateProductItemRequiresProductSerialOn", New Object() {psGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub UpdateProductItemRequiresProductSerialOnAsync(ByVal psGUID As String)
            Me.UpdateProductItemRequiresProductSerialOnAsync(psGUID, Nothing)
        End Sub
        
        Public Overloads Sub UpdateProductItemRequiresProductSerialOnAsync(ByVal psGUID As String, ByVal userState As Object)
            If (Me.UpdateProductItemRequiresProductSerialOnOperationCompleted Is Nothing) Then
                Me.UpdateProductItemRequiresProductSerialOnOperationCompleted = AddressOf Me.OnUpdateProductItemRequiresProductSerialOnOperationCompleted
            End If
            ' Returns at once; the request goes out in the background, and its outcome arrives
            ' through OnUpdateProductItemRequiresProductSerialOnOperationCompleted.
            Me.InvokeAsync("UpdateProductItemRequiresProductSerialOn", New Object() {psGUID}, Me.UpdateProductItemRequiresProductSerialOnOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateProductItemRequiresProductSerialOnOperationCompleted(ByVal arg As Object)
            If (Not (UpdateProductItemRequiresProductSerialOnCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Like every handler here, this raises the event on the context captured by
                ' InvokeAsync, so when the call was started on a UI thread, handlers can touch
                ' that thread's controls without marshalling.
                RaiseEvent UpdateProductItemRequiresProductSerialOnCompleted(Me, New UpdateProductItemRequiresProductSerialOnCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
