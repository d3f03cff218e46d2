' Stand-in for the Revit API (Autodesk.Revit.UI, UI.Events, Attributes): the application an add-in
' starts in, its ribbon panels and push buttons, the command data handed to a command, and the
' dialog-box event. Only the members the Revit add-in calls.
Imports Autodesk.Revit.DB

Namespace Autodesk.Revit.Attributes
    Public Enum TransactionMode
        Manual = 1
        [ReadOnly] = 2
    End Enum

    <AttributeUsage(AttributeTargets.Class)>
    Public Class TransactionAttribute
        Inherits Attribute
        Public ReadOnly Property Mode As TransactionMode
        Public Sub New(mode As TransactionMode)
            Me.Mode = mode
        End Sub
    End Class
End Namespace

Namespace Autodesk.Revit.UI.Events
    Public Class DialogBoxShowingEventArgs
        Inherits EventArgs
        Public ReadOnly Property DialogId As String
        Public Property Result As Integer = -1
        Public Sub New(dialogId As String)
            Me.DialogId = dialogId
        End Sub
        ''' <summary>Answers the dialog without showing it.</summary>
        Public Function OverrideResult(resultCode As Integer) As Boolean
            Result = resultCode
            Return True
        End Function
    End Class
End Namespace

Namespace Autodesk.Revit.UI

    Public Enum Result
        Failed = -1
        Succeeded = 0
        Cancelled = 1
    End Enum

    Public Enum TaskDialogResult
        None = 0
        Ok = 1
        Cancel = 2
        Retry = 4
        Yes = 6
        No = 7
        Close = 8
        CommandLink1 = 1001
        CommandLink2 = 1002
        CommandLink3 = 1003
        CommandLink4 = 1004
    End Enum

    Public Interface IExternalApplication
        Function OnStartup(application As UIControlledApplication) As Result
        Function OnShutdown(application As UIControlledApplication) As Result
    End Interface

    Public Interface IExternalCommand
        Function Execute(commandData As ExternalCommandData, ByRef message As String, elements As ElementSet) As Result
    End Interface

    Public Class ElementSet
        Inherits List(Of Element)
    End Class

    ''' <summary>The application as an add-in sees it at startup: it can add ribbon panels.</summary>
    Public Class UIControlledApplication
        Public ReadOnly Property Panels As New List(Of RibbonPanel)
        Public Function CreateRibbonPanel(panelName As String) As RibbonPanel
            If Panels.Any(Function(x) x.Name = panelName) Then Throw New ArgumentException("A panel named " & panelName & " already exists")
            Dim p As New RibbonPanel(panelName)
            Panels.Add(p)
            Return p
        End Function
    End Class

    Public Class RibbonPanel
        Public ReadOnly Property Name As String
        Public ReadOnly Property Items As New List(Of RibbonItem)
        Public Sub New(name As String)
            Me.Name = name
        End Sub
        Public Function AddItem(itemData As PushButtonData) As RibbonItem
            Dim b As New PushButton(itemData)
            Items.Add(b)
            Return b
        End Function
    End Class

    Public Class RibbonItem
        Public Property Name As String
        Public Property ItemText As String
        Public Property ToolTip As String
    End Class

    Public Class PushButtonData
        Public ReadOnly Property Name As String
        Public ReadOnly Property Text As String
        Public ReadOnly Property AssemblyName As String
        Public ReadOnly Property ClassName As String
        Public Sub New(name As String, text As String, assemblyName As String, className As String)
            Me.Name = name
            Me.Text = text
            Me.AssemblyName = assemblyName
            Me.ClassName = className
        End Sub
    End Class

    ''' <summary>A button that runs the command class named in its data, loaded from its assembly.</summary>
    Public Class PushButton
        Inherits RibbonItem
        Public ReadOnly Property AssemblyName As String
        Public ReadOnly Property ClassName As String
        Public Property LargeImage As Object
        Public Sub New(d As PushButtonData)
            Name = d.Name
            ItemText = d.Text
            AssemblyName = d.AssemblyName
            ClassName = d.ClassName
        End Sub
    End Class

    Public Class ExternalCommandData
        Public Property Application As UIApplication
        Public Sub New(app As UIApplication)
            Application = app
        End Sub
    End Class

    Public Class UIApplication
        Private _active As UIDocument
        Public Property ActiveUIDocument As UIDocument
            Get
                Return _active
            End Get
            Set(value As UIDocument)
                ' Revit's ActiveUIDocument is read-only; this setter also links the document to
                ' this application, which Document.Export needs in order to raise
                ' DialogBoxShowing.
                _active = value
                If value IsNot Nothing Then value.Document.UIApplication = Me
            End Set
        End Property
        Public Event DialogBoxShowing As EventHandler(Of Events.DialogBoxShowingEventArgs)
        ''' <summary>What Revit does before it shows a dialog: handlers may answer it; Nothing if none did.</summary>
        Public Function ShowDialog(dialogId As String) As Integer?
            Dim e As New Events.DialogBoxShowingEventArgs(dialogId)
            RaiseEvent DialogBoxShowing(Me, e)
            Return If(e.Result = -1, CType(Nothing, Integer?), e.Result)
        End Function
    End Class

    Public Class UIDocument
        Public ReadOnly Property Document As Document
        Public Sub New(doc As Document)
            Document = doc
        End Sub
    End Class

End Namespace
