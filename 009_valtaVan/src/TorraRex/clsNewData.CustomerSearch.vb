' Gives callers typed access to customer and company operations on a remote SOAP web service, each
' offered as a blocking call and as an event-based asynchronous call. A blocking call passes its
' arguments to the base class Invoke, which sends a document/literal wrapped request and returns
' the response parts; element 0 of those parts is cast to ReturnValue. An async call stores a
' completion delegate in a per-operation field the first time it is used, then starts InvokeAsync
' with that delegate and an optional userState. The private completion routine turns the base
' InvokeCompletedEventArgs into the operation's own completed event. Handlers must be attached
' before the async call finishes, or its outcome is dropped.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TorraRex

    Partial Public Class clsNewData
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateCustomerWithLocationGUID", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function UpdateCustomerWithLocationGUID(ByVal psCustGUID As String, ByVal psGroupGUID As String) As ReturnValue
            ' Invoke finds this client method by the name string and reads the SOAP attribute
            ' above for the action and namespaces. It then serializes the array by position, so
            ' the two strings must stay in the same order as the parameters. Renaming the method
            ' without changing the string breaks the lookup.
            Dim results() As Object = Me.Invoke("UpdateCustomerWithLocationGUID", New Object() {psCustGUID, psGroupGUID})
            ' The operation's return value is element 0 of the results array, and a value of
            ' another type throws InvalidCastException here. A SOAP fault or transport error
            ' throws from Invoke before this line, so failures reach the caller as exceptions, not
            ' as a ReturnValue.
            Return CType(results(0), ReturnValue)
        End Function

        '''<remarks/>
        Public Overloads Sub UpdateCustomerWithLocationGUIDAsync(ByVal psCustGUID As String, ByVal psGroupGUID As String)
            ' Passing Nothing as userState makes the completed event's UserState Nothing. Callers
            ' that start several of these calls at once then cannot tell the results apart, so
            ' they should use the overload that takes a state object.
            Me.UpdateCustomerWithLocationGUIDAsync(psCustGUID, psGroupGUID, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub UpdateCustomerWithLocationGUIDAsync(ByVal psCustGUID As String, ByVal psGroupGUID As String, ByVal userState As Object)
            ' The delegate is created only on first use and kept in the field, so later calls
            ' reuse the same instance. Each operation has its own field, which keeps one
            ' operation's completions from being routed to another operation's event.
            If (Me.UpdateCustomerWithLocationGUIDOperationCompleted Is Nothing) Then
                Me.UpdateCustomerWithLocationGUIDOperationCompleted = AddressOf Me.OnUpdateCustomerWithLocationGUIDOperationCompleted
            End If
            ' InvokeAsync returns at once and the request runs in the background. The delegate is
            ' called with an InvokeCompletedEventArgs when the response, an error or a
            ' cancellation arrives. userState travels with the call, comes back in the event args,
            ' and is the token CancelAsync uses to find this call.
            Me.InvokeAsync("UpdateCustomerWithLocationGUID", New Object() {psCustGUID, psGroupGUID}, Me.UpdateCustomerWithLocationGUIDOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' The base class posts this routine through the synchronization context that was current
        ''' when InvokeAsync started. In a UI application the handlers therefore run on the UI
        ''' thread and may touch controls directly.
        ''' </summary>
        Private Sub OnUpdateCustomerWithLocationGUIDOperationCompleted(ByVal arg As Object)
            ' Is binds tighter than Not, so this reads as Not (field Is Nothing) and tests the
            ' event's hidden backing field. If no handler is attached, no args are built and the
            ' call's result is discarded.
            If (Not (Me.UpdateCustomerWithLocationGUIDCompletedEvent) Is Nothing) Then
                ' arg is typed Object because the completion delegate is a SendOrPostCallback; the
                ' base class passes InvokeCompletedEventArgs through it.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied across unchanged. Handlers
                ' should check Error and Cancelled before using any result, because a failed or
                ' cancelled call carries no usable response.
                RaiseEvent UpdateCustomerWithLocationGUIDCompleted(Me, New UpdateCustomerWithLocationGUIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SearchCompany", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function SearchCompany(ByVal psSearch As String) As ReturnValue
            ' A one-element array carries the search text. The wrapped style places it inside a
            ' request element named after the operation, in the namespace given by the attribute
            ' above.
            Dim results() As Object = Me.Invoke("SearchCompany", New Object() {psSearch})
            ' The blocking call holds the calling thread until the HTTP response arrives or the
            ' protocol's Timeout expires; a timeout surfaces as an exception from Invoke.
            Return CType(results(0), ReturnValue)
        End Function

        '''<remarks/>
        Public Overloads Sub SearchCompanyAsync(ByVal psSearch As String)
            ' Forwards to the two-argument overload with no user state, so both overloads share
            ' one delegate field and one completion routine.
            Me.SearchCompanyAsync(psSearch, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub SearchCompanyAsync(ByVal psSearch As String, ByVal userState As Object)
            ' This check-then-set takes no lock. Two threads that race here both assign a delegate
            ' to the same method, and whichever assignment stays behaves the same.
            If (Me.SearchCompanyOperationCompleted Is Nothing) Then
                Me.SearchCompanyOperationCompleted = AddressOf Me.OnSearchCompanyOperationCompleted
            End If
            ' The delegate passed here must be the SearchCompany one. Passing another operation's
            ' delegate would raise that operation's event with this call's results.
            Me.InvokeAsync("SearchCompany", New Object() {psSearch}, Me.SearchCompanyOperationCompleted, userState)
        End Sub

        Private Sub OnSearchCompanyOperationCompleted(ByVal arg As Object)
            ' Only the SearchCompanyCompleted handlers see this outcome; handlers attached to
            ' other operations' events are not called.
            If (Not (Me.SearchCompanyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SearchCompanyCompleted(Me, New SearchCompanyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SearchCompanyFuzzy", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function SearchCompanyFuzzy(ByVal psSearch As String, ByVal psCity As String, ByVal psState As String) As ReturnValue
            ' Three strings are sent in the order search text, city, state, matching the
            ' parameters that the serializer maps by position. Swapping two entries would send
            ' each value under the other's element name.
            Dim results() As Object = Me.Invoke("SearchCompanyFuzzy", New Object() {psSearch, psCity, psState})
            Return CType(results(0), ReturnValue)
        End Function

        '''<remarks/>
        Public Overloads Sub SearchCompanyFuzzyAsync(ByVal psSearch As String, ByVal psCity As String, ByVal psState As String)
            ' Same three arguments as the blocking call, with userState left as Nothing.
            Me.SearchCompanyFuzzyAsync(psSearch, psCity, psState, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub SearchCompanyFuzzyAsync(ByVal psSearch As String, ByVal psCity As String, ByVal psState As String, ByVal userState As Object)
            If (Me.SearchCompanyFuzzyOperationCompleted Is Nothing) Then
                Me.SearchCompanyFuzzyOperationCompleted = AddressOf Me.OnSearchCompanyFuzzyOperationCompleted
            End If
            ' Uses the same three-element array as the blocking call, so a parameter added to one
            ' path must be added to the other in the same position.
            Me.InvokeAsync("SearchCompanyFuzzy", New Object() {psSearch, psCity, psState}, Me.SearchCompanyFuzzyOperationCompleted, userState)
        End Sub

        Private Sub OnSearchCompanyFuzzyOperationCompleted(ByVal arg As Object)
            ' A handler attached after the call finished misses this completion, because the check
            ' runs only once, when the response arrives.
            If (Not (Me.SearchCompanyFuzzyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SearchCompanyFuzzyCompleted(Me, New SearchCompanyFuzzyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ReturnCompaniesWithOneContact", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function ReturnCompaniesWithOneContact() As ReturnValue
            ' New Object(-1) {} declares an upper bound of -1, which gives an array of length 0.
            ' The request element therefore carries no child elements.
            Dim results() As Object = Me.Invoke("ReturnCompaniesWithOneContact", New Object(-1) {})
            Return CType(results(0), ReturnValue)
        End Function

        '''<remarks/>
        Public Overloads Sub ReturnCompaniesWithOneContactAsync()
            ' No search input exists for this operation, so the only choice left to the caller is
            ' whether to pass a state object.
            Me.ReturnCompaniesWithOneContactAsync(Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub ReturnCompaniesWithOneContactAsync(ByVal userState As Object)
            If (Me.ReturnCompaniesWithOneContactOperationCompleted Is Nothing) Then
                Me.ReturnCompaniesWithOneContactOperationCompleted = AddressOf Me.OnReturnCompaniesWithOneContactOperationCompleted
            End If
            ' The async path sends the same empty argument array as the blocking call.
            Me.InvokeAsync("ReturnCompaniesWithOneContact", New Object(-1) {}, Me.ReturnCompaniesWithOneContactOperationCompleted, userState)
        End Sub

        Private Sub OnReturnCompaniesWithOneContactOperationCompleted(ByVal arg As Object)
            ' The completion routine checks for handlers exactly as the other operations do; it
            ' does not depend on the argument count.
            If (Not (Me.ReturnCompaniesWithOneContactCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ReturnCompaniesWithOneContactCompleted(Me, New ReturnCompaniesWithOneContactCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Custom_Query_AdditionContactDataRecovery", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function Custom_Query_AdditionContactDataRecovery() As ReturnValue
            ' Takes no arguments, so everything the operation does is decided by the service; the
            ' client only forwards the ReturnValue.
            Dim results() As Object = Me.Invoke("Custom_Query_AdditionContactDataRecovery", New Object(-1) {})
            Return CType(results(0), ReturnValue)
        End Function

        '''<remarks/>
        Public Overloads Sub Custom_Query_AdditionContactDataRecoveryAsync()
            ' Starts the call with no user state; use the other overload when several calls may be
            ' pending at once.
            Me.Custom_Query_AdditionContactDataRecoveryAsync(Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub Custom_Query_AdditionContactDataRecoveryAsync(ByVal userState As Object)
            If (Me.Custom_Query_AdditionContactDataRecoveryOperationCompleted Is Nothing) Then
                Me.Custom_Query_AdditionContactDataRecoveryOperationCompleted = AddressOf Me.OnCustom_Query_AdditionContactDataRecoveryOperationCompleted
            End If
            ' The operation name string must match the blocking method's name, or the base class
            ' cannot find the SOAP metadata for the call.
            Me.InvokeAsync("Custom_Query_AdditionContactDataRecovery", New Object(-1) {}, Me.Custom_Query_AdditionContactDataRecoveryOperationCompleted, userState)
        End Sub

        Private Sub OnCustom_Query_AdditionContactDataRecoveryOperationCompleted(ByVal arg As Object)
            If (Not (Me.Custom_Query_AdditionContactDataRecoveryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Custom_Query_AdditionContactDataRecoveryCompleted(Me, New Custom_Query_AdditionContactDataRecoveryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Custom_Query_CustomersRequiringPurchasedProductVerificati" & _
            "on", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function Custom_Query_CustomersRequiringPurchasedProductVerification() As ReturnValue
            ' The action string in the attribute above is split over two lines and joined with &,
            ' which forms the full operation name. The method-name string passed here is a single
            ' literal and must stay equal to this method's name.
            Dim results() As Object = Me.Invoke("Custom_Query_CustomersRequiringPurchasedProductVerification", New Object(-1) {})
            Return CType(results(0), ReturnValue)
        End Function

        '''<remarks/>
        Public Overloads Sub Custom_Query_CustomersRequiringPurchasedProductVerificationAsync()
            Me.Custom_Query_CustomersRequiringPurchasedProductVerificationAsync(Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub Custom_Query_CustomersRequiringPurchasedProductVerificationAsync(ByVal userState As Object)
            If (Me.Custom_Query_CustomersRequiringPurchasedProductVerificationOperationCompleted Is Nothing) Then
                Me.Custom_Query_CustomersRequiringPurchasedProductVerificationOperationCompleted = AddressOf Me.OnCustom_Query_CustomersRequiringPurchasedProductVerificationOperationCompleted
            End If
            ' Same empty argument array as the blocking call; completion goes through the delegate
            ' stored on first use.
            Me.InvokeAsync("Custom_Query_CustomersRequiringPurchasedProductVerification", New Object(-1) {}, Me.Custom_Query_CustomersRequiringPurchasedProductVerificationOperationCompleted, userState)
        End Sub

        Private Sub OnCustom_Query_CustomersRequiringPurchasedProductVerificationOperationCompleted(ByVal arg As Object)
            If (Not (Me.Custom_Query_CustomersRequiringPurchasedProductVerificationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Custom_Query_CustomersRequiringPurchasedProductVerificationCompleted(Me, New Custom_Query_CustomersRequiringPurchasedProductVerificationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SearchCompanyExtended", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function SearchCompanyExtended(ByVal psSearch As String) As ReturnValue
            ' Sends one search string, like SearchCompany. The two differ only in the operation
            ' name and the action the service receives.
            Dim results() As Object = Me.Invoke("SearchCompanyExtended", New Object() {psSearch})
            Return CType(results(0), ReturnValue)
        End Function

        '''<remarks/>
        Public Overloads Sub SearchCompanyExtendedAsync(ByVal psSearch As String)
            Me.SearchCompanyExtendedAsync(psSearch, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub SearchCompanyExtendedAsync(ByVal psSearch As String, ByVal userState As Object)
            If (Me.SearchCompanyExtendedOperationCompleted Is Nothing) Then
                Me.SearchCompanyExtendedOperationCompleted = AddressOf Me.OnSearchCompanyExtendedOperationCompleted
            End If
            ' Uses its own delegate field, so a pending SearchCompany call and a pending
            ' SearchCompanyExtended call raise separate events.
            Me.InvokeAsync("SearchCompanyExtended", New Object() {psSearch}, Me.SearchCompanyExtendedOperationCompleted, userState)
        End Sub

        Private Sub OnSearchCompanyExtendedOperationCompleted(ByVal arg As Object)
            If (Not (Me.SearchCompanyExtendedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SearchCompanyExtendedCompleted(Me, New SearchCompanyExtendedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SearchCompanyBySerial", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function SearchCompanyBySerial(ByVal psSearch As String) As ReturnValue
            ' The search text travels unchanged; the client neither trims nor validates it, so any
            ' formatting the service expects must be done by the caller.
            Dim results() As Object = Me.Invoke("SearchCompanyBySerial", New Object() {psSearch})
            Return CType(results(0), ReturnValue)
        End Function

        '''<remarks/>
        Public Overloads Sub SearchCompanyBySerialAsync(ByVal psSearch As String)
            Me.SearchCompanyBySerialAsync(psSearch, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub SearchCompanyBySerialAsync(ByVal psSearch As String, ByVal userState As Object)
            If (Me.SearchCompanyBySerialOperationCompleted Is Nothing) Then
                Me.SearchCompanyBySerialOperationCompleted = AddressOf Me.OnSearchCompanyBySerialOperationCompleted
            End If
            Me.InvokeAsync("SearchCompanyBySerial", New Object() {psSearch}, Me.SearchCompanyBySerialOperationCompleted, userState)
        End Sub

        Private Sub OnSearchCompanyBySerialOperationCompleted(ByVal arg As Object)
            If (Not (Me.SearchCompanyBySerialCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SearchCompanyBySerialCompleted(Me, New SearchCompanyBySerialCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SearchCompanyBySerialExtended", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function SearchCompanyBySerialExtended(ByVal psSearch As String) As ReturnValue
            ' Sends one search string; as with the other calls, its position in the array must
            ' match the parameter order.
            Dim results() As Object = Me.Invoke("SearchCompanyBySerialExtended", New Object() {psSearch})
            Return CType(results(0), ReturnValue)
        End Function

        '''<remarks/>
        Public Overloads Sub SearchCompanyBySerialExtendedAsync(ByVal psSearch As String)
            Me.SearchCompanyBySerialExtendedAsync(psSearch, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub SearchCompanyBySerialExtendedAsync(ByVal psSearch As String, ByVal userState As Object)
            If (Me.SearchCompanyBySerialExtendedOperationCompleted Is Nothing) Then
                Me.SearchCompanyBySerialExtendedOperationCompleted = AddressOf Me.OnSearchCompanyBySerialExtendedOperationCompleted
            End If
            Me.InvokeAsync("SearchCompanyBySerialExtended", New Object() {psSearch}, Me.SearchCompanyBySerialExtendedOperationCompleted, userState)
        End Sub

        Private Sub OnSearchCompanyBySerialExtendedOperationCompleted(ByVal arg As Object)
            If (Not (Me.SearchCompanyBySerialExtendedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SearchCompanyBySerialExtendedCompleted(Me, New SearchCompanyBySerialExtendedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCustomerPickList", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetCustomerPickList() As ReturnValue
            ' No arguments are sent; the whole list comes back in the one ReturnValue.
            Dim results() As Object = Me.Invoke("GetCustomerPickList", New Object(-1) {})
            Return CType(results(0), ReturnValue)
        End Function

        '''<remarks/>
        Public Overloads Sub GetCustomerPickListAsync()
            Me.GetCustomerPickListAsync(Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub GetCustomerPickListAsync(ByVal userState As Object)
            If (Me.GetCustomerPickListOperationCompleted Is Nothing) Then
                Me.GetCustomerPickListOperationCompleted = AddressOf Me.OnGetCustomerPickListOperationCompleted
            End If
            ' Empty argument array, as in the blocking call, with the lazily created completion
            ' delegate.
            Me.InvokeAsync("GetCustomerPickList", New Object(-1) {}, Me.GetCustomerPickListOperationCompleted, userState)
        End Sub

        Private Sub OnGetCustomerPickListOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCustomerPickListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCustomerPickListCompleted(Me, New GetCustomerPickListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCustomerPickListExtended", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetCustomerPickListExtended() As ReturnValue
            ' Also takes no arguments; only the operation name and action differ from
            ' GetCustomerPickList.
            Dim results() As Object = Me.Invoke("GetCustomerPickListExtended", New Object(-1) {})
            Return CType(results(0), ReturnValue)
        End Function

        '''<remarks/>
        Public Overloads Sub GetCustomerPickListExtendedAsync()
            Me.GetCustomerPickListExtendedAsync(Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub GetCustomerPickListExtendedAsync(ByVal userState As Object)
            If (Me.GetCustomerPickListExtendedOperationCompleted Is Nothing) Then
                Me.GetCustomerPickListExtendedOperationCompleted = AddressOf Me.OnGetCustomerPickListExtendedOperationCompleted
            End If
            Me.InvokeAsync("GetCustomerPickListExtended", New Object(-1) {}, Me.GetCustomerPickListExtendedOperationCompleted, userState)
        End Sub

        Private Sub OnGetCustomerPickListExtendedOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCustomerPickListExtendedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCustomerPickListExtendedCompleted(Me, New GetCustomerPickListExtendedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteCustomer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function DeleteCustomer(ByVal pCustGUID As String) As ReturnValue
            ' Sends one customer identifier. The result of the delete comes back only in the
            ' ReturnValue, which this method returns without inspecting, so callers must check it
            ' themselves.
            Dim results() As Object = Me.Invoke("DeleteCustomer", New Object() {pCustGUID})
            Return CType(results(0), ReturnValue)
        End Function

        '''<remarks/>
        Public Overloads Sub DeleteCustomerAsync(ByVal pCustGUID As String)
            Me.DeleteCustomerAsync(pCustGUID, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub DeleteCustomerAsync(ByVal pCustGUID As String, ByVal userState As Object)
            If (Me.DeleteCustomerOperationCompleted Is Nothing) Then
                Me.DeleteCustomerOperationCompleted = AddressOf Me.OnDeleteCustomerOperationCompleted
            End If
            ' The async delete returns before the service has acted, so the caller learns the
            ' outcome only from DeleteCustomerCompleted.
            Me.InvokeAsync("DeleteCustomer", New Object() {pCustGUID}, Me.DeleteCustomerOperationCompleted, userState)
        End Sub

        Private Sub OnDeleteCustomerOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteCustomerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteCustomerCompleted(Me, New DeleteCustomerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteCustomerArchive", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function DeleteCustomerArchive(ByVal pCustGUID As String) As ReturnValue
            ' Same single-identifier request as DeleteCustomer, sent under a different operation
            ' name and action.
            Dim results() As Object = Me.Invoke("DeleteCustomerArchive", New Object() {pCustGUID})
            Return CType(results(0), ReturnValue)
        End Function

        '''<remarks/>
        Public Overloads Sub DeleteCustomerArchiveAsync(ByVal pCustGUID As String)
            Me.DeleteCustomerArchiveAsync(pCustGUID, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub DeleteCustomerArchiveAsync(ByVal pCustGUID As String, ByVal userState As Object)
            If (Me.DeleteCustomerArchiveOperationCompleted Is Nothing) Then
                Me.DeleteCustomerArchiveOperationCompleted = AddressOf Me.OnDeleteCustomerArchiveOperationCompleted
            End If
            Me.InvokeAsync("DeleteCustomerArchive", New Object() {pCustGUID}, Me.DeleteCustomerArchiveOperationCompleted, userState)
        End Sub

        Private Sub OnDeleteCustomerArchiveOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteCustomerArchiveCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteCustomerArchiveCompleted(Me, New DeleteCustomerArchiveCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MarkCleanCustomer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function MarkCleanCustomer(ByVal pCustGUID As String) As ReturnValue
            ' Sends one customer identifier and returns the service's ReturnValue unchanged.
            Dim results() As Object = Me.Invoke("MarkCleanCustomer", New Object() {pCustGUID})
            Return CType(results(0), ReturnValue)
        End Function

        '''<remarks/>
        Public Overloads Sub MarkCleanCustomerAsync(ByVal pCustGUID As String)
            Me.MarkCleanCustomerAsync(pCustGUID, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub MarkCleanCustomerAsync(ByVal pCustGUID As String, ByVal userState As Object)
            If (Me.MarkCleanCustomerOperationCompleted Is Nothing) Then
                Me.MarkCleanCustomerOperationCompleted = AddressOf Me.OnMarkCleanCustomerOperationCompleted
            End If
            Me.InvokeAsync("MarkCleanCustomer", New Object() {pCustGUID}, Me.MarkCleanCustomerOperationCompleted, userState)
        End Sub

        Private Sub OnMarkCleanCustomerOperationCompleted(ByVal arg As Object)
            If (Not (Me.MarkCleanCustomerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent MarkCleanCustomerCompleted(Me, New MarkCleanCustomerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCustomerName", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetCustomerName(ByVal CustGUID As String) As ReturnValue
            ' In the wrapped style each child element is named after its parameter. Here that name
            ' is CustGUID, unlike pCustGUID in the delete calls, so renaming a parameter changes
            ' what the service receives.
            Dim results() As Object = Me.Invoke("GetCustomerName", New Object() {CustGUID})
            Return CType(results(0), ReturnValue)
        End Function

        '''<remarks/>
        Public Overloads Sub GetCustomerNameAsync(ByVal CustGUID As String)
            Me.GetCustomerNameAsync(CustGUID, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub GetCustomerNameAsync(ByVal CustGUID As String, ByVal userState As Object)
            If (Me.GetCustomerNameOperationCompleted Is Nothing) Then
                Me.GetCustomerNameOperationCompleted = AddressOf Me.OnGetCustomerNameOperationCompleted
            End If
            ' The single argument array is rebuilt for each call, so concurrent calls share no
            ' request data.
            Me.InvokeAsync("GetCustomerName", New Object() {CustGUID}, Me.GetCustomerNameOperationCompleted, userState)
        End Sub

        Private Sub OnGetCustomerNameOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCustomerNameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCustomerNameCompleted(Me, New GetCustomerNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCustomerPickListClean", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetCustomerPickListClean() As ReturnValue
            ' Takes no arguments and returns the list through the one ReturnValue, like the other
            ' pick-list calls.
            Dim results() As Object = Me.Invoke("GetCustomerPickListClean", New Object(-1) {})
            Return CType(results(0), ReturnValue)
        End Function

        '''<remarks/>
        Public Overloads Sub GetCustomerPickListCleanAsync()
            Me.GetCustomerPickListCleanAsync(Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub GetCustomerPickListCleanAsync(ByVal userState As Object)
            If (Me.GetCustomerPickListCleanOperationCompleted Is Nothing) Then
                Me.GetCustomerPickListCleanOperationCompleted = AddressOf Me.OnGetCustomerPickListCleanOperationCompleted
            End If
            Me.InvokeAsync("GetCustomerPickListClean", New Object(-1) {}, Me.GetCustomerPickListCleanOperationCompleted, userState)
        End Sub

        Private Sub OnGetCustomerPickListCleanOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCustomerPickListCleanCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCustomerPickListCleanCompleted(Me, New GetCustomerPickListCleanCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SearchCompanyClean", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function SearchCompanyClean(ByVal psSearch As String) As ReturnValue
            ' One search string, sent in the same shape as SearchCompany and
            ' SearchCompanyExtended.
            Dim results() As Object = Me.Invoke("SearchCompanyClean", New Object() {psSearch})
            Return CType(results(0), ReturnValue)
        End Function

        '''<remarks/>
        Public Overloads Sub SearchCompanyCleanAsync(ByVal psSearch As String)
            Me.SearchCompanyCleanAsync(psSearch, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub SearchCompanyCleanAsync(ByVal psSearch As String, ByVal userState As Object)
            ' The delegate field is filled on first use, after which every SearchCompanyCleanAsync
            ' call reuses it.
            If (Me.SearchCompanyCleanOperationCompleted Is Nothing) Then
                Me.SearchCompanyCleanOperationCompleted = AddressOf Me.OnSearchCompanyCleanOperationCompleted
            End If
            ' Completion is routed through OnSearchCompanyCleanOperationCompleted, and userState
            ' comes back unchanged in the completed event's args.
            Me.InvokeAsync("SearchCompanyClean", New Object() {psSearch}, Me.SearchCompanyCleanOperationCompleted, userState)
        End Sub

    End Class

End Namespace
