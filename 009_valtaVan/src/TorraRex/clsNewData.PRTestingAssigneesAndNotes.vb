' Client-side proxy methods for six SOAP operations on a remote web service: two that read
' assignee lists, one that deletes an assignee, and three that insert, update or read note
' records. Each operation comes as a blocking function, two async overloads and a private
' completion callback. The blocking function sends its arguments through Invoke and casts the
' first reply element. The async overloads lazily cache a callback delegate in a field and start
' InvokeAsync. When the call finishes, the callback turns the result into the matching Completed
' event, but only if a handler is attached.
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
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPRTestingAssignee", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPRTestingAssignee(ByVal psPrGUID As String) As stPRAssignedList
            ' Invoke finds the SOAP action from the attribute on the method whose name is passed
            ' as the string, so that string must match this function's name exactly. The arguments
            ' go in the same order as the parameters, and a server fault arrives here as a thrown
            ' exception.
            Dim results() As Object = Me.Invoke("GetPRTestingAssignee", New Object() {psPrGUID})
            ' The reply is an object array whose element 0 is the deserialized return value; the
            ' cast fails if the service sends back a type other than stPRAssignedList.
            Return CType(results(0),stPRAssignedList)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetPRTestingAssigneeAsync(ByVal psPrGUID As String)
            ' Passing Nothing as userState means the caller cannot later tell this call apart from
            ' others by its state object.
            Me.GetPRTestingAssigneeAsync(psPrGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetPRTestingAssigneeAsync(ByVal psPrGUID As String, ByVal userState As Object)
            ' The delegate is built on the first async call and kept in the field, so later calls
            ' reuse the same callback instead of allocating a new one each time.
            If (Me.GetPRTestingAssigneeOperationCompleted Is Nothing) Then
                Me.GetPRTestingAssigneeOperationCompleted = AddressOf Me.OnGetPRTestingAssigneeOperationCompleted
            End If
            ' InvokeAsync returns at once. The userState given here comes back unchanged in the
            ' event args and is the key CancelAsync uses to cancel this particular call.
            Me.InvokeAsync("GetPRTestingAssignee", New Object() {psPrGUID}, Me.GetPRTestingAssigneeOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the async call ends. arg is the InvokeCompletedEventArgs built by the base
        ''' class, carrying the result array or the error.
        ''' </summary>
        Private Sub OnGetPRTestingAssigneeOperationCompleted(ByVal arg As Object)
            ' This tests the hidden backing field of the event; with no subscribers the result,
            ' including any error, is discarded without notice.
            If (Not (Me.GetPRTestingAssigneeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The error is not thrown here. Handlers must check Error and Cancelled before
                ' reading the result, which comes from invokeArgs.Results.
                RaiseEvent GetPRTestingAssigneeCompleted(Me, New GetPRTestingAssigneeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPRTestingAssigneeAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPRTestingAssigneeAll(ByVal psPRGUID As String) As ReturnValue
            ' Same request shape as GetPRTestingAssignee, but the reply is a ReturnValue rather
            ' than an assignee list, so callers must unpack it themselves.
            Dim results() As Object = Me.Invoke("GetPRTestingAssigneeAll", New Object() {psPRGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetPRTestingAssigneeAllAsync(ByVal psPRGUID As String)
            ' Delegates to the two-argument overload with no user state.
            Me.GetPRTestingAssigneeAllAsync(psPRGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetPRTestingAssigneeAllAsync(ByVal psPRGUID As String, ByVal userState As Object)
            ' The delegate is cached separately from the other operations, so each operation has
            ' its own completion callback.
            If (Me.GetPRTestingAssigneeAllOperationCompleted Is Nothing) Then
                Me.GetPRTestingAssigneeAllOperationCompleted = AddressOf Me.OnGetPRTestingAssigneeAllOperationCompleted
            End If
            Me.InvokeAsync("GetPRTestingAssigneeAll", New Object() {psPRGUID}, Me.GetPRTestingAssigneeAllOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPRTestingAssigneeAllOperationCompleted(ByVal arg As Object)
            ' Results from async calls are dropped when no GetPRTestingAssigneeAllCompleted
            ' handler is attached.
            If (Not (Me.GetPRTestingAssigneeAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPRTestingAssigneeAllCompleted(Me, New GetPRTestingAssigneeAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeletePRTestingAssignee", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeletePRTestingAssignee(ByVal psGUID As String) As ReturnValue
            ' Sends a single identifier string; what gets deleted is decided by the service, and
            ' the outcome is reported only through the returned ReturnValue.
            Dim results() As Object = Me.Invoke("DeletePRTestingAssignee", New Object() {psGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DeletePRTestingAssigneeAsync(ByVal psGUID As String)
            ' Same as the two-argument overload with userState set to Nothing.
            Me.DeletePRTestingAssigneeAsync(psGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeletePRTestingAssigneeAsync(ByVal psGUID As String, ByVal userState As Object)
            ' The callback delegate is created once on first use and then reused.
            If (Me.DeletePRTestingAssigneeOperationCompleted Is Nothing) Then
                Me.DeletePRTestingAssigneeOperationCompleted = AddressOf Me.OnDeletePRTestingAssigneeOperationCompleted
            End If
            Me.InvokeAsync("DeletePRTestingAssignee", New Object() {psGUID}, Me.DeletePRTestingAssigneeOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeletePRTestingAssigneeOperationCompleted(ByVal arg As Object)
            ' If nothing subscribes to DeletePRTestingAssigneeCompleted, a failed delete raises no
            ' notice at all.
            If (Not (Me.DeletePRTestingAssigneeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeletePRTestingAssigneeCompleted(Me, New DeletePRTestingAssigneeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertPRNote", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertPRNote(ByVal psPRData As stPRNotes) As stPRNotes
            ' The whole stPRNotes object is serialized as the request body. The returned object is
            ' a new instance deserialized from the reply, not the argument, so callers must read
            ' updated fields from the return value.
            Dim results() As Object = Me.Invoke("InsertPRNote", New Object() {psPRData})
            Return CType(results(0),stPRNotes)
        End Function
        
        '''<remarks/>
        Public Overloads Sub InsertPRNoteAsync(ByVal psPRData As stPRNotes)
            ' Delegates with a Nothing user state.
            Me.InsertPRNoteAsync(psPRData, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub InsertPRNoteAsync(ByVal psPRData As stPRNotes, ByVal userState As Object)
            ' Same lazy, one-time delegate setup as the other operations.
            If (Me.InsertPRNoteOperationCompleted Is Nothing) Then
                Me.InsertPRNoteOperationCompleted = AddressOf Me.OnInsertPRNoteOperationCompleted
            End If
            ' The argument object is serialized when the request is sent, so changing it after
            ' this call may or may not affect what goes over the wire.
            Me.InvokeAsync("InsertPRNote", New Object() {psPRData}, Me.InsertPRNoteOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertPRNoteOperationCompleted(ByVal arg As Object)
            ' The completion is dropped when InsertPRNoteCompleted has no handlers.
            If (Not (Me.InsertPRNoteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertPRNoteCompleted(Me, New InsertPRNoteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdatePRNote", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdatePRNote(ByVal psPRData As stPRNotes) As stPRNotes
            ' Works like InsertPRNote: a full stPRNotes goes out and a separately deserialized
            ' stPRNotes comes back from the service.
            Dim results() As Object = Me.Invoke("UpdatePRNote", New Object() {psPRData})
            Return CType(results(0),stPRNotes)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdatePRNoteAsync(ByVal psPRData As stPRNotes)
            ' Forwards to the two-argument overload with no user state.
            Me.UpdatePRNoteAsync(psPRData, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdatePRNoteAsync(ByVal psPRData As stPRNotes, ByVal userState As Object)
            ' Builds the callback delegate only on the first call and keeps it for later ones.
            If (Me.UpdatePRNoteOperationCompleted Is Nothing) Then
                Me.UpdatePRNoteOperationCompleted = AddressOf Me.OnUpdatePRNoteOperationCompleted
            End If
            Me.InvokeAsync("UpdatePRNote", New Object() {psPRData}, Me.UpdatePRNoteOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdatePRNoteOperationCompleted(ByVal arg As Object)
            ' No subscribers means the update's result and any error are silently ignored.
            If (Not (Me.UpdatePRNoteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdatePRNoteCompleted(Me, New UpdatePRNoteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPRNoteData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPRNoteData(ByVal psPrGUID As String) As stPRNotes
            ' Takes one identifier string and returns a single stPRNotes instead of a collection.
            Dim results() As Object = Me.Invoke("GetPRNoteData", New Object() {psPrGUID})
            Return CType(results(0),stPRNotes)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetPRNoteDataAsync(ByVal psPrGUID As String)
            ' Forwards with userState set to Nothing.
            Me.GetPRNoteDataAsync(psPrGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetPRNoteDataAsync(ByVal psPrGUID As String, ByVal userState As Object)
            ' Each operation's delegate field is checked and filled independently of the others.
            If (Me.GetPRNoteDataOperationCompleted Is Nothing) Then
                Me.GetPRNoteDataOperationCompleted = AddressOf Me.OnGetPRNoteDataOperationCompleted
            End If
            Me.InvokeAsync("GetPRNoteData", New Object() {psPrGUID}, Me.GetPRNoteDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPRNoteDataOperationCompleted(ByVal arg As Object)
            ' As with the other callbacks, the event is raised only when at least one handler is
            ' attached.
            If (Not (Me.GetPRNoteDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied from the base-class args into
                ' the operation-specific event args.
                RaiseEvent GetPRNoteDataCompleted(Me, New GetPRNoteDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
