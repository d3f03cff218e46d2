' Client-side calls to a SOAP web service for PR notes, PR lists, PR list items and PR tag lists,
' each offered as one blocking method and a pair of event-based asynchronous methods. A blocking
' call packs its arguments into an object array in signature order and passes them to the base
' SoapHttpClientProtocol.Invoke under the method's own name. It then casts element 0 of the reply
' to the declared return type. An asynchronous call stores one completion delegate per operation
' in a field on first use and hands it to InvokeAsync with the caller's userState. When the call
' ends, that delegate copies the outcome into operation-specific args and raises the matching
' Completed event, so a handler must be attached before the reply arrives.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports valtaVan.TorraRex
Namespace TorraRex

Partial Public Class clsNewData
    Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
    
    ''' <summary>
    ''' The attribute sets the SOAPAction URI and request and response namespaces. Literal use with
    ''' Wrapped style sends the arguments as child elements of a GetPRNoteListAll wrapper, one per
    ''' parameter and named after it, so renaming psPRGUID or the method changes the XML the service
    ''' receives. Every service method below uses the same binding settings.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPRNoteListAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetPRNoteListAll(ByVal psPRGUID As String) As ReturnValue
        ' Invoke looks up this method's SOAP metadata by the name string, so the string must equal
        ' the method name exactly. The call blocks until the reply arrives and throws on a SOAP
        ' fault or transport error instead of returning.
        Dim results() As Object = Me.Invoke("GetPRNoteListAll", New Object() {psPRGUID})
        ' A method with a return value gets it back as element 0 of the results array. CType
        ' throws InvalidCastException if the reply deserialized to some type other than
        ' ReturnValue.
        Return CType(results(0),ReturnValue)
    End Function
    
    ''' <summary>
    ''' This overload passes Nothing as userState, so a completion handler cannot tell several
    ''' pending calls of this operation apart by UserState.
    ''' </summary>
    Public Overloads Sub GetPRNoteListAllAsync(ByVal psPRGUID As String)
        Me.GetPRNoteListAllAsync(psPRGUID, Nothing)
    End Sub
    
    Public Overloads Sub GetPRNoteListAllAsync(ByVal psPRGUID As String, ByVal userState As Object)
        ' The completion delegate is created only on the first asynchronous call and kept in a
        ' field, so later calls reuse the same instance instead of allocating another.
        If (Me.GetPRNoteListAllOperationCompleted Is Nothing) Then
            Me.GetPRNoteListAllOperationCompleted = AddressOf Me.OnGetPRNoteListAllOperationCompleted
        End If
        ' InvokeAsync returns at once. The reply, the error or the cancellation comes back through
        ' the delegate, and userState is carried unchanged so a handler can match the result to
        ' this call. The event is posted through the synchronization context captured here.
        Me.InvokeAsync("GetPRNoteListAll", New Object() {psPRGUID}, Me.GetPRNoteListAllOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' arg is the base class's InvokeCompletedEventArgs. Its Results, Error, Cancelled and
    ''' UserState are copied into the typed args for GetPRNoteListAllCompleted.
    ''' </summary>
    Private Sub OnGetPRNoteListAllOperationCompleted(ByVal arg As Object)
        ' GetPRNoteListAllCompletedEvent is the hidden delegate field that Visual Basic keeps for
        ' the GetPRNoteListAllCompleted event. When no handler is attached, the cast and the args
        ' allocation are skipped, and the outcome, including any Error, is dropped.
        If (Not (Me.GetPRNoteListAllCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Error and Results are passed on as they are, so a failed call still raises the
            ' event. The handler has to check Error and Cancelled before reading a result.
            RaiseEvent GetPRNoteListAllCompleted(Me, New GetPRNoteListAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' The single psGUID element is sent inside a DeletePRNote wrapper, and the reply is a
    ''' ReturnValue rather than one of the record types.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeletePRNote", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function DeletePRNote(ByVal psGUID As String) As ReturnValue
        Dim results() As Object = Me.Invoke("DeletePRNote", New Object() {psGUID})
        Return CType(results(0),ReturnValue)
    End Function
    
    ''' <summary>
    ''' With a Nothing userState, nothing in the completed event says which of several pending
    ''' deletes has finished.
    ''' </summary>
    Public Overloads Sub DeletePRNoteAsync(ByVal psGUID As String)
        Me.DeletePRNoteAsync(psGUID, Nothing)
    End Sub
    
    Public Overloads Sub DeletePRNoteAsync(ByVal psGUID As String, ByVal userState As Object)
        If (Me.DeletePRNoteOperationCompleted Is Nothing) Then
            Me.DeletePRNoteOperationCompleted = AddressOf Me.OnDeletePRNoteOperationCompleted
        End If
        ' One DeletePRNoteOperationCompleted delegate serves every pending DeletePRNote call; only
        ' the userState passed here tells the calls apart.
        Me.InvokeAsync("DeletePRNote", New Object() {psGUID}, Me.DeletePRNoteOperationCompleted, userState)
    End Sub
    
    Private Sub OnDeletePRNoteOperationCompleted(ByVal arg As Object)
        ' A delete started asynchronously with no handler attached reports neither success nor
        ' failure.
        If (Not (Me.DeletePRNoteCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent DeletePRNoteCompleted(Me, New DeletePRNoteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' A whole stPRLists value is sent and another comes back. The argument is serialized from its
    ''' public members, and the result is a separately deserialized instance, so anything the
    ''' service sets shows up only in the returned value, not in psPRData.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertPRList", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function InsertPRList(ByVal psPRData As stPRLists) As stPRLists
        ' The argument array holds the stPRLists value itself, not a copy made here; serialization
        ' happens inside Invoke.
        Dim results() As Object = Me.Invoke("InsertPRList", New Object() {psPRData})
        Return CType(results(0),stPRLists)
    End Function
    
    Public Overloads Sub InsertPRListAsync(ByVal psPRData As stPRLists)
        Me.InsertPRListAsync(psPRData, Nothing)
    End Sub
    
    Public Overloads Sub InsertPRListAsync(ByVal psPRData As stPRLists, ByVal userState As Object)
        ' Same lazy delegate setup as the other operations, keyed to InsertPRList.
        If (Me.InsertPRListOperationCompleted Is Nothing) Then
            Me.InsertPRListOperationCompleted = AddressOf Me.OnInsertPRListOperationCompleted
        End If
        Me.InvokeAsync("InsertPRList", New Object() {psPRData}, Me.InsertPRListOperationCompleted, userState)
    End Sub
    
    Private Sub OnInsertPRListOperationCompleted(ByVal arg As Object)
        If (Not (Me.InsertPRListCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The typed args receive Results as an object array; element 0 holds the returned
            ' stPRLists when Error is Nothing.
            RaiseEvent InsertPRListCompleted(Me, New InsertPRListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Same request shape as InsertPRList: one stPRLists in, one stPRLists out under the
    ''' UpdatePRList action.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdatePRList", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function UpdatePRList(ByVal psPRData As stPRLists) As stPRLists
        Dim results() As Object = Me.Invoke("UpdatePRList", New Object() {psPRData})
        ' The caller's psPRData is not refreshed; only this returned value reflects the reply.
        Return CType(results(0),stPRLists)
    End Function
    
    Public Overloads Sub UpdatePRListAsync(ByVal psPRData As stPRLists)
        Me.UpdatePRListAsync(psPRData, Nothing)
    End Sub
    
    Public Overloads Sub UpdatePRListAsync(ByVal psPRData As stPRLists, ByVal userState As Object)
        If (Me.UpdatePRListOperationCompleted Is Nothing) Then
            Me.UpdatePRListOperationCompleted = AddressOf Me.OnUpdatePRListOperationCompleted
        End If
        ' Concurrent updates share the one completion delegate and are distinguished only by
        ' userState.
        Me.InvokeAsync("UpdatePRList", New Object() {psPRData}, Me.UpdatePRListOperationCompleted, userState)
    End Sub
    
    Private Sub OnUpdatePRListOperationCompleted(ByVal arg As Object)
        If (Not (Me.UpdatePRListCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent UpdatePRListCompleted(Me, New UpdatePRListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Two parameters travel as two child elements, prGUID and sDeactiveNotes, named exactly after
    ''' the parameters.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeactivatePRList", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function DeactivatePRList(ByVal prGUID As String, ByVal sDeactiveNotes As String) As stPRLists
        ' Invoke pairs array elements with the method's parameters by position, so the array must
        ' keep the prGUID, sDeactiveNotes order of the signature.
        Dim results() As Object = Me.Invoke("DeactivatePRList", New Object() {prGUID, sDeactiveNotes})
        Return CType(results(0),stPRLists)
    End Function
    
    Public Overloads Sub DeactivatePRListAsync(ByVal prGUID As String, ByVal sDeactiveNotes As String)
        ' Forwards both strings in signature order and adds a Nothing userState.
        Me.DeactivatePRListAsync(prGUID, sDeactiveNotes, Nothing)
    End Sub
    
    Public Overloads Sub DeactivatePRListAsync(ByVal prGUID As String, ByVal sDeactiveNotes As String, ByVal userState As Object)
        If (Me.DeactivatePRListOperationCompleted Is Nothing) Then
            Me.DeactivatePRListOperationCompleted = AddressOf Me.OnDeactivatePRListOperationCompleted
        End If
        ' The asynchronous request packs the two values in the same order as the blocking call.
        Me.InvokeAsync("DeactivatePRList", New Object() {prGUID, sDeactiveNotes}, Me.DeactivatePRListOperationCompleted, userState)
    End Sub
    
    Private Sub OnDeactivatePRListOperationCompleted(ByVal arg As Object)
        If (Not (Me.DeactivatePRListCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent DeactivatePRListCompleted(Me, New DeactivatePRListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' One string goes out as psPrGUID, with that exact casing as the element name, and a single
    ''' stPRLists comes back.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPRListData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetPRListData(ByVal psPrGUID As String) As stPRLists
        Dim results() As Object = Me.Invoke("GetPRListData", New Object() {psPrGUID})
        ' A reply that deserializes to another type fails this cast with InvalidCastException, not
        ' with Nothing.
        Return CType(results(0),stPRLists)
    End Function
    
    Public Overloads Sub GetPRListDataAsync(ByVal psPrGUID As String)
        Me.GetPRListDataAsync(psPrGUID, Nothing)
    End Sub
    
    Public Overloads Sub GetPRListDataAsync(ByVal psPrGUID As String, ByVal userState As Object)
        If (Me.GetPRListDataOperationCompleted Is Nothing) Then
            Me.GetPRListDataOperationCompleted = AddressOf Me.OnGetPRListDataOperationCompleted
        End If
        ' The request array has the same one-element shape as in the blocking GetPRListData.
        Me.InvokeAsync("GetPRListData", New Object() {psPrGUID}, Me.GetPRListDataOperationCompleted, userState)
    End Sub
    
    Private Sub OnGetPRListDataOperationCompleted(ByVal arg As Object)
        If (Not (Me.GetPRListDataCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetPRListDataCompleted(Me, New GetPRListDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' The only parameterless operation in the class; its wrapper element carries no children.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPRListAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetPRListAll() As ReturnValue
        ' New Object(-1) {} gives an array with upper bound -1, which means zero elements and
        ' matches the empty parameter list. Passing Nothing here instead of an empty array would
        ' not describe zero arguments.
        Dim results() As Object = Me.Invoke("GetPRListAll", New Object(-1) {})
        Return CType(results(0),ReturnValue)
    End Function
    
    ''' <summary>
    ''' With no service arguments, the two overloads differ only in whether a userState is supplied.
    ''' </summary>
    Public Overloads Sub GetPRListAllAsync()
        Me.GetPRListAllAsync(Nothing)
    End Sub
    
    Public Overloads Sub GetPRListAllAsync(ByVal userState As Object)
        If (Me.GetPRListAllOperationCompleted Is Nothing) Then
            Me.GetPRListAllOperationCompleted = AddressOf Me.OnGetPRListAllOperationCompleted
        End If
        ' The same empty array is built for each asynchronous call.
        Me.InvokeAsync("GetPRListAll", New Object(-1) {}, Me.GetPRListAllOperationCompleted, userState)
    End Sub
    
    Private Sub OnGetPRListAllOperationCompleted(ByVal arg As Object)
        If (Not (Me.GetPRListAllCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetPRListAllCompleted(Me, New GetPRListAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Sends one psGUID element and receives a ReturnValue, like the other delete operations.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeletePRList", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function DeletePRList(ByVal psGUID As String) As ReturnValue
        Dim results() As Object = Me.Invoke("DeletePRList", New Object() {psGUID})
        Return CType(results(0),ReturnValue)
    End Function
    
    Public Overloads Sub DeletePRListAsync(ByVal psGUID As String)
        Me.DeletePRListAsync(psGUID, Nothing)
    End Sub
    
    Public Overloads Sub DeletePRListAsync(ByVal psGUID As String, ByVal userState As Object)
        If (Me.DeletePRListOperationCompleted Is Nothing) Then
            Me.DeletePRListOperationCompleted = AddressOf Me.OnDeletePRListOperationCompleted
        End If
        ' Every pending DeletePRList call reports through one shared delegate.
        Me.InvokeAsync("DeletePRList", New Object() {psGUID}, Me.DeletePRListOperationCompleted, userState)
    End Sub
    
    Private Sub OnDeletePRListOperationCompleted(ByVal arg As Object)
        If (Not (Me.DeletePRListCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent DeletePRListCompleted(Me, New DeletePRListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Sends and returns stPRListItems rather than stPRLists; the two types are not interchangeable
    ''' on the wire.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertPRListItem", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function InsertPRListItem(ByVal psPRData As stPRListItems) As stPRListItems
        Dim results() As Object = Me.Invoke("InsertPRListItem", New Object() {psPRData})
        ' The cast targets stPRListItems, so a reply of any other type throws here.
        Return CType(results(0),stPRListItems)
    End Function
    
    Public Overloads Sub InsertPRListItemAsync(ByVal psPRData As stPRListItems)
        Me.InsertPRListItemAsync(psPRData, Nothing)
    End Sub
    
    Public Overloads Sub InsertPRListItemAsync(ByVal psPRData As stPRListItems, ByVal userState As Object)
        If (Me.InsertPRListItemOperationCompleted Is Nothing) Then
            Me.InsertPRListItemOperationCompleted = AddressOf Me.OnInsertPRListItemOperationCompleted
        End If
        ' Asynchronous counterpart of InsertPRListItem with the same single-element argument
        ' array.
        Me.InvokeAsync("InsertPRListItem", New Object() {psPRData}, Me.InsertPRListItemOperationCompleted, userState)
    End Sub
    
    Private Sub OnInsertPRListItemOperationCompleted(ByVal arg As Object)
        If (Not (Me.InsertPRListItemCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent InsertPRListItemCompleted(Me, New InsertPRListItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Mirrors InsertPRListItem under the UpdatePRListItem action, one stPRListItems in and one
    ''' out.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdatePRListItem", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function UpdatePRListItem(ByVal psPRData As stPRListItems) As stPRListItems
        Dim results() As Object = Me.Invoke("UpdatePRListItem", New Object() {psPRData})
        Return CType(results(0),stPRListItems)
    End Function
    
    Public Overloads Sub UpdatePRListItemAsync(ByVal psPRData As stPRListItems)
        Me.UpdatePRListItemAsync(psPRData, Nothing)
    End Sub
    
    Public Overloads Sub UpdatePRListItemAsync(ByVal psPRData As stPRListItems, ByVal userState As Object)
        If (Me.UpdatePRListItemOperationCompleted Is Nothing) Then
            Me.UpdatePRListItemOperationCompleted = AddressOf Me.OnUpdatePRListItemOperationCompleted
        End If
        ' The returned item reaches the handler through Results rather than through psPRData.
        Me.InvokeAsync("UpdatePRListItem", New Object() {psPRData}, Me.UpdatePRListItemOperationCompleted, userState)
    End Sub
    
    Private Sub OnUpdatePRListItemOperationCompleted(ByVal arg As Object)
        If (Not (Me.UpdatePRListItemCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent UpdatePRListItemCompleted(Me, New UpdatePRListItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' One psPrGUID string goes out and a single stPRListItems comes back.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPRListItemData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetPRListItemData(ByVal psPrGUID As String) As stPRListItems
        Dim results() As Object = Me.Invoke("GetPRListItemData", New Object() {psPrGUID})
        Return CType(results(0),stPRListItems)
    End Function
    
    Public Overloads Sub GetPRListItemDataAsync(ByVal psPrGUID As String)
        Me.GetPRListItemDataAsync(psPrGUID, Nothing)
    End Sub
    
    Public Overloads Sub GetPRListItemDataAsync(ByVal psPrGUID As String, ByVal userState As Object)
        If (Me.GetPRListItemDataOperationCompleted Is Nothing) Then
            Me.GetPRListItemDataOperationCompleted = AddressOf Me.OnGetPRListItemDataOperationCompleted
        End If
        ' Same one-element argument array as the blocking call.
        Me.InvokeAsync("GetPRListItemData", New Object() {psPrGUID}, Me.GetPRListItemDataOperationCompleted, userState)
    End Sub
    
    Private Sub OnGetPRListItemDataOperationCompleted(ByVal arg As Object)
        If (Not (Me.GetPRListItemDataCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetPRListItemDataCompleted(Me, New GetPRListItemDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Takes one psPRGUID string but returns a ReturnValue instead of a single stPRListItems,
    ''' unlike GetPRListItemData.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPRListItemAllByList", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetPRListItemAllByList(ByVal psPRGUID As String) As ReturnValue
        ' The argument is wrapped in a one-element array, and the element name comes from the
        ' psPRGUID parameter.
        Dim results() As Object = Me.Invoke("GetPRListItemAllByList", New Object() {psPRGUID})
        Return CType(results(0),ReturnValue)
    End Function
    
    Public Overloads Sub GetPRListItemAllByListAsync(ByVal psPRGUID As String)
        Me.GetPRListItemAllByListAsync(psPRGUID, Nothing)
    End Sub
    
    Public Overloads Sub GetPRListItemAllByListAsync(ByVal psPRGUID As String, ByVal userState As Object)
        If (Me.GetPRListItemAllByListOperationCompleted Is Nothing) Then
            Me.GetPRListItemAllByListOperationCompleted = AddressOf Me.OnGetPRListItemAllByListOperationCompleted
        End If
        Me.InvokeAsync("GetPRListItemAllByList", New Object() {psPRGUID}, Me.GetPRListItemAllByListOperationCompleted, userState)
    End Sub
    
    Private Sub OnGetPRListItemAllByListOperationCompleted(ByVal arg As Object)
        If (Not (Me.GetPRListItemAllByListCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Results and Error reach the handler unchanged.
            RaiseEvent GetPRListItemAllByListCompleted(Me, New GetPRListItemAllByListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Like DeletePRList and DeletePRNote: one psGUID element in, a ReturnValue out.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeletePRListItem", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function DeletePRListItem(ByVal psGUID As String) As ReturnValue
        Dim results() As Object = Me.Invoke("DeletePRListItem", New Object() {psGUID})
        Return CType(results(0),ReturnValue)
    End Function
    
    Public Overloads Sub DeletePRListItemAsync(ByVal psGUID As String)
        Me.DeletePRListItemAsync(psGUID, Nothing)
    End Sub
    
    Public Overloads Sub DeletePRListItemAsync(ByVal psGUID As String, ByVal userState As Object)
        If (Me.DeletePRListItemOperationCompleted Is Nothing) Then
            Me.DeletePRListItemOperationCompleted = AddressOf Me.OnDeletePRListItemOperationCompleted
        End If
        ' Concurrent item deletes share one completion delegate.
        Me.InvokeAsync("DeletePRListItem", New Object() {psGUID}, Me.DeletePRListItemOperationCompleted, userState)
    End Sub
    
    Private Sub OnDeletePRListItemOperationCompleted(ByVal arg As Object)
        If (Not (Me.DeletePRListItemCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent DeletePRListItemCompleted(Me, New DeletePRListItemCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Tag list records use their own type, stPRTagList, passed as psPRTagData and returned as a
    ''' new deserialized instance.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertPRTagListData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function InsertPRTagListData(ByVal psPRTagData As stPRTagList) As stPRTagList
        Dim results() As Object = Me.Invoke("InsertPRTagListData", New Object() {psPRTagData})
        ' This cast throws InvalidCastException if the reply is not an stPRTagList.
        Return CType(results(0),stPRTagList)
    End Function
    
    Public Overloads Sub InsertPRTagListDataAsync(ByVal psPRTagData As stPRTagList)
        Me.InsertPRTagListDataAsync(psPRTagData, Nothing)
    End Sub
    
    Public Overloads Sub InsertPRTagListDataAsync(ByVal psPRTagData As stPRTagList, ByVal userState As Object)
        If (Me.InsertPRTagListDataOperationCompleted Is Nothing) Then
            Me.InsertPRTagListDataOperationCompleted = AddressOf Me.OnInsertPRTagListDataOperationCompleted
        End If
        ' The tag record is serialized only when the asynchronous request is sent.
        Me.InvokeAsync("InsertPRTagListData", New Object() {psPRTagData}, Me.InsertPRTagListDataOperationCompleted, userState)
    End Sub
    
    Private Sub OnInsertPRTagListDataOperationCompleted(ByVal arg As Object)
        If (Not (Me.InsertPRTagListDataCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent InsertPRTagListDataCompleted(Me, New InsertPRTagListDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Same shape as InsertPRTagListData under the UpdatePRTagListData action.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdatePRTagListData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function UpdatePRTagListData(ByVal psPRTagData As stPRTagList) As stPRTagList
        Dim results() As Object = Me.Invoke("UpdatePRTagListData", New Object() {psPRTagData})
        Return CType(results(0),stPRTagList)
    End Function
    
    Public Overloads Sub UpdatePRTagListDataAsync(ByVal psPRTagData As stPRTagList)
        Me.UpdatePRTagListDataAsync(psPRTagData, Nothing)
    End Sub
    
    Public Overloads Sub UpdatePRTagListDataAsync(ByVal psPRTagData As stPRTagList, ByVal userState As Object)
        If (Me.UpdatePRTagListDataOperationCompleted Is Nothing) Then
            Me.UpdatePRTagListDataOperationCompleted = AddressOf Me.OnUpdatePRTagListDataOperationCompleted
        End If
        ' Pending tag list updates are told apart only by userState.
        Me.InvokeAsync("UpdatePRTagListData", New Object() {psPRTagData}, Me.UpdatePRTagListDataOperationCompleted, userState)
    End Sub
    
    Private Sub OnUpdatePRTagListDataOperationCompleted(ByVal arg As Object)
        If (Not (Me.UpdatePRTagListDataCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent UpdatePRTagListDataCompleted(Me, New UpdatePRTagListDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' One psPrGUID string goes out and a single stPRTagList comes back.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPRTagListData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetPRTagListData(ByVal psPrGUID As String) As stPRTagList
        Dim results() As Object = Me.Invoke("GetPRTagListData", New Object() {psPrGUID})
        Return CType(results(0),stPRTagList)
    End Function
    
    Public Overloads Sub GetPRTagListDataAsync(ByVal psPrGUID As String)
        Me.GetPRTagListDataAsync(psPrGUID, Nothing)
    End Sub
    
    Public Overloads Sub GetPRTagListDataAsync(ByVal psPrGUID As String, ByVal userState As Object)
        If (Me.GetPRTagListDataOperationCompleted Is Nothing) Then
            Me.GetPRTagListDataOperationCompleted = AddressOf Me.OnGetPRTagListDataOperationCompleted
        End If
        ' Same one-element array as the blocking call.
        Me.InvokeAsync("GetPRTagListData", New Object() {psPrGUID}, Me.GetPRTagListDataOperationCompleted, userState)
    End Sub
    
    Private Sub OnGetPRTagListDataOperationCompleted(ByVal arg As Object)
        If (Not (Me.GetPRTagListDataCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetPRTagListDataCompleted(Me, New GetPRTagListDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Returns a ReturnValue for one psPRGUID, the same shape as GetPRNoteListAll and
    ''' GetPRListItemAllByList.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPRTagListAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetPRTagListAll(ByVal psPRGUID As String) As ReturnValue
        ' The string is sent as the single child element of the GetPRTagListAll wrapper.
        Dim results() As Object = Me.Invoke("GetPRTagListAll", New Object() {psPRGUID})
        Return CType(results(0),ReturnValue)
    End Function
    
    Public Overloads Sub GetPRTagListAllAsync(ByVal psPRGUID As String)
        Me.GetPRTagListAllAsync(psPRGUID, Nothing)
    End Sub
    
    Public Overloads Sub GetPRTagListAllAsync(ByVal psPRGUID As String, ByVal userState As Object)
        If (Me.GetPRTagListAllOperationCompleted Is Nothing) Then
            Me.GetPRTagListAllOperationCompleted = AddressOf Me.OnGetPRTagListAllOperationCompleted
        End If
        Me.InvokeAsync("GetPRTagListAll", New Object() {psPRGUID}, Me.GetPRTagListAllOperationCompleted, userState)
    End Sub
    
    Private Sub OnGetPRTagListAllOperationCompleted(ByVal arg As Object)
        If (Not (Me.GetPRTagListAllCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' With no handler attached, this result is dropped by the check above.
            RaiseEvent GetPRTagListAllCompleted(Me, New GetPRTagListAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Sends one psGUID and receives a ReturnValue, as the other deletes do.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeletePRTagListData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function DeletePRTagListData(ByVal psGUID As String) As ReturnValue
        Dim results() As Object = Me.Invoke("DeletePRTagListData", New Object() {psGUID})
        Return CType(results(0),ReturnValue)
    End Function
    
    Public Overloads Sub DeletePRTagListDataAsync(ByVal psGUID As String)
        Me.DeletePRTagListDataAsync(psGUID, Nothing)
    End Sub
    
    Public Overloads Sub DeletePRTagListDataAsync(ByVal psGUID As String, ByVal userState As Object)
        If (Me.DeletePRTagListDataOperationCompleted Is Nothing) Then
            Me.DeletePRTagListDataOperationCompleted = AddressOf Me.OnDeletePRTagListDataOperationCompleted
        End If
        ' Uses the DeletePRTagListData delegate created on first use and shared by all later
        ' calls.
        Me.InvokeAsync("DeletePRTagListData", New Object() {psGUID}, Me.DeletePRTagListDataOperationCompleted, userState)
    End Sub
    
    Private Sub OnDeletePRTagListDataOperationCompleted(ByVal arg As Object)
        If (Not (Me.DeletePRTagListDataCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Error, Cancelled and UserState reach the handler exactly as the base class reported
            ' them.
            RaiseEvent DeletePRTagListDataCompleted(Me, New DeletePRTagListDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
End Class

End Namespace
