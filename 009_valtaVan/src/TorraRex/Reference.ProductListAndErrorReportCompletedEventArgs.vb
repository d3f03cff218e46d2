' Holds the outcome of asynchronous calls, with one class per operation, each built on
' AsyncCompletedEventArgs. Code in the same assembly passes in the object array of results, any
' exception, the cancelled flag and the caller's state. The base class keeps the exception, flag
' and state, and each class keeps the array. A completion handler then reads Result, which first
' lets the base class throw for a failed or cancelled call and only then casts element 0 to the
' type that operation returns. Handlers should test Error and Cancelled before reading Result,
' because reading it on a failed or cancelled call throws instead of returning.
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
    ''' Completion data for BreakdownProductListCustomerV2. Unlike every other class here, its
    ''' Result is an array of stProductGroupCount rather than a single value. The attributes make
    ''' the debugger step over its members and make the designer open the class as code.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     DebuggerStepThroughAttribute(),  _
     DesignerCategoryAttribute("code")>  _
    Public Class BreakdownProductListCustomerV2CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the caller's array itself, not a copy, so later writes into that array show up
        ''' through Result; only index 0 is ever read.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly can build one. The exception, cancelled and
        ''' userState values go to the base class, where they surface as Error, Cancelled and
        ''' UserState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As stProductGroupCount()
            Get
                ' Error is checked first: a non-null exception is rethrown wrapped in a
                ' TargetInvocationException whose InnerException is the original. Only when there
                ' is no exception does Cancelled set to True raise InvalidOperationException. With
                ' both set, the wrapped exception wins.
                Me.RaiseExceptionIfNecessary
                ' Casting element 0 to the array type yields that array. A null results array
                ' gives NullReferenceException, an empty one gives IndexOutOfRangeException, and
                ' an element of another type gives InvalidCastException.
                Return CType(Me.results(0),stProductGroupCount())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same shape as the class above, but Result is a single ReturnValue. As in every class here,
    ''' nothing is cached, so each read of Result repeats the check and the cast.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     DebuggerStepThroughAttribute(),  _
     DesignerCategoryAttribute("code")>  _
    Public Class GetCurrentProductListCustomerV2CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The array reference is stored unchecked, so a null or empty array is noticed only when
        ''' Result is read, not here.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' For example, with exception Nothing and cancelled False the check passes and
                ' Result yields results(0). With cancelled True it throws before the array is
                ' touched.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for GetProductListMaintCustomer. The attribute names drop the Attribute
    ''' suffix, which Visual Basic allows, so these are the same attributes as on the classes above.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code")>  _
    Public Class GetProductListMaintCustomerCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The userState given here comes back unchanged through UserState, which lets a handler
        ''' tell apart several calls started with different state objects.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                ' Elements beyond index 0 are ignored: an array of two values yields only the
                ' first.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for GetProductListBySOW, whose Result is typed ReturnValue.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code")>  _
    Public Class GetProductListBySOWCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Assigned once in the constructor and never replaced; the class offers no way to change
        ''' it afterwards.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' Because this can throw, a handler that reads Result without first checking Error
                ' or Cancelled needs a Try block around the read.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for GetProductListBySOWWithDateCreated. Its Result has the same ReturnValue
    ''' type as GetProductListBySOW's, so code that processes the value can be shared between the
    ''' two.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code")>  _
    Public Class GetProductListBySOWWithDateCreatedCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Visual Basic requires the MyBase.New call to be the first statement, so the base
            ' state is set before the array is stored.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for GetProductListAll, with a ReturnValue Result like the other product list
    ''' calls after BreakdownProductListCustomerV2.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code")>  _
    Public Class GetProductListAllCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Nothing is validated here. For instance, cancelled True with a full results array is
        ''' accepted, yet Result will still throw, so that array cannot be reached through this
        ''' class.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                ' The cast needs the object at index 0 to be a ReturnValue at run time. Option
                ' Strict Off does not loosen that check; it only permits implicit narrowing
                ' conversions elsewhere in the file.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for GetProductListAllExcluded; Result is a ReturnValue.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code")>  _
    Public Class GetProductListAllExcludedCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Each instance has its own array and instances share no state, so results of separate
        ''' calls never mix.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' If the call was cancelled with no exception, this throws
                ' InvalidOperationException and the stored results are never cast.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for GetProductListAllUnAssigned, with the same layout and ReturnValue Result
    ''' as the classes above.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code")>  _
    Public Class GetProductListAllUnAssignedCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' A null results array is allowed here. The failure is deferred to the first read of
        ''' Result, which raises NullReferenceException once the error checks pass.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for DeleteProductListItem; this delete also reports its outcome as a
    ''' ReturnValue in element 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code")>  _
    Public Class DeleteProductListItemCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' A handler that reads only Error and Cancelled never triggers this check or the
                ' cast, so the results array can be left unread.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for DeleteProductListItembySOW, matching DeleteProductListItem in its
    ''' ReturnValue Result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code")>  _
    Public Class DeleteProductListItembySOWCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                ' Worked case: results holding one ReturnValue, with exception Nothing and
                ' cancelled False, gives that same object back on every read.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for UpdateInstalledSoftwareData. Its Result is a stInstalledSoftwareData,
    ''' the same type GetInstalledSoftwareData returns, while GetAllInstalledSoftwareData returns
    ''' ReturnValue.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code")>  _
    Public Class UpdateInstalledSoftwareDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As stInstalledSoftwareData
            Get
                Me.RaiseExceptionIfNecessary
                ' An element of another type, such as a ReturnValue, raises InvalidCastException
                ' here on read rather than in the constructor.
                Return CType(Me.results(0),stInstalledSoftwareData)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for GetAllInstalledSoftwareData. Unlike its two neighbours, its Result is
    ''' typed ReturnValue.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code")>  _
    Public Class GetAllInstalledSoftwareDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' Each read of Result repeats this check, so reading it twice after a failure
                ' throws twice.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for GetInstalledSoftwareData, typed like UpdateInstalledSoftwareData.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code")>  _
    Public Class GetInstalledSoftwareDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' userState can be any object or Nothing; it is not inspected, only handed to the base
        ''' class.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As stInstalledSoftwareData
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),stInstalledSoftwareData)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for GetCustEmailAddress. This class, InsertCustEmailAddress and
    ''' EditCustEmailAddress expose a stCustomerEmails Result, while the five email address classes
    ''' after them return ReturnValue.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code")>  _
    Public Class GetCustEmailAddressCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As stCustomerEmails
            Get
                Me.RaiseExceptionIfNecessary
                ' Only the first element becomes the stCustomerEmails value; a longer array is
                ' accepted and the rest is ignored.
                Return CType(Me.results(0),stCustomerEmails)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for InsertCustEmailAddress, typed stCustomerEmails.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code")>  _
    Public Class InsertCustEmailAddressCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Because the constructor is Friend, code outside this assembly can receive these objects
        ''' but cannot create them.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As stCustomerEmails
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),stCustomerEmails)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for EditCustEmailAddress, typed stCustomerEmails like the insert.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code")>  _
    Public Class EditCustEmailAddressCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As stCustomerEmails
            Get
                ' When exception is non-null, the thrown TargetInvocationException carries it as
                ' InnerException, so a catch block should read InnerException for the underlying
                ' cause.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),stCustomerEmails)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for GetCustEmailAddressByCustomer; Result is ReturnValue.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code")>  _
    Public Class GetCustEmailAddressByCustomerCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                ' The cast runs only after the check, so a failed call never exposes whatever
                ' array it was given.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for GetCustEmailAddressAll, with a ReturnValue Result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code")>  _
    Public Class GetCustEmailAddressAllCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Storing the reference is the only work done here; no element is read until Result is
            ' requested.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for DeleteCustEmailAddress, typed ReturnValue like the other email address
    ''' calls that do not return stCustomerEmails.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code")>  _
    Public Class DeleteCustEmailAddressCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                ' Worked case: an exception passed as Nothing with cancelled True makes this read
                ' throw InvalidOperationException, even if results(0) holds a valid ReturnValue.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for MarkAsValideCustEmailAddress, whose outcome is read as a ReturnValue.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code")>  _
    Public Class MarkAsValideCustEmailAddressCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' Cancellation outranks the stored data: with Cancelled True, no Result is ever
                ' returned.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for GetCustEmailAddressNotValidated, returning ReturnValue.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code")>  _
    Public Class GetCustEmailAddressNotValidatedCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns the object held at index 0 itself, so two reads give the same instance.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for GetUserToDoListData. This class, InsertUserToDoList and EditUserToDoList
    ''' return stUserToDoList; the other to-do list classes return ReturnValue.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code")>  _
    Public Class GetUserToDoListDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As stUserToDoList
            Get
                Me.RaiseExceptionIfNecessary
                ' The element must already be a stUserToDoList; a different type raises
                ' InvalidCastException at this read.
                Return CType(Me.results(0),stUserToDoList)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for InsertUserToDoList, typed stUserToDoList.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code")>  _
    Public Class InsertUserToDoListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Takes the four values exactly as given, with no defaults; callers must supply the array
        ''' even when the call failed.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As stUserToDoList
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),stUserToDoList)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for EditUserToDoList, typed stUserToDoList like the insert.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code")>  _
    Public Class EditUserToDoListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As stUserToDoList
            Get
                ' The check uses only the base class's stored exception and flag, so it gives the
                ' same answer on every read.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),stUserToDoList)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for GetUserToDoListAll, with a ReturnValue Result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code")>  _
    Public Class GetUserToDoListAllCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for GetUserToDoListAllNotComplete; Result is ReturnValue.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code")>  _
    Public Class GetUserToDoListAllNotCompleteCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The same array can be handed to several instances, and each will read its own index
            ' 0 from that shared storage.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for GetUserToDoListAllNotCompleteReminderDue, typed ReturnValue.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code")>  _
    Public Class GetUserToDoListAllNotCompleteReminderDueCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' A handler that got False from both Error and Cancelled can read Result without
                ' this line throwing, leaving only cast or index failures possible.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for GetUserToDoListAllNotCompleteOverDue, typed ReturnValue.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code")>  _
    Public Class GetUserToDoListAllNotCompleteOverDueCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for MarkAsDoneUserToDoListItem, whose outcome is a ReturnValue.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code")>  _
    Public Class MarkAsDoneUserToDoListItemCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for GetUserToDoListCategories, typed ReturnValue.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code")>  _
    Public Class GetUserToDoListCategoriesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                ' Worked case: an empty results array with no error and no cancellation passes the
                ' check, then fails here with IndexOutOfRangeException.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for GetErrorReportData. This class, InsertErrorReport and EditErrorReport
    ''' return stErrorData, while GetErrorDataAllBySerial, GetErrorDataAllByCustomer and
    ''' MarkAsResolvedErrorReportData return ReturnValue.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code")>  _
    Public Class GetErrorReportDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As stErrorData
            Get
                Me.RaiseExceptionIfNecessary
                ' The element at index 0 must be a stErrorData at run time for this cast to
                ' succeed.
                Return CType(Me.results(0),stErrorData)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for InsertErrorReport, typed stErrorData.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code")>  _
    Public Class InsertErrorReportCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The exception given here is kept by the base class and is only thrown later, when Result
        ''' is read.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As stErrorData
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),stErrorData)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for EditErrorReport, typed stErrorData like the insert and get classes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code")>  _
    Public Class EditErrorReportCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As stErrorData
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),stErrorData)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for GetErrorDataAllBySerial; Result is ReturnValue.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code")>  _
    Public Class GetErrorDataAllBySerialCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for GetErrorDataAllByCustomer, typed ReturnValue like the by-serial class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code")>  _
    Public Class GetErrorDataAllByCustomerCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for MarkAsResolvedErrorReportData, which reports its outcome as a
    ''' ReturnValue.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code")>  _
    Public Class MarkAsResolvedErrorReportDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' Reading Result in a handler for a failed call turns the stored exception into a
                ' thrown TargetInvocationException at this point.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for GetEnhancedStackTraceData. The get, insert and edit classes for enhanced
    ''' stack traces return stEnhancedStackTrace, while GetEnhancedStackTraceByError returns
    ''' ReturnValue.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code")>  _
    Public Class GetEnhancedStackTraceDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As stEnhancedStackTrace
            Get
                Me.RaiseExceptionIfNecessary
                ' A results array whose first element is of another type fails here with
                ' InvalidCastException, even though the constructor accepted it.
                Return CType(Me.results(0),stEnhancedStackTrace)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for InsertEnhancedStackTrace, typed stEnhancedStackTrace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code")>  _
    Public Class InsertEnhancedStackTraceCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As stEnhancedStackTrace
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),stEnhancedStackTrace)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for EditEnhancedStackTrace, typed stEnhancedStackTrace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code")>  _
    Public Class EditEnhancedStackTraceCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As stEnhancedStackTrace
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),stEnhancedStackTrace)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for GetEnhancedStackTraceByError. Unlike the three enhanced stack trace
    ''' classes above, its Result is a ReturnValue.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code")>  _
    Public Class GetEnhancedStackTraceByErrorCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for GetParameterStackTraceData. It and InsertParameterStackTrace both expose
    ''' a stParameter Result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code")>  _
    Public Class GetParameterStackTraceDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As stParameter
            Get
                Me.RaiseExceptionIfNecessary
                ' As with every class here, only element 0 is cast; the array length is never
                ' checked beyond that single index.
                Return CType(Me.results(0),stParameter)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for InsertParameterStackTrace, typed stParameter like the get class above
    ''' it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code")>  _
    Public Class InsertParameterStackTraceCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As stParameter
            Get
                ' The same order applies here: error first, then cancellation, then the cast of
                ' element 0 to stParameter.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),stParameter)
            End Get
        End Property
    End Class
    
End Namespace
