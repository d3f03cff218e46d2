' Exposes remote SOAP operations on product catalog and product cycle records as ordinary methods
' on a client protocol class. Most operations come in three forms: a blocking function, a short
' Async overload that forwards with Nothing as user state, and a full Async overload that starts
' the request in the background. The blocking form sends its arguments through Invoke and casts
' the first reply element. The Async form lazily creates a shared completion callback and calls
' InvokeAsync; when the reply arrives, the private On...Completed handler repackages
' InvokeCompletedEventArgs and raises that operation's Completed event, but only if a handler is
' attached. Every operation string passed to Invoke or InvokeAsync must match the name of a method
' here that carries a SoapDocumentMethod attribute, so renaming one requires renaming the other.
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
        
        '''<remarks/>
        Public Overloads Sub GetProductCycleListPopulateComboAsync(ByVal userState As Object)
            ' The completion delegate field is filled only on the first async call and then
            ' reused, so every later call of this operation shares one callback that points back
            ' to the handler below. Two threads racing here would only assign an equivalent
            ' delegate twice.
            If (Me.GetProductCycleListPopulateComboOperationCompleted Is Nothing) Then
                Me.GetProductCycleListPopulateComboOperationCompleted = AddressOf Me.OnGetProductCycleListPopulateComboOperationCompleted
            End If
            ' An Object array with upper bound -1 has zero elements, so the request carries no
            ' parameters. userState travels with the request and comes back unchanged in the
            ' completed event, which lets a caller tell overlapping calls apart and pass the same
            ' object to CancelAsync.
            Me.InvokeAsync("GetProductCycleListPopulateCombo", New Object(-1) {}, Me.GetProductCycleListPopulateComboOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the library finishes the request. The library posts it to the synchronization
        ''' context captured when InvokeAsync started, which in a forms application is usually the
        ''' UI thread. It turns the generic completion data into this operation's own event
        ''' arguments.
        ''' </summary>
        Private Sub OnGetProductCycleListPopulateComboOperationCompleted(ByVal arg As Object)
            ' The implicit backing field of the event is Nothing while no handler is attached. In
            ' that case the reply, including any error it carries, is dropped without notice, so
            ' subscribe before calling the Async method.
            If (Not (Me.GetProductCycleListPopulateComboCompletedEvent) Is Nothing) Then
                ' The library hands this callback an InvokeCompletedEventArgs for calls started
                ' through InvokeAsync, which is why the narrowing cast from Object is made without
                ' a type check.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results holds the deserialized reply values, Error holds any fault or transport
                ' exception, and Cancelled is set when CancelAsync stopped the call. All four
                ' values pass through unchanged, so an async failure reaches callers here and is
                ' not thrown.
                RaiseEvent GetProductCycleListPopulateComboCompleted(Me, New GetProductCycleListPopulateComboCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteProductCycle", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteProductCycle(ByVal psGUID As String) As ReturnValue
            ' Invoke serializes psGUID as the only request parameter, blocks the calling thread
            ' until the reply arrives, and returns the reply values as an array. A SOAP fault or
            ' network failure surfaces as an exception from this call, not as a returned value.
            Dim results() As Object = Me.Invoke("DeleteProductCycle", New Object() {psGUID})
            ' Element 0 is the single return slot of a wrapped document-literal reply. The cast
            ' expects that element to have been read as a ReturnValue.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DeleteProductCycleAsync(ByVal psGUID As String)
            ' Forwarding Nothing as user state means this call cannot be singled out in the
            ' completed event or cancelled by its state object.
            Me.DeleteProductCycleAsync(psGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteProductCycleAsync(ByVal psGUID As String, ByVal userState As Object)
            ' The callback field persists for the life of this instance, so only the first delete
            ' started asynchronously creates the delegate.
            If (Me.DeleteProductCycleOperationCompleted Is Nothing) Then
                Me.DeleteProductCycleOperationCompleted = AddressOf Me.OnDeleteProductCycleOperationCompleted
            End If
            ' Array positions map to the parameters of the method named in the string, so the
            ' order here must match DeleteProductCycle's parameter list. psGUID is not checked on
            ' this side; an empty or Nothing value goes to the service as given.
            Me.InvokeAsync("DeleteProductCycle", New Object() {psGUID}, Me.DeleteProductCycleOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Handles DeleteProductCycle replies with the same steps as the handler above; only the
        ''' event and its argument type differ.
        ''' </summary>
        Private Sub OnDeleteProductCycleOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteProductCycleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A new argument object is built for each reply, so handlers of overlapping
                ' deletes each receive their own instance with their own user state.
                RaiseEvent DeleteProductCycleCompleted(Me, New DeleteProductCycleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertProductCatalog", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertProductCatalog(ByVal psProductCatalog As stProductCatalog) As stProductCatalog
            ' The whole stProductCatalog argument is serialized into the request body, and the
            ' reply is read into a new stProductCatalog instance. Callers should use the returned
            ' object rather than expect their argument to reflect what the service stored.
            Dim results() As Object = Me.Invoke("InsertProductCatalog", New Object() {psProductCatalog})
            ' If the reply element cannot be read as stProductCatalog, the cast fails here rather
            ' than inside Invoke.
            Return CType(results(0),stProductCatalog)
        End Function
        
        '''<remarks/>
        Public Overloads Sub InsertProductCatalogAsync(ByVal psProductCatalog As stProductCatalog)
            ' Same forwarding pattern as the other short overloads: the catalog object is passed
            ' through and the user state is Nothing.
            Me.InsertProductCatalogAsync(psProductCatalog, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub InsertProductCatalogAsync(ByVal psProductCatalog As stProductCatalog, ByVal userState As Object)
            ' Insert and update keep separate callback fields and handlers, so their completions
            ' raise different events even though both return stProductCatalog.
            If (Me.InsertProductCatalogOperationCompleted Is Nothing) Then
                Me.InsertProductCatalogOperationCompleted = AddressOf Me.OnInsertProductCatalogOperationCompleted
            End If
            ' The catalog object is held by the pending request until it is serialized. Changing
            ' it from another thread right after this call can change what is sent.
            Me.InvokeAsync("InsertProductCatalog", New Object() {psProductCatalog}, Me.InsertProductCatalogOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs on the captured context like the other handlers, so handlers of
        ''' InsertProductCatalogCompleted may touch UI controls when the call was started from the
        ''' UI thread.
        ''' </summary>
        Private Sub OnInsertProductCatalogOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertProductCatalogCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The inserted record comes back inside Results; handlers should check Error and
                ' Cancelled before using it.
                RaiseEvent InsertProductCatalogCompleted(Me, New InsertProductCatalogCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateProductCatalogItemAsAffectingPriorContract", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateProductCatalogItemAsAffectingPriorContract(ByVal psGUID As String) As ReturnValue
            ' Takes only a GUID string and returns the generic ReturnValue type, unlike the
            ' catalog update below, which sends and returns a full stProductCatalog.
            Dim results() As Object = Me.Invoke("UpdateProductCatalogItemAsAffectingPriorContract", New Object() {psGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateProductCatalogItemAsAffectingPriorContractAsync(ByVal psGUID As String)
            ' Forwards with Nothing as user state, like every short overload in this class.
            Me.UpdateProductCatalogItemAsAffectingPriorContractAsync(psGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateProductCatalogItemAsAffectingPriorContractAsync(ByVal psGUID As String, ByVal userState As Object)
            ' The field name must match the one read back two lines below; a mismatch would
            ' rebuild the delegate on each call but still work.
            If (Me.UpdateProductCatalogItemAsAffectingPriorContractOperationCompleted Is Nothing) Then
                Me.UpdateProductCatalogItemAsAffectingPriorContractOperationCompleted = AddressOf Me.OnUpdateProductCatalogItemAsAffectingPriorContractOperationCompleted
            End If
            ' The operation name is repeated as a string in both the blocking and the async paths;
            ' both must change together with the method name.
            Me.InvokeAsync("UpdateProductCatalogItemAsAffectingPriorContract", New Object() {psGUID}, Me.UpdateProductCatalogItemAsAffectingPriorContractOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The completed event for this operation carries the same ReturnValue shape as the
        ''' blocking call, wrapped in its own event argument type.
        ''' </summary>
        Private Sub OnUpdateProductCatalogItemAsAffectingPriorContractOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateProductCatalogItemAsAffectingPriorContractCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event is raised synchronously inside this handler, so a slow subscriber
                ' delays delivery on the captured context.
                RaiseEvent UpdateProductCatalogItemAsAffectingPriorContractCompleted(Me, New UpdateProductCatalogItemAsAffectingPriorContractCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateProductCatalog", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateProductCatalog(ByVal psProductCatalog As stProductCatalog) As stProductCatalog
            ' Sends the full catalog object and returns the service's copy. Callers that keep the
            ' argument instead of the result will not see changes made on the server side.
            Dim results() As Object = Me.Invoke("UpdateProductCatalog", New Object() {psProductCatalog})
            ' The reply element must deserialize as stProductCatalog; otherwise the cast throws in
            ' the caller's thread.
            Return CType(results(0),stProductCatalog)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateProductCatalogAsync(ByVal psProductCatalog As stProductCatalog)
            ' Short overload for callers that do not need to match or cancel the update by state
            ' object.
            Me.UpdateProductCatalogAsync(psProductCatalog, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateProductCatalogAsync(ByVal psProductCatalog As stProductCatalog, ByVal userState As Object)
            ' Lazily bound like the others; the delegate is never cleared, so it lives as long as
            ' this client instance.
            If (Me.UpdateProductCatalogOperationCompleted Is Nothing) Then
                Me.UpdateProductCatalogOperationCompleted = AddressOf Me.OnUpdateProductCatalogOperationCompleted
            End If
            ' Only one argument is sent, the catalog object, wrapped in an element named after the
            ' operation under the namespace given in the attribute.
            Me.InvokeAsync("UpdateProductCatalog", New Object() {psProductCatalog}, Me.UpdateProductCatalogOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Reached only for calls started through UpdateProductCatalogAsync, because only that
        ''' method passes this callback to InvokeAsync.
        ''' </summary>
        Private Sub OnUpdateProductCatalogOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateProductCatalogCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Cancelled is true only when the caller used CancelAsync with this call's user
                ' state. A call started with Nothing as state cannot be cancelled that way.
                RaiseEvent UpdateProductCatalogCompleted(Me, New UpdateProductCatalogCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProductCatalogData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProductCatalogData(ByVal psPrGUID As String) As stProductCatalog
            ' The GUID string is passed as is. Whether an empty or unknown GUID yields an empty
            ' object, Nothing or a fault is decided by the service, not here.
            Dim results() As Object = Me.Invoke("GetProductCatalogData", New Object() {psPrGUID})
            ' The same parameter name psPrGUID is used by several lookups below. Each sends it to
            ' a different operation name, so swapping the string changes which remote method runs.
            Return CType(results(0),stProductCatalog)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProductCatalogDataAsync(ByVal psPrGUID As String)
            ' Forwards with Nothing as state, so overlapping lookups started this way cannot be
            ' told apart in the event except by their results.
            Me.GetProductCatalogDataAsync(psPrGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProductCatalogDataAsync(ByVal psPrGUID As String, ByVal userState As Object)
            ' Each lookup keeps its own callback field, so completions of GetProductCatalogData
            ' and GetProductCatalogDataByID never share an event.
            If (Me.GetProductCatalogDataOperationCompleted Is Nothing) Then
                Me.GetProductCatalogDataOperationCompleted = AddressOf Me.OnGetProductCatalogDataOperationCompleted
            End If
            ' The request begins in the background and this method returns at once; the data
            ' arrives only through GetProductCatalogDataCompleted.
            Me.InvokeAsync("GetProductCatalogData", New Object() {psPrGUID}, Me.GetProductCatalogDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Repackages the completion of GetProductCatalogData into its own event argument type.
        ''' </summary>
        Private Sub OnGetProductCatalogDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProductCatalogDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results is passed as the raw array; the event argument type reads the catalog
                ' value from it.
                RaiseEvent GetProductCatalogDataCompleted(Me, New GetProductCatalogDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProductCatalogDataByID", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProductCatalogDataByID(ByVal psPrGUID As String) As stProductCatalog
            ' Has the same signature as GetProductCatalogData and differs only in the remote
            ' operation it names, so callers choose between them by method, not by parameter.
            Dim results() As Object = Me.Invoke("GetProductCatalogDataByID", New Object() {psPrGUID})
            Return CType(results(0),stProductCatalog)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProductCatalogDataByIDAsync(ByVal psPrGUID As String)
            ' Short overload; the user state is Nothing.
            Me.GetProductCatalogDataByIDAsync(psPrGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProductCatalogDataByIDAsync(ByVal psPrGUID As String, ByVal userState As Object)
            ' Same lazy delegate setup as the other lookups.
            If (Me.GetProductCatalogDataByIDOperationCompleted Is Nothing) Then
                Me.GetProductCatalogDataByIDOperationCompleted = AddressOf Me.OnGetProductCatalogDataByIDOperationCompleted
            End If
            ' Sends psPrGUID as the single argument to GetProductCatalogDataByID.
            Me.InvokeAsync("GetProductCatalogDataByID", New Object() {psPrGUID}, Me.GetProductCatalogDataByIDOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for GetProductCatalogDataByID; it is silent when no handler is
        ''' attached.
        ''' </summary>
        Private Sub OnGetProductCatalogDataByIDOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProductCatalogDataByIDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProductCatalogDataByIDCompleted(Me, New GetProductCatalogDataByIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProductCatalogAutoGenData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProductCatalogAutoGenData(ByVal psPrGUID As String) As stProductCatalog
            ' Another single-GUID lookup returning stProductCatalog, sent under its own operation
            ' name; nothing on this side differs from the two lookups above apart from that name.
            Dim results() As Object = Me.Invoke("GetProductCatalogAutoGenData", New Object() {psPrGUID})
            Return CType(results(0),stProductCatalog)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProductCatalogAutoGenDataAsync(ByVal psPrGUID As String)
            ' Short overload with Nothing as state.
            Me.GetProductCatalogAutoGenDataAsync(psPrGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProductCatalogAutoGenDataAsync(ByVal psPrGUID As String, ByVal userState As Object)
            ' Lazy delegate setup shared by every later async call of this operation.
            If (Me.GetProductCatalogAutoGenDataOperationCompleted Is Nothing) Then
                Me.GetProductCatalogAutoGenDataOperationCompleted = AddressOf Me.OnGetProductCatalogAutoGenDataOperationCompleted
            End If
            ' The call returns at once; the result arrives only through
            ' GetProductCatalogAutoGenDataCompleted.
            Me.InvokeAsync("GetProductCatalogAutoGenData", New Object() {psPrGUID}, Me.GetProductCatalogAutoGenDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Converts the completion for GetProductCatalogAutoGenData into its own event arguments.
        ''' </summary>
        Private Sub OnGetProductCatalogAutoGenDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProductCatalogAutoGenDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProductCatalogAutoGenDataCompleted(Me, New GetProductCatalogAutoGenDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DoesProductCatalogItemExist", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DoesProductCatalogItemExist(ByVal psPrGUID As String) As ReturnValue
            ' Existence is reported through ReturnValue, not Boolean, so callers read the outcome
            ' from that object.
            Dim results() As Object = Me.Invoke("DoesProductCatalogItemExist", New Object() {psPrGUID})
            ' A transport failure throws from Invoke above, so reaching this line means the
            ' service replied.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DoesProductCatalogItemExistAsync(ByVal psPrGUID As String)
            ' Short overload with Nothing as state.
            Me.DoesProductCatalogItemExistAsync(psPrGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DoesProductCatalogItemExistAsync(ByVal psPrGUID As String, ByVal userState As Object)
            ' Lazy delegate setup for the existence check.
            If (Me.DoesProductCatalogItemExistOperationCompleted Is Nothing) Then
                Me.DoesProductCatalogItemExistOperationCompleted = AddressOf Me.OnDoesProductCatalogItemExistOperationCompleted
            End If
            ' Sends psPrGUID as the only argument.
            Me.InvokeAsync("DoesProductCatalogItemExist", New Object() {psPrGUID}, Me.DoesProductCatalogItemExistOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Delivers the existence check result through DoesProductCatalogItemExistCompleted.
        ''' </summary>
        Private Sub OnDoesProductCatalogItemExistOperationCompleted(ByVal arg As Object)
            If (Not (Me.DoesProductCatalogItemExistCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Errors from the async call are passed in invokeArgs.Error, so callers must check
                ' it before reading the outcome.
                RaiseEvent DoesProductCatalogItemExistCompleted(Me, New DoesProductCatalogItemExistCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IsProductCatalogItemEligibleForSupport", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsProductCatalogItemEligibleForSupport(ByVal psPrGUID As String) As ReturnValue
            ' The support and maintenance checks have identical shapes and differ only in
            ' operation name, so a wrong string here would silently run the other check.
            Dim results() As Object = Me.Invoke("IsProductCatalogItemEligibleForSupport", New Object() {psPrGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub IsProductCatalogItemEligibleForSupportAsync(ByVal psPrGUID As String)
            ' Short overload with Nothing as state.
            Me.IsProductCatalogItemEligibleForSupportAsync(psPrGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub IsProductCatalogItemEligibleForSupportAsync(ByVal psPrGUID As String, ByVal userState As Object)
            If (Me.IsProductCatalogItemEligibleForSupportOperationCompleted Is Nothing) Then
                Me.IsProductCatalogItemEligibleForSupportOperationCompleted = AddressOf Me.OnIsProductCatalogItemEligibleForSupportOperationCompleted
            End If
            ' Starts the support eligibility check in the background for psPrGUID.
            Me.InvokeAsync("IsProductCatalogItemEligibleForSupport", New Object() {psPrGUID}, Me.IsProductCatalogItemEligibleForSupportOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for the support eligibility check.
        ''' </summary>
        Private Sub OnIsProductCatalogItemEligibleForSupportOperationCompleted(ByVal arg As Object)
            If (Not (Me.IsProductCatalogItemEligibleForSupportCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent IsProductCatalogItemEligibleForSupportCompleted(Me, New IsProductCatalogItemEligibleForSupportCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IsProductCatalogItemEligibleForMaint", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsProductCatalogItemEligibleForMaint(ByVal psPrGUID As String) As ReturnValue
            ' Maintenance counterpart of the support check above, with the same argument and
            ' return type.
            Dim results() As Object = Me.Invoke("IsProductCatalogItemEligibleForMaint", New Object() {psPrGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub IsProductCatalogItemEligibleForMaintAsync(ByVal psPrGUID As String)
            ' Short overload with Nothing as state.
            Me.IsProductCatalogItemEligibleForMaintAsync(psPrGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub IsProductCatalogItemEligibleForMaintAsync(ByVal psPrGUID As String, ByVal userState As Object)
            If (Me.IsProductCatalogItemEligibleForMaintOperationCompleted Is Nothing) Then
                Me.IsProductCatalogItemEligibleForMaintOperationCompleted = AddressOf Me.OnIsProductCatalogItemEligibleForMaintOperationCompleted
            End If
            ' Starts the maintenance eligibility check in the background.
            Me.InvokeAsync("IsProductCatalogItemEligibleForMaint", New Object() {psPrGUID}, Me.IsProductCatalogItemEligibleForMaintOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for the maintenance eligibility check.
        ''' </summary>
        Private Sub OnIsProductCatalogItemEligibleForMaintOperationCompleted(ByVal arg As Object)
            If (Not (Me.IsProductCatalogItemEligibleForMaintCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent IsProductCatalogItemEligibleForMaintCompleted(Me, New IsProductCatalogItemEligibleForMaintCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProductCatalogListAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProductCatalogListAll() As ReturnValue
            ' Parameterless list operations send an empty argument array; the list comes back
            ' inside ReturnValue.
            Dim results() As Object = Me.Invoke("GetProductCatalogListAll", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProductCatalogListAllAsync()
            ' Forwards to the overload that takes user state, passing Nothing.
            Me.GetProductCatalogListAllAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProductCatalogListAllAsync(ByVal userState As Object)
            If (Me.GetProductCatalogListAllOperationCompleted Is Nothing) Then
                Me.GetProductCatalogListAllOperationCompleted = AddressOf Me.OnGetProductCatalogListAllOperationCompleted
            End If
            ' Starts the full list request with no arguments; overlapping requests need distinct
            ' user states to be told apart.
            Me.InvokeAsync("GetProductCatalogListAll", New Object(-1) {}, Me.GetProductCatalogListAllOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Delivers the full list through GetProductCatalogListAllCompleted.
        ''' </summary>
        Private Sub OnGetProductCatalogListAllOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProductCatalogListAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProductCatalogListAllCompleted(Me, New GetProductCatalogListAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProductCatalogListAllUpgradeStatusUnAssigned", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProductCatalogListAllUpgradeStatusUnAssigned() As ReturnValue
            ' Another parameterless list call; any selection happens inside the named remote
            ' operation, not in arguments sent from here.
            Dim results() As Object = Me.Invoke("GetProductCatalogListAllUpgradeStatusUnAssigned", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProductCatalogListAllUpgradeStatusUnAssignedAsync()
            ' Short overload with Nothing as state.
            Me.GetProductCatalogListAllUpgradeStatusUnAssignedAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProductCatalogListAllUpgradeStatusUnAssignedAsync(ByVal userState As Object)
            If (Me.GetProductCatalogListAllUpgradeStatusUnAssignedOperationCompleted Is Nothing) Then
                Me.GetProductCatalogListAllUpgradeStatusUnAssignedOperationCompleted = AddressOf Me.OnGetProductCatalogListAllUpgradeStatusUnAssignedOperationCompleted
            End If
            ' Starts the list request with an empty argument array.
            Me.InvokeAsync("GetProductCatalogListAllUpgradeStatusUnAssigned", New Object(-1) {}, Me.GetProductCatalogListAllUpgradeStatusUnAssignedOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for this list operation.
        ''' </summary>
        Private Sub OnGetProductCatalogListAllUpgradeStatusUnAssignedOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProductCatalogListAllUpgradeStatusUnAssignedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProductCatalogListAllUpgradeStatusUnAssignedCompleted(Me, New GetProductCatalogListAllUpgradeStatusUnAssignedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProductCatalogListAllIncludeInUpgrade_Value_1", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProductCatalogListAllIncludeInUpgrade_Value_1() As ReturnValue
            ' The suffix _Value_1 is part of the operation name and must match the remote method
            ' exactly; it is not an argument.
            Dim results() As Object = Me.Invoke("GetProductCatalogListAllIncludeInUpgrade_Value_1", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProductCatalogListAllIncludeInUpgrade_Value_1Async()
            ' Short overload with Nothing as state.
            Me.GetProductCatalogListAllIncludeInUpgrade_Value_1Async(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProductCatalogListAllIncludeInUpgrade_Value_1Async(ByVal userState As Object)
            If (Me.GetProductCatalogListAllIncludeInUpgrade_Value_1OperationCompleted Is Nothing) Then
                Me.GetProductCatalogListAllIncludeInUpgrade_Value_1OperationCompleted = AddressOf Me.OnGetProductCatalogListAllIncludeInUpgrade_Value_1OperationCompleted
            End If
            ' Sends no arguments; the choice of list is carried entirely by the operation name.
            Me.InvokeAsync("GetProductCatalogListAllIncludeInUpgrade_Value_1", New Object(-1) {}, Me.GetProductCatalogListAllIncludeInUpgrade_Value_1OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for the _Value_1 list.
        ''' </summary>
        Private Sub OnGetProductCatalogListAllIncludeInUpgrade_Value_1OperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProductCatalogListAllIncludeInUpgrade_Value_1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProductCatalogListAllIncludeInUpgrade_Value_1Completed(Me, New GetProductCatalogListAllIncludeInUpgrade_Value_1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProductCatalogListAllIncludeInUpgrade_Value_2", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProductCatalogListAllIncludeInUpgrade_Value_2() As ReturnValue
            ' Same shape as the _Value_1 call; only the name suffix selects a different remote
            ' operation.
            Dim results() As Object = Me.Invoke("GetProductCatalogListAllIncludeInUpgrade_Value_2", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProductCatalogListAllIncludeInUpgrade_Value_2Async()
            ' Short overload with Nothing as state.
            Me.GetProductCatalogListAllIncludeInUpgrade_Value_2Async(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProductCatalogListAllIncludeInUpgrade_Value_2Async(ByVal userState As Object)
            If (Me.GetProductCatalogListAllIncludeInUpgrade_Value_2OperationCompleted Is Nothing) Then
                Me.GetProductCatalogListAllIncludeInUpgrade_Value_2OperationCompleted = AddressOf Me.OnGetProductCatalogListAllIncludeInUpgrade_Value_2OperationCompleted
            End If
            ' Starts the _Value_2 list request with an empty argument array.
            Me.InvokeAsync("GetProductCatalogListAllIncludeInUpgrade_Value_2", New Object(-1) {}, Me.GetProductCatalogListAllIncludeInUpgrade_Value_2OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for the _Value_2 list.
        ''' </summary>
        Private Sub OnGetProductCatalogListAllIncludeInUpgrade_Value_2OperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProductCatalogListAllIncludeInUpgrade_Value_2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProductCatalogListAllIncludeInUpgrade_Value_2Completed(Me, New GetProductCatalogListAllIncludeInUpgrade_Value_2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProductCatalogListAllIncludeInUpgradeNotSelected", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProductCatalogListAllIncludeInUpgradeNotSelected() As ReturnValue
            ' Parameterless list call returning ReturnValue, like the other list operations above.
            Dim results() As Object = Me.Invoke("GetProductCatalogListAllIncludeInUpgradeNotSelected", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProductCatalogListAllIncludeInUpgradeNotSelectedAsync()
            ' Short overload with Nothing as state.
            Me.GetProductCatalogListAllIncludeInUpgradeNotSelectedAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProductCatalogListAllIncludeInUpgradeNotSelectedAsync(ByVal userState As Object)
            ' Lazily binds this operation's completion callback on the first async call.
            If (Me.GetProductCatalogListAllIncludeInUpgradeNotSelectedOperationCompleted Is Nothing) Then
                Me.GetProductCatalogListAllIncludeInUpgradeNotSelectedOperationCompleted = AddressOf Me.OnGetProductCatalogListAllIncludeInUpgradeNotSelectedOperationCompleted
            End If
            ' Passes the callback field set just above, so the result is delivered through the
            ' handler it points to on the captured context.
            Me.InvokeAsync("GetProductCatalogListAllIncludeInUpgradeNotSelected", New Object(-1) {}, Me.GetProductCatalogListAllIncludeInUpgradeNotSelectedOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
