' Stand-in for the Inventor API: the application, its documents and transactions, and the user interface an
' add-in meets (ribbons, command bars, button definitions, interaction events, environments). Add-ins are
' activated through ApplicationAddInServer; a button is pressed with ButtonDefinition.Execute.
Namespace Inventor

    Public Enum EnvironmentStateEnum
        kActivateEnvironmentState = 1
        kTerminateEnvironmentState = 2
        kResumeEnvironmentState = 3
        kSuspendEnvironmentState = 4
    End Enum

    Public Enum EventTimingEnum
        kBefore = 1
        kAfter = 2
        kAbort = 3
    End Enum

    Public Enum HandlingCodeEnum
        kEventNotHandled = 1
        kEventHandled = 2
        kEventCanceled = 3
    End Enum

    Public Enum CommandTypesEnum
        kNonShapeEditCmdType = 1
        kShapeEditCmdType = 2
        kQueryOnlyCmdType = 3
    End Enum

    Public Enum ButtonDisplayEnum
        kDisplayTextInLearningMode = 1
        kAlwaysDisplayText = 2
        kNoTextWithIcon = 3
    End Enum

    Public Interface ApplicationAddInServer
        Sub Activate(AddInSiteObject As ApplicationAddInSite, FirstTime As Boolean)
        Sub Deactivate()
        Sub ExecuteCommand(CommandID As Integer)
        ReadOnly Property Automation As Object
    End Interface

    Public Class ApplicationAddInSite
        Public Sub New(application As Application)
            Me.Application = application
        End Sub
        Public ReadOnly Property Application As Application
    End Class

    Public Class SoftwareVersion
        ''' <summary>
        ''' The version is fixed here; in Inventor it is the running program's version.
        ''' </summary>
        Public Property Major As Integer = 28
        Public Property Minor As Integer = 0
    End Class

    ''' <summary>The running Inventor: open documents, the active one, the user interface.</summary>
    Public Class Application
        Public ReadOnly Property SoftwareVersion As New SoftwareVersion
        Public ReadOnly Property Documents As Documents
        Public ReadOnly Property UserInterfaceManager As UserInterfaceManager
        Public ReadOnly Property CommandManager As New CommandManager
        Public ReadOnly Property TransactionManager As New TransactionManager
        Private _activeDocument As Document

        Public Sub New()
            Documents = New Documents(Me)
            UserInterfaceManager = New UserInterfaceManager()
        End Sub

        Public ReadOnly Property ActiveDocument As Document
            Get
                Return _activeDocument
            End Get
        End Property

        ''' <summary>Makes a document active and switches to its environment, as Inventor does.</summary>
        Friend Sub Activate(document As Document)
            Dim ui = UserInterfaceManager
            If ui.ActiveEnvironment IsNot Nothing Then ui.ChangeEnvironment(ui.ActiveEnvironment, EnvironmentStateEnum.kTerminateEnvironmentState)
            _activeDocument = document
            ui.ChangeEnvironment(ui.Environments.Item(If(document.DocumentType = DocumentTypeEnum.kAssemblyDocumentObject, "AMxAssemblyEnvironment", "PMxPartEnvironment")), EnvironmentStateEnum.kActivateEnvironmentState)
        End Sub
    End Class

    Public Class TransactionManager
        Public ReadOnly Property Committed As New List(Of String)
        Public Function StartTransaction(document As Object, displayName As String) As Transaction
            ' The document argument is ignored here; in Inventor the transaction belongs to that
            ' document's undo history.
            Return New Transaction(Me, displayName)
        End Function
    End Class

    Public Class Transaction
        Private ReadOnly _manager As TransactionManager
        Public ReadOnly Property DisplayName As String
        Friend Sub New(manager As TransactionManager, displayName As String)
            _manager = manager
            Me.DisplayName = displayName
        End Sub
        Public Sub [End]()
            _manager.Committed.Add(DisplayName)
        End Sub
        ''' <summary>
        ''' Abort does nothing in this stub, so changes made inside the transaction stay; in
        ''' Inventor Abort undoes them.
        ''' </summary>
        Public Sub Abort()
        End Sub
    End Class

    ''' <summary>Name/value pairs passed along with events.</summary>
    Public Class NameValueMap
        Private ReadOnly _values As New Dictionary(Of String, Object)
        Public Sub Add(name As String, value As Object)
            _values(name) = value
        End Sub
        Default Public ReadOnly Property Value(name As String) As Object
            Get
                Return _values(name)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return _values.Count
            End Get
        End Property
    End Class

    ''' <summary>A plain enumerable list of objects, as events hand them over.</summary>
    Public Class ObjectsEnumerator
        Implements IEnumerable
        Private ReadOnly _items As IList
        Public Sub New(items As IList)
            _items = items
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class

    Public Class Environment
        Public Sub New(internalName As String)
            Me.InternalName = internalName
        End Sub
        Public ReadOnly Property InternalName As String
    End Class

    Public Class Environments
        Private ReadOnly _items As New Dictionary(Of String, Environment)
        Public Function Item(internalName As String) As Environment
            If Not _items.ContainsKey(internalName) Then _items(internalName) = New Environment(internalName)
            Return _items(internalName)
        End Function
    End Class

    Public Class UserInterfaceManager
        Public ReadOnly Property Ribbons As New Ribbons
        Public ReadOnly Property CommandBars As New List(Of CommandBar) From {New CommandBar("PMxPartFeatureCmdBar"), New CommandBar("AMxAssemblyPanelCmdBar")}
        Public ReadOnly Property UserInterfaceEvents As New UserInterfaceEvents
        Public ReadOnly Property Environments As New Environments
        Public Property ActiveEnvironment As Environment

        ''' <summary>Lets waiting windows paint.</summary>
        Public Sub DoEvents()
            System.Windows.Forms.Application.DoEvents()
        End Sub

        Friend Sub ChangeEnvironment(environment As Environment, state As EnvironmentStateEnum)
            If state = EnvironmentStateEnum.kActivateEnvironmentState Then ActiveEnvironment = environment
            Dim handling = HandlingCodeEnum.kEventNotHandled
            UserInterfaceEvents.RaiseEnvironmentChange(environment, state, EventTimingEnum.kAfter, New NameValueMap, handling)
        End Sub

        ''' <summary>Rebuilds the ribbon and the command bars, as on a first start or a user interface reset.</summary>
        Public Sub ResetUserInterface()
            UserInterfaceEvents.RaiseResetRibbonInterface(New NameValueMap)
            UserInterfaceEvents.RaiseResetCommandBars(New ObjectsEnumerator(CommandBars), New NameValueMap)
        End Sub
    End Class

    Public Class UserInterfaceEvents
        Public Event OnResetRibbonInterface(Context As NameValueMap)
        Public Event OnResetCommandBars(CommandBars As ObjectsEnumerator, Context As NameValueMap)
        Public Event OnEnvironmentChange(Environment As Environment, EnvironmentState As EnvironmentStateEnum, BeforeOrAfter As EventTimingEnum, Context As NameValueMap, ByRef HandlingCode As HandlingCodeEnum)

        Friend Sub RaiseResetRibbonInterface(context As NameValueMap)
            RaiseEvent OnResetRibbonInterface(context)
        End Sub
        Friend Sub RaiseResetCommandBars(bars As ObjectsEnumerator, context As NameValueMap)
            RaiseEvent OnResetCommandBars(bars, context)
        End Sub
        Friend Sub RaiseEnvironmentChange(environment As Environment, state As EnvironmentStateEnum, timing As EventTimingEnum, context As NameValueMap, ByRef handling As HandlingCodeEnum)
            RaiseEvent OnEnvironmentChange(environment, state, timing, context, handling)
        End Sub
    End Class

    ''' <summary>The ribbons by name ("Part", "Assembly", ...), each made on first use.</summary>
    Public Class Ribbons
        Private ReadOnly _items As New Dictionary(Of String, Ribbon)
        Default Public ReadOnly Property Item(name As String) As Ribbon
            Get
                If Not _items.ContainsKey(name) Then _items(name) = New Ribbon(name)
                Return _items(name)
            End Get
        End Property
    End Class

    Public Class Ribbon
        Public Sub New(internalName As String)
            Me.InternalName = internalName
        End Sub
        Public ReadOnly Property InternalName As String
        Public ReadOnly Property RibbonTabs As New RibbonTabs
    End Class

    Public Class RibbonTabs
        Private ReadOnly _items As New Dictionary(Of String, RibbonTab)
        Default Public ReadOnly Property Item(internalName As String) As RibbonTab
            Get
                If Not _items.ContainsKey(internalName) Then _items(internalName) = New RibbonTab(internalName)
                Return _items(internalName)
            End Get
        End Property
    End Class

    Public Class RibbonTab
        Public Sub New(internalName As String)
            Me.InternalName = internalName
        End Sub
        Public ReadOnly Property InternalName As String
        Public ReadOnly Property RibbonPanels As New RibbonPanels
    End Class

    Public Class RibbonPanels
        Inherits List(Of RibbonPanel)
        ''' <summary>A panel's internal name is unique on its tab, as in Inventor.</summary>
        Public Overloads Function Add(displayName As String, internalName As String, clientId As String, Optional targetControlInternalName As String = "", Optional insertBeforeTargetControl As Boolean = False) As RibbonPanel
            ' Only the names are used: clientId, targetControlInternalName and
            ' insertBeforeTargetControl are ignored, so every panel goes to the end of the tab,
            ' while Inventor places it before or after the target control.
            If Me.Exists(Function(p) p.InternalName = internalName) Then Throw New ArgumentException("A panel named " & internalName & " exists already.")
            Dim panel As New RibbonPanel(displayName, internalName)
            MyBase.Add(panel)
            Return panel
        End Function
    End Class

    Public Class RibbonPanel
        Public Sub New(displayName As String, internalName As String)
            Me.DisplayName = displayName
            Me.InternalName = internalName
        End Sub
        Public ReadOnly Property DisplayName As String
        Public ReadOnly Property InternalName As String
        Public ReadOnly Property CommandControls As New CommandControls
    End Class

    Public Class CommandControls
        Inherits List(Of ButtonDefinition)
        ''' <summary>
        ''' This stub ignores useLargeIcon and showText and returns the button definition itself;
        ''' Inventor's AddButton returns the new CommandControl placed on the panel or bar.
        ''' </summary>
        Public Function AddButton(buttonDefinition As ButtonDefinition, Optional useLargeIcon As Boolean = False, Optional showText As Boolean = True) As ButtonDefinition
            If buttonDefinition Is Nothing Then Throw New ArgumentNullException(NameOf(buttonDefinition))
            Add(buttonDefinition)
            Return buttonDefinition
        End Function
    End Class

    Public Class CommandBar
        Public Sub New(internalName As String)
            Me.InternalName = internalName
        End Sub
        Public ReadOnly Property InternalName As String
        Public ReadOnly Property Controls As New CommandControls
    End Class

    Public Class CommandManager
        Public ReadOnly Property ControlDefinitions As New ControlDefinitions
        Public Function CreateInteractionEvents() As InteractionEvents
            Return New InteractionEvents
        End Function
    End Class

    Public Class ControlDefinitions
        Private ReadOnly _items As New Dictionary(Of String, ButtonDefinition)
        Public Function AddButtonDefinition(displayName As String, internalName As String, classification As CommandTypesEnum, Optional clientId As Object = Nothing, Optional descriptionText As String = "", Optional toolTipText As String = "", Optional standardIcon As Object = Nothing, Optional largeIcon As Object = Nothing, Optional buttonDisplay As ButtonDisplayEnum = ButtonDisplayEnum.kDisplayTextInLearningMode) As ButtonDefinition
            If _items.ContainsKey(internalName) Then Throw New ArgumentException("A control definition named " & internalName & " exists already.")
            Dim button As New ButtonDefinition(displayName, internalName, descriptionText)
            _items(internalName) = button
            Return button
        End Function
        Default Public ReadOnly Property Item(internalName As String) As ButtonDefinition
            Get
                Return _items(internalName)
            End Get
        End Property
        Friend Sub Remove(internalName As String)
            _items.Remove(internalName)
        End Sub
        Public ReadOnly Property Names As ICollection(Of String)
            Get
                Return _items.Keys
            End Get
        End Property
    End Class

    Public Class ButtonDefinition
        Public Event OnExecute(Context As NameValueMap)
        Public Sub New(displayName As String, internalName As String, descriptionText As String)
            Me.DisplayName = displayName
            Me.InternalName = internalName
            Me.DescriptionText = descriptionText
        End Sub
        Public ReadOnly Property DisplayName As String
        Public ReadOnly Property InternalName As String
        Public ReadOnly Property DescriptionText As String
        Public Property Enabled As Boolean = True

        ''' <summary>Presses the button: a disabled button does nothing.</summary>
        Public Sub Execute()
            If Enabled Then RaiseEvent OnExecute(New NameValueMap)
        End Sub

        ''' <summary>
        ''' Delete does nothing in this stub, so the definition stays in ControlDefinitions and its
        ''' internal name stays taken; in Inventor it removes the definition.
        ''' </summary>
        Public Sub Delete()
        End Sub
    End Class

    Public Class InteractionEvents
        Public Property StatusBarText As String = ""
        Public ReadOnly Property Running As Boolean
            Get
                Return _running
            End Get
        End Property
        Private _running As Boolean
        ''' <summary>
        ''' Start and Stop only set Running in this stub, and StatusBarText is never shown; in
        ''' Inventor Start begins the interaction and shows that text in the status bar.
        ''' </summary>
        Public Sub Start()
            _running = True
        End Sub
        Public Sub [Stop]()
            _running = False
        End Sub
    End Class

End Namespace
