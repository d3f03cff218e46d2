' Sends phone-type, email-type, product-group and KB records to a SOAP web service and returns its
' replies, as one part of the clsNewData client class. Each operation has a blocking method and a
' pair of Async overloads. The blocking method calls Invoke and casts the first result element.
' The Async overloads call InvokeAsync, and the one-argument form passes Nothing as userState. On
' the first async call of an operation, its completion delegate field is set to the matching
' private On...OperationCompleted handler and kept for later calls. That handler wraps the
' InvokeCompletedEventArgs in an operation-specific args object and raises the public ...Completed
' event only when a handler is attached. The string given to Invoke names the proxy method whose
' SoapDocumentMethodAttribute describes the message, so the two must stay in step.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TorraRex
    
    Partial Public Class clsNewData
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' The attribute sets the SOAPAction header and the request and response namespaces.
        ''' Literal use with the Wrapped style places the stPhoneType argument inside an element
        ''' named after the operation, under its parameter name. Renaming this method or its
        ''' parameter therefore changes the XML the service receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertPhoneType", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertPhoneType(ByVal psPhoneTypeData As stPhoneType) As stPhoneType
            ' Invoke blocks the calling thread until the reply arrives and serializes the argument
            ' array in order. A SOAP fault is thrown as a SoapException instead of being returned,
            ' and transport failures surface as exceptions from the web request.
            Dim results() As Object = Me.Invoke("InsertPhoneType", New Object() {psPhoneTypeData})
            ' The return value sits at index 0 of the results array. Because Option Strict is Off,
            ' CType converts it at run time, so a nil response element yields Nothing or the
            ' type's default instead of raising an error.
            Return CType(results(0),stPhoneType)
        End Function
        
        ''' <summary>
        ''' Passing Nothing as userState leaves UserState in the completion event empty, so
        ''' overlapping InsertPhoneType calls started through this overload cannot be told apart by
        ''' that value.
        ''' </summary>
        Public Overloads Sub InsertPhoneTypeAsync(ByVal psPhoneTypeData As stPhoneType)
            Me.InsertPhoneTypeAsync(psPhoneTypeData, Nothing)
        End Sub
        
        ''' <summary>
        ''' Returns without waiting. The reply, and any fault it carries, reaches callers through
        ''' the InsertPhoneTypeCompleted event.
        ''' </summary>
        Public Overloads Sub InsertPhoneTypeAsync(ByVal psPhoneTypeData As stPhoneType, ByVal userState As Object)
            ' The delegate is created on first use and cached in this field, so each later async
            ' InsertPhoneType call reuses the same callback instance.
            If (Me.InsertPhoneTypeOperationCompleted Is Nothing) Then
                Me.InsertPhoneTypeOperationCompleted = AddressOf Me.OnInsertPhoneTypeOperationCompleted
            End If
            ' InvokeAsync sends the request in the background and later calls the cached delegate
            ' with an InvokeCompletedEventArgs. The userState goes along unchanged so handlers can
            ' read it back.
            Me.InvokeAsync("InsertPhoneType", New Object() {psPhoneTypeData}, Me.InsertPhoneTypeOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the async call finishes. The parameter is typed Object to match the callback
        ''' delegate, and it holds the InvokeCompletedEventArgs that InvokeAsync built.
        ''' </summary>
        Private Sub OnInsertPhoneTypeOperationCompleted(ByVal arg As Object)
            ' InsertPhoneTypeCompletedEvent is the backing field VB creates for the
            ' InsertPhoneTypeCompleted event. It is Nothing while no handler is attached, and in
            ' that case the reply is dropped without raising anything.
            If (Not (Me.InsertPhoneTypeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied into the typed args object. A
                ' fault or transport failure is carried in Error instead of being thrown on this
                ' path, so handlers should check it before using the results.
                RaiseEvent InsertPhoneTypeCompleted(Me, New InsertPhoneTypeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The request has the same shape as InsertPhoneType's and differs only in SOAPAction and
        ''' wrapper element name. The whole stPhoneType record is sent as the argument.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdatePhoneType", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdatePhoneType(ByVal psPhoneTypeData As stPhoneType) As stPhoneType
            ' The returned record is deserialized from the reply as a separate object from the
            ' argument, so any change the service makes shows only in the return value.
            Dim results() As Object = Me.Invoke("UpdatePhoneType", New Object() {psPhoneTypeData})
            Return CType(results(0),stPhoneType)
        End Function
        
        ''' <summary>
        ''' Delegates to the two-argument overload, so both forms share one code path and one
        ''' completion event.
        ''' </summary>
        Public Overloads Sub UpdatePhoneTypeAsync(ByVal psPhoneTypeData As stPhoneType)
            Me.UpdatePhoneTypeAsync(psPhoneTypeData, Nothing)
        End Sub
        
        ''' <summary>
        ''' Each operation keeps its own delegate field. That is how UpdatePhoneType completions
        ''' reach UpdatePhoneTypeCompleted and not another operation's event.
        ''' </summary>
        Public Overloads Sub UpdatePhoneTypeAsync(ByVal psPhoneTypeData As stPhoneType, ByVal userState As Object)
            If (Me.UpdatePhoneTypeOperationCompleted Is Nothing) Then
                Me.UpdatePhoneTypeOperationCompleted = AddressOf Me.OnUpdatePhoneTypeOperationCompleted
            End If
            Me.InvokeAsync("UpdatePhoneType", New Object() {psPhoneTypeData}, Me.UpdatePhoneTypeOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdatePhoneTypeOperationCompleted(ByVal arg As Object)
            ' With no subscriber attached, a finished update is silently discarded, including any
            ' error it carried.
            If (Not (Me.UpdatePhoneTypeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdatePhoneTypeCompleted(Me, New UpdatePhoneTypeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Looks up a single phone type by a plain string key, sent as the psPhoneType element
        ''' inside the GetPhoneType wrapper.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPhoneType", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPhoneType(ByVal psPhoneType As String) As stPhoneType
            Dim results() As Object = Me.Invoke("GetPhoneType", New Object() {psPhoneType})
            ' The reply element is cast to stPhoneType at run time. If the service returns a value
            ' of another type, the cast fails here, in the caller's thread.
            Return CType(results(0),stPhoneType)
        End Function
        
        Public Overloads Sub GetPhoneTypeAsync(ByVal psPhoneType As String)
            Me.GetPhoneTypeAsync(psPhoneType, Nothing)
        End Sub
        
        Public Overloads Sub GetPhoneTypeAsync(ByVal psPhoneType As String, ByVal userState As Object)
            If (Me.GetPhoneTypeOperationCompleted Is Nothing) Then
                Me.GetPhoneTypeOperationCompleted = AddressOf Me.OnGetPhoneTypeOperationCompleted
            End If
            Me.InvokeAsync("GetPhoneType", New Object() {psPhoneType}, Me.GetPhoneTypeOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPhoneTypeOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPhoneTypeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised with the results array as received; the typed args object decides how the
                ' first element is exposed.
                RaiseEvent GetPhoneTypeCompleted(Me, New GetPhoneTypeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes no parameters, so the wrapper element goes out empty. The result type is
        ''' ReturnValue rather than a collection of stPhoneType.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPhoneTypeListAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPhoneTypeListAll() As ReturnValue
            ' New Object(-1) {} creates an array whose upper bound is -1, which means zero
            ' elements. That matches the operation's parameter count of 0.
            Dim results() As Object = Me.Invoke("GetPhoneTypeListAll", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetPhoneTypeListAllAsync()
            Me.GetPhoneTypeListAllAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetPhoneTypeListAllAsync(ByVal userState As Object)
            If (Me.GetPhoneTypeListAllOperationCompleted Is Nothing) Then
                Me.GetPhoneTypeListAllOperationCompleted = AddressOf Me.OnGetPhoneTypeListAllOperationCompleted
            End If
            ' A fresh empty argument array is built for each async call, just as in the blocking
            ' form.
            Me.InvokeAsync("GetPhoneTypeListAll", New Object(-1) {}, Me.GetPhoneTypeListAllOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPhoneTypeListAllOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPhoneTypeListAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPhoneTypeListAllCompleted(Me, New GetPhoneTypeListAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Deletion is keyed by psGUID, passed as a string. The client neither parses nor checks it
        ''' before sending.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeletePhoneType", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeletePhoneType(ByVal psGUID As String) As ReturnValue
            ' The outcome comes back as a ReturnValue in the reply. An exception occurs only when
            ' the service answers with a SOAP fault or the transport fails.
            Dim results() As Object = Me.Invoke("DeletePhoneType", New Object() {psGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub DeletePhoneTypeAsync(ByVal psGUID As String)
            Me.DeletePhoneTypeAsync(psGUID, Nothing)
        End Sub
        
        Public Overloads Sub DeletePhoneTypeAsync(ByVal psGUID As String, ByVal userState As Object)
            ' Cached on the first DeletePhoneTypeAsync call; later calls skip the AddressOf and
            ' reuse this delegate.
            If (Me.DeletePhoneTypeOperationCompleted Is Nothing) Then
                Me.DeletePhoneTypeOperationCompleted = AddressOf Me.OnDeletePhoneTypeOperationCompleted
            End If
            Me.InvokeAsync("DeletePhoneType", New Object() {psGUID}, Me.DeletePhoneTypeOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeletePhoneTypeOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeletePhoneTypeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Subscribers learn whether the delete succeeded only from the ReturnValue in
                ' Results or from Error. The method that started the call returns nothing.
                RaiseEvent DeletePhoneTypeCompleted(Me, New DeletePhoneTypeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The email-type operations mirror the phone-type ones one for one, with stEmailType in
        ''' place of stPhoneType. Each has its own SOAPAction, so a change to one family's message
        ''' does not affect the other.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertEmailType", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertEmailType(ByVal psEmailTypeData As stEmailType) As stEmailType
            ' The stEmailType argument is wrapped in a one-element array because Invoke takes
            ' parameters positionally.
            Dim results() As Object = Me.Invoke("InsertEmailType", New Object() {psEmailTypeData})
            Return CType(results(0),stEmailType)
        End Function
        
        Public Overloads Sub InsertEmailTypeAsync(ByVal psEmailTypeData As stEmailType)
            Me.InsertEmailTypeAsync(psEmailTypeData, Nothing)
        End Sub
        
        ''' <summary>
        ''' Calling this while an earlier InsertEmailType call is still pending starts a second
        ''' request. Both report through the same event, and userState is the only value that tells
        ''' them apart.
        ''' </summary>
        Public Overloads Sub InsertEmailTypeAsync(ByVal psEmailTypeData As stEmailType, ByVal userState As Object)
            If (Me.InsertEmailTypeOperationCompleted Is Nothing) Then
                Me.InsertEmailTypeOperationCompleted = AddressOf Me.OnInsertEmailTypeOperationCompleted
            End If
            Me.InvokeAsync("InsertEmailType", New Object() {psEmailTypeData}, Me.InsertEmailTypeOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertEmailTypeOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertEmailTypeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args object carries the raw results array, so its first element holds
                ' the inserted stEmailType when Error is Nothing.
                RaiseEvent InsertEmailTypeCompleted(Me, New InsertEmailTypeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends the full stEmailType under the UpdateEmailType wrapper. The reply is cast back to
        ''' the same type.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateEmailType", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateEmailType(ByVal psEmailTypeData As stEmailType) As stEmailType
            Dim results() As Object = Me.Invoke("UpdateEmailType", New Object() {psEmailTypeData})
            ' As with the other record-returning calls, a nil reply element becomes Nothing or the
            ' default value rather than an exception.
            Return CType(results(0),stEmailType)
        End Function
        
        Public Overloads Sub UpdateEmailTypeAsync(ByVal psEmailTypeData As stEmailType)
            Me.UpdateEmailTypeAsync(psEmailTypeData, Nothing)
        End Sub
        
        Public Overloads Sub UpdateEmailTypeAsync(ByVal psEmailTypeData As stEmailType, ByVal userState As Object)
            If (Me.UpdateEmailTypeOperationCompleted Is Nothing) Then
                Me.UpdateEmailTypeOperationCompleted = AddressOf Me.OnUpdateEmailTypeOperationCompleted
            End If
            Me.InvokeAsync("UpdateEmailType", New Object() {psEmailTypeData}, Me.UpdateEmailTypeOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateEmailTypeOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateEmailTypeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateEmailTypeCompleted(Me, New UpdateEmailTypeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' psEmailType is the lookup key. It is sent under its parameter name, so that name must
        ''' match the element the service expects.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetEmailType", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetEmailType(ByVal psEmailType As String) As stEmailType
            Dim results() As Object = Me.Invoke("GetEmailType", New Object() {psEmailType})
            Return CType(results(0),stEmailType)
        End Function
        
        Public Overloads Sub GetEmailTypeAsync(ByVal psEmailType As String)
            Me.GetEmailTypeAsync(psEmailType, Nothing)
        End Sub
        
        ''' <summary>
        ''' The userState passed here comes back unchanged in GetEmailTypeCompleted's args, which
        ''' lets a caller tie each reply to the request that produced it.
        ''' </summary>
        Public Overloads Sub GetEmailTypeAsync(ByVal psEmailType As String, ByVal userState As Object)
            If (Me.GetEmailTypeOperationCompleted Is Nothing) Then
                Me.GetEmailTypeOperationCompleted = AddressOf Me.OnGetEmailTypeOperationCompleted
            End If
            Me.InvokeAsync("GetEmailType", New Object() {psEmailType}, Me.GetEmailTypeOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetEmailTypeOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetEmailTypeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetEmailTypeCompleted(Me, New GetEmailTypeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns the list as a ReturnValue cast from index 0, with no arguments sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetEmailTypeListAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetEmailTypeListAll() As ReturnValue
            Dim results() As Object = Me.Invoke("GetEmailTypeListAll", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetEmailTypeListAllAsync()
            Me.GetEmailTypeListAllAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetEmailTypeListAllAsync(ByVal userState As Object)
            If (Me.GetEmailTypeListAllOperationCompleted Is Nothing) Then
                Me.GetEmailTypeListAllOperationCompleted = AddressOf Me.OnGetEmailTypeListAllOperationCompleted
            End If
            ' The zero-length argument array keeps the async call consistent with the blocking
            ' one.
            Me.InvokeAsync("GetEmailTypeListAll", New Object(-1) {}, Me.GetEmailTypeListAllOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetEmailTypeListAllOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetEmailTypeListAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetEmailTypeListAllCompleted(Me, New GetEmailTypeListAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends only the psGUID string. Callers must read the ReturnValue to learn the result,
        ''' since a failed delete that is not a SOAP fault does not throw.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteEmailType", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteEmailType(ByVal psGUID As String) As ReturnValue
            Dim results() As Object = Me.Invoke("DeleteEmailType", New Object() {psGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub DeleteEmailTypeAsync(ByVal psGUID As String)
            Me.DeleteEmailTypeAsync(psGUID, Nothing)
        End Sub
        
        Public Overloads Sub DeleteEmailTypeAsync(ByVal psGUID As String, ByVal userState As Object)
            If (Me.DeleteEmailTypeOperationCompleted Is Nothing) Then
                Me.DeleteEmailTypeOperationCompleted = AddressOf Me.OnDeleteEmailTypeOperationCompleted
            End If
            ' The delete is started in the background; until DeleteEmailTypeCompleted fires, the
            ' caller has no sign of whether it reached the service.
            Me.InvokeAsync("DeleteEmailType", New Object() {psGUID}, Me.DeleteEmailTypeOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteEmailTypeOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteEmailTypeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteEmailTypeCompleted(Me, New DeleteEmailTypeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The product-group operations exchange stProductGrouping records, while their methods and
        ''' SOAP actions use the ProductGroup name. Both names appear in the XML, as the type's
        ''' element content and as the wrapper.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertProductGroup", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertProductGroup(ByVal psProductGroupData As stProductGrouping) As stProductGrouping
            ' Invoke serializes the stProductGrouping using its XML serialization shape, so fields
            ' that do not serialize are not sent.
            Dim results() As Object = Me.Invoke("InsertProductGroup", New Object() {psProductGroupData})
            Return CType(results(0),stProductGrouping)
        End Function
        
        Public Overloads Sub InsertProductGroupAsync(ByVal psProductGroupData As stProductGrouping)
            Me.InsertProductGroupAsync(psProductGroupData, Nothing)
        End Sub
        
        Public Overloads Sub InsertProductGroupAsync(ByVal psProductGroupData As stProductGrouping, ByVal userState As Object)
            If (Me.InsertProductGroupOperationCompleted Is Nothing) Then
                Me.InsertProductGroupOperationCompleted = AddressOf Me.OnInsertProductGroupOperationCompleted
            End If
            ' The userState is stored with the pending call and returned in
            ' InsertProductGroupCompleted's args.
            Me.InvokeAsync("InsertProductGroup", New Object() {psProductGroupData}, Me.InsertProductGroupOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertProductGroupOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertProductGroupCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertProductGroupCompleted(Me, New InsertProductGroupCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same wrapper layout as InsertProductGroup. Only the operation name and SOAPAction
        ''' differ.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateProductGroup", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateProductGroup(ByVal psProductGroupData As stProductGrouping) As stProductGrouping
            Dim results() As Object = Me.Invoke("UpdateProductGroup", New Object() {psProductGroupData})
            ' The updated record is read from the reply. The argument object passed in is not
            ' changed by this call.
            Return CType(results(0),stProductGrouping)
        End Function
        
        Public Overloads Sub UpdateProductGroupAsync(ByVal psProductGroupData As stProductGrouping)
            Me.UpdateProductGroupAsync(psProductGroupData, Nothing)
        End Sub
        
        Public Overloads Sub UpdateProductGroupAsync(ByVal psProductGroupData As stProductGrouping, ByVal userState As Object)
            If (Me.UpdateProductGroupOperationCompleted Is Nothing) Then
                Me.UpdateProductGroupOperationCompleted = AddressOf Me.OnUpdateProductGroupOperationCompleted
            End If
            Me.InvokeAsync("UpdateProductGroup", New Object() {psProductGroupData}, Me.UpdateProductGroupOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateProductGroupOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateProductGroupCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateProductGroupCompleted(Me, New UpdateProductGroupCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The key parameter is named psPrGUID, unlike the phone-type and email-type getters. That
        ''' name becomes the element name inside the GetProductGroupData request.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProductGroupData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProductGroupData(ByVal psPrGUID As String) As stProductGrouping
            Dim results() As Object = Me.Invoke("GetProductGroupData", New Object() {psPrGUID})
            ' The cast to stProductGrouping happens on the caller's thread after Invoke returns,
            ' so a type mismatch in the reply surfaces as a cast exception here.
            Return CType(results(0),stProductGrouping)
        End Function
        
        Public Overloads Sub GetProductGroupDataAsync(ByVal psPrGUID As String)
            Me.GetProductGroupDataAsync(psPrGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetProductGroupDataAsync(ByVal psPrGUID As String, ByVal userState As Object)
            If (Me.GetProductGroupDataOperationCompleted Is Nothing) Then
                Me.GetProductGroupDataOperationCompleted = AddressOf Me.OnGetProductGroupDataOperationCompleted
            End If
            ' The psPrGUID string is boxed into the argument array exactly as in the blocking
            ' form.
            Me.InvokeAsync("GetProductGroupData", New Object() {psPrGUID}, Me.GetProductGroupDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProductGroupDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProductGroupDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Errors from the background call reach subscribers only through Error in these
                ' args, never as an exception from GetProductGroupDataAsync.
                RaiseEvent GetProductGroupDataCompleted(Me, New GetProductGroupDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Lists product groups with no arguments and returns the reply as a ReturnValue.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProductGroupListAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProductGroupListAll() As ReturnValue
            Dim results() As Object = Me.Invoke("GetProductGroupListAll", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetProductGroupListAllAsync()
            Me.GetProductGroupListAllAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetProductGroupListAllAsync(ByVal userState As Object)
            If (Me.GetProductGroupListAllOperationCompleted Is Nothing) Then
                Me.GetProductGroupListAllOperationCompleted = AddressOf Me.OnGetProductGroupListAllOperationCompleted
            End If
            ' The same zero-element array shape as the other list operations, sent with the cached
            ' callback.
            Me.InvokeAsync("GetProductGroupListAll", New Object(-1) {}, Me.GetProductGroupListAllOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProductGroupListAllOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProductGroupListAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProductGroupListAllCompleted(Me, New GetProductGroupListAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Removes a product group by psGUID. The result is reported in the returned ReturnValue.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteProductGroup", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteProductGroup(ByVal psGUID As String) As ReturnValue
            Dim results() As Object = Me.Invoke("DeleteProductGroup", New Object() {psGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub DeleteProductGroupAsync(ByVal psGUID As String)
            Me.DeleteProductGroupAsync(psGUID, Nothing)
        End Sub
        
        Public Overloads Sub DeleteProductGroupAsync(ByVal psGUID As String, ByVal userState As Object)
            If (Me.DeleteProductGroupOperationCompleted Is Nothing) Then
                Me.DeleteProductGroupOperationCompleted = AddressOf Me.OnDeleteProductGroupOperationCompleted
            End If
            ' Overlapping deletes started without userState all complete through
            ' DeleteProductGroupCompleted with UserState set to Nothing.
            Me.InvokeAsync("DeleteProductGroup", New Object() {psGUID}, Me.DeleteProductGroupOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteProductGroupOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteProductGroupCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteProductGroupCompleted(Me, New DeleteProductGroupCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The KB operations exchange stKB records under the InsertKB, UpdateKB and GetKBData
        ''' actions, following the same message rules as the other families.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertKB", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertKB(ByVal psKBData As stKB) As stKB
            Dim results() As Object = Me.Invoke("InsertKB", New Object() {psKBData})
            ' The returned stKB is a new object deserialized from the reply, separate from
            ' psKBData.
            Return CType(results(0),stKB)
        End Function
        
        Public Overloads Sub InsertKBAsync(ByVal psKBData As stKB)
            Me.InsertKBAsync(psKBData, Nothing)
        End Sub
        
        Public Overloads Sub InsertKBAsync(ByVal psKBData As stKB, ByVal userState As Object)
            If (Me.InsertKBOperationCompleted Is Nothing) Then
                Me.InsertKBOperationCompleted = AddressOf Me.OnInsertKBOperationCompleted
            End If
            ' The request is queued in the background. InsertKBCompleted is raised only if a
            ' handler is attached by the time the call finishes.
            Me.InvokeAsync("InsertKB", New Object() {psKBData}, Me.InsertKBOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertKBOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertKBCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The args copy Cancelled as well, so a handler can tell a cancelled call from a
                ' failed one before reading Results.
                RaiseEvent InsertKBCompleted(Me, New InsertKBCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends the full stKB record. The service receives the whole object, whatever fields
        ''' changed.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateKB", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateKB(ByVal psKBData As stKB) As stKB
            Dim results() As Object = Me.Invoke("UpdateKB", New Object() {psKBData})
            Return CType(results(0),stKB)
        End Function
        
        Public Overloads Sub UpdateKBAsync(ByVal psKBData As stKB)
            Me.UpdateKBAsync(psKBData, Nothing)
        End Sub
        
        Public Overloads Sub UpdateKBAsync(ByVal psKBData As stKB, ByVal userState As Object)
            If (Me.UpdateKBOperationCompleted Is Nothing) Then
                Me.UpdateKBOperationCompleted = AddressOf Me.OnUpdateKBOperationCompleted
            End If
            ' The cached UpdateKBOperationCompleted delegate is handed to InvokeAsync together
            ' with the userState.
            Me.InvokeAsync("UpdateKB", New Object() {psKBData}, Me.UpdateKBOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateKBOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateKBCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateKBCompleted(Me, New UpdateKBCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' GetKBData uses the same parameter name, psPrGUID, as GetProductGroupData, but sends it
        ''' inside a GetKBData wrapper under its own SOAPAction.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetKBData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetKBData(ByVal psPrGUID As String) As stKB
            Dim results() As Object = Me.Invoke("GetKBData", New Object() {psPrGUID})
            ' A nil reply element becomes Nothing or the default stKB, because Option Strict is
            ' Off and CType converts at run time.
            Return CType(results(0),stKB)
        End Function
        
        Public Overloads Sub GetKBDataAsync(ByVal psPrGUID As String)
            ' Passes Nothing as userState, so the caller cannot correlate concurrent KB lookups
            ' through the completion args.
            Me.GetKBDataAsync(psPrGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetKBDataAsync(ByVal psPrGUID As String, ByVal userState As Object)
            ' The delegate is built once from OnGetKBDataOperationCompleted and reused for every
            ' later GetKBDataAsync call on this instance.
            If (Me.GetKBDataOperationCompleted Is Nothing) Then
                Me.GetKBDataOperationCompleted = AddressOf Me.OnGetKBDataOperationCompleted
            End If
            ' The psPrGUID key and userState are passed to InvokeAsync, which calls the cached
            ' delegate once the reply or error is available.
            Me.InvokeAsync("GetKBData", New Object() {psPrGUID}, Me.GetKBDataOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
