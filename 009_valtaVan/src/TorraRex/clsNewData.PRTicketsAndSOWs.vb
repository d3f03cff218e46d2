' Wraps remote SOAP operations for PR tickets, tags and SOW records as methods on a partial client
' proxy class, with each operation offered in a blocking form and an asynchronous form. The
' blocking form passes its arguments to the base class Invoke, which serializes them, sends the
' request and waits; where the operation returns a value it casts element 0 of the results. The
' asynchronous form starts InvokeAsync with a callback delegate that is created on first use and
' kept in a per-operation field. That callback repackages the base class's
' InvokeCompletedEventArgs into the operation's own Completed event. Operations share no data
' beyond the proxy's connection settings, and none has to be called before another.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TorraRex
    
    Partial Public Class clsNewData
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' The attribute binds this method to its SOAP action and its request and response
        ''' namespaces. Literal use with Wrapped style puts each argument inside an element named
        ''' after the operation, and the element takes the parameter's name. Renaming psPRGUID
        ''' therefore changes the XML the service receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPRTagListUnique", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPRTagListUnique(ByVal psPRGUID As String) As ReturnValue
            ' Invoke finds this method's SOAP metadata by the string name, so the string must
            ' match the method name exactly. The call blocks until the response arrives. A SOAP
            ' fault or transport failure is thrown as an exception rather than returned.
            Dim results() As Object = Me.Invoke("GetPRTagListUnique", New Object() {psPRGUID})
            ' The results array holds the return value at index 0, followed by any out parameters,
            ' and this operation has none. CType on a Nothing element yields Nothing rather than
            ' throwing.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' This overload supplies Nothing as user state, so the Completed handler cannot tell this
        ''' call apart from other stateless calls.
        ''' </summary>
        Public Overloads Sub GetPRTagListUniqueAsync(ByVal psPRGUID As String)
            Me.GetPRTagListUniqueAsync(psPRGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The base class tracks pending calls by userState, and CancelAsync takes the same object
        ''' to abort this request. Overlapping calls should each pass their own state object.
        ''' </summary>
        Public Overloads Sub GetPRTagListUniqueAsync(ByVal psPRGUID As String, ByVal userState As Object)
            ' The callback delegate is created only on the first asynchronous call and then kept
            ' in the field. Later calls reuse the same delegate instead of allocating a new one.
            If (Me.GetPRTagListUniqueOperationCompleted Is Nothing) Then
                Me.GetPRTagListUniqueOperationCompleted = AddressOf Me.OnGetPRTagListUniqueOperationCompleted
            End If
            ' InvokeAsync returns at once. When the response, an error or a cancellation arrives,
            ' the base class invokes the callback through the synchronization context captured
            ' when the call started, so in a UI application the event fires on the thread that
            ' made the call.
            Me.InvokeAsync("GetPRTagListUnique", New Object() {psPRGUID}, Me.GetPRTagListUniqueOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The parameter is typed Object because the callback must match the SendOrPostCallback
        ''' delegate signature that InvokeAsync takes.
        ''' </summary>
        Private Sub OnGetPRTagListUniqueOperationCompleted(ByVal arg As Object)
            ' GetPRTagListUniqueCompletedEvent is the backing field Visual Basic generates for the
            ' event, and it is Nothing while no handler is attached. In that case the outcome,
            ' including any error, is dropped without building event arguments.
            If (Not (Me.GetPRTagListUniqueCompletedEvent) Is Nothing) Then
                ' The base class hands this callback an InvokeCompletedEventArgs, so the cast
                ' matches what InvokeAsync delivers.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are forwarded unchanged. When Error is
                ' set or Cancelled is True, Results may hold no usable value, so handlers should
                ' check those two first.
                RaiseEvent GetPRTagListUniqueCompleted(Me, New GetPRTagListUniqueCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This operation takes a whole stPRTickets record. Its serializable members are written
        ''' into the request, and the wrapper element is named after the operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertPRTicket", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertPRTicket(ByVal psPRData As stPRTickets) As stPRTickets
            ' Invoke serializes psPRData into the request body, so any member missing from the
            ' serialized form never reaches the service.
            Dim results() As Object = Me.Invoke("InsertPRTicket", New Object() {psPRData})
            ' The returned record is built from the response XML and is a separate value from
            ' psPRData. Anything the service fills in during the insert appears only in this
            ' result.
            Return CType(results(0),stPRTickets)
        End Function
        
        ''' <summary>
        ''' The call is the same as the two-argument overload with no user state.
        ''' </summary>
        Public Overloads Sub InsertPRTicketAsync(ByVal psPRData As stPRTickets)
            Me.InsertPRTicketAsync(psPRData, Nothing)
        End Sub
        
        ''' <summary>
        ''' The pattern matches the other asynchronous starters: the completion delegate is set up
        ''' lazily, and then the record is sent without waiting.
        ''' </summary>
        Public Overloads Sub InsertPRTicketAsync(ByVal psPRData As stPRTickets, ByVal userState As Object)
            ' The field is checked before assignment so the delegate is created at most once per
            ' proxy instance.
            If (Me.InsertPRTicketOperationCompleted Is Nothing) Then
                Me.InsertPRTicketOperationCompleted = AddressOf Me.OnInsertPRTicketOperationCompleted
            End If
            ' The argument array holds one element, matching the single wrapped parameter that the
            ' attribute describes.
            Me.InvokeAsync("InsertPRTicket", New Object() {psPRData}, Me.InsertPRTicketOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The signature mirrors the other completion callbacks, since InvokeAsync reports every
        ''' outcome through one delegate parameter.
        ''' </summary>
        Private Sub OnInsertPRTicketOperationCompleted(ByVal arg As Object)
            ' With no handler attached, the inserted record returned by the service is discarded,
            ' so callers that need it must subscribe before starting the call.
            If (Not (Me.InsertPRTicketCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event arguments carry the raw results array, and the returned stPRTickets is
                ' at index 0.
                RaiseEvent InsertPRTicketCompleted(Me, New InsertPRTicketCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Update uses the same record type in both directions as Insert, and only the operation
        ''' name differs. The name in the attribute and the string in Invoke must be changed
        ''' together.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdatePRTicket", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdatePRTicket(ByVal psPRData As stPRTickets) As stPRTickets
            ' The full record is sent, so the values the service works from are whatever psPRData
            ' holds when this line runs.
            Dim results() As Object = Me.Invoke("UpdatePRTicket", New Object() {psPRData})
            ' The result is the record as the service sends it back after the update, which can
            ' differ from what was sent.
            Return CType(results(0),stPRTickets)
        End Function
        
        ''' <summary>
        ''' No user state is supplied, so the completion event reports UserState as Nothing.
        ''' </summary>
        Public Overloads Sub UpdatePRTicketAsync(ByVal psPRData As stPRTickets)
            Me.UpdatePRTicketAsync(psPRData, Nothing)
        End Sub
        
        ''' <summary>
        ''' As with the other operations, the returned record arrives only through the
        ''' UpdatePRTicketCompleted event.
        ''' </summary>
        Public Overloads Sub UpdatePRTicketAsync(ByVal psPRData As stPRTickets, ByVal userState As Object)
            If (Me.UpdatePRTicketOperationCompleted Is Nothing) Then
                Me.UpdatePRTicketOperationCompleted = AddressOf Me.OnUpdatePRTicketOperationCompleted
            End If
            ' The request starts here and the method returns before the update reaches the
            ' service.
            Me.InvokeAsync("UpdatePRTicket", New Object() {psPRData}, Me.UpdatePRTicketOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdatePRTicketOperationCompleted(ByVal arg As Object)
            ' If nobody handles UpdatePRTicketCompleted, neither success nor failure of the update
            ' is reported anywhere.
            If (Not (Me.UpdatePRTicketCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdatePRTicketCompleted(Me, New UpdatePRTicketCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The parameter here is spelled psPrGUID, unlike psPRGUID elsewhere. XML element names are
        ''' case-sensitive, so the spelling is part of what the service matches and should stay as
        ''' it is.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPRTicketData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPRTicketData(ByVal psPrGUID As String) As stPRTickets
            ' A single identifier string is sent, and the service replies with one full ticket
            ' record.
            Dim results() As Object = Me.Invoke("GetPRTicketData", New Object() {psPrGUID})
            ' The first result is cast to stPRTickets, the same type that Insert and Update
            ' return.
            Return CType(results(0),stPRTickets)
        End Function
        
        ''' <summary>
        ''' This form needs no user state, so it suits a single outstanding lookup.
        ''' </summary>
        Public Overloads Sub GetPRTicketDataAsync(ByVal psPrGUID As String)
            Me.GetPRTicketDataAsync(psPrGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The identifier is captured in the argument array at call time, so changing the caller's
        ''' variable afterwards does not affect the request.
        ''' </summary>
        Public Overloads Sub GetPRTicketDataAsync(ByVal psPrGUID As String, ByVal userState As Object)
            If (Me.GetPRTicketDataOperationCompleted Is Nothing) Then
                Me.GetPRTicketDataOperationCompleted = AddressOf Me.OnGetPRTicketDataOperationCompleted
            End If
            Me.InvokeAsync("GetPRTicketData", New Object() {psPrGUID}, Me.GetPRTicketDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPRTicketDataOperationCompleted(ByVal arg As Object)
            ' The check uses the event's backing field, so an unsubscribed proxy still performs
            ' the remote call but raises nothing.
            If (Not (Me.GetPRTicketDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The result travels inside the event arguments rather than being returned,
                ' because this method ends before the response arrives.
                RaiseEvent GetPRTicketDataCompleted(Me, New GetPRTicketDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This operation returns the general ReturnValue type rather than a ticket record, as do
        ''' the tag list, delete and SOW list operations.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPRTicketListAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPRTicketListAll(ByVal psPRGUID As String) As ReturnValue
            ' The call blocks until the whole list response has been received and deserialized.
            Dim results() As Object = Me.Invoke("GetPRTicketListAll", New Object() {psPRGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' This is the stateless entry point to the list request.
        ''' </summary>
        Public Overloads Sub GetPRTicketListAllAsync(ByVal psPRGUID As String)
            Me.GetPRTicketListAllAsync(psPRGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Concurrent list requests on one proxy should pass distinct userState values so each
        ''' completion can be matched to its request.
        ''' </summary>
        Public Overloads Sub GetPRTicketListAllAsync(ByVal psPRGUID As String, ByVal userState As Object)
            If (Me.GetPRTicketListAllOperationCompleted Is Nothing) Then
                Me.GetPRTicketListAllOperationCompleted = AddressOf Me.OnGetPRTicketListAllOperationCompleted
            End If
            ' The operation name string is the key InvokeAsync uses to find the serialization
            ' metadata declared by the attribute.
            Me.InvokeAsync("GetPRTicketListAll", New Object() {psPRGUID}, Me.GetPRTicketListAllOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPRTicketListAllOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPRTicketListAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPRTicketListAllCompleted(Me, New GetPRTicketListAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Deleting a ticket still returns a ReturnValue, so the outcome comes back as data rather
        ''' than only as an exception.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeletePRTicket", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeletePRTicket(ByVal psGUID As String) As ReturnValue
            ' The single identifier is the whole request body.
            Dim results() As Object = Me.Invoke("DeletePRTicket", New Object() {psGUID})
            ' Callers get the service's ReturnValue for the delete, and transport or SOAP faults
            ' are thrown by Invoke before this cast.
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub DeletePRTicketAsync(ByVal psGUID As String)
            Me.DeletePRTicketAsync(psGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The delete is sent without waiting, and its ReturnValue is delivered through
        ''' DeletePRTicketCompleted.
        ''' </summary>
        Public Overloads Sub DeletePRTicketAsync(ByVal psGUID As String, ByVal userState As Object)
            If (Me.DeletePRTicketOperationCompleted Is Nothing) Then
                Me.DeletePRTicketOperationCompleted = AddressOf Me.OnDeletePRTicketOperationCompleted
            End If
            Me.InvokeAsync("DeletePRTicket", New Object() {psGUID}, Me.DeletePRTicketOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeletePRTicketOperationCompleted(ByVal arg As Object)
            ' When no delete handler is attached, the result is lost, including any fault from the
            ' service.
            If (Not (Me.DeletePRTicketCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeletePRTicketCompleted(Me, New DeletePRTicketCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This lookup returns a stSOWXREF record keyed by one identifier string, and the wire
        ''' element takes the name primGUID.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSOWData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSOWData(ByVal primGUID As String) As stSOWXREF
            ' The request carries just primGUID and blocks until the record is returned.
            Dim results() As Object = Me.Invoke("GetSOWData", New Object() {primGUID})
            Return CType(results(0),stSOWXREF)
        End Function
        
        Public Overloads Sub GetSOWDataAsync(ByVal primGUID As String)
            Me.GetSOWDataAsync(primGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same shape as the other single-argument starters: lazy delegate, then a non-blocking
        ''' send.
        ''' </summary>
        Public Overloads Sub GetSOWDataAsync(ByVal primGUID As String, ByVal userState As Object)
            If (Me.GetSOWDataOperationCompleted Is Nothing) Then
                Me.GetSOWDataOperationCompleted = AddressOf Me.OnGetSOWDataOperationCompleted
            End If
            Me.InvokeAsync("GetSOWData", New Object() {primGUID}, Me.GetSOWDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSOWDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSOWDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSOWDataCompleted(Me, New GetSOWDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The lookup is keyed by the sSOWOriginalLocation string rather than an identifier, and
        ''' its result comes back as ReturnValue instead of a single stSOWXREF.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSOWDataByName", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSOWDataByName(ByVal sSOWOriginalLocation As String) As ReturnValue
            ' The string is sent exactly as given, so any normalization of the location must
            ' happen before this call.
            Dim results() As Object = Me.Invoke("GetSOWDataByName", New Object() {sSOWOriginalLocation})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetSOWDataByNameAsync(ByVal sSOWOriginalLocation As String)
            Me.GetSOWDataByNameAsync(sSOWOriginalLocation, Nothing)
        End Sub
        
        ''' <summary>
        ''' The user state passes through untouched and comes back in the completion event's
        ''' UserState.
        ''' </summary>
        Public Overloads Sub GetSOWDataByNameAsync(ByVal sSOWOriginalLocation As String, ByVal userState As Object)
            If (Me.GetSOWDataByNameOperationCompleted Is Nothing) Then
                Me.GetSOWDataByNameOperationCompleted = AddressOf Me.OnGetSOWDataByNameOperationCompleted
            End If
            Me.InvokeAsync("GetSOWDataByName", New Object() {sSOWOriginalLocation}, Me.GetSOWDataByNameOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSOWDataByNameOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSOWDataByNameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSOWDataByNameCompleted(Me, New GetSOWDataByNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Insert sends a whole stSOWXREF record and receives one back. Values the service
        ''' generates exist only in the returned record.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertSOW", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertSOW(ByVal psSOW As stSOWXREF) As stSOWXREF
            ' The record is serialized into the request body as the single wrapped argument.
            Dim results() As Object = Me.Invoke("InsertSOW", New Object() {psSOW})
            ' The response record is deserialized into a new value, distinct from psSOW.
            Return CType(results(0),stSOWXREF)
        End Function
        
        Public Overloads Sub InsertSOWAsync(ByVal psSOW As stSOWXREF)
            Me.InsertSOWAsync(psSOW, Nothing)
        End Sub
        
        Public Overloads Sub InsertSOWAsync(ByVal psSOW As stSOWXREF, ByVal userState As Object)
            If (Me.InsertSOWOperationCompleted Is Nothing) Then
                Me.InsertSOWOperationCompleted = AddressOf Me.OnInsertSOWOperationCompleted
            End If
            Me.InvokeAsync("InsertSOW", New Object() {psSOW}, Me.InsertSOWOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertSOWOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertSOWCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertSOWCompleted(Me, New InsertSOWCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Edit uses the same in-and-out record type as Insert, and only the operation name
        ''' separates them on the wire.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EditSOW", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EditSOW(ByVal psSOW As stSOWXREF) As stSOWXREF
            ' The whole record is sent, not just the changed members.
            Dim results() As Object = Me.Invoke("EditSOW", New Object() {psSOW})
            Return CType(results(0),stSOWXREF)
        End Function
        
        Public Overloads Sub EditSOWAsync(ByVal psSOW As stSOWXREF)
            Me.EditSOWAsync(psSOW, Nothing)
        End Sub
        
        ''' <summary>
        ''' The edited record returned by the service is delivered only through EditSOWCompleted.
        ''' </summary>
        Public Overloads Sub EditSOWAsync(ByVal psSOW As stSOWXREF, ByVal userState As Object)
            If (Me.EditSOWOperationCompleted Is Nothing) Then
                Me.EditSOWOperationCompleted = AddressOf Me.OnEditSOWOperationCompleted
            End If
            Me.InvokeAsync("EditSOW", New Object() {psSOW}, Me.EditSOWOperationCompleted, userState)
        End Sub
        
        Private Sub OnEditSOWOperationCompleted(ByVal arg As Object)
            If (Not (Me.EditSOWCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent EditSOWCompleted(Me, New EditSOWCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This operation takes only a customer identifier string and returns ReturnValue, so it
        ''' acts on whatever the service ties to that customer.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateSOWContactInfoProcessedByCustGUID", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateSOWContactInfoProcessedByCustGUID(ByVal psCustGUID As String) As ReturnValue
            ' One string goes in the request, and nothing else from the caller is sent.
            Dim results() As Object = Me.Invoke("UpdateSOWContactInfoProcessedByCustGUID", New Object() {psCustGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub UpdateSOWContactInfoProcessedByCustGUIDAsync(ByVal psCustGUID As String)
            Me.UpdateSOWContactInfoProcessedByCustGUIDAsync(psCustGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The customer identifier is the only request data, and userState stays local for matching
        ''' the completion.
        ''' </summary>
        Public Overloads Sub UpdateSOWContactInfoProcessedByCustGUIDAsync(ByVal psCustGUID As String, ByVal userState As Object)
            If (Me.UpdateSOWContactInfoProcessedByCustGUIDOperationCompleted Is Nothing) Then
                Me.UpdateSOWContactInfoProcessedByCustGUIDOperationCompleted = AddressOf Me.OnUpdateSOWContactInfoProcessedByCustGUIDOperationCompleted
            End If
            Me.InvokeAsync("UpdateSOWContactInfoProcessedByCustGUID", New Object() {psCustGUID}, Me.UpdateSOWContactInfoProcessedByCustGUIDOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateSOWContactInfoProcessedByCustGUIDOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateSOWContactInfoProcessedByCustGUIDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateSOWContactInfoProcessedByCustGUIDCompleted(Me, New UpdateSOWContactInfoProcessedByCustGUIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The request wraps two elements, psCustGUID and psDocDate, in that order under the
        ''' operation's element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateSOWDocumentCreateDate", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateSOWDocumentCreateDate(ByVal psCustGUID As String, ByVal psDocDate As Date) As ReturnValue
            ' The argument array order must match the method's parameter order, because Invoke
            ' pairs array positions with the reflected parameters. Date is a value type, so an
            ' unassigned Date sends 1/1/0001 rather than no value.
            Dim results() As Object = Me.Invoke("UpdateSOWDocumentCreateDate", New Object() {psCustGUID, psDocDate})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' The three-argument overload is called with Nothing as user state.
        ''' </summary>
        Public Overloads Sub UpdateSOWDocumentCreateDateAsync(ByVal psCustGUID As String, ByVal psDocDate As Date)
            Me.UpdateSOWDocumentCreateDateAsync(psCustGUID, psDocDate, Nothing)
        End Sub
        
        Public Overloads Sub UpdateSOWDocumentCreateDateAsync(ByVal psCustGUID As String, ByVal psDocDate As Date, ByVal userState As Object)
            If (Me.UpdateSOWDocumentCreateDateOperationCompleted Is Nothing) Then
                Me.UpdateSOWDocumentCreateDateOperationCompleted = AddressOf Me.OnUpdateSOWDocumentCreateDateOperationCompleted
            End If
            ' The argument array is built in the same order as in the blocking call, customer
            ' first and date second.
            Me.InvokeAsync("UpdateSOWDocumentCreateDate", New Object() {psCustGUID, psDocDate}, Me.UpdateSOWDocumentCreateDateOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateSOWDocumentCreateDateOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateSOWDocumentCreateDateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The ReturnValue reaches the caller only inside
                ' UpdateSOWDocumentCreateDateCompleted.
                RaiseEvent UpdateSOWDocumentCreateDateCompleted(Me, New UpdateSOWDocumentCreateDateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' A Date value is sent as the filter. The full date and time are serialized, so a time
        ''' part is included in what the service receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSOWsByDocumentCreateDate", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSOWsByDocumentCreateDate(ByVal psDocumentCreateDate As Date) As ReturnValue
            ' The date is boxed into the argument array, and the array order still follows the
            ' parameter list.
            Dim results() As Object = Me.Invoke("GetSOWsByDocumentCreateDate", New Object() {psDocumentCreateDate})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetSOWsByDocumentCreateDateAsync(ByVal psDocumentCreateDate As Date)
            Me.GetSOWsByDocumentCreateDateAsync(psDocumentCreateDate, Nothing)
        End Sub
        
        ''' <summary>
        ''' Overlapping date queries should each pass their own userState to keep their completions
        ''' apart.
        ''' </summary>
        Public Overloads Sub GetSOWsByDocumentCreateDateAsync(ByVal psDocumentCreateDate As Date, ByVal userState As Object)
            If (Me.GetSOWsByDocumentCreateDateOperationCompleted Is Nothing) Then
                Me.GetSOWsByDocumentCreateDateOperationCompleted = AddressOf Me.OnGetSOWsByDocumentCreateDateOperationCompleted
            End If
            Me.InvokeAsync("GetSOWsByDocumentCreateDate", New Object() {psDocumentCreateDate}, Me.GetSOWsByDocumentCreateDateOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSOWsByDocumentCreateDateOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSOWsByDocumentCreateDateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSOWsByDocumentCreateDateCompleted(Me, New GetSOWsByDocumentCreateDateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' A customer identifier selects the SOW list, and the result comes back as ReturnValue.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSOWsByCustomer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSOWsByCustomer(ByVal psCustGUID As String) As ReturnValue
            Dim results() As Object = Me.Invoke("GetSOWsByCustomer", New Object() {psCustGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetSOWsByCustomerAsync(ByVal psCustGUID As String)
            Me.GetSOWsByCustomerAsync(psCustGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The standard lazy-delegate setup is followed by a non-blocking send of the customer
        ''' identifier.
        ''' </summary>
        Public Overloads Sub GetSOWsByCustomerAsync(ByVal psCustGUID As String, ByVal userState As Object)
            If (Me.GetSOWsByCustomerOperationCompleted Is Nothing) Then
                Me.GetSOWsByCustomerOperationCompleted = AddressOf Me.OnGetSOWsByCustomerOperationCompleted
            End If
            Me.InvokeAsync("GetSOWsByCustomer", New Object() {psCustGUID}, Me.GetSOWsByCustomerOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSOWsByCustomerOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSOWsByCustomerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSOWsByCustomerCompleted(Me, New GetSOWsByCustomerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This parameterless operation sends an empty wrapper element named after the operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSOWsAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSOWsAll() As ReturnValue
            ' New Object(-1) {} declares an upper bound of -1, which is a zero-length array
            ' matching the method's zero parameters.
            Dim results() As Object = Me.Invoke("GetSOWsAll", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetSOWsAllAsync()
            Me.GetSOWsAllAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' This is the only argument of the stateful overload, since the operation sends no data of
        ''' its own.
        ''' </summary>
        Public Overloads Sub GetSOWsAllAsync(ByVal userState As Object)
            If (Me.GetSOWsAllOperationCompleted Is Nothing) Then
                Me.GetSOWsAllOperationCompleted = AddressOf Me.OnGetSOWsAllOperationCompleted
            End If
            ' The same empty argument array is used here so the request shape matches the blocking
            ' call.
            Me.InvokeAsync("GetSOWsAll", New Object(-1) {}, Me.GetSOWsAllOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSOWsAllOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSOWsAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSOWsAllCompleted(Me, New GetSOWsAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Like GetSOWsAll, this operation takes no arguments and returns ReturnValue. Any
        ''' filtering of the result happens in the service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSOWsAllNotProcessed", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSOWsAllNotProcessed() As ReturnValue
            ' A zero-length argument array is passed for the parameterless operation.
            Dim results() As Object = Me.Invoke("GetSOWsAllNotProcessed", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetSOWsAllNotProcessedAsync()
            Me.GetSOWsAllNotProcessedAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetSOWsAllNotProcessedAsync(ByVal userState As Object)
            If (Me.GetSOWsAllNotProcessedOperationCompleted Is Nothing) Then
                Me.GetSOWsAllNotProcessedOperationCompleted = AddressOf Me.OnGetSOWsAllNotProcessedOperationCompleted
            End If
            ' The delegate field is separate from GetSOWsAll's, so the two list requests raise
            ' different completion events.
            Me.InvokeAsync("GetSOWsAllNotProcessed", New Object(-1) {}, Me.GetSOWsAllNotProcessedOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSOWsAllNotProcessedOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSOWsAllNotProcessedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSOWsAllNotProcessedCompleted(Me, New GetSOWsAllNotProcessedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This is a Sub, so the service's response carries no value back to the caller.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteSOW", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub DeleteSOW(ByVal psLocationGUID As String)
            ' The results array that Invoke returns is discarded, but a SOAP fault or transport
            ' error still surfaces as an exception here.
            Me.Invoke("DeleteSOW", New Object() {psLocationGUID})
        End Sub
        
        Public Overloads Sub DeleteSOWAsync(ByVal psLocationGUID As String)
            Me.DeleteSOWAsync(psLocationGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The same lazy-delegate pattern applies even though no result will come back.
        ''' </summary>
        Public Overloads Sub DeleteSOWAsync(ByVal psLocationGUID As String, ByVal userState As Object)
            If (Me.DeleteSOWOperationCompleted Is Nothing) Then
                Me.DeleteSOWOperationCompleted = AddressOf Me.OnDeleteSOWOperationCompleted
            End If
            ' Only the location identifier is sent, and completion is reported through
            ' DeleteSOWCompleted.
            Me.InvokeAsync("DeleteSOW", New Object() {psLocationGUID}, Me.DeleteSOWOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteSOWOperationCompleted(ByVal arg As Object)
            ' If no handler is attached, a failed delete goes unreported on the asynchronous path.
            If (Not (Me.DeleteSOWCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The plain AsyncCompletedEventArgs is used because there is no return value to
                ' carry, so invokeArgs.Results is not forwarded and handlers get only the error,
                ' cancellation flag and user state.
                RaiseEvent DeleteSOWCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
