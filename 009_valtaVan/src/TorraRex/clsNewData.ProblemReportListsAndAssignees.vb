' Exposes problem-report listing, search, deletion and assignee maintenance as SOAP operations on
' a client proxy built on SoapHttpClientProtocol. Each operation has a blocking function and a
' pair of Async subs. The blocking function packs its arguments into an object array, calls
' Invoke, and casts element 0 of the reply. The Async subs start the same call through InvokeAsync
' and return at once. The first async start of an operation stores a completion callback in a
' per-operation delegate field, and later starts reuse it. That callback unwraps the
' InvokeCompletedEventArgs and raises the operation's Completed event with a typed args object, so
' handlers must be attached before the call finishes or the result is dropped.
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
        ''' Completion callback for the ListAllProject operation. InvokeAsync hands it a plain
        ''' Object that is really an InvokeCompletedEventArgs. Testing the event's backing field
        ''' first skips the cast and the args allocation when no handler is attached; in that case
        ''' the outcome, including any error, is silently discarded.
        ''' </summary>
        Private Sub OnGetProblemReportListAllProjectOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProblemReportListAllProjectCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState pass through unchanged. A failed or
                ' cancelled call still raises this event, with Error or Cancelled set, so handlers
                ' should inspect those before using the result.
                RaiseEvent GetProblemReportListAllProjectCompleted(Me, New GetProblemReportListAllProjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The attribute binds this method to the service's SOAP action and request/response
        ''' namespaces and selects literal, wrapped document style. The request body is therefore
        ''' one element named after the operation, with each argument as a child element named after
        ''' its parameter. Editing these values changes the wire format, and the server may stop
        ''' recognising the call.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProblemReportListAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProblemReportListAll() As ReturnValue
            ' New Object(-1) {} declares an array with upper bound -1, so it has zero elements,
            ' which matches an operation with no parameters. Invoke blocks the calling thread
            ' until the reply arrives and throws on a SOAP fault or transport failure instead of
            ' returning.
            Dim results() As Object = Me.Invoke("GetProblemReportListAll", New Object(-1) {})
            ' Invoke returns the deserialized reply values with the operation's return value at
            ' index 0. With Option Strict Off this CType is a runtime conversion, so a reply of
            ' another type raises InvalidCastException here rather than a compile error.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Forwards Nothing as userState, so calls started through this overload cannot be
        ''' distinguished by UserState in the Completed event.
        ''' </summary>
        Public Overloads Sub GetProblemReportListAllAsync()
            Me.GetProblemReportListAllAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetProblemReportListAllAsync(ByVal userState As Object)
            ' The delegate field is filled on the first async start only and then shared by every
            ' later start of this operation on this proxy instance. All of them therefore report
            ' through the same callback and the same Completed event.
            If (Me.GetProblemReportListAllOperationCompleted Is Nothing) Then
                Me.GetProblemReportListAllOperationCompleted = AddressOf Me.OnGetProblemReportListAllOperationCompleted
            End If
            ' Returns immediately while the request runs in the background. The operation name
            ' passed here must match the name of the attributed function above, because the base
            ' class uses that name to find the method's SOAP metadata.
            Me.InvokeAsync("GetProblemReportListAll", New Object(-1) {}, Me.GetProblemReportListAllOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the raw completion data into GetProblemReportListAllCompletedEventArgs and raises
        ''' the matching event, but only when a handler is attached.
        ''' </summary>
        Private Sub OnGetProblemReportListAllOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProblemReportListAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProblemReportListAllCompleted(Me, New GetProblemReportListAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Looks up reports by a numeric status code. The code is sent unchanged, and the service
        ''' alone decides what each value means and what happens for an unknown one.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProblemReportByStatus", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProblemReportByStatus(ByVal nStatus As Integer) As ReturnValue
            ' The Integer is boxed into a one-element parameter array. For example,
            ' GetProblemReportByStatus(2) sends {2}, which becomes the nStatus child element of
            ' the request.
            Dim results() As Object = Me.Invoke("GetProblemReportByStatus", New Object() {nStatus})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Convenience overload that supplies Nothing for userState and delegates to the
        ''' two-argument form.
        ''' </summary>
        Public Overloads Sub GetProblemReportByStatusAsync(ByVal nStatus As Integer)
            Me.GetProblemReportByStatusAsync(nStatus, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState is returned unchanged in the Completed event's UserState. A caller that fires
        ''' several status queries at once can use it to match each reply to its request.
        ''' </summary>
        Public Overloads Sub GetProblemReportByStatusAsync(ByVal nStatus As Integer, ByVal userState As Object)
            If (Me.GetProblemReportByStatusOperationCompleted Is Nothing) Then
                Me.GetProblemReportByStatusOperationCompleted = AddressOf Me.OnGetProblemReportByStatusOperationCompleted
            End If
            ' nStatus is copied into the argument array when the call starts, so the value sent is
            ' fixed even if the caller's variable changes while the request is pending.
            Me.InvokeAsync("GetProblemReportByStatus", New Object() {nStatus}, Me.GetProblemReportByStatusOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Unwraps the completion object into GetProblemReportByStatusCompletedEventArgs, so
        ''' subscribers get the ReturnValue together with the error, cancellation and state fields.
        ''' </summary>
        Private Sub OnGetProblemReportByStatusOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProblemReportByStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProblemReportByStatusCompleted(Me, New GetProblemReportByStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' A parameterless query whose filtering is done entirely by the service; the client only
        ''' names the operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProblemReportListAllActiveBug", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProblemReportListAllActiveBug() As ReturnValue
            ' Same empty-array call as the other parameterless list operations. Only the operation
            ' name string differs, so a typo here reaches the server as an unknown action.
            Dim results() As Object = Me.Invoke("GetProblemReportListAllActiveBug", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Starts the active-bug query with no correlation state.
        ''' </summary>
        Public Overloads Sub GetProblemReportListAllActiveBugAsync()
            Me.GetProblemReportListAllActiveBugAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazily wires the ActiveBug completion callback before the first async start.
        ''' </summary>
        Public Overloads Sub GetProblemReportListAllActiveBugAsync(ByVal userState As Object)
            If (Me.GetProblemReportListAllActiveBugOperationCompleted Is Nothing) Then
                Me.GetProblemReportListAllActiveBugOperationCompleted = AddressOf Me.OnGetProblemReportListAllActiveBugOperationCompleted
            End If
            Me.InvokeAsync("GetProblemReportListAllActiveBug", New Object(-1) {}, Me.GetProblemReportListAllActiveBugOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetProblemReportListAllActiveBugCompleted with the unwrapped results, only when a
        ''' handler exists.
        ''' </summary>
        Private Sub OnGetProblemReportListAllActiveBugOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProblemReportListAllActiveBugCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProblemReportListAllActiveBugCompleted(Me, New GetProblemReportListAllActiveBugCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Free-text search across reports. The string is passed on verbatim; no trimming, case
        ''' folding or wildcard handling happens in this proxy, and any matching rules belong to the
        ''' service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProblemReportListGlobalSearch", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProblemReportListGlobalSearch(ByVal psSearchString As String) As ReturnValue
            ' A Nothing psSearchString is placed in the array as is. How it is serialized and how
            ' the service treats it are decided outside this method, so callers wanting an empty
            ' search should pass an explicit value.
            Dim results() As Object = Me.Invoke("GetProblemReportListGlobalSearch", New Object() {psSearchString})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Delegates to the two-argument overload with Nothing as the correlation state.
        ''' </summary>
        Public Overloads Sub GetProblemReportListGlobalSearchAsync(ByVal psSearchString As String)
            Me.GetProblemReportListGlobalSearchAsync(psSearchString, Nothing)
        End Sub
        
        ''' <summary>
        ''' Each concurrent search shares the one completion delegate, so a distinct userState per
        ''' search is how the caller tells the replies apart.
        ''' </summary>
        Public Overloads Sub GetProblemReportListGlobalSearchAsync(ByVal psSearchString As String, ByVal userState As Object)
            If (Me.GetProblemReportListGlobalSearchOperationCompleted Is Nothing) Then
                Me.GetProblemReportListGlobalSearchOperationCompleted = AddressOf Me.OnGetProblemReportListGlobalSearchOperationCompleted
            End If
            ' The search text is captured in the argument array at start time; the request keeps
            ' that reference even if the caller later assigns a new string.
            Me.InvokeAsync("GetProblemReportListGlobalSearch", New Object() {psSearchString}, Me.GetProblemReportListGlobalSearchOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Converts the completion object into GetProblemReportListGlobalSearchCompletedEventArgs
        ''' for subscribers.
        ''' </summary>
        Private Sub OnGetProblemReportListGlobalSearchOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProblemReportListGlobalSearchCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProblemReportListGlobalSearchCompleted(Me, New GetProblemReportListGlobalSearchCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Queries reports opened within a range bounded by two Date values. Whether the end bound
        ''' is inclusive is decided by the service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProblemReportListAllOpenedOnDate", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProblemReportListAllOpenedOnDate(ByVal psBeginDate As Date, ByVal psEndDate As Date) As ReturnValue
            ' The order {psBeginDate, psEndDate} must match the service's parameter order, because
            ' wrapped style maps each position to a named element. Date also carries a time of
            ' day, and that time is sent with each bound, so a range ending at midnight may leave
            ' out the rest of that day.
            Dim results() As Object = Me.Invoke("GetProblemReportListAllOpenedOnDate", New Object() {psBeginDate, psEndDate})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Forwards both bounds plus Nothing for the state to the three-argument overload.
        ''' </summary>
        Public Overloads Sub GetProblemReportListAllOpenedOnDateAsync(ByVal psBeginDate As Date, ByVal psEndDate As Date)
            Me.GetProblemReportListAllOpenedOnDateAsync(psBeginDate, psEndDate, Nothing)
        End Sub
        
        ''' <summary>
        ''' The bounds are not checked here; an end earlier than the begin is sent as is.
        ''' </summary>
        Public Overloads Sub GetProblemReportListAllOpenedOnDateAsync(ByVal psBeginDate As Date, ByVal psEndDate As Date, ByVal userState As Object)
            If (Me.GetProblemReportListAllOpenedOnDateOperationCompleted Is Nothing) Then
                Me.GetProblemReportListAllOpenedOnDateOperationCompleted = AddressOf Me.OnGetProblemReportListAllOpenedOnDateOperationCompleted
            End If
            ' Both Date values are copied into the array as boxed values, so the request keeps the
            ' range as it was at start time.
            Me.InvokeAsync("GetProblemReportListAllOpenedOnDate", New Object() {psBeginDate, psEndDate}, Me.GetProblemReportListAllOpenedOnDateOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetProblemReportListAllOpenedOnDateCompleted with the unwrapped results when
        ''' subscribed.
        ''' </summary>
        Private Sub OnGetProblemReportListAllOpenedOnDateOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProblemReportListAllOpenedOnDateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProblemReportListAllOpenedOnDateCompleted(Me, New GetProblemReportListAllOpenedOnDateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Parameterless list of active reports; the set returned is chosen by the service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProblemReportListAllActive", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProblemReportListAllActive() As ReturnValue
            ' Empty argument array, so the request body holds only the wrapper element.
            Dim results() As Object = Me.Invoke("GetProblemReportListAllActive", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Starts the active-report query without correlation state.
        ''' </summary>
        Public Overloads Sub GetProblemReportListAllActiveAsync()
            Me.GetProblemReportListAllActiveAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Creates the ListAllActive callback on first use and reuses it afterwards.
        ''' </summary>
        Public Overloads Sub GetProblemReportListAllActiveAsync(ByVal userState As Object)
            If (Me.GetProblemReportListAllActiveOperationCompleted Is Nothing) Then
                Me.GetProblemReportListAllActiveOperationCompleted = AddressOf Me.OnGetProblemReportListAllActiveOperationCompleted
            End If
            Me.InvokeAsync("GetProblemReportListAllActive", New Object(-1) {}, Me.GetProblemReportListAllActiveOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Publishes the completion as GetProblemReportListAllActiveCompletedEventArgs, only when a
        ''' handler is attached.
        ''' </summary>
        Private Sub OnGetProblemReportListAllActiveOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProblemReportListAllActiveCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProblemReportListAllActiveCompleted(Me, New GetProblemReportListAllActiveCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Parameterless query for the detailed form of the active list; it shares the
        ''' zero-argument pattern of the summary version.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProblemReportListAllActiveDetail", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProblemReportListAllActiveDetail() As ReturnValue
            ' Blocks until the detailed list returns and casts it to ReturnValue, as the summary
            ' call does.
            Dim results() As Object = Me.Invoke("GetProblemReportListAllActiveDetail", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Uses Nothing as the correlation state.
        ''' </summary>
        Public Overloads Sub GetProblemReportListAllActiveDetailAsync()
            Me.GetProblemReportListAllActiveDetailAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' The detail operation keeps its own delegate field, so its callback never fires for the
        ''' summary query.
        ''' </summary>
        Public Overloads Sub GetProblemReportListAllActiveDetailAsync(ByVal userState As Object)
            If (Me.GetProblemReportListAllActiveDetailOperationCompleted Is Nothing) Then
                Me.GetProblemReportListAllActiveDetailOperationCompleted = AddressOf Me.OnGetProblemReportListAllActiveDetailOperationCompleted
            End If
            Me.InvokeAsync("GetProblemReportListAllActiveDetail", New Object(-1) {}, Me.GetProblemReportListAllActiveDetailOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetProblemReportListAllActiveDetailCompleted when a handler exists.
        ''' </summary>
        Private Sub OnGetProblemReportListAllActiveDetailOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProblemReportListAllActiveDetailCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProblemReportListAllActiveDetailCompleted(Me, New GetProblemReportListAllActiveDetailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Fetches the set of exclusion reasons as a ReturnValue; no arguments are sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetExclusionReason", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetExclusionReason() As ReturnValue
            ' Zero-argument Invoke. Any fault from the service surfaces as an exception here, not
            ' as a value in the result.
            Dim results() As Object = Me.Invoke("GetExclusionReason", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Starts the exclusion-reason fetch with no state.
        ''' </summary>
        Public Overloads Sub GetExclusionReasonAsync()
            Me.GetExclusionReasonAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Sets up the ExclusionReason completion delegate once per proxy instance.
        ''' </summary>
        Public Overloads Sub GetExclusionReasonAsync(ByVal userState As Object)
            If (Me.GetExclusionReasonOperationCompleted Is Nothing) Then
                Me.GetExclusionReasonOperationCompleted = AddressOf Me.OnGetExclusionReasonOperationCompleted
            End If
            Me.InvokeAsync("GetExclusionReason", New Object(-1) {}, Me.GetExclusionReasonOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Converts the completion object into GetExclusionReasonCompletedEventArgs for
        ''' subscribers.
        ''' </summary>
        Private Sub OnGetExclusionReasonOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetExclusionReasonCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetExclusionReasonCompleted(Me, New GetExclusionReasonCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Retrieves the report types as a ReturnValue, using the same zero-argument pattern.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProblemReportTypes", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProblemReportTypes() As ReturnValue
            ' Blocks, then casts reply element 0 to ReturnValue.
            Dim results() As Object = Me.Invoke("GetProblemReportTypes", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Starts the type lookup with Nothing as state.
        ''' </summary>
        Public Overloads Sub GetProblemReportTypesAsync()
            Me.GetProblemReportTypesAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Installs the GetProblemReportTypes callback on first use.
        ''' </summary>
        Public Overloads Sub GetProblemReportTypesAsync(ByVal userState As Object)
            If (Me.GetProblemReportTypesOperationCompleted Is Nothing) Then
                Me.GetProblemReportTypesOperationCompleted = AddressOf Me.OnGetProblemReportTypesOperationCompleted
            End If
            Me.InvokeAsync("GetProblemReportTypes", New Object(-1) {}, Me.GetProblemReportTypesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetProblemReportTypesCompleted with the unwrapped data when subscribed.
        ''' </summary>
        Private Sub OnGetProblemReportTypesOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProblemReportTypesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProblemReportTypesCompleted(Me, New GetProblemReportTypesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Lists archived reports; no arguments are needed and the filtering is server side.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProblemReportListAllArchive", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProblemReportListAllArchive() As ReturnValue
            ' Zero-element argument array; the cast assumes the service answers with a
            ' ReturnValue.
            Dim results() As Object = Me.Invoke("GetProblemReportListAllArchive", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Delegates with a Nothing state.
        ''' </summary>
        Public Overloads Sub GetProblemReportListAllArchiveAsync()
            Me.GetProblemReportListAllArchiveAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Reuses one ListAllArchive delegate across all async starts on this instance.
        ''' </summary>
        Public Overloads Sub GetProblemReportListAllArchiveAsync(ByVal userState As Object)
            If (Me.GetProblemReportListAllArchiveOperationCompleted Is Nothing) Then
                Me.GetProblemReportListAllArchiveOperationCompleted = AddressOf Me.OnGetProblemReportListAllArchiveOperationCompleted
            End If
            Me.InvokeAsync("GetProblemReportListAllArchive", New Object(-1) {}, Me.GetProblemReportListAllArchiveOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Builds GetProblemReportListAllArchiveCompletedEventArgs from the raw completion and
        ''' raises the event.
        ''' </summary>
        Private Sub OnGetProblemReportListAllArchiveOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProblemReportListAllArchiveCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProblemReportListAllArchiveCompleted(Me, New GetProblemReportListAllArchiveCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Deletes a report identified by a GUID held in a String. The proxy does not check the
        ''' format, so a malformed or empty key is sent as is and rejected or ignored by the
        ''' service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteProblemReport", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteProblemReport(ByVal psPRGUID As String) As ReturnValue
            ' The outcome comes back as a ReturnValue rather than an exception for conditions the
            ' service reports itself; transport failures and SOAP faults still throw.
            Dim results() As Object = Me.Invoke("DeleteProblemReport", New Object() {psPRGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Starts the deletion with no correlation state.
        ''' </summary>
        Public Overloads Sub DeleteProblemReportAsync(ByVal psPRGUID As String)
            Me.DeleteProblemReportAsync(psPRGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Concurrent deletions share one callback, so the caller needs a distinct userState to
        ''' match each result to its key.
        ''' </summary>
        Public Overloads Sub DeleteProblemReportAsync(ByVal psPRGUID As String, ByVal userState As Object)
            If (Me.DeleteProblemReportOperationCompleted Is Nothing) Then
                Me.DeleteProblemReportOperationCompleted = AddressOf Me.OnDeleteProblemReportOperationCompleted
            End If
            Me.InvokeAsync("DeleteProblemReport", New Object() {psPRGUID}, Me.DeleteProblemReportOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises DeleteProblemReportCompleted with the unwrapped results when a handler exists.
        ''' </summary>
        Private Sub OnDeleteProblemReportOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteProblemReportCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteProblemReportCompleted(Me, New DeleteProblemReportCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Unlike the list operations, this sends and returns an stPRAssignedList. The caller
        ''' receives the service's version of the record, which may carry values filled in by the
        ''' server.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertPRAssignee", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertPRAssignee(ByVal psPRData As stPRAssignedList) As stPRAssignedList
            ' psPRData is serialized into the request. The returned object is a new deserialized
            ' instance, so changes made by the service appear only in the return value, never in
            ' the argument.
            Dim results() As Object = Me.Invoke("InsertPRAssignee", New Object() {psPRData})
            Return CType(results(0),stPRAssignedList)
        End Function
        
        ''' <summary>
        ''' Forwards the assignee record with a Nothing state.
        ''' </summary>
        Public Overloads Sub InsertPRAssigneeAsync(ByVal psPRData As stPRAssignedList)
            Me.InsertPRAssigneeAsync(psPRData, Nothing)
        End Sub
        
        ''' <summary>
        ''' The record is serialized when the request is sent, so it should not be modified until
        ''' the Completed event fires.
        ''' </summary>
        Public Overloads Sub InsertPRAssigneeAsync(ByVal psPRData As stPRAssignedList, ByVal userState As Object)
            If (Me.InsertPRAssigneeOperationCompleted Is Nothing) Then
                Me.InsertPRAssigneeOperationCompleted = AddressOf Me.OnInsertPRAssigneeOperationCompleted
            End If
            Me.InvokeAsync("InsertPRAssignee", New Object() {psPRData}, Me.InsertPRAssigneeOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises InsertPRAssigneeCompleted with the unwrapped results, which include the returned
        ''' record.
        ''' </summary>
        Private Sub OnInsertPRAssigneeOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertPRAssigneeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertPRAssigneeCompleted(Me, New InsertPRAssigneeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape as InsertPRAssignee but for an existing record; the service returns its
        ''' version of the updated record.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdatePRAssignee", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdatePRAssignee(ByVal psPRData As stPRAssignedList) As stPRAssignedList
            ' The reply is cast to stPRAssignedList, so a reply of any other type raises
            ' InvalidCastException here.
            Dim results() As Object = Me.Invoke("UpdatePRAssignee", New Object() {psPRData})
            Return CType(results(0),stPRAssignedList)
        End Function
        
        ''' <summary>
        ''' Starts the update with no correlation state.
        ''' </summary>
        Public Overloads Sub UpdatePRAssigneeAsync(ByVal psPRData As stPRAssignedList)
            Me.UpdatePRAssigneeAsync(psPRData, Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazily wires the UpdatePRAssignee callback before the first async start.
        ''' </summary>
        Public Overloads Sub UpdatePRAssigneeAsync(ByVal psPRData As stPRAssignedList, ByVal userState As Object)
            If (Me.UpdatePRAssigneeOperationCompleted Is Nothing) Then
                Me.UpdatePRAssigneeOperationCompleted = AddressOf Me.OnUpdatePRAssigneeOperationCompleted
            End If
            Me.InvokeAsync("UpdatePRAssignee", New Object() {psPRData}, Me.UpdatePRAssigneeOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Converts the completion object into UpdatePRAssigneeCompletedEventArgs for subscribers.
        ''' </summary>
        Private Sub OnUpdatePRAssigneeOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdatePRAssigneeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdatePRAssigneeCompleted(Me, New UpdatePRAssigneeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Fetches a single assignee record for one report GUID, typed as stPRAssignedList.
        ''' GetPRAssigneeListAll instead returns a ReturnValue for the same key.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPRAssigneeData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPRAssigneeData(ByVal psPrGUID As String) As stPRAssignedList
            ' The GUID string goes unchecked into a one-element array, and the reply is cast to
            ' the record type.
            Dim results() As Object = Me.Invoke("GetPRAssigneeData", New Object() {psPrGUID})
            Return CType(results(0),stPRAssignedList)
        End Function
        
        ''' <summary>
        ''' Delegates with Nothing as the state.
        ''' </summary>
        Public Overloads Sub GetPRAssigneeDataAsync(ByVal psPrGUID As String)
            Me.GetPRAssigneeDataAsync(psPrGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Creates the GetPRAssigneeData callback on first use.
        ''' </summary>
        Public Overloads Sub GetPRAssigneeDataAsync(ByVal psPrGUID As String, ByVal userState As Object)
            If (Me.GetPRAssigneeDataOperationCompleted Is Nothing) Then
                Me.GetPRAssigneeDataOperationCompleted = AddressOf Me.OnGetPRAssigneeDataOperationCompleted
            End If
            Me.InvokeAsync("GetPRAssigneeData", New Object() {psPrGUID}, Me.GetPRAssigneeDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetPRAssigneeDataCompleted when a handler is attached.
        ''' </summary>
        Private Sub OnGetPRAssigneeDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPRAssigneeDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPRAssigneeDataCompleted(Me, New GetPRAssigneeDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Lists all assignees of one report, keyed by the report GUID, and returns a ReturnValue.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPRAssigneeListAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPRAssigneeListAll(ByVal psPRGUID As String) As ReturnValue
            ' Sends the report key as the only argument and casts reply element 0 to ReturnValue.
            Dim results() As Object = Me.Invoke("GetPRAssigneeListAll", New Object() {psPRGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Starts the assignee listing with no state.
        ''' </summary>
        Public Overloads Sub GetPRAssigneeListAllAsync(ByVal psPRGUID As String)
            Me.GetPRAssigneeListAllAsync(psPRGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The listing has its own delegate field, separate from the single-record fetch.
        ''' </summary>
        Public Overloads Sub GetPRAssigneeListAllAsync(ByVal psPRGUID As String, ByVal userState As Object)
            If (Me.GetPRAssigneeListAllOperationCompleted Is Nothing) Then
                Me.GetPRAssigneeListAllOperationCompleted = AddressOf Me.OnGetPRAssigneeListAllOperationCompleted
            End If
            Me.InvokeAsync("GetPRAssigneeListAll", New Object() {psPRGUID}, Me.GetPRAssigneeListAllOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Publishes the result as GetPRAssigneeListAllCompletedEventArgs when subscribed.
        ''' </summary>
        Private Sub OnGetPRAssigneeListAllOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPRAssigneeListAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPRAssigneeListAllCompleted(Me, New GetPRAssigneeListAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Removes one assignee entry by its own GUID, which is a different key from the report
        ''' GUID used by the listing calls.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeletePRAssignee", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeletePRAssignee(ByVal psGUID As String) As ReturnValue
            ' Passes the single key and returns the service's ReturnValue outcome.
            Dim results() As Object = Me.Invoke("DeletePRAssignee", New Object() {psGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Delegates with a Nothing state.
        ''' </summary>
        Public Overloads Sub DeletePRAssigneeAsync(ByVal psGUID As String)
            Me.DeletePRAssigneeAsync(psGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Sets up the DeletePRAssignee completion delegate once per instance.
        ''' </summary>
        Public Overloads Sub DeletePRAssigneeAsync(ByVal psGUID As String, ByVal userState As Object)
            If (Me.DeletePRAssigneeOperationCompleted Is Nothing) Then
                Me.DeletePRAssigneeOperationCompleted = AddressOf Me.OnDeletePRAssigneeOperationCompleted
            End If
            Me.InvokeAsync("DeletePRAssignee", New Object() {psGUID}, Me.DeletePRAssigneeOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises DeletePRAssigneeCompleted with the unwrapped results when a handler exists.
        ''' </summary>
        Private Sub OnDeletePRAssigneeOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeletePRAssigneeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeletePRAssigneeCompleted(Me, New DeletePRAssigneeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Removes an assignment chosen by the pair of user and report rather than by the
        ''' assignment's own key.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeletePRAssigneeByUserAndPR", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeletePRAssigneeByUserAndPR(ByVal psUserGUID As String, ByVal psPRGUID As String) As ReturnValue
            ' Argument order is {psUserGUID, psPRGUID}. Both are Strings, so swapping them
            ' compiles cleanly but targets the wrong record, because each position maps to a named
            ' element.
            Dim results() As Object = Me.Invoke("DeletePRAssigneeByUserAndPR", New Object() {psUserGUID, psPRGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Forwards both keys in the same user-then-report order, with Nothing as the correlation
        ''' state.
        ''' </summary>
        Public Overloads Sub DeletePRAssigneeByUserAndPRAsync(ByVal psUserGUID As String, ByVal psPRGUID As String)
            Me.DeletePRAssigneeByUserAndPRAsync(psUserGUID, psPRGUID, Nothing)
        End Sub
        
    End Class
    
End Namespace
