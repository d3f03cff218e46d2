' Exposes eighteen operations of one SOAP web service as methods on a SoapHttpClientProtocol
' client: machine-list lookups by customer or by serial, and insert, update, get, list-all and
' delete for suffix, prefix and address-type records. Each operation has a blocking function that
' calls Invoke and casts the first element of the returned array, plus two Async overloads, where
' the one-argument form forwards a Nothing user state to the two-argument form. The two-argument
' form stores a per-operation callback delegate in a field on first use and passes it to
' InvokeAsync. When the call finishes, the base class runs the matching private handler, which
' repackages the InvokeCompletedEventArgs into an operation-specific args object and raises that
' operation's Completed event. A caller sees async results only if a handler is attached by the
' time the call completes.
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
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetMachineListByCustMini", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetMachineListByCustMini(ByVal psCustGUID As String) As ReturnValue
            ' Invoke blocks until the response arrives. It finds the SOAP metadata by this method
            ' name, wraps the single argument in an element named after the operation, and sends
            ' it with the SOAPAction from the attribute above. A SOAP fault is thrown here as a
            ' SoapException, and a transport failure as a WebException.
            Dim results() As Object = Me.Invoke("GetMachineListByCustMini", New Object() {psCustGUID})
            ' Element 0 of the results is the deserialized return value. Out or ByRef parameters
            ' would follow it, but none are declared here, so no other element is read.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetMachineListByCustMiniAsync(ByVal psCustGUID As String)
            ' Because the user state is Nothing, the completed event's UserState is Nothing too. A
            ' caller running several of these calls at once cannot tell their results apart unless
            ' it uses the two-argument overload.
            Me.GetMachineListByCustMiniAsync(psCustGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetMachineListByCustMiniAsync(ByVal psCustGUID As String, ByVal userState As Object)
            ' The callback field is filled only on the first async call and then reused. Every
            ' pending call of this operation therefore shares one delegate and is told apart only
            ' by userState.
            If (Me.GetMachineListByCustMiniOperationCompleted Is Nothing) Then
                ' AddressOf binds the handler to this instance, so the completed event is raised
                ' on the same client object that started the call.
                Me.GetMachineListByCustMiniOperationCompleted = AddressOf Me.OnGetMachineListByCustMiniOperationCompleted
            End If
            ' InvokeAsync returns at once. The base class captures the caller's synchronization
            ' context and later posts the stored callback to it with the results, any error, the
            ' cancel flag and this userState, so a call started on a UI thread completes on that
            ' thread.
            Me.InvokeAsync("GetMachineListByCustMini", New Object() {psCustGUID}, Me.GetMachineListByCustMiniOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The completion data arrives typed only as Object because the callback is a
        ''' SendOrPostCallback, whose signature takes a single Object.
        ''' </summary>
        Private Sub OnGetMachineListByCustMiniOperationCompleted(ByVal arg As Object)
            ' GetMachineListByCustMiniCompletedEvent is the backing field Visual Basic creates for
            ' the event, and it is Nothing while no handler is attached. Testing it first skips
            ' the cast and the args allocation; with no subscriber, the result and any Error are
            ' simply dropped.
            If (Not (Me.GetMachineListByCustMiniCompletedEvent) Is Nothing) Then
                ' The cast is needed because the argument is declared as Object. The base class
                ' passes an InvokeCompletedEventArgs to callbacks given to InvokeAsync.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results holds the same object array the synchronous path returns, with the
                ' return value at index 0. Error, Cancelled and UserState are copied across
                ' unchanged, so a handler should check Error before relying on the result.
                RaiseEvent GetMachineListByCustMiniCompleted(Me, New GetMachineListByCustMiniCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetMachineListByCust", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetMachineListByCust(ByVal psCustGUID As String) As ReturnValue
            ' Sends the same single psCustGUID element as GetMachineListByCustMini, with only the
            ' operation name and SOAPAction differing. Any difference in what comes back lies in
            ' the service.
            Dim results() As Object = Me.Invoke("GetMachineListByCust", New Object() {psCustGUID})
            ' The narrowing is written out with CType, so this line behaves the same whether
            ' Option Strict is on or off.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetMachineListByCustAsync(ByVal psCustGUID As String)
            Me.GetMachineListByCustAsync(psCustGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetMachineListByCustAsync(ByVal psCustGUID As String, ByVal userState As Object)
            ' If two threads race here, each may build its own delegate. Both point to the same
            ' handler, so whichever assignment wins, completion is routed the same way.
            If (Me.GetMachineListByCustOperationCompleted Is Nothing) Then
                Me.GetMachineListByCustOperationCompleted = AddressOf Me.OnGetMachineListByCustOperationCompleted
            End If
            ' The argument array must match the declared parameters in count and order, because
            ' the serializer maps its elements by position. Adding a parameter means changing both
            ' this array and the one in the synchronous call.
            Me.InvokeAsync("GetMachineListByCust", New Object() {psCustGUID}, Me.GetMachineListByCustOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetMachineListByCustOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetMachineListByCustCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A fresh GetMachineListByCustCompletedEventArgs is built for each completion, so
                ' no two calls share an args object.
                RaiseEvent GetMachineListByCustCompleted(Me, New GetMachineListByCustCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SearchMachineListBySerial", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function SearchMachineListBySerial(ByVal psSerial As String) As ReturnValue
            ' No check is made on psSerial here, so a Nothing or empty serial is handed on to the
            ' serializer and the service unchanged.
            Dim results() As Object = Me.Invoke("SearchMachineListBySerial", New Object() {psSerial})
            ' Returns the same ReturnValue type as the two customer-based lookups, so callers can
            ' read a serial search and a customer search the same way.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SearchMachineListBySerialAsync(ByVal psSerial As String)
            ' Forwards to the two-argument overload with a Nothing user state, so all state
            ' handling lives in one place.
            Me.SearchMachineListBySerialAsync(psSerial, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SearchMachineListBySerialAsync(ByVal psSerial As String, ByVal userState As Object)
            If (Me.SearchMachineListBySerialOperationCompleted Is Nothing) Then
                Me.SearchMachineListBySerialOperationCompleted = AddressOf Me.OnSearchMachineListBySerialOperationCompleted
            End If
            ' The serial is the only element in the request. Its position in this array ties it to
            ' psSerial, the sole declared parameter.
            Me.InvokeAsync("SearchMachineListBySerial", New Object() {psSerial}, Me.SearchMachineListBySerialOperationCompleted, userState)
        End Sub
        
        Private Sub OnSearchMachineListBySerialOperationCompleted(ByVal arg As Object)
            ' If no handler is attached, a completed serial search leaves no trace, including any
            ' exception it raised.
            If (Not (Me.SearchMachineListBySerialCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Builds the SearchMachineListBySerial-specific args from the generic completion
                ' data, so handlers receive a type tied to this operation.
                RaiseEvent SearchMachineListBySerialCompleted(Me, New SearchMachineListBySerialCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertSuffix", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function InsertSuffix(ByVal psSuffixData As stSuffix) As stSuffix
            ' XmlSerializer writes out the public read/write fields and properties of stSuffix.
            ' Any member without both public get and set access never reaches the service.
            Dim results() As Object = Me.Invoke("InsertSuffix", New Object() {psSuffixData})
            ' The service answers with a stSuffix rather than a status. The argument is sent and
            ' not written back, so values the service supplies are found only in this returned
            ' object.
            Return CType(results(0),stSuffix)
        End Function
        
        '''<remarks/>
        Public Overloads Sub InsertSuffixAsync(ByVal psSuffixData As stSuffix)
            ' The user state defaults to Nothing, which is enough when only one insert is pending
            ' at a time.
            Me.InsertSuffixAsync(psSuffixData, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub InsertSuffixAsync(ByVal psSuffixData As stSuffix, ByVal userState As Object)
            ' The field is checked for Nothing instead of being assigned every time, so repeated
            ' inserts reuse a single delegate.
            If (Me.InsertSuffixOperationCompleted Is Nothing) Then
                Me.InsertSuffixOperationCompleted = AddressOf Me.OnInsertSuffixOperationCompleted
            End If
            ' The same stSuffix instance is serialized when the request is sent. Changing it after
            ' this call returns but before sending finishes could affect what is transmitted.
            Me.InvokeAsync("InsertSuffix", New Object() {psSuffixData}, Me.InsertSuffixOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertSuffixOperationCompleted(ByVal arg As Object)
            ' RaiseEvent would also do nothing with a Nothing backing field. The explicit test
            ' avoids creating args for an event no one handles.
            If (Not (Me.InsertSuffixCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' UserState is passed through as given, so a handler can match this completion to
                ' the insert that started it.
                RaiseEvent InsertSuffixCompleted(Me, New InsertSuffixCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateSuffix", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function UpdateSuffix(ByVal psSuffixData As stSuffix) As stSuffix
            ' Sends the same stSuffix shape as InsertSuffix. Which stored record is updated
            ' depends only on what the object itself contains.
            Dim results() As Object = Me.Invoke("UpdateSuffix", New Object() {psSuffixData})
            ' The returned stSuffix is whatever the service sends back after the update, not the
            ' object that was passed in.
            Return CType(results(0),stSuffix)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateSuffixAsync(ByVal psSuffixData As stSuffix)
            Me.UpdateSuffixAsync(psSuffixData, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateSuffixAsync(ByVal psSuffixData As stSuffix, ByVal userState As Object)
            If (Me.UpdateSuffixOperationCompleted Is Nothing) Then
                Me.UpdateSuffixOperationCompleted = AddressOf Me.OnUpdateSuffixOperationCompleted
            End If
            ' Update and insert use separate callback fields and separate events. Handlers for one
            ' never see completions of the other.
            Me.InvokeAsync("UpdateSuffix", New Object() {psSuffixData}, Me.UpdateSuffixOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateSuffixOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateSuffixCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error on these args carries any failure of the asynchronous update, since the
                ' synchronous path's exceptions cannot reach this handler.
                RaiseEvent UpdateSuffixCompleted(Me, New UpdateSuffixCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSuffix", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetSuffix(ByVal psSuffix As String) As stSuffix
            ' psSuffix is passed through as a plain string. Which stored field it is matched
            ' against is decided by the service, not here.
            Dim results() As Object = Me.Invoke("GetSuffix", New Object() {psSuffix})
            ' A single stSuffix comes back, unlike the list-all and delete calls, which return
            ' ReturnValue.
            Return CType(results(0),stSuffix)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetSuffixAsync(ByVal psSuffix As String)
            Me.GetSuffixAsync(psSuffix, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetSuffixAsync(ByVal psSuffix As String, ByVal userState As Object)
            If (Me.GetSuffixOperationCompleted Is Nothing) Then
                Me.GetSuffixOperationCompleted = AddressOf Me.OnGetSuffixOperationCompleted
            End If
            ' Only the lookup string and userState vary between calls. The callback and operation
            ' name stay fixed for this method.
            Me.InvokeAsync("GetSuffix", New Object() {psSuffix}, Me.GetSuffixOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSuffixOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSuffixCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised on the context captured when GetSuffixAsync was called, as arranged by
                ' InvokeAsync.
                RaiseEvent GetSuffixCompleted(Me, New GetSuffixCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSuffixListAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetSuffixListAll() As ReturnValue
            ' New Object(-1) {} has an upper bound of -1, which in Visual Basic means length 0.
            ' The request's wrapper element therefore goes out with no child parameters.
            Dim results() As Object = Me.Invoke("GetSuffixListAll", New Object(-1) {})
            ' The whole list arrives inside one ReturnValue. Its size depends only on the service,
            ' because the request sends no filter.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetSuffixListAllAsync()
            ' Forwards to the userState overload with Nothing, which is enough when one list-all
            ' request is pending at a time.
            Me.GetSuffixListAllAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetSuffixListAllAsync(ByVal userState As Object)
            If (Me.GetSuffixListAllOperationCompleted Is Nothing) Then
                Me.GetSuffixListAllOperationCompleted = AddressOf Me.OnGetSuffixListAllOperationCompleted
            End If
            ' Uses the same empty argument array as the synchronous call, so the only per-call
            ' value here is userState.
            Me.InvokeAsync("GetSuffixListAll", New Object(-1) {}, Me.GetSuffixListAllOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSuffixListAllOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSuffixListAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The list carried in these args is the one the service returned for this request,
                ' matched to it by UserState.
                RaiseEvent GetSuffixListAllCompleted(Me, New GetSuffixListAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteSuffix", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function DeleteSuffix(ByVal psGUID As String) As ReturnValue
            ' The record is named by a GUID string, and no format check happens on the client, so
            ' a malformed value reaches the service as-is.
            Dim results() As Object = Me.Invoke("DeleteSuffix", New Object() {psGUID})
            ' The delete reports back through ReturnValue rather than returning the removed
            ' stSuffix.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DeleteSuffixAsync(ByVal psGUID As String)
            ' Passes Nothing as user state, so concurrent deletes started this way cannot be
            ' matched to their completions.
            Me.DeleteSuffixAsync(psGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteSuffixAsync(ByVal psGUID As String, ByVal userState As Object)
            If (Me.DeleteSuffixOperationCompleted Is Nothing) Then
                Me.DeleteSuffixOperationCompleted = AddressOf Me.OnDeleteSuffixOperationCompleted
            End If
            ' The GUID is the only request element. Its position in this array binds it to psGUID.
            Me.InvokeAsync("DeleteSuffix", New Object() {psGUID}, Me.DeleteSuffixOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteSuffixOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteSuffixCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' When Cancelled is true, the handler learns only that this delete was cancelled,
                ' together with its UserState.
                RaiseEvent DeleteSuffixCompleted(Me, New DeleteSuffixCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertPrefix", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function InsertPrefix(ByVal psPrefixData As stPrefix) As stPrefix
            ' The string given to Invoke must equal this method's own name, because the base class
            ' finds the SOAP attribute by that name. Renaming the method without changing this
            ' string makes the call fail.
            Dim results() As Object = Me.Invoke("InsertPrefix", New Object() {psPrefixData})
            ' The returned stPrefix is a separate deserialized object, and psPrefixData stays as
            ' the caller left it.
            Return CType(results(0),stPrefix)
        End Function
        
        '''<remarks/>
        Public Overloads Sub InsertPrefixAsync(ByVal psPrefixData As stPrefix)
            ' Defaults userState to Nothing, in the same way as the suffix overloads.
            Me.InsertPrefixAsync(psPrefixData, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub InsertPrefixAsync(ByVal psPrefixData As stPrefix, ByVal userState As Object)
            If (Me.InsertPrefixOperationCompleted Is Nothing) Then
                Me.InsertPrefixOperationCompleted = AddressOf Me.OnInsertPrefixOperationCompleted
            End If
            ' Serialization of stPrefix follows the same public-member rule as stSuffix, so only
            ' public read/write members are sent.
            Me.InvokeAsync("InsertPrefix", New Object() {psPrefixData}, Me.InsertPrefixOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertPrefixOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertPrefixCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised only when a handler is attached; otherwise the inserted prefix returned
                ' by the service is discarded.
                RaiseEvent InsertPrefixCompleted(Me, New InsertPrefixCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdatePrefix", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function UpdatePrefix(ByVal psPrefixData As stPrefix) As stPrefix
            ' Same wire shape as InsertPrefix. The operation name and SOAPAction are what make the
            ' service treat it as an update.
            Dim results() As Object = Me.Invoke("UpdatePrefix", New Object() {psPrefixData})
            ' CType here narrows the Object in slot 0 to stPrefix.
            Return CType(results(0),stPrefix)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdatePrefixAsync(ByVal psPrefixData As stPrefix)
            Me.UpdatePrefixAsync(psPrefixData, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdatePrefixAsync(ByVal psPrefixData As stPrefix, ByVal userState As Object)
            If (Me.UpdatePrefixOperationCompleted Is Nothing) Then
                Me.UpdatePrefixOperationCompleted = AddressOf Me.OnUpdatePrefixOperationCompleted
            End If
            ' The update and insert prefix calls keep separate callback fields, so their
            ' completions never cross.
            Me.InvokeAsync("UpdatePrefix", New Object() {psPrefixData}, Me.UpdatePrefixOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdatePrefixOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdatePrefixCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The args object copies the four completion values. Later reuse of the client's
                ' callback field does not change what this handler received.
                RaiseEvent UpdatePrefixCompleted(Me, New UpdatePrefixCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPrefix", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetPrefix(ByVal psPrefix As String) As stPrefix
            ' The prefix lookup string goes out unchanged. Matching rules, including case, are
            ' decided by the service.
            Dim results() As Object = Me.Invoke("GetPrefix", New Object() {psPrefix})
            ' A single stPrefix is returned, in the same way that GetSuffix returns one stSuffix.
            Return CType(results(0),stPrefix)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetPrefixAsync(ByVal psPrefix As String)
            Me.GetPrefixAsync(psPrefix, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetPrefixAsync(ByVal psPrefix As String, ByVal userState As Object)
            If (Me.GetPrefixOperationCompleted Is Nothing) Then
                Me.GetPrefixOperationCompleted = AddressOf Me.OnGetPrefixOperationCompleted
            End If
            ' Each call posts to the context current at this line, so calls started from different
            ' threads complete on their own contexts.
            Me.InvokeAsync("GetPrefix", New Object() {psPrefix}, Me.GetPrefixOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPrefixOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPrefixCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPrefixCompleted(Me, New GetPrefixCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPrefixListAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetPrefixListAll() As ReturnValue
            ' The length-0 argument array means the request carries only the empty wrapper
            ' element.
            Dim results() As Object = Me.Invoke("GetPrefixListAll", New Object(-1) {})
            ' The full prefix list comes back inside one ReturnValue.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetPrefixListAllAsync()
            Me.GetPrefixListAllAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetPrefixListAllAsync(ByVal userState As Object)
            If (Me.GetPrefixListAllOperationCompleted Is Nothing) Then
                Me.GetPrefixListAllOperationCompleted = AddressOf Me.OnGetPrefixListAllOperationCompleted
            End If
            ' Only userState distinguishes overlapping list-all prefix requests, since the
            ' argument array is always empty.
            Me.InvokeAsync("GetPrefixListAll", New Object(-1) {}, Me.GetPrefixListAllOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPrefixListAllOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPrefixListAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers must read the list from these args; nothing is cached on the client
                ' between calls.
                RaiseEvent GetPrefixListAllCompleted(Me, New GetPrefixListAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeletePrefix", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function DeletePrefix(ByVal psGUID As String) As ReturnValue
            ' Takes a GUID string, as DeleteSuffix does. No client-side validation is applied.
            Dim results() As Object = Me.Invoke("DeletePrefix", New Object() {psGUID})
            ' The result is a ReturnValue status rather than the removed stPrefix.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DeletePrefixAsync(ByVal psGUID As String)
            Me.DeletePrefixAsync(psGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeletePrefixAsync(ByVal psGUID As String, ByVal userState As Object)
            If (Me.DeletePrefixOperationCompleted Is Nothing) Then
                Me.DeletePrefixOperationCompleted = AddressOf Me.OnDeletePrefixOperationCompleted
            End If
            ' The delete starts immediately, and completion is reported only through
            ' DeletePrefixCompleted.
            Me.InvokeAsync("DeletePrefix", New Object() {psGUID}, Me.DeletePrefixOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeletePrefixOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeletePrefixCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error is set here instead of being thrown, because the failure occurred off the
                ' calling thread.
                RaiseEvent DeletePrefixCompleted(Me, New DeletePrefixCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertAddressType", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function InsertAddressType(ByVal psAddressTypeData As stAddressType) As stAddressType
            ' stAddressType is serialized by its public read/write members, so any other state on
            ' the object stays on the client.
            Dim results() As Object = Me.Invoke("InsertAddressType", New Object() {psAddressTypeData})
            ' The service's reply is returned as a new stAddressType, separate from
            ' psAddressTypeData.
            Return CType(results(0),stAddressType)
        End Function
        
        '''<remarks/>
        Public Overloads Sub InsertAddressTypeAsync(ByVal psAddressTypeData As stAddressType)
            ' Passes a Nothing user state, which suits a single pending insert.
            Me.InsertAddressTypeAsync(psAddressTypeData, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub InsertAddressTypeAsync(ByVal psAddressTypeData As stAddressType, ByVal userState As Object)
            If (Me.InsertAddressTypeOperationCompleted Is Nothing) Then
                Me.InsertAddressTypeOperationCompleted = AddressOf Me.OnInsertAddressTypeOperationCompleted
            End If
            ' The callback stored just above is the one the base class invokes when this exchange
            ' finishes or fails.
            Me.InvokeAsync("InsertAddressType", New Object() {psAddressTypeData}, Me.InsertAddressTypeOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertAddressTypeOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertAddressTypeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' With no subscriber, neither the inserted address type nor any error from the
                ' call is surfaced.
                RaiseEvent InsertAddressTypeCompleted(Me, New InsertAddressTypeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateAddressType", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function UpdateAddressType(ByVal psAddressTypeData As stAddressType) As stAddressType
            ' Uses the same stAddressType payload as InsertAddressType. Only the operation name
            ' and SOAPAction decide that this is an update.
            Dim results() As Object = Me.Invoke("UpdateAddressType", New Object() {psAddressTypeData})
            ' The updated record is read from the response, not from the argument.
            Return CType(results(0),stAddressType)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateAddressTypeAsync(ByVal psAddressTypeData As stAddressType)
            Me.UpdateAddressTypeAsync(psAddressTypeData, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateAddressTypeAsync(ByVal psAddressTypeData As stAddressType, ByVal userState As Object)
            If (Me.UpdateAddressTypeOperationCompleted Is Nothing) Then
                Me.UpdateAddressTypeOperationCompleted = AddressOf Me.OnUpdateAddressTypeOperationCompleted
            End If
            ' Several overlapping updates share this one callback field and are told apart only by
            ' their user states.
            Me.InvokeAsync("UpdateAddressType", New Object() {psAddressTypeData}, Me.UpdateAddressTypeOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateAddressTypeOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateAddressTypeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' UpdateAddressTypeCompletedEventArgs wraps the generic completion data so
                ' handlers receive an operation-specific type.
                RaiseEvent UpdateAddressTypeCompleted(Me, New UpdateAddressTypeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetAddressType", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetAddressType(ByVal psAddressType As String) As stAddressType
            ' The address-type key is sent as a plain string. How it is matched is up to the
            ' service.
            Dim results() As Object = Me.Invoke("GetAddressType", New Object() {psAddressType})
            ' Returns a single stAddressType, unlike the list-all and delete calls, which return
            ' ReturnValue.
            Return CType(results(0),stAddressType)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetAddressTypeAsync(ByVal psAddressType As String)
            Me.GetAddressTypeAsync(psAddressType, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetAddressTypeAsync(ByVal psAddressType As String, ByVal userState As Object)
            If (Me.GetAddressTypeOperationCompleted Is Nothing) Then
                Me.GetAddressTypeOperationCompleted = AddressOf Me.OnGetAddressTypeOperationCompleted
            End If
            ' Only the lookup string and userState vary per call; the operation name and callback
            ' stay fixed.
            Me.InvokeAsync("GetAddressType", New Object() {psAddressType}, Me.GetAddressTypeOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAddressTypeOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAddressTypeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised on the context captured at GetAddressTypeAsync, so UI handlers can touch
                ' controls directly.
                RaiseEvent GetAddressTypeCompleted(Me, New GetAddressTypeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetAddressTypeListAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetAddressTypeListAll() As ReturnValue
            ' The zero-length argument array, from an upper bound of -1, sends a request with no
            ' parameters.
            Dim results() As Object = Me.Invoke("GetAddressTypeListAll", New Object(-1) {})
            ' The complete address-type list is returned inside one ReturnValue.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetAddressTypeListAllAsync()
            Me.GetAddressTypeListAllAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetAddressTypeListAllAsync(ByVal userState As Object)
            If (Me.GetAddressTypeListAllOperationCompleted Is Nothing) Then
                Me.GetAddressTypeListAllOperationCompleted = AddressOf Me.OnGetAddressTypeListAllOperationCompleted
            End If
            ' Mirrors the synchronous call's empty argument array; userState is the only value
            ' that distinguishes requests.
            Me.InvokeAsync("GetAddressTypeListAll", New Object(-1) {}, Me.GetAddressTypeListAllOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAddressTypeListAllOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAddressTypeListAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Carries the list-all outcome to subscribers. Without a subscriber, the list is
                ' dropped.
                RaiseEvent GetAddressTypeListAllCompleted(Me, New GetAddressTypeListAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteAddressType", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function DeleteAddressType(ByVal psGUID As String) As ReturnValue
            ' The address type to delete is identified by a GUID string, which is passed through
            ' unchecked.
            Dim results() As Object = Me.Invoke("DeleteAddressType", New Object() {psGUID})
            ' The delete's outcome is reported as a ReturnValue.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DeleteAddressTypeAsync(ByVal psGUID As String)
            ' Defaults userState to Nothing, following the same pattern as every other
            ' one-argument Async overload in this class.
            Me.DeleteAddressTypeAsync(psGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteAddressTypeAsync(ByVal psGUID As String, ByVal userState As Object)
            If (Me.DeleteAddressTypeOperationCompleted Is Nothing) Then
                Me.DeleteAddressTypeOperationCompleted = AddressOf Me.OnDeleteAddressTypeOperationCompleted
            End If
            ' This is the last operation in the class, and it follows the same
            ' callback-then-InvokeAsync order: the field must be set before InvokeAsync so the
            ' completion has a handler to run.
            Me.InvokeAsync("DeleteAddressType", New Object() {psGUID}, Me.DeleteAddressTypeOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteAddressTypeOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteAddressTypeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Copies Results, Error, Cancelled and UserState into the operation-specific args
                ' before raising the event, as every other handler in this class does.
                RaiseEvent DeleteAddressTypeCompleted(Me, New DeleteAddressTypeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
