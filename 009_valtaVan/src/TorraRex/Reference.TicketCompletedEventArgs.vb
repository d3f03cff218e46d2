' Provides one event-argument class per asynchronous web-service operation. Each class hands a
' completion handler the outcome of one call through the standard AsyncCompletedEventArgs members
' and a typed Result property. Every class follows the same path: code in the same assembly builds
' it with the raw array of return values, the error, the cancelled flag and the caller's user
' token, and the base constructor records the last three. Reading Result first lets the base class
' throw if the call failed or was cancelled, and only then casts element 0 of the stored array to
' the declared type. Handlers should read Error and Cancelled before touching Result, and no state
' is shared between classes or instances.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TorraRex
    
    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over these members, so an exception raised
    ''' inside Result surfaces at the handler line that reads the property.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetSOWsAllNotProcessedCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Keeps the raw return values exactly as handed to the constructor; Result reads only
        ''' index 0, so for a three-element array the other two are never looked at.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Visual Basic requires the base constructor call to come first; it stores the
            ' exception, cancelled flag and user state that Error, Cancelled and UserState later
            ' report.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' Checks the error before cancellation: with an exception set and cancelled True,
                ' the reader gets a TargetInvocationException wrapping that exception, not an
                ' InvalidOperationException.
                Me.RaiseExceptionIfNecessary
                ' A Nothing in element 0 comes back as Nothing; an object of any other type makes
                ' CType throw InvalidCastException.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' DesignerCategory with the value "code" tells Visual Studio to open this class in the code
    ''' editor rather than a designer surface.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ScanSOWFolderCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Unlike most classes here, Result is typed ReturnValueV2, so element 0 must hold that
        ''' type for the cast to succeed.
        ''' </summary>
        Public ReadOnly Property Result() As ReturnValueV2
            Get
                Me.RaiseExceptionIfNecessary
                ' Handlers written for the ReturnValue-typed classes cannot take this Result
                ' without changing the variable type, because the cast target differs.
                Return CType(Me.results(0),ReturnValueV2)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' The only class here whose Result is a value type, which changes what an empty slot produces.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetNextTicketNumCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Long cannot hold Nothing, so every successful read yields a number.
        ''' </summary>
        Public ReadOnly Property Result() As Long
            Get
                ' Runs before the conversion so that a failed or cancelled call throws instead of
                ' returning a number built from whatever sits in the array.
                Me.RaiseExceptionIfNecessary
                ' CType from Object uses Visual Basic's runtime conversion: Nothing becomes 0, a
                ' boxed Integer 42 widens to 42, the String "17" parses to 17, non-numeric text
                ' throws InvalidCastException and a Double of 1E20 throws OverflowException.
                Return CType(Me.results(0),Long)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class InsertTicketsNoteCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Assigned only in the constructor; it keeps a reference to the caller's array, so later
        ''' writes to that array by its owner change what Result returns.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend limits construction to code in the same assembly; handlers outside it only
        ''' receive finished instances.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTicketAncillDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Each read repeats the state check and the cast, so a handler that needs the value
        ''' several times can store it in a local once.
        ''' </summary>
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' For a cancelled call with no error this throws InvalidOperationException;
                ' catching that type lets a handler tell cancellation apart from a failure, which
                ' arrives wrapped in TargetInvocationException.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class InsertTicketCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The userState passed on here comes back through UserState, letting one handler match
        ''' several overlapping calls to their completions.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Returns the same ReturnValue reference on every read rather than a fresh object, so
        ''' changes a handler makes to it are seen by later readers of Result.
        ''' </summary>
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateTicketCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The constructor accepts any array, including Nothing or an empty one; those only fail
        ''' when Result indexes element 0, with NullReferenceException or IndexOutOfRangeException
        ''' respectively.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' Error and Cancelled can be read without throwing; only this call throws, so
                ' testing Error first keeps a handler free of Try blocks.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTicketCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Typed stTicketData; element 0 must be of that type or the cast below throws
        ''' InvalidCastException.
        ''' </summary>
        Public ReadOnly Property Result() As stTicketData
            Get
                ' The state check comes first, so even a correctly typed element 0 is never
                ' returned from a failed or cancelled call.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),stTicketData)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTicketNotesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Private, so handlers cannot reach elements past index 0 or swap the array after
        ''' construction.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' An error recorded in the base class makes this throw on every read, not just the
                ' first.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTickets_PerUserCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Hands back the DataSet itself, not a copy; tables and rows edited by one handler are
        ''' what the next reader of Result sees.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' When element 0 is Nothing the handler receives Nothing, not an empty DataSet, so
                ' test it before reading Tables.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTickets_ByProdSerialNumberCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Parameters arrive in the order results, exception, cancelled, userState; only the first
        ''' is kept by this class, the rest go straight to AsyncCompletedEventArgs.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Even when element 0 holds a DataSet, a set exception or cancelled flag makes
                ' this throw first, so no DataSet from a failed call is handed out.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Shares the DataSet result type with GetTickets_PerUserCompletedEventArgs, but the two are
    ''' separate classes: a handler typed for one cannot be used for the other, and shared code must
    ''' go through AsyncCompletedEventArgs for Error, Cancelled and UserState and cast to reach
    ''' Result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTickets_PerUser_v2CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Throws TargetInvocationException whose InnerException is the exception given to
                ' the constructor; handlers that catch it should look at InnerException for the
                ' cause.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTicketActivityByDateCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Error is exposed by the base class exactly as passed here, so a Nothing exception
            ' together with cancelled False means Result will not throw from the check.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' A DataSet stored in element 0 passes the cast unchanged; any other object there
                ' throws InvalidCastException.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTicketsCompanyContainsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same storage rule as the other classes: one array per instance, read only at index 0.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' One of six classes whose Result is a DataSet; each returns the stored instance
                ' itself.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTicketsMachineDownCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Only the constructor assigns this field, so Result sees the array supplied when the
        ''' instance was created.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Result is a ReturnValue here, while several neighbouring query classes return a DataSet;
        ''' the cast follows the declared type.
        ''' </summary>
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateTicketCustGUIDCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' A call with no error and not cancelled passes the check silently; the cast then decides,
        ''' so a Nothing element 0 yields Nothing rather than an exception.
        ''' </summary>
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class FixTicketCustGUIDCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Storing the array after the base call keeps the base-state setup and the result
            ' storage independent; neither reads the other.
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' Reading Result on a cancelled call throws even if the array holds a value, so
                ' the cancelled flag takes precedence over any data returned.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTicketsByCustomerCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Typed ReturnValue, so code reading this Result can share a helper that takes ReturnValue
        ''' with the many other classes of the same type.
        ''' </summary>
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTicketSingleTicketCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Returns a DataSet like five other classes here; the reference returned is the one held
        ''' in element 0.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Throws before the cast, so a handler's catch block never sees an
                ' InvalidCastException caused by a failed call's empty array.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class IsTicketCheckedOutCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The result is a ReturnValue, not a Boolean, so a handler has to work with that object
        ''' rather than treat Result as True or False.
        ''' </summary>
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CheckTicketOutCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The cancelled argument is recorded by the base class only; nothing here acts on it until
        ''' Result is read.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Built the same way as CheckTicketOutCompletedEventArgs with only the class name differing,
    ''' so the same handling code applies with its parameter type changed.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CheckTicketInCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' With cancelled True and no exception this throws InvalidOperationException
                ' before element 0 is read.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class DeleteTicketCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' A ReturnValue is handed out only after a clean completion; a handler learns of a failure
        ''' from Error, not from a special Result value.
        ''' </summary>
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CloseTicketCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Held as Object so one array can carry values of any type; the typing happens only at the
        ''' cast in Result.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                ' If element 0 holds a ReturnValue but Error is set, the ReturnValue is
                ' unreachable through this property.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CleanRMACompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Casting to ReturnValue succeeds for that type and, by the language rules for class
        ''' casts, for any class derived from it.
        ''' </summary>
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateRMAGUIDCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Passing Nothing for exception and False for cancelled is what lets Result reach the
            ' cast later.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                ' Cast result is Nothing when the stored element is Nothing; callers must test for
                ' it before using members.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateTicketWithAttachedUserCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class keeps userState as an Object, so handlers cast UserState back to
            ' whatever token type they supplied.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                ' Every read repeats RaiseExceptionIfNecessary, so an exception caught once will
                ' be thrown again on the next read.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTicketsByTagNameCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The stored array outlives the call that produced it for as long as this instance is
        ''' referenced.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' Failure is checked before the cast, so a handler sees the call's own error
                ' rather than a later cast failure.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' One of three classes whose Result is stTicketStatus; each casts element 0 to that type the
    ''' same way.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTicketStatusDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Element 0 must be an stTicketStatus; anything else throws InvalidCastException on read.
        ''' </summary>
        Public ReadOnly Property Result() As stTicketStatus
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),stTicketStatus)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class InsertTicketStatusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Same return type as the status classes before and after it, so a single helper taking
        ''' stTicketStatus can serve all three Results.
        ''' </summary>
        Public ReadOnly Property Result() As stTicketStatus
            Get
                Me.RaiseExceptionIfNecessary
                ' Reached only when the call neither failed nor was cancelled.
                Return CType(Me.results(0),stTicketStatus)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class EditTicketStatusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The cast target is stTicketStatus even though this class is distinct from the other two
        ''' with that result type.
        ''' </summary>
        Public ReadOnly Property Result() As stTicketStatus
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),stTicketStatus)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class KeywordSearchCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Only Result reads this array, and only at index 0.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' The wrapping TargetInvocationException keeps the original exception intact as
                ' its InnerException, so its message and stack trace stay available.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class DynamicSearchCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Construction is Friend, so outside code can only inspect an instance, never fabricate
        ''' one with a chosen result.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns whatever ReturnValue was stored, or Nothing when element 0 is empty.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTickets_OpenedOnDateRangeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The exception argument may be Nothing for a successful call; the base class then reports
        ''' Error as Nothing.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                ' A ReturnValue object in element 0 is returned as is; the cast does not copy it.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTickets_TouchedOnDateRangeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' After construction the instance holds no further logic; its state is fixed by these four
        ''' arguments.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' Throws the same way on every read, so wrapping several reads of Result in one
                ' Try block is enough to cover them all.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTickets_OpenCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Not shared between instances; each completion carries its own array.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' When Error is Nothing and Cancelled is False this line returns silently and the
                ' cast below runs.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTickets_ClosedCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The four arguments map directly onto the base properties and the private array, with no
        ''' checks or defaults applied here.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                ' An element 0 of the wrong class throws InvalidCastException at this line, after
                ' the state check has already passed.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTickets_ActiveCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base constructor receives the user token unchanged; this class never reads it.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                ' Nothing in element 0 gives Nothing, the same outcome as in the other ReturnValue
                ' classes.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTickets_CheckedOutCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' A cancelled completion can still be constructed with a results array; Result will
            ' refuse to return it.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                ' Casting ReturnValue here matches the other ReturnValue-typed classes, so their
                ' handlers can share result-processing code.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class KBKeywordSearchCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Private and set once, so Result always reads the array supplied at construction.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' Both failure cases throw from here, so the cast below only runs after a
                ' successful completion.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' One of two classes whose Result is stSubscriptions; the other follows directly below.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateSubscriptionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Element 0 must hold an stSubscriptions, or reading this property throws
        ''' InvalidCastException after the state check.
        ''' </summary>
        Public ReadOnly Property Result() As stSubscriptions
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),stSubscriptions)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same result type as the class above, so code handling stSubscriptions serves both
    ''' completions.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetSubscriptionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As stSubscriptions
            Get
                Me.RaiseExceptionIfNecessary
                ' Reached only when neither an error nor a cancellation was recorded by the base
                ' constructor.
                Return CType(Me.results(0),stSubscriptions)
            End Get
        End Property
    End Class
    
End Namespace
