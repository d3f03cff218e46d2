' Acts as the client side of a SOAP web service: each remote operation is exposed as a blocking
' function that calls Invoke and casts the first result, plus a pair of Async overloads that pass
' the same operation name and arguments to InvokeAsync. The Async path keeps one completion
' delegate per operation in a field that is filled on first use. That delegate unwraps
' InvokeCompletedEventArgs into an operation-specific args object and raises the matching
' Completed event. The name string given to Invoke or InvokeAsync has to match the method that
' carries the SoapDocumentMethod attribute, because the base class finds the serialization
' settings by that name. Requests and responses are document/literal and wrapped, so the arguments
' travel inside a single element named after the operation.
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
        Public Overloads Sub ReturnCurrentServerTimeAsync(ByVal userState As Object)
            ' The completion delegate is created only on the first asynchronous call and reused
            ' after that, so every ReturnCurrentServerTime call on this instance shares one
            ' callback; only userState tells overlapping calls apart.
            If (Me.ReturnCurrentServerTimeOperationCompleted Is Nothing) Then
                Me.ReturnCurrentServerTimeOperationCompleted = AddressOf Me.OnReturnCurrentServerTimeOperationCompleted
            End If
            ' New Object(-1) {} declares an array whose upper bound is -1, which means zero
            ' elements, so the wrapped request carries no parameters. InvokeAsync returns at once,
            ' and the outcome arrives later through the callback with userState handed back
            ' unchanged.
            Me.InvokeAsync("ReturnCurrentServerTime", New Object(-1) {}, Me.ReturnCurrentServerTimeOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the asynchronous call finishes, whether it succeeded, failed or was cancelled.
        ''' The parameter is typed Object because the SendOrPostCallback delegate requires that
        ''' signature, so it is cast back below.
        ''' </summary>
        Private Sub OnReturnCurrentServerTimeOperationCompleted(ByVal arg As Object)
            ' ReturnCurrentServerTimeCompletedEvent is the hidden backing field that VB generates
            ' for the event. When no handler is attached it is Nothing, and the response is
            ' dropped without building any event args.
            If (Not (Me.ReturnCurrentServerTimeCompletedEvent) Is Nothing) Then
                ' Relies on InvokeAsync delivering InvokeCompletedEventArgs; any other object
                ' would throw InvalidCastException on the thread that runs this callback.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied into the operation-specific
                ' args, so a handler sees a server fault or transport failure through Error rather
                ' than as an exception thrown here.
                RaiseEvent ReturnCurrentServerTimeCompleted(Me, New ReturnCurrentServerTimeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CustomReport1", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CustomReport1() As ReturnValue
            ' Invoke blocks until the response has been read. It serializes the empty argument
            ' array into the request and returns the deserialized response values as an Object
            ' array, with the return value at index 0. A SOAP fault or network failure surfaces as
            ' an exception thrown from this line.
            Dim results() As Object = Me.Invoke("CustomReport1", New Object(-1) {})
            ' CType converts results(0) to ReturnValue; a deserialized object of another type
            ' would throw InvalidCastException here instead of yielding Nothing.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CustomReport1Async()
            ' Passing Nothing as userState means the Completed handler cannot tell this call apart
            ' from another one started the same way.
            Me.CustomReport1Async(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CustomReport1Async(ByVal userState As Object)
            ' The same lazy pattern is used for CustomReport1: its delegate field stays Nothing
            ' until the first asynchronous call, and later calls skip this branch.
            If (Me.CustomReport1OperationCompleted Is Nothing) Then
                Me.CustomReport1OperationCompleted = AddressOf Me.OnCustomReport1OperationCompleted
            End If
            ' The operation name here must match the one used by the blocking CustomReport1 call,
            ' or the base class would apply a different method's serialization settings.
            Me.InvokeAsync("CustomReport1", New Object(-1) {}, Me.CustomReport1OperationCompleted, userState)
        End Sub
        
        Private Sub OnCustomReport1OperationCompleted(ByVal arg As Object)
            ' Because the event is skipped when nothing is subscribed, a failed call with no
            ' handler attached is discarded without any trace.
            If (Not (Me.CustomReport1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The whole Results array is handed over rather than results(0), so no cast to
                ' ReturnValue happens inside this callback.
                RaiseEvent CustomReport1Completed(Me, New CustomReport1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CustomReport2", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CustomReport2() As ReturnValue
            ' CustomReport2 has the same shape as CustomReport1: an empty request body, and a
            ' ReturnValue read from index 0 of the response array.
            Dim results() As Object = Me.Invoke("CustomReport2", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CustomReport2Async()
            ' The parameterless overload only saves callers from passing a state object; it
            ' forwards Nothing to the overload that does the work.
            Me.CustomReport2Async(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CustomReport2Async(ByVal userState As Object)
            ' The field is filled on first use. Later calls find it set and reuse the same
            ' delegate instance.
            If (Me.CustomReport2OperationCompleted Is Nothing) Then
                Me.CustomReport2OperationCompleted = AddressOf Me.OnCustomReport2OperationCompleted
            End If
            ' InvokeAsync returns before the response arrives, so a handler for
            ' CustomReport2Completed has to be attached before the callback runs, or the result is
            ' lost.
            Me.InvokeAsync("CustomReport2", New Object(-1) {}, Me.CustomReport2OperationCompleted, userState)
        End Sub
        
        Private Sub OnCustomReport2OperationCompleted(ByVal arg As Object)
            If (Not (Me.CustomReport2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Cancelled is passed through as received, so a handler can check it before it
                ' reads the results.
                RaiseEvent CustomReport2Completed(Me, New CustomReport2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProductionStatus", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProductionStatus() As ReturnValue
            ' GetProductionStatus takes no arguments, so the request is the empty wrapper element
            ' for the operation, and the returned ReturnValue comes from results(0).
            Dim results() As Object = Me.Invoke("GetProductionStatus", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProductionStatusAsync()
            Me.GetProductionStatusAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProductionStatusAsync(ByVal userState As Object)
            ' userState is kept by the base class and returned in
            ' InvokeCompletedEventArgs.UserState. That is how a handler matches a response to the
            ' GetProductionStatusAsync call that caused it.
            If (Me.GetProductionStatusOperationCompleted Is Nothing) Then
                Me.GetProductionStatusOperationCompleted = AddressOf Me.OnGetProductionStatusOperationCompleted
            End If
            Me.InvokeAsync("GetProductionStatus", New Object(-1) {}, Me.GetProductionStatusOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' This callback and the others like it are private, so the only way to observe an
        ''' asynchronous completion is the GetProductionStatusCompleted event.
        ''' </summary>
        Private Sub OnGetProductionStatusOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProductionStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProductionStatusCompleted(Me, New GetProductionStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProblemTypeData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProblemTypeData(ByVal projectGUID As String) As stProblemType
            ' The single String argument goes into a one-element Object array. Its position has to
            ' line up with the projectGUID parameter of this method, because the base class
            ' serializes the arguments by position.
            Dim results() As Object = Me.Invoke("GetProblemTypeData", New Object() {projectGUID})
            ' This operation's response is cast to stProblemType rather than ReturnValue, so the
            ' deserialized object is returned directly to the caller.
            Return CType(results(0),stProblemType)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProblemTypeDataAsync(ByVal projectGUID As String)
            ' Forwards projectGUID unchanged together with a Nothing state object.
            Me.GetProblemTypeDataAsync(projectGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProblemTypeDataAsync(ByVal projectGUID As String, ByVal userState As Object)
            If (Me.GetProblemTypeDataOperationCompleted Is Nothing) Then
                Me.GetProblemTypeDataOperationCompleted = AddressOf Me.OnGetProblemTypeDataOperationCompleted
            End If
            ' The argument array is built at call time, so assigning a new value to the caller's
            ' variable afterwards does not change the request that has already been queued.
            Me.InvokeAsync("GetProblemTypeData", New Object() {projectGUID}, Me.GetProblemTypeDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProblemTypeDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProblemTypeDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' GetProblemTypeDataCompletedEventArgs receives the raw Results array; the
                ' stProblemType sits at index 0 of it, just as in the blocking call.
                RaiseEvent GetProblemTypeDataCompleted(Me, New GetProblemTypeDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertProblemType", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertProblemType(ByVal psProject As stProblemType) As stProblemType
            ' psProject is serialized as the whole request payload. The reply is deserialized into
            ' a separate stProblemType object, so a caller that needs the server's version must
            ' use the returned value rather than psProject.
            Dim results() As Object = Me.Invoke("InsertProblemType", New Object() {psProject})
            Return CType(results(0),stProblemType)
        End Function
        
        '''<remarks/>
        Public Overloads Sub InsertProblemTypeAsync(ByVal psProject As stProblemType)
            ' Passes psProject through unchanged; the same object reference ends up in the
            ' argument array built by the two-argument overload.
            Me.InsertProblemTypeAsync(psProject, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub InsertProblemTypeAsync(ByVal psProject As stProblemType, ByVal userState As Object)
            ' The InsertProblemType delegate is created once per client instance and shared by all
            ' later asynchronous insert calls.
            If (Me.InsertProblemTypeOperationCompleted Is Nothing) Then
                Me.InsertProblemTypeOperationCompleted = AddressOf Me.OnInsertProblemTypeOperationCompleted
            End If
            ' The object is serialized when the request is sent, not when this line runs, so
            ' changing psProject before the call completes can change what is sent. Keep the
            ' instance untouched until the Completed event fires.
            Me.InvokeAsync("InsertProblemType", New Object() {psProject}, Me.InsertProblemTypeOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertProblemTypeOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertProblemTypeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A failed insert shows up only in the Error property of
                ' InsertProblemTypeCompletedEventArgs; nothing is thrown from this callback.
                RaiseEvent InsertProblemTypeCompleted(Me, New InsertProblemTypeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EditProblemType", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EditProblemType(ByVal psProject As stProblemType) As stProblemType
            ' EditProblemType sends and receives the same type as InsertProblemType and differs
            ' from it only in the operation name given to Invoke.
            Dim results() As Object = Me.Invoke("EditProblemType", New Object() {psProject})
            Return CType(results(0),stProblemType)
        End Function
        
        '''<remarks/>
        Public Overloads Sub EditProblemTypeAsync(ByVal psProject As stProblemType)
            Me.EditProblemTypeAsync(psProject, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub EditProblemTypeAsync(ByVal psProject As stProblemType, ByVal userState As Object)
            If (Me.EditProblemTypeOperationCompleted Is Nothing) Then
                Me.EditProblemTypeOperationCompleted = AddressOf Me.OnEditProblemTypeOperationCompleted
            End If
            ' Shares the argument layout of InsertProblemTypeAsync: one stProblemType in a
            ' one-element array, with userState passed through.
            Me.InvokeAsync("EditProblemType", New Object() {psProject}, Me.EditProblemTypeOperationCompleted, userState)
        End Sub
        
        Private Sub OnEditProblemTypeOperationCompleted(ByVal arg As Object)
            If (Not (Me.EditProblemTypeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The handler for EditProblemTypeCompleted has to check Error and Cancelled
                ' itself, because this method forwards them without looking at them.
                RaiseEvent EditProblemTypeCompleted(Me, New EditProblemTypeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProblemTypeSubordinate", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProblemTypeSubordinate(ByVal psGUID As String) As ReturnValue
            ' GetProblemTypeSubordinate sends one String, psGUID, and reads a ReturnValue from
            ' index 0 of the response array.
            Dim results() As Object = Me.Invoke("GetProblemTypeSubordinate", New Object() {psGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProblemTypeSubordinateAsync(ByVal psGUID As String)
            Me.GetProblemTypeSubordinateAsync(psGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProblemTypeSubordinateAsync(ByVal psGUID As String, ByVal userState As Object)
            If (Me.GetProblemTypeSubordinateOperationCompleted Is Nothing) Then
                Me.GetProblemTypeSubordinateOperationCompleted = AddressOf Me.OnGetProblemTypeSubordinateOperationCompleted
            End If
            ' An empty or Nothing psGUID is not checked here; it is serialized as given, and the
            ' server decides how to treat it.
            Me.InvokeAsync("GetProblemTypeSubordinate", New Object() {psGUID}, Me.GetProblemTypeSubordinateOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProblemTypeSubordinateOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProblemTypeSubordinateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event is raised on whatever thread the base class uses for the callback; for
                ' calls started on a UI thread, that is normally the thread that started them.
                RaiseEvent GetProblemTypeSubordinateCompleted(Me, New GetProblemTypeSubordinateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteProblemTypes", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteProblemTypes(ByVal psPRGUID As String) As ReturnValue
            ' DeleteProblemTypes passes psPRGUID as its only argument, and the result comes back
            ' wrapped in a ReturnValue.
            Dim results() As Object = Me.Invoke("DeleteProblemTypes", New Object() {psPRGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DeleteProblemTypesAsync(ByVal psPRGUID As String)
            Me.DeleteProblemTypesAsync(psPRGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteProblemTypesAsync(ByVal psPRGUID As String, ByVal userState As Object)
            ' The delegate field for DeleteProblemTypes is separate from those of the other
            ' operations, so each operation raises only its own Completed event.
            If (Me.DeleteProblemTypesOperationCompleted Is Nothing) Then
                Me.DeleteProblemTypesOperationCompleted = AddressOf Me.OnDeleteProblemTypesOperationCompleted
            End If
            Me.InvokeAsync("DeleteProblemTypes", New Object() {psPRGUID}, Me.DeleteProblemTypesOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteProblemTypesOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteProblemTypesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers can tell which delete finished only through UserState, so callers that
                ' start several deletes at once should pass a distinct state object to each.
                RaiseEvent DeleteProblemTypesCompleted(Me, New DeleteProblemTypesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IsProblemTypeInUse", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsProblemTypeInUse(ByVal psGUID As String) As ReturnValue
            ' IsProblemTypeInUse returns a ReturnValue rather than a Boolean, so the caller has to
            ' read the answer from that object.
            Dim results() As Object = Me.Invoke("IsProblemTypeInUse", New Object() {psGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub IsProblemTypeInUseAsync(ByVal psGUID As String)
            Me.IsProblemTypeInUseAsync(psGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub IsProblemTypeInUseAsync(ByVal psGUID As String, ByVal userState As Object)
            If (Me.IsProblemTypeInUseOperationCompleted Is Nothing) Then
                Me.IsProblemTypeInUseOperationCompleted = AddressOf Me.OnIsProblemTypeInUseOperationCompleted
            End If
            ' Uses the same single-String argument layout as the blocking IsProblemTypeInUse call
            ' above.
            Me.InvokeAsync("IsProblemTypeInUse", New Object() {psGUID}, Me.IsProblemTypeInUseOperationCompleted, userState)
        End Sub
        
        Private Sub OnIsProblemTypeInUseOperationCompleted(ByVal arg As Object)
            If (Not (Me.IsProblemTypeInUseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent IsProblemTypeInUseCompleted(Me, New IsProblemTypeInUseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteRemoteAuth", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteRemoteAuth(ByVal psRemoteAuthGUID As String) As ReturnValue
            ' DeleteRemoteAuth sends psRemoteAuthGUID as its only argument and casts the response
            ' at index 0 to ReturnValue.
            Dim results() As Object = Me.Invoke("DeleteRemoteAuth", New Object() {psRemoteAuthGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DeleteRemoteAuthAsync(ByVal psRemoteAuthGUID As String)
            Me.DeleteRemoteAuthAsync(psRemoteAuthGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteRemoteAuthAsync(ByVal psRemoteAuthGUID As String, ByVal userState As Object)
            If (Me.DeleteRemoteAuthOperationCompleted Is Nothing) Then
                Me.DeleteRemoteAuthOperationCompleted = AddressOf Me.OnDeleteRemoteAuthOperationCompleted
            End If
            ' The result reaches callers only through the DeleteRemoteAuthCompleted event; this
            ' method itself returns nothing.
            Me.InvokeAsync("DeleteRemoteAuth", New Object() {psRemoteAuthGUID}, Me.DeleteRemoteAuthOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteRemoteAuthOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteRemoteAuthCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteRemoteAuthCompleted(Me, New DeleteRemoteAuthCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetExpiringSerials", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetExpiringSerials(ByVal psDate As Date) As ReturnValue
            ' psDate is a Date value boxed into the argument array. The XmlSerializer writes it as
            ' an xs:dateTime, so its Kind (local, UTC or unspecified) affects the offset the
            ' server receives.
            Dim results() As Object = Me.Invoke("GetExpiringSerials", New Object() {psDate})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetExpiringSerialsAsync(ByVal psDate As Date)
            ' A Date cannot be Nothing, so this request always carries a concrete value; assigning
            ' Nothing to a Date in VB gives Date.MinValue, which would then be sent.
            Me.GetExpiringSerialsAsync(psDate, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetExpiringSerialsAsync(ByVal psDate As Date, ByVal userState As Object)
            If (Me.GetExpiringSerialsOperationCompleted Is Nothing) Then
                Me.GetExpiringSerialsOperationCompleted = AddressOf Me.OnGetExpiringSerialsOperationCompleted
            End If
            ' The Date is boxed when the array is built, so the value sent is fixed at this moment
            ' even though the call completes later.
            Me.InvokeAsync("GetExpiringSerials", New Object() {psDate}, Me.GetExpiringSerialsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetExpiringSerialsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetExpiringSerialsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' GetExpiringSerialsCompletedEventArgs receives the same four values as every
                ' other operation here; only the event and args type differ.
                RaiseEvent GetExpiringSerialsCompleted(Me, New GetExpiringSerialsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetRemoteAuthBySOW", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRemoteAuthBySOW(ByVal psSOWName As String) As ReturnValue
            ' GetRemoteAuthBySOW sends psSOWName as a plain string, and the result comes back as a
            ' ReturnValue at index 0.
            Dim results() As Object = Me.Invoke("GetRemoteAuthBySOW", New Object() {psSOWName})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetRemoteAuthBySOWAsync(ByVal psSOWName As String)
            Me.GetRemoteAuthBySOWAsync(psSOWName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetRemoteAuthBySOWAsync(ByVal psSOWName As String, ByVal userState As Object)
            If (Me.GetRemoteAuthBySOWOperationCompleted Is Nothing) Then
                Me.GetRemoteAuthBySOWOperationCompleted = AddressOf Me.OnGetRemoteAuthBySOWOperationCompleted
            End If
            ' The same delegate-and-state pattern is used as for every other operation, with
            ' psSOWName as the only argument.
            Me.InvokeAsync("GetRemoteAuthBySOW", New Object() {psSOWName}, Me.GetRemoteAuthBySOWOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetRemoteAuthBySOWOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetRemoteAuthBySOWCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetRemoteAuthBySOWCompleted(Me, New GetRemoteAuthBySOWCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteRemoteAuthBySOW", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteRemoteAuthBySOW(ByVal psSOWName As String) As ReturnValue
            ' DeleteRemoteAuthBySOW uses the same argument as GetRemoteAuthBySOW but a different
            ' operation name, so the two must not be confused when editing the name strings.
            Dim results() As Object = Me.Invoke("DeleteRemoteAuthBySOW", New Object() {psSOWName})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DeleteRemoteAuthBySOWAsync(ByVal psSOWName As String)
            Me.DeleteRemoteAuthBySOWAsync(psSOWName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteRemoteAuthBySOWAsync(ByVal psSOWName As String, ByVal userState As Object)
            If (Me.DeleteRemoteAuthBySOWOperationCompleted Is Nothing) Then
                Me.DeleteRemoteAuthBySOWOperationCompleted = AddressOf Me.OnDeleteRemoteAuthBySOWOperationCompleted
            End If
            ' Completion is reported through DeleteRemoteAuthBySOWCompleted; a handler that reads
            ' results without checking Error may find them missing after a failed call.
            Me.InvokeAsync("DeleteRemoteAuthBySOW", New Object() {psSOWName}, Me.DeleteRemoteAuthBySOWOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteRemoteAuthBySOWOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteRemoteAuthBySOWCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteRemoteAuthBySOWCompleted(Me, New DeleteRemoteAuthBySOWCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSerialNumberWithCustomerData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSerialNumberWithCustomerData() As ReturnValue
            ' GetSerialNumberWithCustomerData takes no arguments, so, as with the reports, the
            ' request body is empty and results(0) holds the ReturnValue.
            Dim results() As Object = Me.Invoke("GetSerialNumberWithCustomerData", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetSerialNumberWithCustomerDataAsync()
            Me.GetSerialNumberWithCustomerDataAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetSerialNumberWithCustomerDataAsync(ByVal userState As Object)
            If (Me.GetSerialNumberWithCustomerDataOperationCompleted Is Nothing) Then
                Me.GetSerialNumberWithCustomerDataOperationCompleted = AddressOf Me.OnGetSerialNumberWithCustomerDataOperationCompleted
            End If
            ' The empty array New Object(-1) {} has length 0, which matches the zero parameters of
            ' the blocking method.
            Me.InvokeAsync("GetSerialNumberWithCustomerData", New Object(-1) {}, Me.GetSerialNumberWithCustomerDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSerialNumberWithCustomerDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSerialNumberWithCustomerDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSerialNumberWithCustomerDataCompleted(Me, New GetSerialNumberWithCustomerDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSerialNumberData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSerialNumberData(ByVal primGUID As String) As stSerialNumbers
            ' GetSerialNumberData takes primGUID and returns an stSerialNumbers object cast from
            ' results(0), not a ReturnValue.
            Dim results() As Object = Me.Invoke("GetSerialNumberData", New Object() {primGUID})
            Return CType(results(0),stSerialNumbers)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetSerialNumberDataAsync(ByVal primGUID As String)
            Me.GetSerialNumberDataAsync(primGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetSerialNumberDataAsync(ByVal primGUID As String, ByVal userState As Object)
            If (Me.GetSerialNumberDataOperationCompleted Is Nothing) Then
                Me.GetSerialNumberDataOperationCompleted = AddressOf Me.OnGetSerialNumberDataOperationCompleted
            End If
            ' The argument array has one element, primGUID, in the same position as in the
            ' blocking call.
            Me.InvokeAsync("GetSerialNumberData", New Object() {primGUID}, Me.GetSerialNumberDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSerialNumberDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSerialNumberDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSerialNumberDataCompleted(Me, New GetSerialNumberDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertSerialNumber", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertSerialNumber(ByVal psRemoteAuth As stSerialNumbers) As stSerialNumbers
            ' InsertSerialNumber serializes psRemoteAuth, an stSerialNumbers, and returns the
            ' server's reply as a separate stSerialNumbers object.
            Dim results() As Object = Me.Invoke("InsertSerialNumber", New Object() {psRemoteAuth})
            Return CType(results(0),stSerialNumbers)
        End Function
        
        '''<remarks/>
        Public Overloads Sub InsertSerialNumberAsync(ByVal psRemoteAuth As stSerialNumbers)
            Me.InsertSerialNumberAsync(psRemoteAuth, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub InsertSerialNumberAsync(ByVal psRemoteAuth As stSerialNumbers, ByVal userState As Object)
            If (Me.InsertSerialNumberOperationCompleted Is Nothing) Then
                Me.InsertSerialNumberOperationCompleted = AddressOf Me.OnInsertSerialNumberOperationCompleted
            End If
            ' As with InsertProblemTypeAsync, psRemoteAuth should stay unchanged until the
            ' Completed event fires, because serialization happens when the request is sent.
            Me.InvokeAsync("InsertSerialNumber", New Object() {psRemoteAuth}, Me.InsertSerialNumberOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertSerialNumberOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertSerialNumberCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Insert failures reach handlers only through Error on
                ' InsertSerialNumberCompletedEventArgs.
                RaiseEvent InsertSerialNumberCompleted(Me, New InsertSerialNumberCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EditSerialNumber", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EditSerialNumber(ByVal psRemoteAuth As stSerialNumbers) As stSerialNumbers
            ' EditSerialNumber has the same argument and return types as InsertSerialNumber and
            ' differs from it only in the operation name.
            Dim results() As Object = Me.Invoke("EditSerialNumber", New Object() {psRemoteAuth})
            Return CType(results(0),stSerialNumbers)
        End Function
        
        '''<remarks/>
        Public Overloads Sub EditSerialNumberAsync(ByVal psRemoteAuth As stSerialNumbers)
            ' Forwards psRemoteAuth with a Nothing state object to the two-argument overload.
            Me.EditSerialNumberAsync(psRemoteAuth, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub EditSerialNumberAsync(ByVal psRemoteAuth As stSerialNumbers, ByVal userState As Object)
            ' On the first asynchronous edit, OnEditSerialNumberOperationCompleted is stored as
            ' the completion delegate and reused for every later edit on this instance.
            If (Me.EditSerialNumberOperationCompleted Is Nothing) Then
                Me.EditSerialNumberOperationCompleted = AddressOf Me.OnEditSerialNumberOperationCompleted
            End If
            ' The request is queued with psRemoteAuth as its only argument, and the outcome is
            ' delivered to the stored completion delegate along with userState.
            Me.InvokeAsync("EditSerialNumber", New Object() {psRemoteAuth}, Me.EditSerialNumberOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
