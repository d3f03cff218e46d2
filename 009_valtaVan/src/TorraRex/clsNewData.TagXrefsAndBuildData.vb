' Wraps remote SOAP operations for tags, tag cross-references, build data and customer-to-location
' cross-references as methods on a SoapHttpClientProtocol client. Each operation follows the same
' pattern. A blocking function calls Invoke with the operation name and an argument array, then
' casts the first result element. Async overloads either forward a Nothing user state or lazily
' build a SendOrPostCallback and call InvokeAsync. A private completion handler then turns the
' InvokeCompletedEventArgs into an operation-specific event. The only state kept between calls is
' the per-operation callback delegate fields and the event subscriptions, so async callers must
' subscribe to the matching Completed event before the reply arrives.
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
        ''' Starts the DeleteTag operation without blocking the caller. The userState passed here
        ''' comes back unchanged in the completion event arguments, which is the only way a handler
        ''' can tell apart replies when several deletions are in flight at once.
        ''' </summary>
        Public Overloads Sub DeleteTagAsync(ByVal psGUID As String, ByVal userState As Object)
            ' The callback delegate is built on the first async call and reused afterwards, so
            ' every DeleteTag request shares one handler instance. Until some async call has been
            ' made, the field stays Nothing.
            If (Me.DeleteTagOperationCompleted Is Nothing) Then
                Me.DeleteTagOperationCompleted = AddressOf Me.OnDeleteTagOperationCompleted
            End If
            ' InvokeAsync returns at once and later runs the stored callback. The callback is
            ' posted through the synchronization context that was current when the call started,
            ' so in a UI application the event handlers run on the thread that issued the request.
            Me.InvokeAsync("DeleteTag", New Object() {psGUID}, Me.DeleteTagOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs once per finished asynchronous DeleteTag call, whether the call succeeded, raised a
        ''' SOAP fault, failed in transport or was cancelled.
        ''' </summary>
        Private Sub OnDeleteTagOperationCompleted(ByVal arg As Object)
            ' DeleteTagCompletedEvent is the backing field Visual Basic creates for the
            ' DeleteTagCompleted event, and it is Nothing while no handler is attached. In that
            ' case the reply, including any error it carries, is dropped without building event
            ' arguments.
            If (Not (Me.DeleteTagCompletedEvent) Is Nothing) Then
                ' InvokeAsync hands its callback an InvokeCompletedEventArgs typed as Object. This
                ' cast recovers it so the results array, error, cancellation flag and user state
                ' can be read.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Failures are not thrown at this point. A fault or transport error travels in the
                ' Error argument, so subscribers must check Error and Cancelled before touching
                ' the results.
                RaiseEvent DeleteTagCompleted(Me, New DeleteTagCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The attribute fixes the SOAPAction header and the request and response namespaces. It
        ''' also selects literal, wrapped document style, so the parameters are serialized as child
        ''' elements of one element named after the operation. These values must agree with the
        ''' service description, or the server will reject or misread the message.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertXREF_Tag", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertXREF_Tag(ByVal psXREF_Tags As stXREF_Tags) As stXREF_Tags
            ' Invoke blocks until the reply arrives. It throws on a SOAP fault (SoapException) or
            ' a transport failure (WebException) rather than returning an error value. The string
            ' is used to find this method and its SOAP attribute by reflection, so it must match
            ' the method name exactly.
            Dim results() As Object = Me.Invoke("InsertXREF_Tag", New Object() {psXREF_Tags})
            ' Index 0 holds the deserialized return value, and this operation has no out
            ' parameters to follow it. The result is a fresh object built from the response XML
            ' rather than the argument passed in, so values set by the service exist only on the
            ' returned instance.
            Return CType(results(0),stXREF_Tags)
        End Function
        
        Public Overloads Sub InsertXREF_TagAsync(ByVal psXREF_Tags As stXREF_Tags)
            ' Forwarding Nothing as the user state means that replies from several concurrent
            ' InsertXREF_Tag calls look identical in the completion event. Use the two-argument
            ' overload when they must be matched to their requests.
            Me.InsertXREF_TagAsync(psXREF_Tags, Nothing)
        End Sub
        
        Public Overloads Sub InsertXREF_TagAsync(ByVal psXREF_Tags As stXREF_Tags, ByVal userState As Object)
            ' The delegate is created lazily, exactly as for DeleteTag. It is shared by every
            ' InsertXREF_Tag async call on this client instance.
            If (Me.InsertXREF_TagOperationCompleted Is Nothing) Then
                Me.InsertXREF_TagOperationCompleted = AddressOf Me.OnInsertXREF_TagOperationCompleted
            End If
            ' The one-element array must keep the same order as this method's parameter list,
            ' because the serializer pairs array elements with parameters by position.
            Me.InvokeAsync("InsertXREF_Tag", New Object() {psXREF_Tags}, Me.InsertXREF_TagOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises InsertXREF_TagCompleted only when someone has subscribed. Otherwise the finished
        ''' call leaves no trace.
        ''' </summary>
        Private Sub OnInsertXREF_TagOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertXREF_TagCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Results array, Error, Cancelled flag and user state are copied into the
                ' operation-specific arguments. This gives handlers a typed event for this
                ' operation rather than the general-purpose InvokeCompletedEventArgs.
                RaiseEvent InsertXREF_TagCompleted(Me, New InsertXREF_TagCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateXREF_Tag", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateXREF_Tag(ByVal psXREF_Tags As stXREF_Tags) As stXREF_Tags
            ' The request and response types are the same as InsertXREF_Tag. Only the operation
            ' name, in this string and in the attribute, makes the service perform an update
            ' instead.
            Dim results() As Object = Me.Invoke("UpdateXREF_Tag", New Object() {psXREF_Tags})
            ' The returned stXREF_Tags is deserialized from the response. It can differ from the
            ' object that was sent, so callers that keep state should replace their copy with it.
            Return CType(results(0),stXREF_Tags)
        End Function
        
        Public Overloads Sub UpdateXREF_TagAsync(ByVal psXREF_Tags As stXREF_Tags)
            ' Two-step overload pair, as for the other operations. The shorter form exists so
            ' callers that do not need to correlate replies can omit the user state.
            Me.UpdateXREF_TagAsync(psXREF_Tags, Nothing)
        End Sub
        
        Public Overloads Sub UpdateXREF_TagAsync(ByVal psXREF_Tags As stXREF_Tags, ByVal userState As Object)
            If (Me.UpdateXREF_TagOperationCompleted Is Nothing) Then
                Me.UpdateXREF_TagOperationCompleted = AddressOf Me.OnUpdateXREF_TagOperationCompleted
            End If
            ' The same callback field is reused across calls. Starting a second UpdateXREF_Tag
            ' before the first finishes is allowed, and each completion raises its own event.
            Me.InvokeAsync("UpdateXREF_Tag", New Object() {psXREF_Tags}, Me.UpdateXREF_TagOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateXREF_TagOperationCompleted(ByVal arg As Object)
            ' Checks the event backing field so that no event arguments are allocated when no
            ' handler listens.
            If (Not (Me.UpdateXREF_TagCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateXREF_TagCompleted(Me, New UpdateXREF_TagCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetXREF_Tag", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetXREF_Tag(ByVal psTagGUID As String) As stXREF_Tags
            ' The tag key is sent as a plain string, and the client does not check its format. A
            ' malformed or empty value reaches the service unchanged, and the outcome depends on
            ' the server.
            Dim results() As Object = Me.Invoke("GetXREF_Tag", New Object() {psTagGUID})
            ' The cast to stXREF_Tags matches the declared return type, so it succeeds whenever
            ' the response could be deserialized. A response the serializer cannot read makes
            ' Invoke throw before this line runs.
            Return CType(results(0),stXREF_Tags)
        End Function
        
        Public Overloads Sub GetXREF_TagAsync(ByVal psTagGUID As String)
            Me.GetXREF_TagAsync(psTagGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetXREF_TagAsync(ByVal psTagGUID As String, ByVal userState As Object)
            If (Me.GetXREF_TagOperationCompleted Is Nothing) Then
                Me.GetXREF_TagOperationCompleted = AddressOf Me.OnGetXREF_TagOperationCompleted
            End If
            ' Same lazy-callback pattern as the other operations. The completion surfaces through
            ' GetXREF_TagCompleted along with the user state passed here.
            Me.InvokeAsync("GetXREF_Tag", New Object() {psTagGUID}, Me.GetXREF_TagOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetXREF_TagOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetXREF_TagCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers receive the fetched record inside the Results array carried by
                ' GetXREF_TagCompletedEventArgs, or receive an Error if the lookup failed.
                RaiseEvent GetXREF_TagCompleted(Me, New GetXREF_TagCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetXREF_TagAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetXREF_TagAll() As ReturnValue
            ' New Object(-1) {} declares an array with upper bound -1, meaning zero elements. The
            ' wrapped request element is therefore sent with no child parameters, matching this
            ' method's empty parameter list.
            Dim results() As Object = Me.Invoke("GetXREF_TagAll", New Object(-1) {})
            ' List-style operations return the ReturnValue wrapper instead of a typed record, so
            ' callers must unpack the rows or status from that wrapper.
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetXREF_TagAllAsync()
            Me.GetXREF_TagAllAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetXREF_TagAllAsync(ByVal userState As Object)
            If (Me.GetXREF_TagAllOperationCompleted Is Nothing) Then
                Me.GetXREF_TagAllOperationCompleted = AddressOf Me.OnGetXREF_TagAllOperationCompleted
            End If
            ' The empty argument array again matches the parameterless operation. Only the user
            ' state distinguishes one GetXREF_TagAll request from another.
            Me.InvokeAsync("GetXREF_TagAll", New Object(-1) {}, Me.GetXREF_TagAllOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetXREF_TagAllOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetXREF_TagAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raised event carries a ReturnValue in its Results array rather than an
                ' stXREF_Tags, mirroring the return type of the blocking call.
                RaiseEvent GetXREF_TagAllCompleted(Me, New GetXREF_TagAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteXREF_Tag", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteXREF_Tag(ByVal psGUID As String) As ReturnValue
            ' Deletion sends only the key string. The outcome comes back as a ReturnValue rather
            ' than the removed record.
            Dim results() As Object = Me.Invoke("DeleteXREF_Tag", New Object() {psGUID})
            ' A failed deletion reported as a SOAP fault throws from Invoke before this cast. Any
            ' status the service reports without a fault arrives inside the ReturnValue instead.
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub DeleteXREF_TagAsync(ByVal psGUID As String)
            Me.DeleteXREF_TagAsync(psGUID, Nothing)
        End Sub
        
        Public Overloads Sub DeleteXREF_TagAsync(ByVal psGUID As String, ByVal userState As Object)
            If (Me.DeleteXREF_TagOperationCompleted Is Nothing) Then
                Me.DeleteXREF_TagOperationCompleted = AddressOf Me.OnDeleteXREF_TagOperationCompleted
            End If
            ' Same asynchronous pattern. The completion handler repackages the result into
            ' DeleteXREF_TagCompletedEventArgs.
            Me.InvokeAsync("DeleteXREF_Tag", New Object() {psGUID}, Me.DeleteXREF_TagOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteXREF_TagOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteXREF_TagCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteXREF_TagCompleted(Me, New DeleteXREF_TagCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertBuildData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertBuildData(ByVal psBuildData As stBuildData) As stBuildData
            ' Sends one stBuildData as the only wrapped parameter and blocks for the reply,
            ' throwing on a fault or transport failure.
            Dim results() As Object = Me.Invoke("InsertBuildData", New Object() {psBuildData})
            ' As with the tag operations, the returned stBuildData is built from the response. It
            ' is the instance that reflects the server's view after the insert.
            Return CType(results(0),stBuildData)
        End Function
        
        Public Overloads Sub InsertBuildDataAsync(ByVal psBuildData As stBuildData)
            Me.InsertBuildDataAsync(psBuildData, Nothing)
        End Sub
        
        Public Overloads Sub InsertBuildDataAsync(ByVal psBuildData As stBuildData, ByVal userState As Object)
            ' The InsertBuildData callback delegate is created on first use and shared by later
            ' calls on this client.
            If (Me.InsertBuildDataOperationCompleted Is Nothing) Then
                Me.InsertBuildDataOperationCompleted = AddressOf Me.OnInsertBuildDataOperationCompleted
            End If
            Me.InvokeAsync("InsertBuildData", New Object() {psBuildData}, Me.InsertBuildDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertBuildDataOperationCompleted(ByVal arg As Object)
            ' With no subscriber attached, a finished InsertBuildData call, including any error,
            ' is silently ignored.
            If (Not (Me.InsertBuildDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertBuildDataCompleted(Me, New InsertBuildDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateBuildData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateBuildData(ByVal psBuildData As stBuildData) As stBuildData
            ' Same shape as InsertBuildData. The operation name alone selects the update action on
            ' the service.
            Dim results() As Object = Me.Invoke("UpdateBuildData", New Object() {psBuildData})
            Return CType(results(0),stBuildData)
        End Function
        
        Public Overloads Sub UpdateBuildDataAsync(ByVal psBuildData As stBuildData)
            Me.UpdateBuildDataAsync(psBuildData, Nothing)
        End Sub
        
        Public Overloads Sub UpdateBuildDataAsync(ByVal psBuildData As stBuildData, ByVal userState As Object)
            If (Me.UpdateBuildDataOperationCompleted Is Nothing) Then
                Me.UpdateBuildDataOperationCompleted = AddressOf Me.OnUpdateBuildDataOperationCompleted
            End If
            ' Runs without blocking. The reply is delivered later through UpdateBuildDataCompleted
            ' on the caller's synchronization context.
            Me.InvokeAsync("UpdateBuildData", New Object() {psBuildData}, Me.UpdateBuildDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateBuildDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateBuildDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateBuildDataCompleted(Me, New UpdateBuildDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetBuildData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetBuildData(ByVal psTagGUID As String) As stBuildData
            ' The single string is sent as the only parameter, and the reply is deserialized into
            ' one stBuildData.
            Dim results() As Object = Me.Invoke("GetBuildData", New Object() {psTagGUID})
            Return CType(results(0),stBuildData)
        End Function
        
        Public Overloads Sub GetBuildDataAsync(ByVal psTagGUID As String)
            Me.GetBuildDataAsync(psTagGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetBuildDataAsync(ByVal psTagGUID As String, ByVal userState As Object)
            If (Me.GetBuildDataOperationCompleted Is Nothing) Then
                Me.GetBuildDataOperationCompleted = AddressOf Me.OnGetBuildDataOperationCompleted
            End If
            ' The argument array order follows this method's parameter list. With one parameter,
            ' only the operation name and key travel.
            Me.InvokeAsync("GetBuildData", New Object() {psTagGUID}, Me.GetBuildDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetBuildDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetBuildDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the result, any error, the cancellation flag and the caller's user state
                ' on to GetBuildDataCompleted subscribers.
                RaiseEvent GetBuildDataCompleted(Me, New GetBuildDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetBuildDataAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetBuildDataAll() As ReturnValue
            ' Zero-element array for a parameterless operation, as in GetXREF_TagAll. The full
            ' result set comes back wrapped in ReturnValue.
            Dim results() As Object = Me.Invoke("GetBuildDataAll", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetBuildDataAllAsync()
            Me.GetBuildDataAllAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetBuildDataAllAsync(ByVal userState As Object)
            If (Me.GetBuildDataAllOperationCompleted Is Nothing) Then
                Me.GetBuildDataAllOperationCompleted = AddressOf Me.OnGetBuildDataAllOperationCompleted
            End If
            ' Async form of the parameterless list call. Only the user state varies between
            ' requests.
            Me.InvokeAsync("GetBuildDataAll", New Object(-1) {}, Me.GetBuildDataAllOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetBuildDataAllOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetBuildDataAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetBuildDataAllCompleted(Me, New GetBuildDataAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteBuildData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteBuildData(ByVal psGUID As String) As ReturnValue
            ' Sends the key and returns the service's ReturnValue wrapper. Faults surface as
            ' exceptions from Invoke, not inside the returned value.
            Dim results() As Object = Me.Invoke("DeleteBuildData", New Object() {psGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub DeleteBuildDataAsync(ByVal psGUID As String)
            Me.DeleteBuildDataAsync(psGUID, Nothing)
        End Sub
        
        Public Overloads Sub DeleteBuildDataAsync(ByVal psGUID As String, ByVal userState As Object)
            If (Me.DeleteBuildDataOperationCompleted Is Nothing) Then
                Me.DeleteBuildDataOperationCompleted = AddressOf Me.OnDeleteBuildDataOperationCompleted
            End If
            ' Same lazy delegate and InvokeAsync pattern. The completion is reported through
            ' DeleteBuildDataCompleted.
            Me.InvokeAsync("DeleteBuildData", New Object() {psGUID}, Me.DeleteBuildDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteBuildDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteBuildDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteBuildDataCompleted(Me, New DeleteBuildDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetBuildDataProductEntity", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetBuildDataProductEntity(ByVal psProductGroup As String, ByVal psProductCycle As String) As ReturnValue
            ' Two strings are sent, group first and cycle second. The serializer pairs them with
            ' this method's parameters by position, so swapping the array order would send each
            ' value under the other parameter's element name.
            Dim results() As Object = Me.Invoke("GetBuildDataProductEntity", New Object() {psProductGroup, psProductCycle})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetBuildDataProductEntityAsync(ByVal psProductGroup As String, ByVal psProductCycle As String)
            ' Forwards both filter values together with a Nothing user state to the three-argument
            ' overload.
            Me.GetBuildDataProductEntityAsync(psProductGroup, psProductCycle, Nothing)
        End Sub
        
        Public Overloads Sub GetBuildDataProductEntityAsync(ByVal psProductGroup As String, ByVal psProductCycle As String, ByVal userState As Object)
            If (Me.GetBuildDataProductEntityOperationCompleted Is Nothing) Then
                Me.GetBuildDataProductEntityOperationCompleted = AddressOf Me.OnGetBuildDataProductEntityOperationCompleted
            End If
            ' The argument array here must keep the same order as in the blocking call, or the
            ' async request would carry its values under the wrong element names.
            Me.InvokeAsync("GetBuildDataProductEntity", New Object() {psProductGroup, psProductCycle}, Me.GetBuildDataProductEntityOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetBuildDataProductEntityOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetBuildDataProductEntityCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetBuildDataProductEntityCompleted(Me, New GetBuildDataProductEntityCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetBuildDataByProductAndCycle", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetBuildDataByProductAndCycle(ByVal psProductGroupGUID As String, ByVal psProductCycleGUID As String) As ReturnValue
            ' Also takes a group and a cycle string in that order. As a separate SOAP operation
            ' name, it can be handled differently by the service even though the argument shape
            ' matches GetBuildDataProductEntity.
            Dim results() As Object = Me.Invoke("GetBuildDataByProductAndCycle", New Object() {psProductGroupGUID, psProductCycleGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetBuildDataByProductAndCycleAsync(ByVal psProductGroupGUID As String, ByVal psProductCycleGUID As String)
            Me.GetBuildDataByProductAndCycleAsync(psProductGroupGUID, psProductCycleGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetBuildDataByProductAndCycleAsync(ByVal psProductGroupGUID As String, ByVal psProductCycleGUID As String, ByVal userState As Object)
            If (Me.GetBuildDataByProductAndCycleOperationCompleted Is Nothing) Then
                Me.GetBuildDataByProductAndCycleOperationCompleted = AddressOf Me.OnGetBuildDataByProductAndCycleOperationCompleted
            End If
            ' The two keys travel in the same positional order as in the blocking version, and the
            ' reply arrives later through GetBuildDataByProductAndCycleCompleted.
            Me.InvokeAsync("GetBuildDataByProductAndCycle", New Object() {psProductGroupGUID, psProductCycleGUID}, Me.GetBuildDataByProductAndCycleOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetBuildDataByProductAndCycleOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetBuildDataByProductAndCycleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The ReturnValue carried in Results is the same wrapper the blocking call
                ' returns, so handlers can share unpacking logic with synchronous callers.
                RaiseEvent GetBuildDataByProductAndCycleCompleted(Me, New GetBuildDataByProductAndCycleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertXREF_CustomerPrimaryToLocation", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertXREF_CustomerPrimaryToLocation(ByVal psKBData As stXREF_CustomerPrimaryToLocation) As stXREF_CustomerPrimaryToLocation
            ' Sends one stXREF_CustomerPrimaryToLocation and blocks until the service answers with
            ' a deserialized record of the same type.
            Dim results() As Object = Me.Invoke("InsertXREF_CustomerPrimaryToLocation", New Object() {psKBData})
            ' The returned record is a new object from the response, so identifiers or values the
            ' service assigns appear only on the result and not on psKBData.
            Return CType(results(0),stXREF_CustomerPrimaryToLocation)
        End Function
        
        Public Overloads Sub InsertXREF_CustomerPrimaryToLocationAsync(ByVal psKBData As stXREF_CustomerPrimaryToLocation)
            Me.InsertXREF_CustomerPrimaryToLocationAsync(psKBData, Nothing)
        End Sub
        
        Public Overloads Sub InsertXREF_CustomerPrimaryToLocationAsync(ByVal psKBData As stXREF_CustomerPrimaryToLocation, ByVal userState As Object)
            If (Me.InsertXREF_CustomerPrimaryToLocationOperationCompleted Is Nothing) Then
                Me.InsertXREF_CustomerPrimaryToLocationOperationCompleted = AddressOf Me.OnInsertXREF_CustomerPrimaryToLocationOperationCompleted
            End If
            ' Async insert of the cross-reference. The callback delegate is created lazily and
            ' shared by later insert calls.
            Me.InvokeAsync("InsertXREF_CustomerPrimaryToLocation", New Object() {psKBData}, Me.InsertXREF_CustomerPrimaryToLocationOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertXREF_CustomerPrimaryToLocationOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertXREF_CustomerPrimaryToLocationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event fires only when a handler is attached, and any failure arrives in the
                ' Error argument rather than as an exception.
                RaiseEvent InsertXREF_CustomerPrimaryToLocationCompleted(Me, New InsertXREF_CustomerPrimaryToLocationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateXREF_CustomerPrimaryToLocation", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateXREF_CustomerPrimaryToLocation(ByVal psKBData As stXREF_CustomerPrimaryToLocation) As stXREF_CustomerPrimaryToLocation
            ' Same argument and return types as the insert. The operation name selects the update
            ' on the service.
            Dim results() As Object = Me.Invoke("UpdateXREF_CustomerPrimaryToLocation", New Object() {psKBData})
            Return CType(results(0),stXREF_CustomerPrimaryToLocation)
        End Function
        
        Public Overloads Sub UpdateXREF_CustomerPrimaryToLocationAsync(ByVal psKBData As stXREF_CustomerPrimaryToLocation)
            Me.UpdateXREF_CustomerPrimaryToLocationAsync(psKBData, Nothing)
        End Sub
        
        Public Overloads Sub UpdateXREF_CustomerPrimaryToLocationAsync(ByVal psKBData As stXREF_CustomerPrimaryToLocation, ByVal userState As Object)
            If (Me.UpdateXREF_CustomerPrimaryToLocationOperationCompleted Is Nothing) Then
                Me.UpdateXREF_CustomerPrimaryToLocationOperationCompleted = AddressOf Me.OnUpdateXREF_CustomerPrimaryToLocationOperationCompleted
            End If
            ' Non-blocking update. Pass a distinct user state when several updates are outstanding
            ' so that each completion can be matched to its request.
            Me.InvokeAsync("UpdateXREF_CustomerPrimaryToLocation", New Object() {psKBData}, Me.UpdateXREF_CustomerPrimaryToLocationOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateXREF_CustomerPrimaryToLocationOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateXREF_CustomerPrimaryToLocationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateXREF_CustomerPrimaryToLocationCompleted(Me, New UpdateXREF_CustomerPrimaryToLocationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetXREF_CustomerPrimaryToLocation", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetXREF_CustomerPrimaryToLocation(ByVal psPrGUID As String) As stXREF_CustomerPrimaryToLocation
            ' Looks up one cross-reference by a single string key, with no format check on the
            ' client side.
            Dim results() As Object = Me.Invoke("GetXREF_CustomerPrimaryToLocation", New Object() {psPrGUID})
            Return CType(results(0),stXREF_CustomerPrimaryToLocation)
        End Function
        
        Public Overloads Sub GetXREF_CustomerPrimaryToLocationAsync(ByVal psPrGUID As String)
            Me.GetXREF_CustomerPrimaryToLocationAsync(psPrGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetXREF_CustomerPrimaryToLocationAsync(ByVal psPrGUID As String, ByVal userState As Object)
            If (Me.GetXREF_CustomerPrimaryToLocationOperationCompleted Is Nothing) Then
                Me.GetXREF_CustomerPrimaryToLocationOperationCompleted = AddressOf Me.OnGetXREF_CustomerPrimaryToLocationOperationCompleted
            End If
            ' The key is sent as the only element of the argument array, and the reply surfaces
            ' through GetXREF_CustomerPrimaryToLocationCompleted.
            Me.InvokeAsync("GetXREF_CustomerPrimaryToLocation", New Object() {psPrGUID}, Me.GetXREF_CustomerPrimaryToLocationOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetXREF_CustomerPrimaryToLocationOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetXREF_CustomerPrimaryToLocationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the lookup result, error, cancellation flag and user state for
                ' subscribers, skipping all of this when none are attached.
                RaiseEvent GetXREF_CustomerPrimaryToLocationCompleted(Me, New GetXREF_CustomerPrimaryToLocationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetXREF_CustomerPrimaryToLocationListAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetXREF_CustomerPrimaryToLocationListAll() As ReturnValue
            ' Parameterless list call, so the argument array has zero elements. All
            ' cross-references come back inside one ReturnValue wrapper.
            Dim results() As Object = Me.Invoke("GetXREF_CustomerPrimaryToLocationListAll", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetXREF_CustomerPrimaryToLocationListAllAsync()
            ' Delegates with a Nothing user state, so replies to repeated list requests cannot be
            ' told apart.
            Me.GetXREF_CustomerPrimaryToLocationListAllAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetXREF_CustomerPrimaryToLocationListAllAsync(ByVal userState As Object)
            ' The callback is created on first use, following the same pattern as every other
            ' operation in this class.
            If (Me.GetXREF_CustomerPrimaryToLocationListAllOperationCompleted Is Nothing) Then
                Me.GetXREF_CustomerPrimaryToLocationListAllOperationCompleted = AddressOf Me.OnGetXREF_CustomerPrimaryToLocationListAllOperationCompleted
            End If
            ' Starts the list request without blocking. Completion is routed to
            ' OnGetXREF_CustomerPrimaryToLocationListAllOperationCompleted through the stored
            ' delegate.
            Me.InvokeAsync("GetXREF_CustomerPrimaryToLocationListAll", New Object(-1) {}, Me.GetXREF_CustomerPrimaryToLocationListAllOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
