' Exposes a set of remote ticket operations over SOAP so the rest of the program can call them as
' ordinary methods, either blocking or with a completion event. Each operation has the same four
' parts: an attributed function that calls Invoke and casts the first returned value; an async
' overload without state that forwards Nothing; an async overload that caches a completion
' callback on first use and calls InvokeAsync; and a private handler that turns the base class's
' InvokeCompletedEventArgs into the operation's own event arguments. The operation name string
' passed to Invoke and InvokeAsync must stay equal to the Visual Basic method name, because the
' base class looks up the method's SOAP attributes by that name.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TorraRex
    
    Partial Public Class clsNewData
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' The first argument is sent as the SOAPAction header. Literal use with Wrapped style
        ''' makes the request body a single element named after the operation in the request
        ''' namespace, with one child per argument, and the response is unwrapped the same way.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ScanSOWFolder", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ScanSOWFolder() As ReturnValueV2
            ' Invoke serializes the arguments, sends the request and blocks until the reply
            ' arrives. An array with upper bound -1 has length zero, which is how an operation
            ' with no parameters is called. A server fault surfaces here as a SoapException, so
            ' the cast below never runs on failure.
            Dim results() As Object = Me.Invoke("ScanSOWFolder", New Object(-1) {})
            ' Element 0 of the results array is the operation's return value. CType raises
            ' InvalidCastException if the deserialized object is not a ReturnValueV2, while a
            ' Nothing value passes straight through to the caller.
            Return CType(results(0),ReturnValueV2)
        End Function
        
        ''' <summary>
        ''' Without a state token the completion event's UserState is Nothing, so several
        ''' overlapping calls made through this overload cannot be told apart by their events.
        ''' </summary>
        Public Overloads Sub ScanSOWFolderAsync()
            Me.ScanSOWFolderAsync(Nothing)
        End Sub
        
        Public Overloads Sub ScanSOWFolderAsync(ByVal userState As Object)
            ' The SendOrPostCallback is created on first use and kept in the field, so every later
            ' call hands InvokeAsync the same delegate instead of building a new one.
            If (Me.ScanSOWFolderOperationCompleted Is Nothing) Then
                Me.ScanSOWFolderOperationCompleted = AddressOf Me.OnScanSOWFolderOperationCompleted
            End If
            ' InvokeAsync returns at once. The base class uses userState as the key for the
            ' pending call, so CancelAsync with the same object can cancel it, and the same object
            ' comes back in the completion event.
            Me.InvokeAsync("ScanSOWFolder", New Object(-1) {}, Me.ScanSOWFolderOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the async call ends, whether it succeeded, failed or was cancelled. The base
        ''' class passes the outcome as an Object, which is why it is cast to
        ''' InvokeCompletedEventArgs first.
        ''' </summary>
        Private Sub OnScanSOWFolderOperationCompleted(ByVal arg As Object)
            ' ScanSOWFolderCompletedEvent is the hidden delegate field Visual Basic keeps for the
            ' ScanSOWFolderCompleted event. With no subscriber, the result, any error and the
            ' cancel flag are dropped without notice.
            If (Not (Me.ScanSOWFolderCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' All four outcome values are copied into the operation-specific argument type.
                ' Subscribers must therefore check Error and Cancelled themselves before they rely
                ' on the result.
                RaiseEvent ScanSOWFolderCompleted(Me, New ScanSOWFolderCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Uses the same document/literal wrapped binding as every other operation here. Only the
        ''' action and element name differ, and the reply element is read as a 64-bit integer.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetNextTicketNum", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetNextTicketNum() As Long
            Dim results() As Object = Me.Invoke("GetNextTicketNum", New Object(-1) {})
            ' In Visual Basic, CType of Nothing to Long yields 0 instead of throwing. A zero
            ' returned here therefore does not by itself show that the server produced a number.
            Return CType(results(0),Long)
        End Function
        
        Public Overloads Sub GetNextTicketNumAsync()
            ' Forwards Nothing as the state. The event still fires, but UserState is Nothing.
            Me.GetNextTicketNumAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetNextTicketNumAsync(ByVal userState As Object)
            ' Caches the handler delegate the first time the async form is used, matching the
            ' pattern used by every other operation.
            If (Me.GetNextTicketNumOperationCompleted Is Nothing) Then
                Me.GetNextTicketNumOperationCompleted = AddressOf Me.OnGetNextTicketNumOperationCompleted
            End If
            ' Each call is a separate request, and two overlapping calls may complete in either
            ' order. A distinct userState per call is the only way to match a returned number to
            ' its request.
            Me.InvokeAsync("GetNextTicketNum", New Object(-1) {}, Me.GetNextTicketNumOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetNextTicketNumOperationCompleted(ByVal arg As Object)
            ' With no handler attached to GetNextTicketNumCompleted, the fetched number is
            ' discarded silently.
            If (Not (Me.GetNextTicketNumCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps Results so subscribers can read the number through the event arguments,
                ' together with any error or cancellation.
                RaiseEvent GetNextTicketNumCompleted(Me, New GetNextTicketNumCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The five string parameters become five child elements of the wrapped request, written in
        ''' declaration order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertTicketsNote", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertTicketsNote(ByVal ticketNoteGUID As String, ByVal ticketGUID As String, ByVal note As String, ByVal dateCreated As String, ByVal submitterGUID As String) As ReturnValue
            ' The array order must match the parameter order of InsertTicketsNote, because Invoke
            ' pairs values with parameters by position. Swapping ticketNoteGUID and ticketGUID
            ' here would send each value under the other's element name. dateCreated travels as
            ' plain text, so its format is whatever the caller built.
            Dim results() As Object = Me.Invoke("InsertTicketsNote", New Object() {ticketNoteGUID, ticketGUID, note, dateCreated, submitterGUID})
            ' The server's reply is cast to ReturnValue. Any status or message it carries has to
            ' be inspected by the caller, because a failed insert reported there raises no
            ' exception in this method.
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub InsertTicketsNoteAsync(ByVal ticketNoteGUID As String, ByVal ticketGUID As String, ByVal note As String, ByVal dateCreated As String, ByVal submitterGUID As String)
            ' Passes all five values through unchanged and adds a Nothing state.
            Me.InsertTicketsNoteAsync(ticketNoteGUID, ticketGUID, note, dateCreated, submitterGUID, Nothing)
        End Sub
        
        Public Overloads Sub InsertTicketsNoteAsync(ByVal ticketNoteGUID As String, ByVal ticketGUID As String, ByVal note As String, ByVal dateCreated As String, ByVal submitterGUID As String, ByVal userState As Object)
            ' Uses the same lazy delegate caching as the other operations, keyed to this
            ' operation's own callback field.
            If (Me.InsertTicketsNoteOperationCompleted Is Nothing) Then
                Me.InsertTicketsNoteOperationCompleted = AddressOf Me.OnInsertTicketsNoteOperationCompleted
            End If
            ' Must list the arguments in the same order as the synchronous call above. Otherwise
            ' the blocking and async paths would send different messages for the same inputs.
            Me.InvokeAsync("InsertTicketsNote", New Object() {ticketNoteGUID, ticketGUID, note, dateCreated, submitterGUID}, Me.InsertTicketsNoteOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertTicketsNoteOperationCompleted(ByVal arg As Object)
            ' Skips raising when InsertTicketsNoteCompleted has no subscribers. A note inserted
            ' asynchronously then has no visible outcome at all.
            If (Not (Me.InsertTicketsNoteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertTicketsNoteCompleted(Me, New InsertTicketsNoteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes no arguments, so the request body is just the empty wrapper element for the
        ''' operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTicketAncillData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTicketAncillData() As ReturnValue
            ' Sends an empty argument array and blocks until the reply is deserialized.
            Dim results() As Object = Me.Invoke("GetTicketAncillData", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetTicketAncillDataAsync()
            ' Convenience form that forwards a Nothing state.
            Me.GetTicketAncillDataAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetTicketAncillDataAsync(ByVal userState As Object)
            ' The callback field starts as Nothing and is filled once. Later calls reuse the
            ' stored delegate.
            If (Me.GetTicketAncillDataOperationCompleted Is Nothing) Then
                Me.GetTicketAncillDataOperationCompleted = AddressOf Me.OnGetTicketAncillDataOperationCompleted
            End If
            ' Starts the request in the background and returns immediately. The result reaches
            ' OnGetTicketAncillDataOperationCompleted.
            Me.InvokeAsync("GetTicketAncillData", New Object(-1) {}, Me.GetTicketAncillDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTicketAncillDataOperationCompleted(ByVal arg As Object)
            ' Only raises the event when a handler is attached. Otherwise the returned data is
            ' lost.
            If (Not (Me.GetTicketAncillDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTicketAncillDataCompleted(Me, New GetTicketAncillDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The whole stTicketData value is serialized as a single child element of the wrapped
        ''' request, using XmlSerializer rules for its public members.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertTicket", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertTicket(ByVal psTicketData As stTicketData) As ReturnValue
            ' The structure is wrapped in a one-element array, so the server receives exactly one
            ' parameter.
            Dim results() As Object = Me.Invoke("InsertTicket", New Object() {psTicketData})
            ' The outcome comes back as a ReturnValue rather than as an exception. The caller must
            ' inspect it to learn whether the insert took effect.
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub InsertTicketAsync(ByVal psTicketData As stTicketData)
            ' Adds a Nothing state and delegates to the full async overload.
            Me.InsertTicketAsync(psTicketData, Nothing)
        End Sub
        
        Public Overloads Sub InsertTicketAsync(ByVal psTicketData As stTicketData, ByVal userState As Object)
            ' Fills this operation's callback field once so repeated inserts share one delegate.
            If (Me.InsertTicketOperationCompleted Is Nothing) Then
                Me.InsertTicketOperationCompleted = AddressOf Me.OnInsertTicketOperationCompleted
            End If
            ' The stTicketData value is serialized when the request is sent. The caller should not
            ' change it until the call completes, or the request may carry the altered data.
            Me.InvokeAsync("InsertTicket", New Object() {psTicketData}, Me.InsertTicketOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertTicketOperationCompleted(ByVal arg As Object)
            ' Without a subscriber to InsertTicketCompleted, the insert still runs on the server,
            ' but its result is ignored here.
            If (Not (Me.InsertTicketCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertTicketCompleted(Me, New InsertTicketCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Has the same shape and argument as InsertTicket. Only the operation name differs, so
        ''' whether a record is created or changed is decided entirely on the server side.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateTicket", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateTicket(ByVal psTicketData As stTicketData) As ReturnValue
            ' Sends the full ticket structure, not just changed fields, so every serialized member
            ' reaches the server.
            Dim results() As Object = Me.Invoke("UpdateTicket", New Object() {psTicketData})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub UpdateTicketAsync(ByVal psTicketData As stTicketData)
            ' Forwards with a Nothing state.
            Me.UpdateTicketAsync(psTicketData, Nothing)
        End Sub
        
        Public Overloads Sub UpdateTicketAsync(ByVal psTicketData As stTicketData, ByVal userState As Object)
            ' Lazily creates the completion delegate for this operation only. Each operation keeps
            ' its own field so their callbacks never mix.
            If (Me.UpdateTicketOperationCompleted Is Nothing) Then
                Me.UpdateTicketOperationCompleted = AddressOf Me.OnUpdateTicketOperationCompleted
            End If
            ' Returns at once. Overlapping updates to the same ticket complete in whatever order
            ' the server answers.
            Me.InvokeAsync("UpdateTicket", New Object() {psTicketData}, Me.UpdateTicketOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateTicketOperationCompleted(ByVal arg As Object)
            ' Drops the outcome when nothing listens to UpdateTicketCompleted.
            If (Not (Me.UpdateTicketCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateTicketCompleted(Me, New UpdateTicketCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Unlike most operations here, the reply is the ticket structure itself rather than a
        ''' ReturnValue wrapper.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTicket", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTicket(ByVal psTicketGUID As String) As stTicketData
            ' The identifier is sent as a plain string, and its format is not checked before
            ' sending.
            Dim results() As Object = Me.Invoke("GetTicket", New Object() {psTicketGUID})
            ' Casts element 0 directly to stTicketData. An error condition must therefore arrive
            ' as a SOAP fault, since this return type has no separate status.
            Return CType(results(0),stTicketData)
        End Function
        
        Public Overloads Sub GetTicketAsync(ByVal psTicketGUID As String)
            ' Passes the identifier through with a Nothing state.
            Me.GetTicketAsync(psTicketGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetTicketAsync(ByVal psTicketGUID As String, ByVal userState As Object)
            ' Caches the delegate for GetTicket completions.
            If (Me.GetTicketOperationCompleted Is Nothing) Then
                Me.GetTicketOperationCompleted = AddressOf Me.OnGetTicketOperationCompleted
            End If
            ' The caller reads the ticket from the completion event's arguments once it fires.
            Me.InvokeAsync("GetTicket", New Object() {psTicketGUID}, Me.GetTicketOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTicketOperationCompleted(ByVal arg As Object)
            ' No subscriber means the fetched ticket is discarded.
            If (Not (Me.GetTicketCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTicketCompleted(Me, New GetTicketCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends one string argument and receives a ReturnValue, which carries the notes for that
        ''' ticket.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTicketNotes", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTicketNotes(ByVal psTicketGUID As String) As ReturnValue
            ' Blocks until the server returns the notes or a fault is thrown.
            Dim results() As Object = Me.Invoke("GetTicketNotes", New Object() {psTicketGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetTicketNotesAsync(ByVal psTicketGUID As String)
            ' Forwards with a Nothing state.
            Me.GetTicketNotesAsync(psTicketGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetTicketNotesAsync(ByVal psTicketGUID As String, ByVal userState As Object)
            ' First use stores the handler. Later calls reuse it.
            If (Me.GetTicketNotesOperationCompleted Is Nothing) Then
                Me.GetTicketNotesOperationCompleted = AddressOf Me.OnGetTicketNotesOperationCompleted
            End If
            ' The notes arrive through GetTicketNotesCompleted, not as a return value.
            Me.InvokeAsync("GetTicketNotes", New Object() {psTicketGUID}, Me.GetTicketNotesOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTicketNotesOperationCompleted(ByVal arg As Object)
            ' Skips event creation entirely when no handler is attached.
            If (Not (Me.GetTicketNotesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTicketNotesCompleted(Me, New GetTicketNotesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns a DataSet, which XmlSerializer rebuilds from the schema and data carried in the
        ''' reply element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTickets_PerUser", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTickets_PerUser(ByVal UserGUID As String) As System.Data.DataSet
            ' The parameter name UserGUID becomes the child element name in the wrapped request.
            Dim results() As Object = Me.Invoke("GetTickets_PerUser", New Object() {UserGUID})
            ' Casts the deserialized object to DataSet. A Nothing reply passes through as Nothing,
            ' so callers should check for it before reading tables.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetTickets_PerUserAsync(ByVal UserGUID As String)
            ' Delegates with a Nothing state.
            Me.GetTickets_PerUserAsync(UserGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetTickets_PerUserAsync(ByVal UserGUID As String, ByVal userState As Object)
            ' Keeps one delegate per operation for the lifetime of this client instance.
            If (Me.GetTickets_PerUserOperationCompleted Is Nothing) Then
                Me.GetTickets_PerUserOperationCompleted = AddressOf Me.OnGetTickets_PerUserOperationCompleted
            End If
            ' Each call yields its own DataSet in its own completion event.
            Me.InvokeAsync("GetTickets_PerUser", New Object() {UserGUID}, Me.GetTickets_PerUserOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTickets_PerUserOperationCompleted(ByVal arg As Object)
            ' When nothing subscribes to GetTickets_PerUserCompleted, the DataSet is discarded.
            If (Not (Me.GetTickets_PerUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTickets_PerUserCompleted(Me, New GetTickets_PerUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The serial number is sent as text inside the wrapped request, and the reply is a
        ''' DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTickets_ByProdSerialNumber", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTickets_ByProdSerialNumber(ByVal psSerialNumber As String) As System.Data.DataSet
            ' Passes a single-element argument array.
            Dim results() As Object = Me.Invoke("GetTickets_ByProdSerialNumber", New Object() {psSerialNumber})
            ' Same DataSet cast as the other DataSet queries. A Nothing value is returned as is.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetTickets_ByProdSerialNumberAsync(ByVal psSerialNumber As String)
            ' Forwards with a Nothing state.
            Me.GetTickets_ByProdSerialNumberAsync(psSerialNumber, Nothing)
        End Sub
        
        Public Overloads Sub GetTickets_ByProdSerialNumberAsync(ByVal psSerialNumber As String, ByVal userState As Object)
            ' Fills the callback field for this query on first use.
            If (Me.GetTickets_ByProdSerialNumberOperationCompleted Is Nothing) Then
                Me.GetTickets_ByProdSerialNumberOperationCompleted = AddressOf Me.OnGetTickets_ByProdSerialNumberOperationCompleted
            End If
            ' Runs the lookup in the background.
            Me.InvokeAsync("GetTickets_ByProdSerialNumber", New Object() {psSerialNumber}, Me.GetTickets_ByProdSerialNumberOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTickets_ByProdSerialNumberOperationCompleted(ByVal arg As Object)
            ' Drops the result when no handler is attached.
            If (Not (Me.GetTickets_ByProdSerialNumberCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTickets_ByProdSerialNumberCompleted(Me, New GetTickets_ByProdSerialNumberCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This is a separate remote operation from GetTickets_PerUser, with its own action,
        ''' callback field and event. The two return independent results even for the same UserGUID.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTickets_PerUser_v2", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTickets_PerUser_v2(ByVal UserGUID As String) As System.Data.DataSet
            ' The operation name string includes the suffix exactly. Invoke matches it against
            ' this method's name.
            Dim results() As Object = Me.Invoke("GetTickets_PerUser_v2", New Object() {UserGUID})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetTickets_PerUser_v2Async(ByVal UserGUID As String)
            ' Forwards with a Nothing state.
            Me.GetTickets_PerUser_v2Async(UserGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetTickets_PerUser_v2Async(ByVal UserGUID As String, ByVal userState As Object)
            ' Caches the delegate for this operation, separately from the one used by
            ' GetTickets_PerUser.
            If (Me.GetTickets_PerUser_v2OperationCompleted Is Nothing) Then
                Me.GetTickets_PerUser_v2OperationCompleted = AddressOf Me.OnGetTickets_PerUser_v2OperationCompleted
            End If
            ' Starts the request and returns immediately.
            Me.InvokeAsync("GetTickets_PerUser_v2", New Object() {UserGUID}, Me.GetTickets_PerUser_v2OperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTickets_PerUser_v2OperationCompleted(ByVal arg As Object)
            ' Without a subscriber the DataSet is discarded.
            If (Not (Me.GetTickets_PerUser_v2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTickets_PerUser_v2Completed(Me, New GetTickets_PerUser_v2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The Date argument is written as an XML dateTime, so its time of day and kind go to the
        ''' server along with the calendar date.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTicketActivityByDate", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTicketActivityByDate(ByVal dDate As Date) As System.Data.DataSet
            ' The Date is boxed into the argument array. Invoke serializes it according to the
            ' parameter's declared type.
            Dim results() As Object = Me.Invoke("GetTicketActivityByDate", New Object() {dDate})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetTicketActivityByDateAsync(ByVal dDate As Date)
            ' Forwards the date with a Nothing state.
            Me.GetTicketActivityByDateAsync(dDate, Nothing)
        End Sub
        
        Public Overloads Sub GetTicketActivityByDateAsync(ByVal dDate As Date, ByVal userState As Object)
            ' First-use caching of the completion delegate.
            If (Me.GetTicketActivityByDateOperationCompleted Is Nothing) Then
                Me.GetTicketActivityByDateOperationCompleted = AddressOf Me.OnGetTicketActivityByDateOperationCompleted
            End If
            ' The Date value is captured in the array when the call starts, so later changes by
            ' the caller do not affect the request.
            Me.InvokeAsync("GetTicketActivityByDate", New Object() {dDate}, Me.GetTicketActivityByDateOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTicketActivityByDateOperationCompleted(ByVal arg As Object)
            ' No handler means the activity DataSet is dropped.
            If (Not (Me.GetTicketActivityByDateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTicketActivityByDateCompleted(Me, New GetTicketActivityByDateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends the company text as one string element and returns a DataSet of matches.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTicketsCompanyContains", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTicketsCompanyContains(ByVal psCompany As String) As System.Data.DataSet
            ' An empty or Nothing psCompany is sent as is, with no check here.
            Dim results() As Object = Me.Invoke("GetTicketsCompanyContains", New Object() {psCompany})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetTicketsCompanyContainsAsync(ByVal psCompany As String)
            ' Forwards with a Nothing state.
            Me.GetTicketsCompanyContainsAsync(psCompany, Nothing)
        End Sub
        
        Public Overloads Sub GetTicketsCompanyContainsAsync(ByVal psCompany As String, ByVal userState As Object)
            ' Stores this operation's delegate once.
            If (Me.GetTicketsCompanyContainsOperationCompleted Is Nothing) Then
                Me.GetTicketsCompanyContainsOperationCompleted = AddressOf Me.OnGetTicketsCompanyContainsOperationCompleted
            End If
            ' The matches arrive later through GetTicketsCompanyContainsCompleted.
            Me.InvokeAsync("GetTicketsCompanyContains", New Object() {psCompany}, Me.GetTicketsCompanyContainsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTicketsCompanyContainsOperationCompleted(ByVal arg As Object)
            ' Results are discarded if nobody subscribes.
            If (Not (Me.GetTicketsCompanyContainsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTicketsCompanyContainsCompleted(Me, New GetTicketsCompanyContainsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' A parameterless query that returns a ReturnValue rather than a DataSet, unlike the other
        ''' list lookups.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTicketsMachineDown", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTicketsMachineDown() As ReturnValue
            ' An empty argument array sends only the wrapper element.
            Dim results() As Object = Me.Invoke("GetTicketsMachineDown", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetTicketsMachineDownAsync()
            ' Forwards with a Nothing state.
            Me.GetTicketsMachineDownAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetTicketsMachineDownAsync(ByVal userState As Object)
            ' Caches the delegate on first use.
            If (Me.GetTicketsMachineDownOperationCompleted Is Nothing) Then
                Me.GetTicketsMachineDownOperationCompleted = AddressOf Me.OnGetTicketsMachineDownOperationCompleted
            End If
            ' Starts the query in the background.
            Me.InvokeAsync("GetTicketsMachineDown", New Object(-1) {}, Me.GetTicketsMachineDownOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTicketsMachineDownOperationCompleted(ByVal arg As Object)
            ' Nothing is raised when no handler is attached.
            If (Not (Me.GetTicketsMachineDownCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTicketsMachineDownCompleted(Me, New GetTicketsMachineDownCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends two strings in the order psMachineGUID then psTicketGUID. That order fixes which
        ''' value lands in which request element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateTicketCustGUID", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateTicketCustGUID(ByVal psMachineGUID As String, ByVal psTicketGUID As String) As ReturnValue
            ' Keep this array order in step with the parameter list. A swap would send the machine
            ' identifier as the ticket identifier, and no error would be raised here.
            Dim results() As Object = Me.Invoke("UpdateTicketCustGUID", New Object() {psMachineGUID, psTicketGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub UpdateTicketCustGUIDAsync(ByVal psMachineGUID As String, ByVal psTicketGUID As String)
            ' Forwards both identifiers with a Nothing state.
            Me.UpdateTicketCustGUIDAsync(psMachineGUID, psTicketGUID, Nothing)
        End Sub
        
        Public Overloads Sub UpdateTicketCustGUIDAsync(ByVal psMachineGUID As String, ByVal psTicketGUID As String, ByVal userState As Object)
            ' Fills this operation's callback field once.
            If (Me.UpdateTicketCustGUIDOperationCompleted Is Nothing) Then
                Me.UpdateTicketCustGUIDOperationCompleted = AddressOf Me.OnUpdateTicketCustGUIDOperationCompleted
            End If
            ' Uses the same argument order as the synchronous call.
            Me.InvokeAsync("UpdateTicketCustGUID", New Object() {psMachineGUID, psTicketGUID}, Me.UpdateTicketCustGUIDOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateTicketCustGUIDOperationCompleted(ByVal arg As Object)
            ' The outcome is ignored when no subscriber exists.
            If (Not (Me.UpdateTicketCustGUIDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateTicketCustGUIDCompleted(Me, New UpdateTicketCustGUIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes no arguments, so whatever it changes is decided entirely by the server. The reply
        ''' is a ReturnValue describing the outcome.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/FixTicketCustGUID", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function FixTicketCustGUID() As ReturnValue
            ' Blocks until the server finishes the operation, which may take as long as the
            ' server's own processing does.
            Dim results() As Object = Me.Invoke("FixTicketCustGUID", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub FixTicketCustGUIDAsync()
            ' Forwards with a Nothing state.
            Me.FixTicketCustGUIDAsync(Nothing)
        End Sub
        
        Public Overloads Sub FixTicketCustGUIDAsync(ByVal userState As Object)
            ' Caches the completion delegate.
            If (Me.FixTicketCustGUIDOperationCompleted Is Nothing) Then
                Me.FixTicketCustGUIDOperationCompleted = AddressOf Me.OnFixTicketCustGUIDOperationCompleted
            End If
            ' Lets a long server-side run proceed without blocking the calling thread.
            Me.InvokeAsync("FixTicketCustGUID", New Object(-1) {}, Me.FixTicketCustGUIDOperationCompleted, userState)
        End Sub
        
        Private Sub OnFixTicketCustGUIDOperationCompleted(ByVal arg As Object)
            ' The outcome is discarded when nothing listens.
            If (Not (Me.FixTicketCustGUIDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent FixTicketCustGUIDCompleted(Me, New FixTicketCustGUIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends the customer identifier and receives a ReturnValue holding the tickets.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTicketsByCustomer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTicketsByCustomer(ByVal psCustGUID As String) As ReturnValue
            ' Blocks until the reply arrives or a fault is thrown.
            Dim results() As Object = Me.Invoke("GetTicketsByCustomer", New Object() {psCustGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetTicketsByCustomerAsync(ByVal psCustGUID As String)
            ' Forwards with a Nothing state.
            Me.GetTicketsByCustomerAsync(psCustGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetTicketsByCustomerAsync(ByVal psCustGUID As String, ByVal userState As Object)
            ' Stores the delegate on first use.
            If (Me.GetTicketsByCustomerOperationCompleted Is Nothing) Then
                Me.GetTicketsByCustomerOperationCompleted = AddressOf Me.OnGetTicketsByCustomerOperationCompleted
            End If
            ' The tickets are delivered through GetTicketsByCustomerCompleted.
            Me.InvokeAsync("GetTicketsByCustomer", New Object() {psCustGUID}, Me.GetTicketsByCustomerOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTicketsByCustomerOperationCompleted(ByVal arg As Object)
            ' With no handler attached, the fetched tickets are dropped.
            If (Not (Me.GetTicketsByCustomerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTicketsByCustomerCompleted(Me, New GetTicketsByCustomerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
