' Client calls to a SOAP service that reads and changes product list records. Most operations have
' a blocking method, which sends its arguments through Invoke and casts the first result. They
' also have a pair of asynchronous overloads that start the same operation through InvokeAsync.
' The shorter overload forwards with a Nothing user state, and the longer one builds a completion
' delegate once, keeps it in a field, and passes it to InvokeAsync. When a call finishes, the
' matching private On...Completed handler wraps the framework's InvokeCompletedEventArgs in a
' typed event-args object and raises the public Completed event, but only if a handler is
' attached. Each operation name string links the call to its SOAP method metadata by name.
Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TorraRex
    
    Partial Public Class clsNewData
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        Public Overloads Sub InsertProductListItemAsync(ByVal psProductlist As stProductList)
            ' Passing Nothing as the user state means the completion handler cannot tell this call
            ' apart from other InsertProductListItem calls. Several such calls can still run at
            ' once, because only a non-Nothing state is checked for uniqueness.
            Me.InsertProductListItemAsync(psProductlist, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub InsertProductListItemAsync(ByVal psProductlist As stProductList, ByVal userState As Object)
            ' The completion delegate is built on the first asynchronous insert and stored, so
            ' each later call on this instance reuses that delegate instead of creating a new one.
            If (Me.InsertProductListItemOperationCompleted Is Nothing) Then
                Me.InsertProductListItemOperationCompleted = AddressOf Me.OnInsertProductListItemOperationCompleted
            End If
            ' InvokeAsync finds the SOAP metadata by matching this string to a proxy method name,
            ' so the string must stay in step with that method. A userState that a still-pending
            ' call is already using makes InvokeAsync throw ArgumentException.
            Me.InvokeAsync("InsertProductListItem", New Object() {psProductlist}, Me.InsertProductListItemOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs once for each finished insert, on the synchronization context captured when
        ''' InvokeAsync was called, so a call started on a UI thread reports back on that thread.
        ''' </summary>
        Private Sub OnInsertProductListItemOperationCompleted(ByVal arg As Object)
            ' InsertProductListItemCompletedEvent is the hidden delegate behind the event, which
            ' Visual Basic names by appending Event. It is Nothing when no handler is attached,
            ' and then the outcome, including any error, is dropped.
            If (Not (Me.InsertProductListItemCompletedEvent) Is Nothing) Then
                ' InvokeAsync hands its InvokeCompletedEventArgs to the callback as a plain
                ' Object; the direct cast throws InvalidCastException if anything else arrives.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled travel together with Results, so a failed or cancelled
                ' insert reaches subscribers through the same event as a successful one, with the
                ' caller's user state attached.
                RaiseEvent InsertProductListItemCompleted(Me, New InsertProductListItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateProductListItem", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateProductListItem(ByVal psProductList As stProductList) As stProductList
            ' Invoke blocks the calling thread until the response arrives. A SOAP fault is thrown
            ' as SoapException and a transport failure as WebException, straight to the caller.
            ' Under the wrapped literal style the request element is named after the parameter, so
            ' renaming psProductList changes what the service receives.
            Dim results() As Object = Me.Invoke("UpdateProductListItem", New Object() {psProductList})
            ' Slot 0 of the results holds the return value; later slots would hold ByRef
            ' parameters, and this method has none. The record handed back is deserialized fresh
            ' from the response and is not the object that was passed in.
            Return CType(results(0),stProductList)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateProductListItemAsync(ByVal psProductList As stProductList)
            ' Callers that have no use for a user state take this overload, and their completions
            ' cannot be matched to a particular update by state.
            Me.UpdateProductListItemAsync(psProductList, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateProductListItemAsync(ByVal psProductList As stProductList, ByVal userState As Object)
            ' Only the first asynchronous update stores the delegate; after that the field is
            ' non-Nothing and this branch is skipped.
            If (Me.UpdateProductListItemOperationCompleted Is Nothing) Then
                Me.UpdateProductListItemOperationCompleted = AddressOf Me.OnUpdateProductListItemOperationCompleted
            End If
            ' Uses the same operation name and argument layout as the blocking
            ' UpdateProductListItem, so both paths send the same SOAP request. On this path the
            ' returned record can be reached only through the completion event args.
            Me.InvokeAsync("UpdateProductListItem", New Object() {psProductList}, Me.UpdateProductListItemOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateProductListItemOperationCompleted(ByVal arg As Object)
            ' With no subscriber, the update's result and any error are discarded here. Attaching
            ' a handler after the call has finished does not replay the outcome.
            If (Not (Me.UpdateProductListItemCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args receive the raw Results array; extracting the updated
                ' stProductList from it is left to UpdateProductListItemCompletedEventArgs.
                RaiseEvent UpdateProductListItemCompleted(Me, New UpdateProductListItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ProductListItem_ExcludeSeatFromCount", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ProductListItem_ExcludeSeatFromCount(ByVal psProductListGUID As String, ByVal psReason As String) As ReturnValue
            ' Values are matched to parameters by position, GUID first and reason second. Swapping
            ' them would send each value under the other's element name.
            Dim results() As Object = Me.Invoke("ProductListItem_ExcludeSeatFromCount", New Object() {psProductListGUID, psReason})
            ' An InvalidCastException here means the first result did not deserialize as
            ' ReturnValue.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ProductListItem_ExcludeSeatFromCountAsync(ByVal psProductListGUID As String, ByVal psReason As String)
            ' Forwards to the three-argument overload with Nothing as the user state, so
            ' concurrent exclusion calls cannot be told apart in the completion event.
            Me.ProductListItem_ExcludeSeatFromCountAsync(psProductListGUID, psReason, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ProductListItem_ExcludeSeatFromCountAsync(ByVal psProductListGUID As String, ByVal psReason As String, ByVal userState As Object)
            If (Me.ProductListItem_ExcludeSeatFromCountOperationCompleted Is Nothing) Then
                Me.ProductListItem_ExcludeSeatFromCountOperationCompleted = AddressOf Me.OnProductListItem_ExcludeSeatFromCountOperationCompleted
            End If
            ' A mismatch between this string and the method name, or between the two-element array
            ' and the declared parameters, fails the call at run time, not at compile time.
            Me.InvokeAsync("ProductListItem_ExcludeSeatFromCount", New Object() {psProductListGUID, psReason}, Me.ProductListItem_ExcludeSeatFromCountOperationCompleted, userState)
        End Sub
        
        Private Sub OnProductListItem_ExcludeSeatFromCountOperationCompleted(ByVal arg As Object)
            ' With no handler on ProductListItem_ExcludeSeatFromCountCompleted, the ReturnValue
            ' from the exclusion reaches no code at all.
            If (Not (Me.ProductListItem_ExcludeSeatFromCountCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The cancel flag reports a CancelAsync made with the same user state before the
                ' response arrived.
                RaiseEvent ProductListItem_ExcludeSeatFromCountCompleted(Me, New ProductListItem_ExcludeSeatFromCountCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/TransferProductListItem", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TransferProductListItem(ByVal sCustGUID As String, ByVal sProductGUID As String) As stProductList
            ' The customer GUID goes first and the product GUID second, matching the declared
            ' parameter order. The response is a single stProductList rather than a ReturnValue.
            Dim results() As Object = Me.Invoke("TransferProductListItem", New Object() {sCustGUID, sProductGUID})
            Return CType(results(0),stProductList)
        End Function
        
        '''<remarks/>
        Public Overloads Sub TransferProductListItemAsync(ByVal sCustGUID As String, ByVal sProductGUID As String)
            ' Forwards with a Nothing user state, which never conflicts with other pending
            ' transfers in InvokeAsync's uniqueness check.
            Me.TransferProductListItemAsync(sCustGUID, sProductGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub TransferProductListItemAsync(ByVal sCustGUID As String, ByVal sProductGUID As String, ByVal userState As Object)
            ' Wires OnTransferProductListItemOperationCompleted once per instance; if this field
            ' were reset to Nothing, the next call would rebuild the delegate rather than fail.
            If (Me.TransferProductListItemOperationCompleted Is Nothing) Then
                Me.TransferProductListItemOperationCompleted = AddressOf Me.OnTransferProductListItemOperationCompleted
            End If
            ' Both GUID strings are sent without any local check, so empty or malformed values are
            ' left for the service to handle.
            Me.InvokeAsync("TransferProductListItem", New Object() {sCustGUID, sProductGUID}, Me.TransferProductListItemOperationCompleted, userState)
        End Sub
        
        Private Sub OnTransferProductListItemOperationCompleted(ByVal arg As Object)
            ' Transfer completions raise TransferProductListItemCompleted only when a handler is
            ' listening; otherwise the returned record is lost.
            If (Not (Me.TransferProductListItemCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TransferProductListItemCompleted(Me, New TransferProductListItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProductListItemData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProductListItemData(ByVal psPrGUID As String) As stProductList
            ' The single GUID string is sent unchecked, so an empty or unknown value reaches the
            ' service as is, and whatever the service returns is what the cast receives.
            Dim results() As Object = Me.Invoke("GetProductListItemData", New Object() {psPrGUID})
            ' The cast targets stProductList, matching the declared return type; a response of
            ' another shape fails here with InvalidCastException.
            Return CType(results(0),stProductList)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProductListItemDataAsync(ByVal psPrGUID As String)
            Me.GetProductListItemDataAsync(psPrGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProductListItemDataAsync(ByVal psPrGUID As String, ByVal userState As Object)
            If (Me.GetProductListItemDataOperationCompleted Is Nothing) Then
                Me.GetProductListItemDataOperationCompleted = AddressOf Me.OnGetProductListItemDataOperationCompleted
            End If
            ' A distinct userState for each call lets a caller that starts several lookups at once
            ' match each GetProductListItemDataCompleted event to its own request.
            Me.InvokeAsync("GetProductListItemData", New Object() {psPrGUID}, Me.GetProductListItemDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProductListItemDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProductListItemDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed on unchanged; this class does
                ' not unpack the record itself.
                RaiseEvent GetProductListItemDataCompleted(Me, New GetProductListItemDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProductListCustomer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProductListCustomer(ByVal psCustGUID As String) As ReturnValue
            ' Same one-GUID request shape as the V2, Current and Maint customer operations that
            ' follow. Each one goes to its own SOAP operation, so whatever differs between their
            ' answers is decided by the service.
            Dim results() As Object = Me.Invoke("GetProductListCustomer", New Object() {psCustGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProductListCustomerAsync(ByVal psCustGUID As String)
            Me.GetProductListCustomerAsync(psCustGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProductListCustomerAsync(ByVal psCustGUID As String, ByVal userState As Object)
            If (Me.GetProductListCustomerOperationCompleted Is Nothing) Then
                Me.GetProductListCustomerOperationCompleted = AddressOf Me.OnGetProductListCustomerOperationCompleted
            End If
            Me.InvokeAsync("GetProductListCustomer", New Object() {psCustGUID}, Me.GetProductListCustomerOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProductListCustomerOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProductListCustomerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Subscribers receive a GetProductListCustomerCompletedEventArgs that wraps the
                ' ReturnValue response together with any error.
                RaiseEvent GetProductListCustomerCompleted(Me, New GetProductListCustomerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProductListCustomerV2", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProductListCustomerV2(ByVal psCustGUID As String) As ReturnValue
            ' On the client side this differs from GetProductListCustomer only in the operation
            ' name and SOAP action sent; the argument and return types are identical.
            Dim results() As Object = Me.Invoke("GetProductListCustomerV2", New Object() {psCustGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProductListCustomerV2Async(ByVal psCustGUID As String)
            Me.GetProductListCustomerV2Async(psCustGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProductListCustomerV2Async(ByVal psCustGUID As String, ByVal userState As Object)
            If (Me.GetProductListCustomerV2OperationCompleted Is Nothing) Then
                Me.GetProductListCustomerV2OperationCompleted = AddressOf Me.OnGetProductListCustomerV2OperationCompleted
            End If
            ' Asynchronous form of GetProductListCustomerV2. The Nothing userState supplied by the
            ' one-argument overload is accepted any number of times while calls are pending.
            Me.InvokeAsync("GetProductListCustomerV2", New Object() {psCustGUID}, Me.GetProductListCustomerV2OperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProductListCustomerV2OperationCompleted(ByVal arg As Object)
            ' With no handler attached, the V2 result is discarded when the call completes.
            If (Not (Me.GetProductListCustomerV2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProductListCustomerV2Completed(Me, New GetProductListCustomerV2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProductListAllBundledRecords", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProductListAllBundledRecords() As ReturnValue
            ' New Object(-1) {} has upper bound -1, which means zero elements. The wrapped request
            ' element for this parameterless operation is therefore sent with no children.
            Dim results() As Object = Me.Invoke("GetProductListAllBundledRecords", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProductListAllBundledRecordsAsync()
            ' Even a call with no arguments still takes a user state for the asynchronous path;
            ' this overload passes Nothing.
            Me.GetProductListAllBundledRecordsAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProductListAllBundledRecordsAsync(ByVal userState As Object)
            If (Me.GetProductListAllBundledRecordsOperationCompleted Is Nothing) Then
                Me.GetProductListAllBundledRecordsOperationCompleted = AddressOf Me.OnGetProductListAllBundledRecordsOperationCompleted
            End If
            Me.InvokeAsync("GetProductListAllBundledRecords", New Object(-1) {}, Me.GetProductListAllBundledRecordsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProductListAllBundledRecordsOperationCompleted(ByVal arg As Object)
            ' A completed bundled-records request reaches GetProductListAllBundledRecordsCompleted
            ' only when a handler is attached.
            If (Not (Me.GetProductListAllBundledRecordsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProductListAllBundledRecordsCompleted(Me, New GetProductListAllBundledRecordsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/BreakdownProductListCustomerV2Debug", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function BreakdownProductListCustomerV2Debug(ByVal psCustGUID As String) As ReturnValue
            ' Sends the same customer GUID as BreakdownProductListCustomerV2, but to a separate
            ' operation whose answer is a ReturnValue instead of a typed array.
            Dim results() As Object = Me.Invoke("BreakdownProductListCustomerV2Debug", New Object() {psCustGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub BreakdownProductListCustomerV2DebugAsync(ByVal psCustGUID As String)
            Me.BreakdownProductListCustomerV2DebugAsync(psCustGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub BreakdownProductListCustomerV2DebugAsync(ByVal psCustGUID As String, ByVal userState As Object)
            If (Me.BreakdownProductListCustomerV2DebugOperationCompleted Is Nothing) Then
                Me.BreakdownProductListCustomerV2DebugOperationCompleted = AddressOf Me.OnBreakdownProductListCustomerV2DebugOperationCompleted
            End If
            ' This operation is queued with its own completion delegate, separate from the
            ' non-Debug breakdown, so each one raises only its own Completed event.
            Me.InvokeAsync("BreakdownProductListCustomerV2Debug", New Object() {psCustGUID}, Me.BreakdownProductListCustomerV2DebugOperationCompleted, userState)
        End Sub
        
        Private Sub OnBreakdownProductListCustomerV2DebugOperationCompleted(ByVal arg As Object)
            If (Not (Me.BreakdownProductListCustomerV2DebugCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent BreakdownProductListCustomerV2DebugCompleted(Me, New BreakdownProductListCustomerV2DebugCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/BreakdownProductListCustomerV2", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function BreakdownProductListCustomerV2(ByVal psCustGUID As String) As <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)> stProductGroupCount()
            ' The XmlArrayItemAttribute on the return type, with IsNullable false, declares that
            ' array items are not written as xsi:nil elements in the response.
            Dim results() As Object = Me.Invoke("BreakdownProductListCustomerV2", New Object() {psCustGUID})
            ' results(0) is cast to the whole stProductGroupCount array in one step. Whatever
            ' array the deserializer built, empty ones included, is returned as is.
            Return CType(results(0),stProductGroupCount())
        End Function
        
        '''<remarks/>
        Public Overloads Sub BreakdownProductListCustomerV2Async(ByVal psCustGUID As String)
            Me.BreakdownProductListCustomerV2Async(psCustGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub BreakdownProductListCustomerV2Async(ByVal psCustGUID As String, ByVal userState As Object)
            If (Me.BreakdownProductListCustomerV2OperationCompleted Is Nothing) Then
                Me.BreakdownProductListCustomerV2OperationCompleted = AddressOf Me.OnBreakdownProductListCustomerV2OperationCompleted
            End If
            ' On the asynchronous path the breakdown array is carried only inside the completion
            ' args, so a handler has to read it from
            ' BreakdownProductListCustomerV2CompletedEventArgs.
            Me.InvokeAsync("BreakdownProductListCustomerV2", New Object() {psCustGUID}, Me.BreakdownProductListCustomerV2OperationCompleted, userState)
        End Sub
        
        Private Sub OnBreakdownProductListCustomerV2OperationCompleted(ByVal arg As Object)
            If (Not (Me.BreakdownProductListCustomerV2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent BreakdownProductListCustomerV2Completed(Me, New BreakdownProductListCustomerV2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCurrentProductListCustomerV2", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCurrentProductListCustomerV2(ByVal psCustGUID As String) As ReturnValue
            ' Sends the same single GUID as GetProductListCustomerV2; on the client side only the
            ' operation name and SOAP action differ.
            Dim results() As Object = Me.Invoke("GetCurrentProductListCustomerV2", New Object() {psCustGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetCurrentProductListCustomerV2Async(ByVal psCustGUID As String)
            Me.GetCurrentProductListCustomerV2Async(psCustGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetCurrentProductListCustomerV2Async(ByVal psCustGUID As String, ByVal userState As Object)
            If (Me.GetCurrentProductListCustomerV2OperationCompleted Is Nothing) Then
                Me.GetCurrentProductListCustomerV2OperationCompleted = AddressOf Me.OnGetCurrentProductListCustomerV2OperationCompleted
            End If
            ' The completion delegate and event here belong to GetCurrentProductListCustomerV2
            ' alone, so its results never appear in the GetProductListCustomerV2Completed event.
            Me.InvokeAsync("GetCurrentProductListCustomerV2", New Object() {psCustGUID}, Me.GetCurrentProductListCustomerV2OperationCompleted, userState)
        End Sub
        
        Private Sub OnGetCurrentProductListCustomerV2OperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCurrentProductListCustomerV2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCurrentProductListCustomerV2Completed(Me, New GetCurrentProductListCustomerV2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProductListMaintCustomer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProductListMaintCustomer(ByVal psCustGUID As String) As ReturnValue
            ' GetProductListMaintCustomer lookup by customer GUID. The request and response shapes
            ' match the other customer operations, and only the operation called differs.
            Dim results() As Object = Me.Invoke("GetProductListMaintCustomer", New Object() {psCustGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProductListMaintCustomerAsync(ByVal psCustGUID As String)
            Me.GetProductListMaintCustomerAsync(psCustGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProductListMaintCustomerAsync(ByVal psCustGUID As String, ByVal userState As Object)
            If (Me.GetProductListMaintCustomerOperationCompleted Is Nothing) Then
                Me.GetProductListMaintCustomerOperationCompleted = AddressOf Me.OnGetProductListMaintCustomerOperationCompleted
            End If
            ' As with the other asynchronous calls, a pending call blocks reuse of the same
            ' non-Nothing userState until it completes.
            Me.InvokeAsync("GetProductListMaintCustomer", New Object() {psCustGUID}, Me.GetProductListMaintCustomerOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProductListMaintCustomerOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProductListMaintCustomerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProductListMaintCustomerCompleted(Me, New GetProductListMaintCustomerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProductListBySOW", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProductListBySOW(ByVal psSOWName As String) As ReturnValue
            ' The psSOWName string is sent unchanged as the only parameter; no trimming or
            ' validation happens before Invoke.
            Dim results() As Object = Me.Invoke("GetProductListBySOW", New Object() {psSOWName})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProductListBySOWAsync(ByVal psSOWName As String)
            Me.GetProductListBySOWAsync(psSOWName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProductListBySOWAsync(ByVal psSOWName As String, ByVal userState As Object)
            If (Me.GetProductListBySOWOperationCompleted Is Nothing) Then
                Me.GetProductListBySOWOperationCompleted = AddressOf Me.OnGetProductListBySOWOperationCompleted
            End If
            ' The asynchronous path sends the same single-string request as the blocking
            ' GetProductListBySOW.
            Me.InvokeAsync("GetProductListBySOW", New Object() {psSOWName}, Me.GetProductListBySOWOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProductListBySOWOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProductListBySOWCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProductListBySOWCompleted(Me, New GetProductListBySOWCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProductListBySOWWithDateCreated", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProductListBySOWWithDateCreated(ByVal psSOWName As String) As ReturnValue
            ' Sends the same psSOWName request as GetProductListBySOW to a separate operation;
            ' both return ReturnValue.
            Dim results() As Object = Me.Invoke("GetProductListBySOWWithDateCreated", New Object() {psSOWName})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProductListBySOWWithDateCreatedAsync(ByVal psSOWName As String)
            Me.GetProductListBySOWWithDateCreatedAsync(psSOWName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProductListBySOWWithDateCreatedAsync(ByVal psSOWName As String, ByVal userState As Object)
            If (Me.GetProductListBySOWWithDateCreatedOperationCompleted Is Nothing) Then
                Me.GetProductListBySOWWithDateCreatedOperationCompleted = AddressOf Me.OnGetProductListBySOWWithDateCreatedOperationCompleted
            End If
            Me.InvokeAsync("GetProductListBySOWWithDateCreated", New Object() {psSOWName}, Me.GetProductListBySOWWithDateCreatedOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProductListBySOWWithDateCreatedOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProductListBySOWWithDateCreatedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' GetProductListBySOWWithDateCreatedCompleted fires only when handled, with the
                ' ReturnValue held in the raw Results array.
                RaiseEvent GetProductListBySOWWithDateCreatedCompleted(Me, New GetProductListBySOWWithDateCreatedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProductListAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProductListAll() As ReturnValue
            ' A parameterless operation like GetProductListAllBundledRecords, so the argument
            ' array has zero elements.
            Dim results() As Object = Me.Invoke("GetProductListAll", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProductListAllAsync()
            Me.GetProductListAllAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProductListAllAsync(ByVal userState As Object)
            If (Me.GetProductListAllOperationCompleted Is Nothing) Then
                Me.GetProductListAllOperationCompleted = AddressOf Me.OnGetProductListAllOperationCompleted
            End If
            ' Completion of this call is routed only to OnGetProductListAllOperationCompleted
            ' through the delegate cached above.
            Me.InvokeAsync("GetProductListAll", New Object(-1) {}, Me.GetProductListAllOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProductListAllOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProductListAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProductListAllCompleted(Me, New GetProductListAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProductListAllExcluded", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProductListAllExcluded() As ReturnValue
            ' Another parameterless list operation. The empty argument array must stay in step
            ' with a method that has no parameters, since Invoke matches values to parameters by
            ' position.
            Dim results() As Object = Me.Invoke("GetProductListAllExcluded", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProductListAllExcludedAsync()
            Me.GetProductListAllExcludedAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProductListAllExcludedAsync(ByVal userState As Object)
            If (Me.GetProductListAllExcludedOperationCompleted Is Nothing) Then
                Me.GetProductListAllExcludedOperationCompleted = AddressOf Me.OnGetProductListAllExcludedOperationCompleted
            End If
            Me.InvokeAsync("GetProductListAllExcluded", New Object(-1) {}, Me.GetProductListAllExcludedOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProductListAllExcludedOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProductListAllExcludedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProductListAllExcludedCompleted(Me, New GetProductListAllExcludedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProductListAllUnAssigned", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProductListAllUnAssigned() As ReturnValue
            ' Parameterless like the other GetProductListAll operations. The blocking call returns
            ' only after the full list is deserialized, so a large list holds the calling thread
            ' for the whole transfer.
            Dim results() As Object = Me.Invoke("GetProductListAllUnAssigned", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProductListAllUnAssignedAsync()
            Me.GetProductListAllUnAssignedAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProductListAllUnAssignedAsync(ByVal userState As Object)
            If (Me.GetProductListAllUnAssignedOperationCompleted Is Nothing) Then
                Me.GetProductListAllUnAssignedOperationCompleted = AddressOf Me.OnGetProductListAllUnAssignedOperationCompleted
            End If
            ' Starting this on a UI thread keeps that thread free while the list downloads, and
            ' the completion event is raised back on it.
            Me.InvokeAsync("GetProductListAllUnAssigned", New Object(-1) {}, Me.GetProductListAllUnAssignedOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProductListAllUnAssignedOperationCompleted(ByVal arg As Object)
            ' Without a handler, the unassigned list is dropped once it has been received.
            If (Not (Me.GetProductListAllUnAssignedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProductListAllUnAssignedCompleted(Me, New GetProductListAllUnAssignedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
