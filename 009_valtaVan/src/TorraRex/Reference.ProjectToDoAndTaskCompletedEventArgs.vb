' Carries the outcome of asynchronous web-service calls to the handlers of each call's completed
' event, with one event-argument class per operation. Every class keeps the raw results array
' beside the error, cancel flag and user state held by
' System.ComponentModel.AsyncCompletedEventArgs. Each also exposes a typed Result that first
' rethrows any recorded failure and then casts the array's first element. Only code in this
' assembly can build instances, because each constructor is Friend. Handlers should test Error and
' Cancelled before reading Result, since reading it after a failed or cancelled call throws
' instead of returning a value.
Option Strict On
Option Explicit On


Namespace TorraRex
    
    ''' <summary>
    ''' Event data for the to-do item update call, whose Result is a stProjectToDoList.
    ''' DebuggerStepThrough makes the debugger pass over these members when stepping.
    ''' DesignerCategory "code" has the class open as plain code rather than on a designer surface.
    ''' Both attributes recur on every class below with the same effect.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateProjectToDoItemCompleteCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw values produced by the call. Within this class only element 0 is ever read, so any
        ''' extra elements are carried but ignored.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code compiled into this assembly can create the object. The exception,
        ''' cancelled and userState arguments go straight to the base class, which exposes them as
        ''' Error, Cancelled and UserState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Base state is fixed here and cannot change afterwards, because
            ' AsyncCompletedEventArgs offers no setters for Error, Cancelled or UserState.
            MyBase.New(exception, cancelled, userState)
            ' Keeps a reference to the caller's array rather than a copy, so a later change to
            ' that array's first element would show up in Result.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Read-only and recomputed on every read: each access repeats the failure check and the
        ''' cast, and nothing is cached. A failed call therefore throws on every access. Example:
        ''' with results = {x}, no error and Cancelled False, the property returns x as a
        ''' stProjectToDoList.
        ''' </summary>
        Public ReadOnly Property Result() As stProjectToDoList
            Get
                ' Checks Error first and then Cancelled. A recorded exception is rethrown wrapped
                ' in a TargetInvocationException whose InnerException is the original. A cancelled
                ' call without an error raises InvalidOperationException. Only when both are clear
                ' does control reach the cast.
                Me.RaiseExceptionIfNecessary
                ' Option Strict On forbids an implicit narrowing conversion from Object, which is
                ' why the explicit CType is needed. An element that cannot convert raises
                ' InvalidCastException. A Nothing array raises NullReferenceException, and an
                ' empty one raises IndexOutOfRangeException.
                Return CType(Me.results(0),stProjectToDoList)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event data for marking a to-do item complete. Unlike the update class above, Result is typed
    ''' ReturnValue, so a handler must read it as ReturnValue rather than stProjectToDoList.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class MarkAsCompleteProjectToDoItemCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Takes its arguments in the same order as every constructor here: the results array, the
        ''' failure, the cancel flag and the caller's state object.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' Worked case: if an exception is set and cancelled is also True, the handler gets
                ' TargetInvocationException, not InvalidOperationException, because the base
                ' checks Error before Cancelled.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event data for GetProjectToDoListByProjectOpen, delivered as a single ReturnValue in element
    ''' 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetProjectToDoListByProjectOpenCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' userState is the object the caller supplied when starting the call. It comes back
        ''' through UserState, so a handler can tell apart several pending requests that raise this
        ''' same event.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' A handler that catches the exception thrown here should unwrap the
                ' TargetInvocationException's InnerException to see the error the call actually
                ' recorded.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event data for GetProjectToDoListByProjectAll. Result has the same ReturnValue shape as the
    ''' open-only variant above, so code that consumes Result need not tell the two apart.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetProjectToDoListByProjectAllCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Private and assigned only in the constructor, so no member of this class can swap the
        ''' array once the event object exists.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' Reading Result in a handler without first testing Error and Cancelled means the
                ' handler itself throws when the call failed. Test those properties or wrap this
                ' read.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event data for GetProjectToDoListByProjectByUserOpen; Result is a ReturnValue taken from
    ''' element 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetProjectToDoListByProjectByUserOpenCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Each access repeats the check and the cast, so two reads return the same element only
        ''' while the stored array stays unchanged.
        ''' </summary>
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event data for GetProjectToDoListByUserAll, whose Result is a ReturnValue.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetProjectToDoListByUserAllCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Nothing is validated here. A Nothing or empty results array is accepted and fails only
        ''' later, when Result is read after a call that succeeded.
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
    ''' Event data for GetProjectToDoListByProjectByUserAll, the all-items counterpart of the
    ''' open-only class above; both yield ReturnValue.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetProjectToDoListByProjectByUserAllCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' ReadOnly with no setter, so handlers cannot replace the result; they can only read the
        ''' element the constructor's caller stored.
        ''' </summary>
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event data for DeleteProjectToDoItem. Result is a ReturnValue, the same type the
    ''' mark-complete and list queries use.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class DeleteProjectToDoItemCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' A cancelled delete raises InvalidOperationException here. A handler that only
                ' needs to know whether the call finished should test Cancelled and Error instead
                ' of reading Result.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event data for GetProjectToDoListData. Like the update class at the top, its Result is a
    ''' stProjectToDoList, so these two classes share a result type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetProjectToDoListDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As stProjectToDoList
            Get
                Me.RaiseExceptionIfNecessary
                ' The cast targets stProjectToDoList. A stored element that is not convertible to
                ' that type fails with InvalidCastException, even though Error and Cancelled
                ' report a normal finish.
                Return CType(Me.results(0),stProjectToDoList)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event data for InsertTOPItem. Result is a stTimeOnProject, the type shared with
    ''' UpdateTOPItem and GetTOPData below.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class InsertTOPItemCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Every read runs the base check before the cast. A handler on a successful insert gets
        ''' element 0 as a stTimeOnProject, while a failed insert throws here.
        ''' </summary>
        Public ReadOnly Property Result() As stTimeOnProject
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),stTimeOnProject)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event data for UpdateTOPItem, returning stTimeOnProject like the insert class above.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateTOPItemCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The four arguments are taken as given. Cancelled True with a Nothing exception is a
        ''' legal combination, and it makes Result throw InvalidOperationException.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As stTimeOnProject
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),stTimeOnProject)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event data for GetTOPByProject. The TOP queries named By... return ReturnValue, while the
    ''' insert, update and data TOP calls return stTimeOnProject.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTOPByProjectCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' When Error is set, the exception a handler catches here is a
                ' TargetInvocationException, and its InnerException holds the failure the call
                ' recorded.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event data for GetTOPByProjectByUserOnProject, with a ReturnValue in element 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTOPByProjectByUserOnProjectCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' userState is passed to the base as given and never inspected here, so any object,
        ''' including Nothing, is accepted.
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
    ''' Event data for GetTOPByProjectByUserAll; Result is a ReturnValue.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTOPByProjectByUserAllCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' Cancelled alone is enough to block Result: with Error Nothing and Cancelled
                ' True, this line throws InvalidOperationException.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event data for DeleteTOPItem, returning ReturnValue like the to-do delete above.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class DeleteTOPItemCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Holds the array by reference. This class never writes into it and only reads element
            ' 0.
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
    ''' Event data for GetTOPData. Result is a stTimeOnProject, making it the third TOP call that
    ''' shares that type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTOPDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As stTimeOnProject
            Get
                Me.RaiseExceptionIfNecessary
                ' The explicit CType is required under Option Strict On. An element of another
                ' type surfaces as InvalidCastException rather than a silent Nothing.
                Return CType(Me.results(0),stTimeOnProject)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event data for GetProjectMileStoneData. Result is a stProjectMileStone, the type shared with
    ''' the insert and edit milestone classes that follow.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetProjectMileStoneDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Read-only and uncached, so each read checks Error and Cancelled again before converting
        ''' element 0 to stProjectMileStone.
        ''' </summary>
        Public ReadOnly Property Result() As stProjectMileStone
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),stProjectMileStone)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event data for InsertProjectMileStone, returning a stProjectMileStone.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class InsertProjectMileStoneCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Only code within this assembly can call this constructor, so the results array always
        ''' comes from code that ships with this class.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As stProjectMileStone
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),stProjectMileStone)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event data for EditProjectMileStone, which also returns a stProjectMileStone.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class EditProjectMileStoneCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As stProjectMileStone
            Get
                Me.RaiseExceptionIfNecessary
                ' Example: with results = {m}, where m is a stProjectMileStone, no error and no
                ' cancellation, Result returns m. With results = {} in the same state, this line
                ' throws IndexOutOfRangeException.
                Return CType(Me.results(0),stProjectMileStone)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event data for GetProjectMileStoneAll. The milestone queries return ReturnValue, not
    ''' stProjectMileStone.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetProjectMileStoneAllCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' A handler that reads Result after a failure gets the exception here, before any
                ' array access, so the contents of results never matter in that case.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event data for GetProjectMileStoneByProject, whose Result is a ReturnValue.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetProjectMileStoneByProjectCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Error, Cancelled and UserState are set once through the base constructor, and the
        ''' results array is the only state this class adds.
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
    ''' Event data for GetProjectMileStoneByProjectNotComplete, with a ReturnValue in element 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetProjectMileStoneByProjectNotCompleteCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' The check order is Error, then Cancelled, so a call recorded as both failed and
                ' cancelled reports the failure.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event data for DeleteProjectMileStone; Result is a ReturnValue, like the other delete calls.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class DeleteProjectMileStoneCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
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
    ''' Event data for FileTransfer, with a ReturnValue result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class FileTransferCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Stores the caller's array as is. An array longer than one element is accepted, and its
        ''' tail is never read.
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
    ''' Event data for CompleteFileTransfer, with the same ReturnValue result as FileTransfer above.
    ''' Each event object is independent and carries only its own call's outcome.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CompleteFileTransferCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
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
    ''' Event data for GetTaskData. Result is a stTasks, the type shared with InsertTask and
    ''' EditTask below.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTaskDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As stTasks
            Get
                Me.RaiseExceptionIfNecessary
                ' Converts element 0 to stTasks. Any other element type raises
                ' InvalidCastException at this point rather than in the handler's later code.
                Return CType(Me.results(0),stTasks)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event data for GetTaskDueDate. Result is a ReturnValue rather than a bare date value.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTaskDueDateCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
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
    ''' Event data for InsertTask, returning a stTasks.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class InsertTaskCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The results array, the exception and the cancel flag arrive together, and the exception
        ''' and cancel flag decide whether the array is ever read.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As stTasks
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),stTasks)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event data for EditTask, which also returns a stTasks.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class EditTaskCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As stTasks
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),stTasks)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event data for CancelTask. Its inherited Cancelled property reports whether this
    ''' asynchronous call was cancelled, which is separate from what the operation did to the task.
    ''' Result carries a ReturnValue.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CancelTaskCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' A CancelTask call that itself finished normally passes this check even though
                ' the operation's name mentions cancelling; only Cancelled on the event object
                ' blocks the read.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event data for GetTasksByMachine, whose Result is a ReturnValue.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTasksByMachineCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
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
    ''' Event data for GetTasksByCustomer, with a ReturnValue in element 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTasksByCustomerCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Every constructor here has the same four parameters, so a raiser builds any of these
        ''' classes in the same way and differs only in the class chosen.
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
    ''' Event data for GetTasksByTicket; Result is a ReturnValue.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTasksByTicketCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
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
    ''' Event data for GetTasksByUserCreated, with a ReturnValue result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTasksByUserCreatedCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' Throws before the cast whenever the call did not finish normally, so a handler
                ' never receives a partially filled value from this property.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event data for GetTasksAllOpenByUser; Result is a ReturnValue.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTasksAllOpenByUserCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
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
    ''' Event data for GetTasksAllByUser, the all-tasks counterpart of the open-only class above;
    ''' both yield ReturnValue.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTasksAllByUserCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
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
    ''' Event data for GetTasksAllOpenCustomerByUser, with a ReturnValue in element 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTasksAllOpenCustomerByUserCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' An exception thrown here escapes into the event handler. Code that raises the
                ' event cannot catch it, because the read happens inside the handler.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event data for GetTasksAllOpen, whose Result is a ReturnValue.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTasksAllOpenCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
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
    ''' Event data for GetTasksAllOpen30; Result is a ReturnValue.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTasksAllOpen30CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' As in every class here, the constructor copies nothing and validates nothing; it
        ''' forwards three values to the base and keeps the array reference.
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
    ''' Event data for GetTasksAllOpenUnAttached, with a ReturnValue result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTasksAllOpenUnAttachedCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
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
    ''' Event data for GetTasksByUserAssigned; Result is a ReturnValue.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTasksByUserAssignedCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' Reading Result on a cancelled call throws InvalidOperationException, so check
                ' Cancelled first when a request may be abandoned.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Event data for GetTasksByUserAssignedRemindToday, with a ReturnValue in element 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetTasksByUserAssignedRemindTodayCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                ' Same conversion as every other Result here: element 0 is cast with CType, so a
                ' Nothing array, an empty array or a foreign element type each fail at this line
                ' with their own exception.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
End Namespace
