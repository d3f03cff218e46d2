' Gives each asynchronous web-service operation in the TorraRex namespace a completion delegate
' and a matching event-args class that carries the outcome of one finished call. Each args class
' inherits AsyncCompletedEventArgs and keeps the raw results array beside the exception, the
' cancelled flag and the caller's user state, all handed in through a Friend constructor. A
' handler receives the args through the paired delegate and reads Result. Result first lets the
' base class throw if the call failed or was cancelled, and only then casts element 0 of the array
' to the operation's return type. Handlers that want no exceptions should test Error and Cancelled
' before reading Result.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TorraRex
    
    ''' <summary>
    ''' Handlers attached through this delegate receive the sender and a
    ''' ReturnCurrentServerTimeCompletedEventArgs. The sender is typed Object, so a handler that
    ''' needs the originating object must cast it itself.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub ReturnCurrentServerTimeCompletedEventHandler(ByVal sender As Object, ByVal e As ReturnCurrentServerTimeCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ReturnCurrentServerTimeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw response values for the call; Result reads only element 0. The field holds the same
        ''' array the constructor was given, so anything else holding that array sees the same
        ''' contents.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend scope limits construction to code in the same assembly: callers outside it can
        ''' receive these args but cannot create them. The exception and cancelled values decide
        ''' whether Result later throws.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class exposes exception as Error, cancelled as Cancelled and userState as
            ' UserState. UserState lets one handler tell apart several overlapping calls that it
            ' serves.
            MyBase.New(exception, cancelled, userState)
            ' No check is made here, so a Nothing or empty array is accepted and fails only later,
            ' when Result indexes it.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Date
            Get
                ' Runs before the array is touched. If Error is set it throws a
                ' TargetInvocationException wrapping that error; otherwise, if Cancelled is True,
                ' it throws InvalidOperationException.
                Me.RaiseExceptionIfNecessary
                ' CType from Object to Date uses the VB conversion rules. A Nothing element
                ' becomes the default Date value instead of throwing, and a string element is
                ' parsed as a date. A string that cannot be parsed throws InvalidCastException.
                Return CType(Me.results(0),Date)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub CustomReport1CompletedEventHandler(ByVal sender As Object, ByVal e As CustomReport1CompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CustomReport1CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds what the call returned. Result casts only index 0 to ReturnValue, so any extra
        ''' elements go unused.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Example: with exception Nothing and cancelled False, Result later simply returns
        ''' results(0) cast to ReturnValue.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Passing these values to the base class makes Error, Cancelled and UserState readable
            ' by handlers, and it drives the check inside Result.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' Throws before the cast when the call failed or was cancelled. A handler that
                ' wants to avoid exception handling should test e.Error and e.Cancelled first.
                Me.RaiseExceptionIfNecessary
                ' Example: results = {r}, where r is a ReturnValue, with Error Nothing and
                ' Cancelled False, gives r. If results(0) holds an object of an unrelated type,
                ' the cast throws InvalidCastException.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub CustomReport2CompletedEventHandler(ByVal sender As Object, ByVal e As CustomReport2CompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CustomReport2CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same layout as the first report class: response values in one array, and only index 0 is
        ''' ever read.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' A Nothing results array is accepted without complaint; the failure shows up only when
        ''' Result is read.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' When an error and a cancel are both recorded, the error is thrown, because the
                ' base check tests Error before Cancelled.
                Me.RaiseExceptionIfNecessary
                ' Each read repeats the check and the cast, so reading Result twice on a failed
                ' call throws twice. Store the value once if it is needed in several places.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProductionStatusCompletedEventHandler(ByVal sender As Object, ByVal e As GetProductionStatusCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetProductionStatusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Response slots for the status call. The array itself is never exposed, so handlers see
        ''' only its first element, through Result.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' A handler can get back whatever object the caller passed as userState through the
        ''' inherited UserState property; nothing here inspects it.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' Without this check, a cancelled call whose array is Nothing or empty would
                ' surface as NullReferenceException or IndexOutOfRangeException instead of
                ' InvalidOperationException.
                Me.RaiseExceptionIfNecessary
                ' Any further values in the array are ignored; only the first one becomes the
                ' ReturnValue result.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProblemTypeDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetProblemTypeDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetProblemTypeDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Unlike the ReturnValue-based args, this class expects its first slot to hold an
        ''' stProblemType.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Every args class in this namespace takes these same four parameters in this order, so
        ''' the code that builds them can pass the same values whatever the operation.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As stProblemType
            Get
                ' A failure recorded in Error comes out as a TargetInvocationException whose
                ' InnerException is the original error; read InnerException to see the real cause.
                Me.RaiseExceptionIfNecessary
                ' Casts to stProblemType. An element of any other type throws InvalidCastException
                ' here, not later in the handler.
                Return CType(Me.results(0),stProblemType)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertProblemTypeCompletedEventHandler(ByVal sender As Object, ByVal e As InsertProblemTypeCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class InsertProblemTypeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the insert call's response values; the object at index 0 is what Result returns.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' After construction nothing in the class changes the stored values: the field is private
        ''' and the inherited properties are read-only.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As stProblemType
            Get
                ' A cancellation takes the InvalidOperationException path, so a handler that
                ' catches only TargetInvocationException will not catch it.
                Me.RaiseExceptionIfNecessary
                ' Uses the same stProblemType cast as the data lookup args; the insert and edit
                ' args expose the same result type.
                Return CType(Me.results(0),stProblemType)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub EditProblemTypeCompletedEventHandler(ByVal sender As Object, ByVal e As EditProblemTypeCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class EditProblemTypeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Example: exception set to some error, cancelled False, results Nothing. The object is
        ''' still valid and Error can be read, but Result throws before results is indexed.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As stProblemType
            Get
                ' Keeps the array from being read when Error is set, so a failed call never
                ' reaches the cast below.
                Me.RaiseExceptionIfNecessary
                ' Returns element 0 cast to stProblemType; its contents are not checked here.
                Return CType(Me.results(0),stProblemType)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProblemTypeSubordinateCompletedEventHandler(ByVal sender As Object, ByVal e As GetProblemTypeSubordinateCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetProblemTypeSubordinateCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Only element 0 counts; a longer array is accepted and the rest of it is ignored.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Three of the four arguments go straight to the base class and the array goes to the
        ''' private field, with no checks in between.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' The check sits inside the getter, so building or passing these args for a failed
                ' call does not throw by itself. The exception appears only when a handler reads
                ' Result.
                Me.RaiseExceptionIfNecessary
                ' Any handler that reaches this cast knows Error was Nothing and Cancelled was
                ' False when the value was read.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteProblemTypesCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteProblemTypesCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class DeleteProblemTypesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The delete call's response is carried here and read through Result at index 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The constructor does not inspect the exception, so args for a failed delete are built
        ''' the same way as args for a successful one.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' A handler that wraps the Result read in a Try/Catch for
                ' TargetInvocationException can report the delete failure from its InnerException.
                Me.RaiseExceptionIfNecessary
                ' For a successful call, results(0) must be a ReturnValue; anything else fails the
                ' cast with InvalidCastException.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub IsProblemTypeInUseCompletedEventHandler(ByVal sender As Object, ByVal e As IsProblemTypeInUseCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class IsProblemTypeInUseCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The answer is read as a ReturnValue, not a plain Boolean, unlike the
        ''' DoesSerialExistLocal args further down, whose Result is Boolean.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend scope means handlers outside the assembly cannot build instances of this class
        ''' directly, for tests for example.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' If Error is Nothing but Cancelled is True, this throws InvalidOperationException
                ' even when results already holds a value.
                Me.RaiseExceptionIfNecessary
                ' Reads index 0 only and casts it to ReturnValue.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteRemoteAuthCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteRemoteAuthCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class DeleteRemoteAuthCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the delete's response, read as a ReturnValue.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The userState passed here is the only link back to the call that started it, since the
        ''' args carry no copy of the request parameters.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' The check runs before the cast, so a cast error cannot hide the failure recorded
                ' in Error.
                Me.RaiseExceptionIfNecessary
                ' The ReturnValue at index 0 is the only outcome a handler receives for this call.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetExpiringSerialsCompletedEventHandler(ByVal sender As Object, ByVal e As GetExpiringSerialsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetExpiringSerialsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Response array for this call. The GetExpiringSerials_New args further down are a
        ''' separate class with the same Result type.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Arguments are stored as given. A Nothing userState is allowed and simply reads back as
        ''' Nothing.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                ' Example: results = {rv}, with Error Nothing and Cancelled False, returns rv.
                ' results = {} with the same flags passes the check and then throws
                ' IndexOutOfRangeException.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetRemoteAuthBySOWCompletedEventHandler(ByVal sender As Object, ByVal e As GetRemoteAuthBySOWCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetRemoteAuthBySOWCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The first element carries this lookup's ReturnValue.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Nothing here reconciles the cancelled flag with the exception. If both are set, Result
        ''' reports the exception.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' Read Result only once Error is known to be Nothing and Cancelled known to be
                ' False, or be ready to catch.
                Me.RaiseExceptionIfNecessary
                ' Casts element 0 to ReturnValue for the handler.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteRemoteAuthBySOWCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteRemoteAuthBySOWCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class DeleteRemoteAuthBySOWCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Builds the completion state for this delete call. Apart from the type name, its members
        ''' match the DeleteRemoteAuth args.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' The same error-then-cancel check runs on every read of the property.
                Me.RaiseExceptionIfNecessary
                ' Returns element 0 as ReturnValue.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetSerialNumberWithCustomerDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetSerialNumberWithCustomerDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetSerialNumberWithCustomerDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds this lookup's response; only its first element is surfaced.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Called with the outcome of one finished call. The values are fixed from then on, so each
        ''' call needs its own args object.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' Stops the handler here with an exception if the lookup failed or was cancelled,
                ' before any customer or serial data is read.
                Me.RaiseExceptionIfNecessary
                ' Casts to ReturnValue; a wrong element type throws InvalidCastException.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetSerialNumberDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetSerialNumberDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetSerialNumberDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' This class and the insert, edit, by-serial and transfer args all read their first slot
        ''' as stSerialNumbers rather than ReturnValue.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Shares the four-argument constructor shape used throughout the namespace.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As stSerialNumbers
            Get
                ' If the call failed, the handler gets a TargetInvocationException instead of an
                ' empty stSerialNumbers, so it cannot mistake a failure for an empty result.
                Me.RaiseExceptionIfNecessary
                ' Returns results(0) as stSerialNumbers; no checks beyond the cast are done.
                Return CType(Me.results(0),stSerialNumbers)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertSerialNumberCompletedEventHandler(ByVal sender As Object, ByVal e As InsertSerialNumberCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class InsertSerialNumberCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Response slots for the insert call; index 0 is expected to hold an stSerialNumbers.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The exception argument is what the inherited Error property later returns, unchanged.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As stSerialNumbers
            Get
                ' Cancelled is tested only after Error, so a cancelled insert that also recorded
                ' an error reports the error.
                Me.RaiseExceptionIfNecessary
                ' Casts element 0 to stSerialNumbers, the same result type the edit and lookup
                ' args use.
                Return CType(Me.results(0),stSerialNumbers)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub EditSerialNumberCompletedEventHandler(ByVal sender As Object, ByVal e As EditSerialNumberCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class EditSerialNumberCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the edit call's response values.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Example: results = {s}, exception Nothing, cancelled True. Error is Nothing, Cancelled
        ''' is True, and Result throws InvalidOperationException even though s is present.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As stSerialNumbers
            Get
                ' Reading Result is the only way to reach s, so the cancel check cannot be skipped
                ' from outside.
                Me.RaiseExceptionIfNecessary
                ' Returns the first element as stSerialNumbers.
                Return CType(Me.results(0),stSerialNumbers)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetSerialNumberLog_NewCompletedEventHandler(ByVal sender As Object, ByVal e As GetSerialNumberLog_NewCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetSerialNumberLog_NewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Response array for the log query, read at index 0 as a ReturnValue.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The base constructor stores the three status values. This class adds only the results
        ''' array on top of them.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' Throws on failure or cancellation; on success, control falls through to the
                ' cast.
                Me.RaiseExceptionIfNecessary
                ' Casts element 0 to ReturnValue.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub SearchForSerialNumber_NewCompletedEventHandler(ByVal sender As Object, ByVal e As SearchForSerialNumber_NewCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SearchForSerialNumber_NewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Response values for the search; only the first is used.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The constructor stores its inputs and returns; it contacts nothing and validates
        ''' nothing.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' A search that failed on the server or in transport shows up here as a
                ' TargetInvocationException, not as an empty result.
                Me.RaiseExceptionIfNecessary
                ' Casts the first element to ReturnValue.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub SearchSerialNumberByCustNameCompletedEventHandler(ByVal sender As Object, ByVal e As SearchSerialNumberByCustNameCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SearchSerialNumberByCustNameCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the response of the customer-name search.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' userState moves through to the base class unchanged, so a caller can tag each search
        ''' with its own key object.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' Checked on every read, so caching Result is the caller's choice.
                Me.RaiseExceptionIfNecessary
                ' Casts element 0 to ReturnValue; an empty array throws IndexOutOfRangeException
                ' here.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetCustGUIDFromSerial_NewCompletedEventHandler(ByVal sender As Object, ByVal e As GetCustGUIDFromSerial_NewCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetCustGUIDFromSerial_NewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the lookup's response; index 0 is read as a ReturnValue.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Handlers cannot create these args themselves; only code in the assembly can call this
        ''' Friend constructor.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' Guards the cast so that a failed lookup throws before any value is handed back.
                Me.RaiseExceptionIfNecessary
                ' Returns the ReturnValue at index 0.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DoesZALRELIOSerialExist_NewCompletedEventHandler(ByVal sender As Object, ByVal e As DoesZALRELIOSerialExist_NewCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class DoesZALRELIOSerialExist_NewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Response slots for this existence check; the answer arrives as a ReturnValue object.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Uses the same constructor shape as the other existence-check args, whatever their result
        ''' type.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' A cancelled check raises InvalidOperationException, so a handler cannot read a
                ' cancelled check as a negative answer without catching.
                Me.RaiseExceptionIfNecessary
                ' Casts element 0 to ReturnValue.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetSerialNumberByCustomer_NewCompletedEventHandler(ByVal sender As Object, ByVal e As GetSerialNumberByCustomer_NewCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetSerialNumberByCustomer_NewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the response of the by-customer lookup.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The stored exception is passed to the base class unchanged; no wrapping happens until
        ''' Result is read.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' The wrapping into TargetInvocationException happens here, each time Result is
                ' read after a failure.
                Me.RaiseExceptionIfNecessary
                ' Casts the first element to ReturnValue.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetSerialNumberByPermAuth_NewCompletedEventHandler(ByVal sender As Object, ByVal e As GetSerialNumberByPermAuth_NewCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetSerialNumberByPermAuth_NewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the lookup's response, read at index 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Same construction path as the other ReturnValue args.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' Lets the base class throw for an error or a cancel before the value is touched.
                Me.RaiseExceptionIfNecessary
                ' Returns element 0 as ReturnValue.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetGeneralSerialNumberBySerialCompletedEventHandler(ByVal sender As Object, ByVal e As GetGeneralSerialNumberBySerialCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetGeneralSerialNumberBySerialCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Expects an stSerialNumbers in slot 0, like the GetSerialNumberBySerial args that follow.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Stores the outcome of one by-serial lookup for the completion handler.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As stSerialNumbers
            Get
                ' Only a call with Error Nothing and Cancelled False gets past this line.
                Me.RaiseExceptionIfNecessary
                ' Casts element 0 to stSerialNumbers; any other type throws InvalidCastException.
                Return CType(Me.results(0),stSerialNumbers)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetSerialNumberBySerialCompletedEventHandler(ByVal sender As Object, ByVal e As GetSerialNumberBySerialCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetSerialNumberBySerialCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Response slots for the by-serial lookup.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The array may be Nothing when exception is set; the constructor accepts that case.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As stSerialNumbers
            Get
                ' When exception is set, this throws before the array is read, so a Nothing array
                ' never causes a NullReferenceException in that case.
                Me.RaiseExceptionIfNecessary
                ' Returns element 0 as stSerialNumbers.
                Return CType(Me.results(0),stSerialNumbers)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetSerialNumberListBySerialCompletedEventHandler(ByVal sender As Object, ByVal e As GetSerialNumberListBySerialCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetSerialNumberListBySerialCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Although the lookup returns a list, Result still reads a single ReturnValue from element
        ''' 0, not an array.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Stores the list lookup's outcome with the usual four arguments.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' Throws on error or cancel before any list data is reached.
                Me.RaiseExceptionIfNecessary
                ' Casts element 0 to ReturnValue.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetCustomersBySerialCompletedEventHandler(ByVal sender As Object, ByVal e As GetCustomersBySerialCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetCustomersBySerialCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the customer lookup's response.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Example: results = {rv}, exception Nothing, cancelled False, userState = k. The handler
        ''' gets rv from Result and k from UserState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' Without this check, the handler would get whatever the failed call left in the
                ' array, with no sign of the error.
                Me.RaiseExceptionIfNecessary
                ' Casts element 0 to ReturnValue.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DoesSerialExist_NewCompletedEventHandler(ByVal sender As Object, ByVal e As DoesSerialExist_NewCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class DoesSerialExist_NewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Response for this existence check, read as a ReturnValue.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Stores the call's outcome in the same form as the other existence-check args.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' Error is tested first, then Cancelled; either one stops the read.
                Me.RaiseExceptionIfNecessary
                ' Returns element 0 as ReturnValue.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteSerialNumberCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteSerialNumberCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class DeleteSerialNumberCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the delete's response.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Args for a failed delete carry the exception here; the base class exposes it as Error.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' A handler can read Error directly to avoid the exception this line would raise.
                Me.RaiseExceptionIfNecessary
                ' Returns element 0 as ReturnValue.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetExpiringSerials_NewCompletedEventHandler(ByVal sender As Object, ByVal e As GetExpiringSerials_NewCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetExpiringSerials_NewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds this call's response; it shares the ReturnValue result type of the
        ''' GetExpiringSerials args.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Fills the base state and keeps the array for Result.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' Applies the failure and cancel check before reading.
                Me.RaiseExceptionIfNecessary
                ' Casts element 0 to ReturnValue.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetSerialNumberBySOWCompletedEventHandler(ByVal sender As Object, ByVal e As GetSerialNumberBySOWCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetSerialNumberBySOWCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the lookup's response at index 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Shares the constructor shape of the other args classes.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' Throws on error or cancel so that no partial value is returned.
                Me.RaiseExceptionIfNecessary
                ' Returns element 0 as ReturnValue.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteSerialNumberBySOWCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteSerialNumberBySOWCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class DeleteSerialNumberBySOWCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the delete's response.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Stores the outcome; the DeleteSerialNumber args hold the same kind of values.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' Stops the read when the delete failed or was cancelled.
                Me.RaiseExceptionIfNecessary
                ' Returns element 0 as ReturnValue.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub CopyRemoteAuthToTokenCompletedEventHandler(ByVal sender As Object, ByVal e As CopyRemoteAuthToTokenCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CopyRemoteAuthToTokenCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the copy call's response, read as a ReturnValue.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The results array comes in as a whole, and only its first element is used later.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' A failed copy surfaces as a TargetInvocationException on this read.
                Me.RaiseExceptionIfNecessary
                ' Casts element 0 to ReturnValue.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTokenizedDataBySerialCompletedEventHandler(ByVal sender As Object, ByVal e As GetTokenizedDataBySerialCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTokenizedDataBySerialCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' This is the only args class whose slot 0 is read as stTokenData.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Stores the tokenized lookup's outcome.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As stTokenData
            Get
                ' Throws before the stTokenData cast when the call failed or was cancelled.
                Me.RaiseExceptionIfNecessary
                ' Casts element 0 to stTokenData; another type throws InvalidCastException.
                Return CType(Me.results(0),stTokenData)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetSerialNumberByGUIDCompletedEventHandler(ByVal sender As Object, ByVal e As GetSerialNumberByGUIDCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetSerialNumberByGUIDCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the lookup's response at index 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Same four arguments as every other args class here.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' The error and cancel check runs on every read.
                Me.RaiseExceptionIfNecessary
                ' Returns element 0 as ReturnValue.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub ReturnNextSerialSeedCompletedEventHandler(ByVal sender As Object, ByVal e As ReturnNextSerialSeedCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ReturnNextSerialSeedCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Slot 0 is read as a String here, not as a structured value.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Stores the outcome of the seed request.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' A failed request throws here instead of returning an empty or Nothing string.
                Me.RaiseExceptionIfNecessary
                ' CType to String turns a Nothing element into Nothing, and a non-string element
                ' is converted to text by the VB conversion rules. A caller must therefore handle
                ' a Nothing seed even on success.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub TransferSerialNumberCompletedEventHandler(ByVal sender As Object, ByVal e As TransferSerialNumberCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class TransferSerialNumberCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the transfer's response, read as stSerialNumbers.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Stores the transfer outcome; the array is not checked here.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As stSerialNumbers
            Get
                ' Throws on error or cancel before the stSerialNumbers cast.
                Me.RaiseExceptionIfNecessary
                ' Casts element 0 to stSerialNumbers.
                Return CType(Me.results(0),stSerialNumbers)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DoesSerialExistLocalCompletedEventHandler(ByVal sender As Object, ByVal e As DoesSerialExistLocalCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class DoesSerialExistLocalCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Slot 0 is read as a Boolean, unlike the ReturnValue-based existence checks.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Stores the local existence check's outcome.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' The check matters most here: without it, a failed call could not be told apart
                ' from a False answer.
                Me.RaiseExceptionIfNecessary
                ' CType to Boolean follows the VB conversion rules: a Nothing element gives False,
                ' and a string such as "True" is parsed. A False result is therefore reliable only
                ' once this line has been reached with Error Nothing and Cancelled False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DoesSerialExistReturnCustGUIDCompletedEventHandler(ByVal sender As Object, ByVal e As DoesSerialExistReturnCustGUIDCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class DoesSerialExistReturnCustGUIDCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the check's response, read as a ReturnValue rather than a Boolean.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Stores the outcome with the usual four arguments.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' Throws for an error or a cancel before the value is read.
                Me.RaiseExceptionIfNecessary
                ' Returns element 0 as ReturnValue.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetSerialsWithCustomerCompletedEventHandler(ByVal sender As Object, ByVal e As GetSerialsWithCustomerCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetSerialsWithCustomerCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the query's response at index 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Stores the outcome; as elsewhere, a Nothing or empty array fails only when Result is
        ''' read.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' Error first, then Cancelled, as for every Result getter in this namespace.
                Me.RaiseExceptionIfNecessary
                ' Casts element 0 to ReturnValue; a wrong type throws InvalidCastException and an
                ' empty array throws IndexOutOfRangeException.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
End Namespace
