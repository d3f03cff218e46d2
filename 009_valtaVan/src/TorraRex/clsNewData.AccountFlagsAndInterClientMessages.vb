' Client-side proxy calls for a SOAP web service that handles customer-to-location cross
' references, account flags, messages between clients, and links between customers and to-do
' items. Each operation follows one pattern: a Function that blocks on Invoke and casts the first
' result, a one-argument Async overload that forwards a Nothing userState, a two-argument Async
' overload that caches a callback delegate and starts InvokeAsync, and a private handler that
' raises an event for that operation. The string passed to Invoke or InvokeAsync must equal the
' name of the attributed synchronous Function, because the base class looks up the SOAP metadata
' by that name. Option Strict Off lets narrowing conversions compile in this file, but the casts
' shown here are explicit CType calls.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols

Namespace TorraRex
Partial Public Class clsNewData
    Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
    
    ''' <summary>
    ''' Receives the completion of the asynchronous GetXREF_CustomerPrimaryToLocationListAll call.
    ''' The base class passes an InvokeCompletedEventArgs typed as Object, which matches the
    ''' SendOrPostCallback signature.
    ''' </summary>
    Private Sub OnGetXREF_CustomerPrimaryToLocationListAllOperationCompleted(ByVal arg As Object)
        ' GetXREF_CustomerPrimaryToLocationListAllCompletedEvent is the hidden delegate field that
        ' VB generates for the event. It is Nothing when no handler is attached, and then the
        ' response, including any Error, is dropped without notice.
        If (Not (Me.GetXREF_CustomerPrimaryToLocationListAllCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Results, Error, Cancelled and UserState are copied across unchanged. A server fault
            ' therefore reaches the handler in Error instead of being thrown, and UserState lets
            ' the handler match this event to the call that started it.
            RaiseEvent GetXREF_CustomerPrimaryToLocationListAllCompleted(Me, New GetXREF_CustomerPrimaryToLocationListAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetXREF_CustomerPrimaryToLocationListAllForPrimary", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetXREF_CustomerPrimaryToLocationListAllForPrimary(ByVal psCustGUID As String) As ReturnValue
        ' Blocks the calling thread until the SOAP response arrives or the inherited Timeout runs
        ' out, in which case a WebException is thrown. Because the binding is Wrapped, the
        ' argument goes inside a request element named after the method, as a child element named
        ' psCustGUID. Renaming the parameter changes the XML the server receives.
        Dim results() As Object = Me.Invoke("GetXREF_CustomerPrimaryToLocationListAllForPrimary", New Object() {psCustGUID})
        ' Invoke returns one array slot for the return value and one for each out parameter. This
        ' method has no out parameters, so index 0 holds the ReturnValue.
        Return CType(results(0),ReturnValue)
    End Function
    
    '''<remarks/>
    Public Overloads Sub GetXREF_CustomerPrimaryToLocationListAllForPrimaryAsync(ByVal psCustGUID As String)
        ' Forwards with a Nothing userState. A caller that needs to tell overlapping calls apart
        ' in the completed event, or to name a call in CancelAsync, should use the two-argument
        ' overload instead.
        Me.GetXREF_CustomerPrimaryToLocationListAllForPrimaryAsync(psCustGUID, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub GetXREF_CustomerPrimaryToLocationListAllForPrimaryAsync(ByVal psCustGUID As String, ByVal userState As Object)
        ' The callback delegate is created on first use and kept in a field. Later calls reuse
        ' that delegate instead of allocating a new one for each request.
        If (Me.GetXREF_CustomerPrimaryToLocationListAllForPrimaryOperationCompleted Is Nothing) Then
            ' AddressOf binds the delegate to this instance's private handler, which turns the
            ' base-class completion into the public event.
            Me.GetXREF_CustomerPrimaryToLocationListAllForPrimaryOperationCompleted = AddressOf Me.OnGetXREF_CustomerPrimaryToLocationListAllForPrimaryOperationCompleted
        End If
        ' Returns at once while the request runs in the background. The base class posts the
        ' callback through the synchronization context captured at this call, so in a forms
        ' application the event fires on the thread that started the call.
        Me.InvokeAsync("GetXREF_CustomerPrimaryToLocationListAllForPrimary", New Object() {psCustGUID}, Me.GetXREF_CustomerPrimaryToLocationListAllForPrimaryOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Handles the completion of the ForPrimary variant. Because the event field is checked only
    ''' when the response is processed, a handler attached after the call starts still receives the
    ''' result.
    ''' </summary>
    Private Sub OnGetXREF_CustomerPrimaryToLocationListAllForPrimaryOperationCompleted(ByVal arg As Object)
        If (Not (Me.GetXREF_CustomerPrimaryToLocationListAllForPrimaryCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The event-args type belongs to this operation alone and is built from the same four
            ' values the base class supplied.
            RaiseEvent GetXREF_CustomerPrimaryToLocationListAllForPrimaryCompleted(Me, New GetXREF_CustomerPrimaryToLocationListAllForPrimaryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteXREF_CustomerPrimaryToLocation", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function DeleteXREF_CustomerPrimaryToLocation(ByVal psGUID As String) As ReturnValue
        ' Sends one identifier string as the psGUID element. Only a SOAP fault or a transport
        ' failure raises an exception here; any outcome the server reports inside the ReturnValue
        ' must be checked by the caller.
        Dim results() As Object = Me.Invoke("DeleteXREF_CustomerPrimaryToLocation", New Object() {psGUID})
        ' CType throws InvalidCastException if slot 0 holds some other type. An empty result
        ' converts without error.
        Return CType(results(0),ReturnValue)
    End Function
    
    '''<remarks/>
    Public Overloads Sub DeleteXREF_CustomerPrimaryToLocationAsync(ByVal psGUID As String)
        ' Convenience overload with no caller state. Delete completions started through it cannot
        ' be told apart by UserState.
        Me.DeleteXREF_CustomerPrimaryToLocationAsync(psGUID, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub DeleteXREF_CustomerPrimaryToLocationAsync(ByVal psGUID As String, ByVal userState As Object)
        ' Each operation keeps its own cached delegate, so delete completions go only to
        ' OnDeleteXREF_CustomerPrimaryToLocationOperationCompleted, even while other operations
        ' are pending on the same proxy.
        If (Me.DeleteXREF_CustomerPrimaryToLocationOperationCompleted Is Nothing) Then
            Me.DeleteXREF_CustomerPrimaryToLocationOperationCompleted = AddressOf Me.OnDeleteXREF_CustomerPrimaryToLocationOperationCompleted
        End If
        ' The argument is boxed into a one-element Object array in the same order as the
        ' synchronous Function's parameters. The base class serializes the values by position.
        Me.InvokeAsync("DeleteXREF_CustomerPrimaryToLocation", New Object() {psGUID}, Me.DeleteXREF_CustomerPrimaryToLocationOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Completion handler for the cross-reference delete. It turns the base-class callback into
    ''' DeleteXREF_CustomerPrimaryToLocationCompleted.
    ''' </summary>
    Private Sub OnDeleteXREF_CustomerPrimaryToLocationOperationCompleted(ByVal arg As Object)
        If (Not (Me.DeleteXREF_CustomerPrimaryToLocationCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Cancelled is true only when the call was cancelled through the base class. Handlers
            ' should check Error and Cancelled before reading results.
            RaiseEvent DeleteXREF_CustomerPrimaryToLocationCompleted(Me, New DeleteXREF_CustomerPrimaryToLocationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertAccountFlag", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function InsertAccountFlag(ByVal psAccontFlagData As stAccountFlags) As stAccountFlags
        ' The whole stAccountFlags object is serialized to XML and sent. The request element takes
        ' the parameter's name as spelled here, psAccontFlagData, so that name must match what the
        ' service expects.
        Dim results() As Object = Me.Invoke("InsertAccountFlag", New Object() {psAccontFlagData})
        ' The returned value is a separate object deserialized from the response, not the argument
        ' that was passed in. Values set by the server are visible only in this return value.
        Return CType(results(0),stAccountFlags)
    End Function
    
    '''<remarks/>
    Public Overloads Sub InsertAccountFlagAsync(ByVal psAccontFlagData As stAccountFlags)
        ' Forwards the flag data with a Nothing userState.
        Me.InsertAccountFlagAsync(psAccontFlagData, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub InsertAccountFlagAsync(ByVal psAccontFlagData As stAccountFlags, ByVal userState As Object)
        ' The cached delegate is created only on the first asynchronous insert made on this proxy
        ' instance.
        If (Me.InsertAccountFlagOperationCompleted Is Nothing) Then
            Me.InsertAccountFlagOperationCompleted = AddressOf Me.OnInsertAccountFlagOperationCompleted
        End If
        ' The stAccountFlags argument is serialized when the request is built. Changing the
        ' caller's object after this call returns may or may not affect what is sent, so it should
        ' be left alone until the completed event.
        Me.InvokeAsync("InsertAccountFlag", New Object() {psAccontFlagData}, Me.InsertAccountFlagOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Handler that turns the insert completion into InsertAccountFlagCompleted.
    ''' </summary>
    Private Sub OnInsertAccountFlagOperationCompleted(ByVal arg As Object)
        If (Not (Me.InsertAccountFlagCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The inserted record from the server travels inside Results. On failure, Error is set
            ' instead.
            RaiseEvent InsertAccountFlagCompleted(Me, New InsertAccountFlagCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateAccountFlag", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function UpdateAccountFlag(ByVal psAccountFlagData As stAccountFlags) As stAccountFlags
        ' Same shape as the insert, but the parameter here is spelled psAccountFlagData. Each
        ' method's element name comes from its own parameter, so the two spellings are separate
        ' contracts.
        Dim results() As Object = Me.Invoke("UpdateAccountFlag", New Object() {psAccountFlagData})
        ' Returns the server's copy of the updated flag, deserialized as a new object.
        Return CType(results(0),stAccountFlags)
    End Function
    
    '''<remarks/>
    Public Overloads Sub UpdateAccountFlagAsync(ByVal psAccountFlagData As stAccountFlags)
        ' Forwards with no caller state.
        Me.UpdateAccountFlagAsync(psAccountFlagData, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub UpdateAccountFlagAsync(ByVal psAccountFlagData As stAccountFlags, ByVal userState As Object)
        ' Lazily creates the update callback. Insert and update completions therefore never share
        ' a handler.
        If (Me.UpdateAccountFlagOperationCompleted Is Nothing) Then
            Me.UpdateAccountFlagOperationCompleted = AddressOf Me.OnUpdateAccountFlagOperationCompleted
        End If
        ' Starts the update in the background with the flag data as the only array element.
        Me.InvokeAsync("UpdateAccountFlag", New Object() {psAccountFlagData}, Me.UpdateAccountFlagOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Raises UpdateAccountFlagCompleted only when at least one handler is attached.
    ''' </summary>
    Private Sub OnUpdateAccountFlagOperationCompleted(ByVal arg As Object)
        If (Not (Me.UpdateAccountFlagCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The server's copy of the updated flag sits in Results. Error and Cancelled tell
            ' whether it can be used.
            RaiseEvent UpdateAccountFlagCompleted(Me, New UpdateAccountFlagCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetAccountFlag", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetAccountFlag(ByVal psAccountFlagGUID As String) As stAccountFlags
        ' Looks up one account flag by its identifier string, sent as the psAccountFlagGUID
        ' element, and returns it as stAccountFlags.
        Dim results() As Object = Me.Invoke("GetAccountFlag", New Object() {psAccountFlagGUID})
        ' A response carrying no flag still converts without an exception, so callers should test
        ' the result before using its members.
        Return CType(results(0),stAccountFlags)
    End Function
    
    '''<remarks/>
    Public Overloads Sub GetAccountFlagAsync(ByVal psAccountFlagGUID As String)
        ' Forwards the identifier with a Nothing userState.
        Me.GetAccountFlagAsync(psAccountFlagGUID, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub GetAccountFlagAsync(ByVal psAccountFlagGUID As String, ByVal userState As Object)
        ' Caches the delegate for single-flag lookups.
        If (Me.GetAccountFlagOperationCompleted Is Nothing) Then
            Me.GetAccountFlagOperationCompleted = AddressOf Me.OnGetAccountFlagOperationCompleted
        End If
        ' The identifier is sent as a one-element argument array.
        Me.InvokeAsync("GetAccountFlag", New Object() {psAccountFlagGUID}, Me.GetAccountFlagOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Handler for the single-flag lookup completion.
    ''' </summary>
    Private Sub OnGetAccountFlagOperationCompleted(ByVal arg As Object)
        If (Not (Me.GetAccountFlagCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The looked-up flag arrives in Results, wrapped in GetAccountFlagCompletedEventArgs.
            RaiseEvent GetAccountFlagCompleted(Me, New GetAccountFlagCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetAccountFlagAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetAccountFlagAll() As ReturnValue
        ' New Object(-1) {} has an upper bound of -1 and therefore zero elements, which matches a
        ' web method with no parameters. The request body carries only the wrapper element, with
        ' no children.
        Dim results() As Object = Me.Invoke("GetAccountFlagAll", New Object(-1) {})
        ' The full list comes back inside a ReturnValue, not as a typed array.
        Return CType(results(0),ReturnValue)
    End Function
    
    '''<remarks/>
    Public Overloads Sub GetAccountFlagAllAsync()
        ' The only argument is the Nothing userState, because the operation itself takes no
        ' parameters.
        Me.GetAccountFlagAllAsync(Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub GetAccountFlagAllAsync(ByVal userState As Object)
        ' Caches the callback for the parameterless list call.
        If (Me.GetAccountFlagAllOperationCompleted Is Nothing) Then
            Me.GetAccountFlagAllOperationCompleted = AddressOf Me.OnGetAccountFlagAllOperationCompleted
        End If
        ' Uses the same empty argument array as the synchronous path. Passing any element would
        ' not match the method's empty parameter list.
        Me.InvokeAsync("GetAccountFlagAll", New Object(-1) {}, Me.GetAccountFlagAllOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Handler that turns the list-all completion into GetAccountFlagAllCompleted.
    ''' </summary>
    Private Sub OnGetAccountFlagAllOperationCompleted(ByVal arg As Object)
        If (Not (Me.GetAccountFlagAllCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetAccountFlagAllCompleted(Me, New GetAccountFlagAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetAccountFlagAllForAccount", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetAccountFlagAllForAccount(ByVal psCustGUID As String) As ReturnValue
        ' Like GetAccountFlagAll, but narrowed to one account by the customer identifier sent as
        ' psCustGUID.
        Dim results() As Object = Me.Invoke("GetAccountFlagAllForAccount", New Object() {psCustGUID})
        ' Index 0 holds the ReturnValue that wraps the flags for that account.
        Return CType(results(0),ReturnValue)
    End Function
    
    '''<remarks/>
    Public Overloads Sub GetAccountFlagAllForAccountAsync(ByVal psCustGUID As String)
        ' Forwards the customer identifier with no caller state.
        Me.GetAccountFlagAllForAccountAsync(psCustGUID, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub GetAccountFlagAllForAccountAsync(ByVal psCustGUID As String, ByVal userState As Object)
        ' This operation has its own cached delegate, separate from the unfiltered list.
        If (Me.GetAccountFlagAllForAccountOperationCompleted Is Nothing) Then
            Me.GetAccountFlagAllForAccountOperationCompleted = AddressOf Me.OnGetAccountFlagAllForAccountOperationCompleted
        End If
        ' Starts the per-account lookup with the identifier as the only argument.
        Me.InvokeAsync("GetAccountFlagAllForAccount", New Object() {psCustGUID}, Me.GetAccountFlagAllForAccountOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Handler for the per-account flag list completion.
    ''' </summary>
    Private Sub OnGetAccountFlagAllForAccountOperationCompleted(ByVal arg As Object)
        If (Not (Me.GetAccountFlagAllForAccountCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetAccountFlagAllForAccountCompleted(Me, New GetAccountFlagAllForAccountCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteAccountFlag", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function DeleteAccountFlag(ByVal psGUID As String) As ReturnValue
        ' Deletes an account flag by identifier. The result is a ReturnValue, so the caller must
        ' inspect it to learn whether the delete took effect.
        Dim results() As Object = Me.Invoke("DeleteAccountFlag", New Object() {psGUID})
        ' Returns whatever ReturnValue the server sent back.
        Return CType(results(0),ReturnValue)
    End Function
    
    '''<remarks/>
    Public Overloads Sub DeleteAccountFlagAsync(ByVal psGUID As String)
        ' Forwards the identifier with a Nothing userState.
        Me.DeleteAccountFlagAsync(psGUID, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub DeleteAccountFlagAsync(ByVal psGUID As String, ByVal userState As Object)
        ' Caches the delegate for asynchronous flag deletes.
        If (Me.DeleteAccountFlagOperationCompleted Is Nothing) Then
            Me.DeleteAccountFlagOperationCompleted = AddressOf Me.OnDeleteAccountFlagOperationCompleted
        End If
        ' The identifier travels as the psGUID element, the same element name the cross-reference
        ' delete uses for its own operation.
        Me.InvokeAsync("DeleteAccountFlag", New Object() {psGUID}, Me.DeleteAccountFlagOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Handler for the flag-delete completion.
    ''' </summary>
    Private Sub OnDeleteAccountFlagOperationCompleted(ByVal arg As Object)
        If (Not (Me.DeleteAccountFlagCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent DeleteAccountFlagCompleted(Me, New DeleteAccountFlagCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertInterClientMessages", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function InsertInterClientMessages(ByVal psInterClientMessages As stInterClientMessages) As stInterClientMessages
        ' Sends a complete stInterClientMessages object. The reply is the server's copy of that
        ' object, deserialized as a new instance.
        Dim results() As Object = Me.Invoke("InsertInterClientMessages", New Object() {psInterClientMessages})
        ' Results slot 0 holds the stInterClientMessages returned by the service.
        Return CType(results(0),stInterClientMessages)
    End Function
    
    '''<remarks/>
    Public Overloads Sub InsertInterClientMessagesAsync(ByVal psInterClientMessages As stInterClientMessages)
        ' Forwards the message object with a Nothing userState.
        Me.InsertInterClientMessagesAsync(psInterClientMessages, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub InsertInterClientMessagesAsync(ByVal psInterClientMessages As stInterClientMessages, ByVal userState As Object)
        ' Lazily creates the callback for asynchronous message inserts.
        If (Me.InsertInterClientMessagesOperationCompleted Is Nothing) Then
            Me.InsertInterClientMessagesOperationCompleted = AddressOf Me.OnInsertInterClientMessagesOperationCompleted
        End If
        ' The message object is the only element in the argument array.
        Me.InvokeAsync("InsertInterClientMessages", New Object() {psInterClientMessages}, Me.InsertInterClientMessagesOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Handler that turns the message-insert completion into InsertInterClientMessagesCompleted.
    ''' </summary>
    Private Sub OnInsertInterClientMessagesOperationCompleted(ByVal arg As Object)
        If (Not (Me.InsertInterClientMessagesCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent InsertInterClientMessagesCompleted(Me, New InsertInterClientMessagesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateInterClientMessagesAsProcessed", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function UpdateInterClientMessagesAsProcessed(ByVal psInterClientMessages As stInterClientMessages) As stInterClientMessages
        ' Sends the whole message object even though the operation only marks it as processed. The
        ' server decides which fields it reads.
        Dim results() As Object = Me.Invoke("UpdateInterClientMessagesAsProcessed", New Object() {psInterClientMessages})
        ' Returns the message as the server sent it back after the update.
        Return CType(results(0),stInterClientMessages)
    End Function
    
    '''<remarks/>
    Public Overloads Sub UpdateInterClientMessagesAsProcessedAsync(ByVal psInterClientMessages As stInterClientMessages)
        ' Forwards the message with no caller state.
        Me.UpdateInterClientMessagesAsProcessedAsync(psInterClientMessages, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub UpdateInterClientMessagesAsProcessedAsync(ByVal psInterClientMessages As stInterClientMessages, ByVal userState As Object)
        ' Caches the delegate for the processed-marking call.
        If (Me.UpdateInterClientMessagesAsProcessedOperationCompleted Is Nothing) Then
            Me.UpdateInterClientMessagesAsProcessedOperationCompleted = AddressOf Me.OnUpdateInterClientMessagesAsProcessedOperationCompleted
        End If
        ' Starts the update in the background. Its completion is reported by
        ' UpdateInterClientMessagesAsProcessedCompleted.
        Me.InvokeAsync("UpdateInterClientMessagesAsProcessed", New Object() {psInterClientMessages}, Me.UpdateInterClientMessagesAsProcessedOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Handler for the processed-marking completion.
    ''' </summary>
    Private Sub OnUpdateInterClientMessagesAsProcessedOperationCompleted(ByVal arg As Object)
        If (Not (Me.UpdateInterClientMessagesAsProcessedCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent UpdateInterClientMessagesAsProcessedCompleted(Me, New UpdateInterClientMessagesAsProcessedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetInterClientMessagesByClient", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetInterClientMessagesByClient(ByVal psClientGUID As String) As ReturnValue
        ' Fetches the messages for one client identifier, sent as psClientGUID, wrapped in a
        ' ReturnValue.
        Dim results() As Object = Me.Invoke("GetInterClientMessagesByClient", New Object() {psClientGUID})
        Return CType(results(0),ReturnValue)
    End Function
    
    '''<remarks/>
    Public Overloads Sub GetInterClientMessagesByClientAsync(ByVal psClientGUID As String)
        ' Forwards the client identifier with a Nothing userState.
        Me.GetInterClientMessagesByClientAsync(psClientGUID, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub GetInterClientMessagesByClientAsync(ByVal psClientGUID As String, ByVal userState As Object)
        ' Caches the delegate for the per-client message lookup.
        If (Me.GetInterClientMessagesByClientOperationCompleted Is Nothing) Then
            Me.GetInterClientMessagesByClientOperationCompleted = AddressOf Me.OnGetInterClientMessagesByClientOperationCompleted
        End If
        ' The client identifier is the only element in the argument array.
        Me.InvokeAsync("GetInterClientMessagesByClient", New Object() {psClientGUID}, Me.GetInterClientMessagesByClientOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Handler that turns the message-lookup completion into
    ''' GetInterClientMessagesByClientCompleted.
    ''' </summary>
    Private Sub OnGetInterClientMessagesByClientOperationCompleted(ByVal arg As Object)
        If (Not (Me.GetInterClientMessagesByClientCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetInterClientMessagesByClientCompleted(Me, New GetInterClientMessagesByClientCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetToDoCustomerXRefData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetToDoCustomerXRefData(ByVal psGUID As String) As stXREF_CustomerToDo
        ' Returns one customer-to-to-do link record as stXREF_CustomerToDo, looked up by the
        ' psGUID identifier.
        Dim results() As Object = Me.Invoke("GetToDoCustomerXRefData", New Object() {psGUID})
        Return CType(results(0),stXREF_CustomerToDo)
    End Function
    
    '''<remarks/>
    Public Overloads Sub GetToDoCustomerXRefDataAsync(ByVal psGUID As String)
        ' Forwards the identifier with no caller state.
        Me.GetToDoCustomerXRefDataAsync(psGUID, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub GetToDoCustomerXRefDataAsync(ByVal psGUID As String, ByVal userState As Object)
        ' Caches the delegate for the single-link lookup.
        If (Me.GetToDoCustomerXRefDataOperationCompleted Is Nothing) Then
            Me.GetToDoCustomerXRefDataOperationCompleted = AddressOf Me.OnGetToDoCustomerXRefDataOperationCompleted
        End If
        Me.InvokeAsync("GetToDoCustomerXRefData", New Object() {psGUID}, Me.GetToDoCustomerXRefDataOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Handler for the single-link lookup completion.
    ''' </summary>
    Private Sub OnGetToDoCustomerXRefDataOperationCompleted(ByVal arg As Object)
        If (Not (Me.GetToDoCustomerXRefDataCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetToDoCustomerXRefDataCompleted(Me, New GetToDoCustomerXRefDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IsCustomerAttachedToToDoItem", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function IsCustomerAttachedToToDoItem(ByVal psGUID As String, ByVal psCustGUID As String) As ReturnValue
        ' Sends two strings in the order psGUID, psCustGUID. The array order must match the
        ' Function's parameter order because the base class maps values by position. For example,
        ' passing {psCustGUID, psGUID} would put the customer identifier in the psGUID element.
        Dim results() As Object = Me.Invoke("IsCustomerAttachedToToDoItem", New Object() {psGUID, psCustGUID})
        ' The answer comes back as a ReturnValue, not a Boolean, so the caller reads the yes or no
        ' from that object.
        Return CType(results(0),ReturnValue)
    End Function
    
    '''<remarks/>
    Public Overloads Sub IsCustomerAttachedToToDoItemAsync(ByVal psGUID As String, ByVal psCustGUID As String)
        ' Forwards both identifiers in their declared order, plus a Nothing userState.
        Me.IsCustomerAttachedToToDoItemAsync(psGUID, psCustGUID, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub IsCustomerAttachedToToDoItemAsync(ByVal psGUID As String, ByVal psCustGUID As String, ByVal userState As Object)
        ' Caches the delegate for the attachment check.
        If (Me.IsCustomerAttachedToToDoItemOperationCompleted Is Nothing) Then
            Me.IsCustomerAttachedToToDoItemOperationCompleted = AddressOf Me.OnIsCustomerAttachedToToDoItemOperationCompleted
        End If
        ' Uses the same two-element array, in the same order as the synchronous call.
        Me.InvokeAsync("IsCustomerAttachedToToDoItem", New Object() {psGUID, psCustGUID}, Me.IsCustomerAttachedToToDoItemOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Handler that turns the attachment-check completion into
    ''' IsCustomerAttachedToToDoItemCompleted.
    ''' </summary>
    Private Sub OnIsCustomerAttachedToToDoItemOperationCompleted(ByVal arg As Object)
        If (Not (Me.IsCustomerAttachedToToDoItemCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent IsCustomerAttachedToToDoItemCompleted(Me, New IsCustomerAttachedToToDoItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertToDoCustomerXRefData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function InsertToDoCustomerXRefData(ByVal psProject As stXREF_CustomerToDo) As stXREF_CustomerToDo
        ' The link record is sent under the element name psProject, taken from the parameter name,
        ' even though its type is stXREF_CustomerToDo. The server's copy of the record is
        ' returned.
        Dim results() As Object = Me.Invoke("InsertToDoCustomerXRefData", New Object() {psProject})
        Return CType(results(0),stXREF_CustomerToDo)
    End Function
    
    '''<remarks/>
    Public Overloads Sub InsertToDoCustomerXRefDataAsync(ByVal psProject As stXREF_CustomerToDo)
        ' Forwards the record with a Nothing userState.
        Me.InsertToDoCustomerXRefDataAsync(psProject, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub InsertToDoCustomerXRefDataAsync(ByVal psProject As stXREF_CustomerToDo, ByVal userState As Object)
        ' Caches the delegate for link inserts.
        If (Me.InsertToDoCustomerXRefDataOperationCompleted Is Nothing) Then
            Me.InsertToDoCustomerXRefDataOperationCompleted = AddressOf Me.OnInsertToDoCustomerXRefDataOperationCompleted
        End If
        ' The record is serialized as the only argument.
        Me.InvokeAsync("InsertToDoCustomerXRefData", New Object() {psProject}, Me.InsertToDoCustomerXRefDataOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Handler for the link-insert completion.
    ''' </summary>
    Private Sub OnInsertToDoCustomerXRefDataOperationCompleted(ByVal arg As Object)
        If (Not (Me.InsertToDoCustomerXRefDataCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent InsertToDoCustomerXRefDataCompleted(Me, New InsertToDoCustomerXRefDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EditToDoCustomerXRefData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function EditToDoCustomerXRefData(ByVal psProject As stXREF_CustomerToDo) As stXREF_CustomerToDo
        ' Same contract as the insert, including the psProject element name, but it calls the
        ' EditToDoCustomerXRefData web method.
        Dim results() As Object = Me.Invoke("EditToDoCustomerXRefData", New Object() {psProject})
        ' Returns the edited record as the server sent it back.
        Return CType(results(0),stXREF_CustomerToDo)
    End Function
    
    '''<remarks/>
    Public Overloads Sub EditToDoCustomerXRefDataAsync(ByVal psProject As stXREF_CustomerToDo)
        ' Forwards the record with no caller state.
        Me.EditToDoCustomerXRefDataAsync(psProject, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub EditToDoCustomerXRefDataAsync(ByVal psProject As stXREF_CustomerToDo, ByVal userState As Object)
        ' Caches the delegate for link edits, separate from the insert delegate.
        If (Me.EditToDoCustomerXRefDataOperationCompleted Is Nothing) Then
            Me.EditToDoCustomerXRefDataOperationCompleted = AddressOf Me.OnEditToDoCustomerXRefDataOperationCompleted
        End If
        ' Starts the edit in the background. Its completion is reported by
        ' EditToDoCustomerXRefDataCompleted.
        Me.InvokeAsync("EditToDoCustomerXRefData", New Object() {psProject}, Me.EditToDoCustomerXRefDataOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Handler for the link-edit completion.
    ''' </summary>
    Private Sub OnEditToDoCustomerXRefDataOperationCompleted(ByVal arg As Object)
        If (Not (Me.EditToDoCustomerXRefDataCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent EditToDoCustomerXRefDataCompleted(Me, New EditToDoCustomerXRefDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetToDoCustomerXRefDataByToDoItem", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetToDoCustomerXRefDataByToDoItem(ByVal psGUID As String) As ReturnValue
        ' Lists the customer links for one to-do item. The to-do identifier is sent as psGUID and
        ' the list is wrapped in a ReturnValue.
        Dim results() As Object = Me.Invoke("GetToDoCustomerXRefDataByToDoItem", New Object() {psGUID})
        ' Index 0 holds the ReturnValue, since this method has no out parameters.
        Return CType(results(0),ReturnValue)
    End Function
    
    '''<remarks/>
    Public Overloads Sub GetToDoCustomerXRefDataByToDoItemAsync(ByVal psGUID As String)
        ' Passes Nothing as userState, so the completed event carries no caller-supplied marker to
        ' match against.
        Me.GetToDoCustomerXRefDataByToDoItemAsync(psGUID, Nothing)
    End Sub
    
End Class

End Namespace
