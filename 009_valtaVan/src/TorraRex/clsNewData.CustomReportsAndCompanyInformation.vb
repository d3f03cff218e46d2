' Client-side SOAP proxy calls for custom reports, product-cycle data, monitor lists, state and
' country lists, and company information records. Each operation comes as a blocking function, a
' pair of Async overloads and, for most, a private completion handler. The blocking function calls
' Invoke and casts element 0 of the reply. The Async path stores a delegate to the handler in that
' operation's callback field on first use, then calls InvokeAsync. When the reply arrives, the
' base class passes InvokeCompletedEventArgs to the handler, which raises the typed Completed
' event only if someone has subscribed. All calls share the base protocol's connection settings,
' such as Url, on the same instance.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TorraRex

    Partial Public Class clsNewData
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Completion target for the UpdateCustomReport async call. The parameter is typed Object
        ''' because the base class calls it through a SendOrPostCallback, but the value it passes is
        ''' always an InvokeCompletedEventArgs.
        ''' </summary>
        Private Sub OnUpdateCustomReportOperationCompleted(ByVal arg As Object)
            ' The CompletedEvent field is the event's backing delegate and stays Nothing until a
            ' handler is attached, so this check skips building event args that no one would read.
            ' Is binds tighter than Not, so the test reads Not (field Is Nothing).
            If (Not (Me.UpdateCustomReportCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are forwarded unchanged. When the call
                ' failed, Error carries the exception, and Results should not be treated as a
                ' reply.
                RaiseEvent UpdateCustomReportCompleted(Me, New UpdateCustomReportCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The first string becomes the SOAPAction header, and the two namespaces qualify the
        ''' request and response wrapper elements. With Literal and Wrapped, psPrimGUID travels as a
        ''' child element inside a GetCurrentProductCycleData element. Editing any of these strings
        ''' changes the XML on the wire, so the service must expect the same values.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCurrentProductCycleData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCurrentProductCycleData(ByVal psPrimGUID As String) As stCurrentProductCycleData
            ' Invoke finds this method's SOAP metadata by the name string, so the string must stay
            ' identical to the function name. The call blocks until the reply arrives, and a SOAP
            ' fault from the server is raised here as a SoapException.
            Dim results() As Object = Me.Invoke("GetCurrentProductCycleData", New Object() {psPrimGUID})
            ' Element 0 of the results array is the deserialized return value. Any out values
            ' would follow it, but this operation has none.
            Return CType(results(0),stCurrentProductCycleData)
        End Function

        ''' <summary>
        ''' Shorter overload that passes Nothing as userState, so the Completed event args carry no
        ''' caller token.
        ''' </summary>
        Public Overloads Sub GetCurrentProductCycleDataAsync(ByVal psPrimGUID As String)
            Me.GetCurrentProductCycleDataAsync(psPrimGUID, Nothing)
        End Sub

        ''' <summary>
        ''' userState is handed back untouched in the Completed event. Callers can use it to tell
        ''' apart several outstanding GetCurrentProductCycleData requests.
        ''' </summary>
        Public Overloads Sub GetCurrentProductCycleDataAsync(ByVal psPrimGUID As String, ByVal userState As Object)
            ' The delegate is created on the first async call and reused afterwards, so repeated
            ' calls do not allocate a new callback each time.
            If (Me.GetCurrentProductCycleDataOperationCompleted Is Nothing) Then
                Me.GetCurrentProductCycleDataOperationCompleted = AddressOf Me.OnGetCurrentProductCycleDataOperationCompleted
            End If
            ' InvokeAsync returns at once. The handler later runs through the synchronization
            ' context captured at this call, so a call started on a UI thread reports back on that
            ' thread.
            Me.InvokeAsync("GetCurrentProductCycleData", New Object() {psPrimGUID}, Me.GetCurrentProductCycleDataOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Turns the raw completion data into GetCurrentProductCycleDataCompletedEventArgs for
        ''' subscribers. It does nothing when no handler is attached.
        ''' </summary>
        Private Sub OnGetCurrentProductCycleDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCurrentProductCycleDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCurrentProductCycleDataCompleted(Me, New GetCurrentProductCycleDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same SOAP binding shape as the other operations here, but with its own action string and
        ''' a GetCustomReport wrapper element around the single psPrimGUID argument.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCustomReport", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCustomReport(ByVal psPrimGUID As String) As stCustomReport
            ' The argument array order must match the parameter order of this function, because
            ' Invoke maps position 0 to the first declared parameter.
            Dim results() As Object = Me.Invoke("GetCustomReport", New Object() {psPrimGUID})
            ' The reply's return element is deserialized as stCustomReport, and the cast only
            ' reinterprets that object.
            Return CType(results(0),stCustomReport)
        End Function

        Public Overloads Sub GetCustomReportAsync(ByVal psPrimGUID As String)
            Me.GetCustomReportAsync(psPrimGUID, Nothing)
        End Sub

        ''' <summary>
        ''' The callback field is shared by every GetCustomReportAsync call on this instance, and
        ''' all of them route to the same handler.
        ''' </summary>
        Public Overloads Sub GetCustomReportAsync(ByVal psPrimGUID As String, ByVal userState As Object)
            If (Me.GetCustomReportOperationCompleted Is Nothing) Then
                Me.GetCustomReportOperationCompleted = AddressOf Me.OnGetCustomReportOperationCompleted
            End If
            ' The operation name string passed here must match the synchronous method's name,
            ' because the base class looks up its SOAP metadata by that name.
            Me.InvokeAsync("GetCustomReport", New Object() {psPrimGUID}, Me.GetCustomReportOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises GetCustomReportCompleted with the forwarded result, error, cancellation flag and
        ''' caller token.
        ''' </summary>
        Private Sub OnGetCustomReportOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCustomReportCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCustomReportCompleted(Me, New GetCustomReportCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' This operation takes no arguments, so the wrapped request element GetCustomReportsAll is
        ''' sent empty.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCustomReportsAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCustomReportsAll() As ReturnValue
            ' New Object(-1) {} is a zero-length array: an upper bound of -1 means no elements,
            ' matching the empty parameter list.
            Dim results() As Object = Me.Invoke("GetCustomReportsAll", New Object(-1) {})
            ' The result is returned as the generic ReturnValue type rather than a dedicated
            ' report type. Callers must read its contents to find the report list.
            Return CType(results(0),ReturnValue)
        End Function

        Public Overloads Sub GetCustomReportsAllAsync()
            Me.GetCustomReportsAllAsync(Nothing)
        End Sub

        ''' <summary>
        ''' Without a userState argument, only the Nothing-passing overload above reaches here with
        ''' a Nothing token.
        ''' </summary>
        Public Overloads Sub GetCustomReportsAllAsync(ByVal userState As Object)
            If (Me.GetCustomReportsAllOperationCompleted Is Nothing) Then
                Me.GetCustomReportsAllOperationCompleted = AddressOf Me.OnGetCustomReportsAllOperationCompleted
            End If
            ' Sends the same empty argument array as the blocking call, so both paths produce
            ' identical request XML.
            Me.InvokeAsync("GetCustomReportsAll", New Object(-1) {}, Me.GetCustomReportsAllOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion handler for GetCustomReportsAll. It wraps the data in
        ''' GetCustomReportsAllCompletedEventArgs.
        ''' </summary>
        Private Sub OnGetCustomReportsAllOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCustomReportsAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCustomReportsAllCompleted(Me, New GetCustomReportsAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The integer psContext is written as element text inside the GetCustomReportsByContext
        ''' wrapper.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCustomReportsByContext", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCustomReportsByContext(ByVal psContext As Integer) As ReturnValue
            ' psContext is boxed into the Object array. Invoke reads its runtime type from the
            ' method signature, not from the box.
            Dim results() As Object = Me.Invoke("GetCustomReportsByContext", New Object() {psContext})
            Return CType(results(0),ReturnValue)
        End Function

        Public Overloads Sub GetCustomReportsByContextAsync(ByVal psContext As Integer)
            Me.GetCustomReportsByContextAsync(psContext, Nothing)
        End Sub

        ''' <summary>
        ''' Same lazy callback setup as the other operations, keyed to the ByContext field so its
        ''' completions never mix with GetCustomReportsAll.
        ''' </summary>
        Public Overloads Sub GetCustomReportsByContextAsync(ByVal psContext As Integer, ByVal userState As Object)
            If (Me.GetCustomReportsByContextOperationCompleted Is Nothing) Then
                Me.GetCustomReportsByContextOperationCompleted = AddressOf Me.OnGetCustomReportsByContextOperationCompleted
            End If
            ' Only the integer and the callback go to the base class. The reply is matched to this
            ' call through the userState the base class tracks.
            Me.InvokeAsync("GetCustomReportsByContext", New Object() {psContext}, Me.GetCustomReportsByContextOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises GetCustomReportsByContextCompleted after casting the base class's completion
        ''' data.
        ''' </summary>
        Private Sub OnGetCustomReportsByContextOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCustomReportsByContextCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCustomReportsByContextCompleted(Me, New GetCustomReportsByContextCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The delete request sends only the identifier psGUID. The outcome is reported through the
        ''' ReturnValue reply rather than an exception, unless the server faults.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteCustomReport", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteCustomReport(ByVal psGUID As String) As ReturnValue
            ' A server-side fault surfaces here as an exception instead of a ReturnValue, so
            ' callers need both a try block and a check of the returned value.
            Dim results() As Object = Me.Invoke("DeleteCustomReport", New Object() {psGUID})
            Return CType(results(0),ReturnValue)
        End Function

        Public Overloads Sub DeleteCustomReportAsync(ByVal psGUID As String)
            Me.DeleteCustomReportAsync(psGUID, Nothing)
        End Sub

        ''' <summary>
        ''' Every async delete started on this instance completes through the same
        ''' OnDeleteCustomReportOperationCompleted handler.
        ''' </summary>
        Public Overloads Sub DeleteCustomReportAsync(ByVal psGUID As String, ByVal userState As Object)
            If (Me.DeleteCustomReportOperationCompleted Is Nothing) Then
                Me.DeleteCustomReportOperationCompleted = AddressOf Me.OnDeleteCustomReportOperationCompleted
            End If
            Me.InvokeAsync("DeleteCustomReport", New Object() {psGUID}, Me.DeleteCustomReportOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Forwards the delete outcome as DeleteCustomReportCompletedEventArgs. Error is set when
        ''' the request itself failed.
        ''' </summary>
        Private Sub OnDeleteCustomReportOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteCustomReportCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteCustomReportCompleted(Me, New DeleteCustomReportCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' A parameterless query whose wrapper element carries no children. Its action string must
        ''' match the service's operation name exactly.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCustomRequiringUpgradeSupportVerification", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCustomRequiringUpgradeSupportVerification() As ReturnValue
            ' The operation name appears here, in the attribute and in the async call below, and
            ' all three must stay in step.
            Dim results() As Object = Me.Invoke("GetCustomRequiringUpgradeSupportVerification", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function

        Public Overloads Sub GetCustomRequiringUpgradeSupportVerificationAsync()
            Me.GetCustomRequiringUpgradeSupportVerificationAsync(Nothing)
        End Sub

        ''' <summary>
        ''' Stores the handler delegate once, then reuses it for later calls of this operation.
        ''' </summary>
        Public Overloads Sub GetCustomRequiringUpgradeSupportVerificationAsync(ByVal userState As Object)
            If (Me.GetCustomRequiringUpgradeSupportVerificationOperationCompleted Is Nothing) Then
                Me.GetCustomRequiringUpgradeSupportVerificationOperationCompleted = AddressOf Me.OnGetCustomRequiringUpgradeSupportVerificationOperationCompleted
            End If
            Me.InvokeAsync("GetCustomRequiringUpgradeSupportVerification", New Object(-1) {}, Me.GetCustomRequiringUpgradeSupportVerificationOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Converts the completion data for GetCustomRequiringUpgradeSupportVerification into its
        ''' typed event args.
        ''' </summary>
        Private Sub OnGetCustomRequiringUpgradeSupportVerificationOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCustomRequiringUpgradeSupportVerificationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCustomRequiringUpgradeSupportVerificationCompleted(Me, New GetCustomRequiringUpgradeSupportVerificationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The action string is split over two lines and joined with the &amp; operator at compile
        ''' time into one constant. The joined text has no break inside the operation name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCustomPurchasedProductsNotUpgradesRequiringUpgradeSupportVerifi"& _ 
            "cation", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCustomPurchasedProductsNotUpgradesRequiringUpgradeSupportVerification(ByVal psGUID As String) As ReturnValue
            ' The name passed to Invoke is written out in one piece. It must equal both the
            ' function name and the joined action suffix above, or the metadata lookup fails.
            Dim results() As Object = Me.Invoke("GetCustomPurchasedProductsNotUpgradesRequiringUpgradeSupportVerification", New Object() {psGUID})
            Return CType(results(0),ReturnValue)
        End Function

        Public Overloads Sub GetCustomPurchasedProductsNotUpgradesRequiringUpgradeSupportVerificationAsync(ByVal psGUID As String)
            Me.GetCustomPurchasedProductsNotUpgradesRequiringUpgradeSupportVerificationAsync(psGUID, Nothing)
        End Sub

        ''' <summary>
        ''' psGUID is the only request argument, and userState is only echoed back to the Completed
        ''' event.
        ''' </summary>
        Public Overloads Sub GetCustomPurchasedProductsNotUpgradesRequiringUpgradeSupportVerificationAsync(ByVal psGUID As String, ByVal userState As Object)
            If (Me.GetCustomPurchasedProductsNotUpgradesRequiringUpgradeSupportVerificationOperationCompleted Is Nothing) Then
                Me.GetCustomPurchasedProductsNotUpgradesRequiringUpgradeSupportVerificationOperationCompleted = AddressOf Me.OnGetCustomPurchasedProductsNotUpgradesRequiringUpgradeSupportVerificationOperationCompleted
            End If
            ' Queues the request and returns at once. Results arrive only through the Completed
            ' event raised by the handler below.
            Me.InvokeAsync("GetCustomPurchasedProductsNotUpgradesRequiringUpgradeSupportVerification", New Object() {psGUID}, Me.GetCustomPurchasedProductsNotUpgradesRequiringUpgradeSupportVerificationOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises the matching Completed event for the long-named verification query, but only when
        ''' a subscriber exists.
        ''' </summary>
        Private Sub OnGetCustomPurchasedProductsNotUpgradesRequiringUpgradeSupportVerificationOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCustomPurchasedProductsNotUpgradesRequiringUpgradeSupportVerificationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCustomPurchasedProductsNotUpgradesRequiringUpgradeSupportVerificationCompleted(Me, New GetCustomPurchasedProductsNotUpgradesRequiringUpgradeSupportVerificationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Another parameterless list query. It returns a ReturnValue whose layout is defined by
        ''' that type, not by this call.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetMonitorListAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetMonitorListAll() As ReturnValue
            ' The empty argument array means the GetMonitorListAll wrapper element is sent with no
            ' children.
            Dim results() As Object = Me.Invoke("GetMonitorListAll", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function

        Public Overloads Sub GetMonitorListAllAsync()
            Me.GetMonitorListAllAsync(Nothing)
        End Sub

        ''' <summary>
        ''' The first async call installs the handler delegate, and later calls reuse it.
        ''' </summary>
        Public Overloads Sub GetMonitorListAllAsync(ByVal userState As Object)
            If (Me.GetMonitorListAllOperationCompleted Is Nothing) Then
                Me.GetMonitorListAllOperationCompleted = AddressOf Me.OnGetMonitorListAllOperationCompleted
            End If
            Me.InvokeAsync("GetMonitorListAll", New Object(-1) {}, Me.GetMonitorListAllOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion handler that packages the monitor list reply as
        ''' GetMonitorListAllCompletedEventArgs.
        ''' </summary>
        Private Sub OnGetMonitorListAllOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetMonitorListAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetMonitorListAllCompleted(Me, New GetMonitorListAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' GetStates and GetStateListAll further down are separate operations with different action
        ''' strings, even though both return a ReturnValue.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetStates", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetStates() As ReturnValue
            ' Sends a zero-argument request for GetStates and blocks until the reply or a fault
            ' arrives.
            Dim results() As Object = Me.Invoke("GetStates", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function

        Public Overloads Sub GetStatesAsync()
            Me.GetStatesAsync(Nothing)
        End Sub

        ''' <summary>
        ''' Async variant of GetStates that uses its own callback field, kept separate from the one
        ''' used by GetStateListAll.
        ''' </summary>
        Public Overloads Sub GetStatesAsync(ByVal userState As Object)
            If (Me.GetStatesOperationCompleted Is Nothing) Then
                Me.GetStatesOperationCompleted = AddressOf Me.OnGetStatesOperationCompleted
            End If
            Me.InvokeAsync("GetStates", New Object(-1) {}, Me.GetStatesOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises GetStatesCompleted for subscribers, carrying the cancellation flag and any error.
        ''' </summary>
        Private Sub OnGetStatesOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetStatesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetStatesCompleted(Me, New GetStatesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Zero-argument query for the countries list, bound by the same literal, wrapped style as
        ''' every other operation in this class.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCountries", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCountries() As ReturnValue
            ' Invoke returns an array even for a single return value, so element 0 is taken below.
            Dim results() As Object = Me.Invoke("GetCountries", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function

        Public Overloads Sub GetCountriesAsync()
            Me.GetCountriesAsync(Nothing)
        End Sub

        ''' <summary>
        ''' Registers OnGetCountriesOperationCompleted once, then queues the request without
        ''' blocking.
        ''' </summary>
        Public Overloads Sub GetCountriesAsync(ByVal userState As Object)
            If (Me.GetCountriesOperationCompleted Is Nothing) Then
                Me.GetCountriesOperationCompleted = AddressOf Me.OnGetCountriesOperationCompleted
            End If
            Me.InvokeAsync("GetCountries", New Object(-1) {}, Me.GetCountriesOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Builds GetCountriesCompletedEventArgs from the base class's completion data.
        ''' </summary>
        Private Sub OnGetCountriesOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCountriesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCountriesCompleted(Me, New GetCountriesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The whole stCompanyInformation argument is serialized as XML under the psCompanyInfo
        ''' element, and the reply is deserialized into a new stCompanyInformation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertCompanyInformation", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertCompanyInformation(ByVal psCompanyInfo As stCompanyInformation) As stCompanyInformation
            ' Invoke does not write the reply back into psCompanyInfo, so any values the server
            ' sets appear only on the returned object.
            Dim results() As Object = Me.Invoke("InsertCompanyInformation", New Object() {psCompanyInfo})
            ' The returned object, not the argument, carries whatever the service sent back after
            ' the insert.
            Return CType(results(0),stCompanyInformation)
        End Function

        Public Overloads Sub InsertCompanyInformationAsync(ByVal psCompanyInfo As stCompanyInformation)
            Me.InsertCompanyInformationAsync(psCompanyInfo, Nothing)
        End Sub

        ''' <summary>
        ''' The psCompanyInfo object is read when the request is serialized, so changing it after
        ''' this call can affect what gets sent.
        ''' </summary>
        Public Overloads Sub InsertCompanyInformationAsync(ByVal psCompanyInfo As stCompanyInformation, ByVal userState As Object)
            If (Me.InsertCompanyInformationOperationCompleted Is Nothing) Then
                Me.InsertCompanyInformationOperationCompleted = AddressOf Me.OnInsertCompanyInformationOperationCompleted
            End If
            Me.InvokeAsync("InsertCompanyInformation", New Object() {psCompanyInfo}, Me.InsertCompanyInformationOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises InsertCompanyInformationCompleted, whose result holds the server's returned
        ''' company record.
        ''' </summary>
        Private Sub OnInsertCompanyInformationOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertCompanyInformationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertCompanyInformationCompleted(Me, New InsertCompanyInformationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same request shape as the insert but with a different action string. The server tells
        ''' the two apart only by the action and the wrapper name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateCompanyInformation", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateCompanyInformation(ByVal psCompanyInfo As stCompanyInformation) As stCompanyInformation
            ' Sends the full record and blocks. A fault raised by the service is thrown here.
            Dim results() As Object = Me.Invoke("UpdateCompanyInformation", New Object() {psCompanyInfo})
            Return CType(results(0),stCompanyInformation)
        End Function

        Public Overloads Sub UpdateCompanyInformationAsync(ByVal psCompanyInfo As stCompanyInformation)
            Me.UpdateCompanyInformationAsync(psCompanyInfo, Nothing)
        End Sub

        ''' <summary>
        ''' Queues the update asynchronously, and the handler below delivers the returned record.
        ''' </summary>
        Public Overloads Sub UpdateCompanyInformationAsync(ByVal psCompanyInfo As stCompanyInformation, ByVal userState As Object)
            If (Me.UpdateCompanyInformationOperationCompleted Is Nothing) Then
                Me.UpdateCompanyInformationOperationCompleted = AddressOf Me.OnUpdateCompanyInformationOperationCompleted
            End If
            Me.InvokeAsync("UpdateCompanyInformation", New Object() {psCompanyInfo}, Me.UpdateCompanyInformationOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Forwards the update result to subscribers of UpdateCompanyInformationCompleted.
        ''' </summary>
        Private Sub OnUpdateCompanyInformationOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateCompanyInformationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateCompanyInformationCompleted(Me, New UpdateCompanyInformationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Looks up one company record by psAccountFlagGUID and returns it as stCompanyInformation
        ''' rather than ReturnValue.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCompanyInformation", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCompanyInformation(ByVal psAccountFlagGUID As String) As stCompanyInformation
            ' The single string argument goes inside a GetCompanyInformation wrapper element.
            Dim results() As Object = Me.Invoke("GetCompanyInformation", New Object() {psAccountFlagGUID})
            Return CType(results(0),stCompanyInformation)
        End Function

        Public Overloads Sub GetCompanyInformationAsync(ByVal psAccountFlagGUID As String)
            Me.GetCompanyInformationAsync(psAccountFlagGUID, Nothing)
        End Sub

        ''' <summary>
        ''' Uses its own callback field, so a lookup completing never raises the insert or update
        ''' events.
        ''' </summary>
        Public Overloads Sub GetCompanyInformationAsync(ByVal psAccountFlagGUID As String, ByVal userState As Object)
            If (Me.GetCompanyInformationOperationCompleted Is Nothing) Then
                Me.GetCompanyInformationOperationCompleted = AddressOf Me.OnGetCompanyInformationOperationCompleted
            End If
            Me.InvokeAsync("GetCompanyInformation", New Object() {psAccountFlagGUID}, Me.GetCompanyInformationOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises GetCompanyInformationCompleted with the looked-up record, or with an error if the
        ''' call failed.
        ''' </summary>
        Private Sub OnGetCompanyInformationOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCompanyInformationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCompanyInformationCompleted(Me, New GetCompanyInformationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Fetches all company records in one ReturnValue, with no request arguments.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCompanyInformationAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCompanyInformationAll() As ReturnValue
            ' The empty argument array matches the parameterless signature, so the request wrapper
            ' has no children.
            Dim results() As Object = Me.Invoke("GetCompanyInformationAll", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function

        Public Overloads Sub GetCompanyInformationAllAsync()
            Me.GetCompanyInformationAllAsync(Nothing)
        End Sub

        ''' <summary>
        ''' Lazily binds the completion handler, then queues the parameterless request.
        ''' </summary>
        Public Overloads Sub GetCompanyInformationAllAsync(ByVal userState As Object)
            If (Me.GetCompanyInformationAllOperationCompleted Is Nothing) Then
                Me.GetCompanyInformationAllOperationCompleted = AddressOf Me.OnGetCompanyInformationAllOperationCompleted
            End If
            Me.InvokeAsync("GetCompanyInformationAll", New Object(-1) {}, Me.GetCompanyInformationAllOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Packages the all-companies reply as GetCompanyInformationAllCompletedEventArgs.
        ''' </summary>
        Private Sub OnGetCompanyInformationAllOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCompanyInformationAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCompanyInformationAllCompleted(Me, New GetCompanyInformationAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' A state list query separate from GetStates and Get_s2StateListAll, each with its own
        ''' SOAP action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetStateListAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetStateListAll() As ReturnValue
            ' Blocks until the reply arrives and returns its first result element as a
            ' ReturnValue.
            Dim results() As Object = Me.Invoke("GetStateListAll", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function

        Public Overloads Sub GetStateListAllAsync()
            Me.GetStateListAllAsync(Nothing)
        End Sub

        ''' <summary>
        ''' Installs its own completion delegate, independent of the other state list operations.
        ''' </summary>
        Public Overloads Sub GetStateListAllAsync(ByVal userState As Object)
            If (Me.GetStateListAllOperationCompleted Is Nothing) Then
                Me.GetStateListAllOperationCompleted = AddressOf Me.OnGetStateListAllOperationCompleted
            End If
            Me.InvokeAsync("GetStateListAll", New Object(-1) {}, Me.GetStateListAllOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises GetStateListAllCompletedEventArgs-based notification when a subscriber is
        ''' attached.
        ''' </summary>
        Private Sub OnGetStateListAllOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetStateListAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetStateListAllCompleted(Me, New GetStateListAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The underscore and lowercase part of the name are part of the operation name and must
        ''' appear exactly as written in the action string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Get_s2StateListAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Get_s2StateListAll() As ReturnValue
            ' The string passed to Invoke keeps the same underscore, because the metadata lookup
            ' matches the function name character for character.
            Dim results() As Object = Me.Invoke("Get_s2StateListAll", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function

        Public Overloads Sub Get_s2StateListAllAsync()
            Me.Get_s2StateListAllAsync(Nothing)
        End Sub

        ''' <summary>
        ''' Same lazy callback pattern, stored in the Get_s2StateListAll field.
        ''' </summary>
        Public Overloads Sub Get_s2StateListAllAsync(ByVal userState As Object)
            If (Me.Get_s2StateListAllOperationCompleted Is Nothing) Then
                Me.Get_s2StateListAllOperationCompleted = AddressOf Me.OnGet_s2StateListAllOperationCompleted
            End If
            Me.InvokeAsync("Get_s2StateListAll", New Object(-1) {}, Me.Get_s2StateListAllOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises Get_s2StateListAllCompleted with the forwarded reply data.
        ''' </summary>
        Private Sub OnGet_s2StateListAllOperationCompleted(ByVal arg As Object)
            If (Not (Me.Get_s2StateListAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Get_s2StateListAllCompleted(Me, New Get_s2StateListAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Deletes a company record by psGUID and reports the outcome in a ReturnValue.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteCompanyInformation", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteCompanyInformation(ByVal psGUID As String) As ReturnValue
            ' Blocking delete: a fault throws, and otherwise the ReturnValue in element 0 carries
            ' the service's result.
            Dim results() As Object = Me.Invoke("DeleteCompanyInformation", New Object() {psGUID})
            Return CType(results(0),ReturnValue)
        End Function

        Public Overloads Sub DeleteCompanyInformationAsync(ByVal psGUID As String)
            Me.DeleteCompanyInformationAsync(psGUID, Nothing)
        End Sub

        ''' <summary>
        ''' Points the callback field at OnDeleteCompanyInformationOperationCompleted on first use,
        ''' then reuses it for later deletes.
        ''' </summary>
        Public Overloads Sub DeleteCompanyInformationAsync(ByVal psGUID As String, ByVal userState As Object)
            If (Me.DeleteCompanyInformationOperationCompleted Is Nothing) Then
                Me.DeleteCompanyInformationOperationCompleted = AddressOf Me.OnDeleteCompanyInformationOperationCompleted
            End If
            ' Queues the delete. Completion is reported only through the delegate held in
            ' DeleteCompanyInformationOperationCompleted.
            Me.InvokeAsync("DeleteCompanyInformation", New Object() {psGUID}, Me.DeleteCompanyInformationOperationCompleted, userState)
        End Sub

    End Class

End Namespace
