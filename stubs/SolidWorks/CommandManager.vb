' Stand-in for the SolidWorks command manager (ICommandManager, ICommandGroup, CommandTab, CommandTabBox): it
' keeps the groups, items and tabs an add-in makes, and PressCommand does what a click on a toolbar button does:
' it asks the item's enable callback and, when that answers 1, calls the item's callback on the add-in object.
Imports System.Reflection

Namespace SolidWorks.Interop.sldworks

    Public Interface ICommandManager
        Function GetGroupDataFromRegistry(ByVal UserID As Integer, ByRef IDs As Object) As Boolean
        Function CreateCommandGroup2(ByVal UserID As Integer, ByVal Title As String, ByVal ToolTip As String, ByVal Hint As String,
                                     ByVal Position As Integer, ByVal IgnorePreviousVersion As Boolean, ByRef Errors As Integer) As CommandGroup
        Function GetCommandTab(ByVal DocumentType As Integer, ByVal Name As String) As CommandTab
        Function AddCommandTab(ByVal DocumentType As Integer, ByVal Name As String) As CommandTab
        Function RemoveCommandTab(ByVal Tab As CommandTab) As Boolean
        Function RemoveCommandGroup(ByVal UserID As Integer) As Boolean
    End Interface

    Public Interface ICommandGroup
        Property LargeIconList As Object
        Property SmallIconList As Object
        Property LargeMainIcon As Object
        Property SmallMainIcon As Object
        Property HasToolbar As Boolean
        Property HasMenu As Boolean
        Function AddCommandItem2(ByVal Name As String, ByVal Position As Integer, ByVal HintString As String, ByVal ToolTip As String,
                                 ByVal ImageListIndex As Integer, ByVal CallbackFunction As String, ByVal EnableMethod As String,
                                 ByVal UserID As Integer, ByVal MenuTBOption As Integer) As Integer
        Function Activate() As Boolean
        ReadOnly Property CommandID(ByVal Index As Integer) As Integer
    End Interface

    Public Class CommandManager
        Implements ICommandManager

        Private ReadOnly m_App As SldWorks
        Private ReadOnly m_Groups As New List(Of CommandGroup)
        Private ReadOnly m_Tabs As New List(Of CommandTab)
        Private m_NextID As Integer = 1000

        Friend Sub New(ByVal app As SldWorks)
            m_App = app
        End Sub

        ''' <summary>
        ''' A new session has no stored group data.
        ''' </summary>
        Public Function GetGroupDataFromRegistry(ByVal UserID As Integer, ByRef IDs As Object) As Boolean Implements ICommandManager.GetGroupDataFromRegistry
            IDs = Nothing
            Return False
        End Function

        ''' <summary>
        ''' This stub ignores ToolTip, Hint, Position and IgnorePreviousVersion and always sets
        ''' Errors to 0, while SolidWorks uses Position to place the group's menu and reports a
        ''' failure through Errors.
        ''' </summary>
        Public Function CreateCommandGroup2(ByVal UserID As Integer, ByVal Title As String, ByVal ToolTip As String, ByVal Hint As String,
                                            ByVal Position As Integer, ByVal IgnorePreviousVersion As Boolean, ByRef Errors As Integer) As CommandGroup Implements ICommandManager.CreateCommandGroup2
            m_Groups.RemoveAll(Function(g) g.UserID = UserID)
            Dim grp As New CommandGroup(Me, UserID, Title)
            m_Groups.Add(grp)
            Errors = 0
            Return grp
        End Function

        Public Function GetCommandTab(ByVal DocumentType As Integer, ByVal Name As String) As CommandTab Implements ICommandManager.GetCommandTab
            Return m_Tabs.FirstOrDefault(Function(t) t.DocumentType = DocumentType AndAlso t.Name = Name)
        End Function

        Public Function AddCommandTab(ByVal DocumentType As Integer, ByVal Name As String) As CommandTab Implements ICommandManager.AddCommandTab
            Dim t As New CommandTab(DocumentType, Name)
            m_Tabs.Add(t)
            Return t
        End Function

        Public Function RemoveCommandTab(ByVal Tab As CommandTab) As Boolean Implements ICommandManager.RemoveCommandTab
            Return m_Tabs.Remove(Tab)
        End Function

        Public Function RemoveCommandGroup(ByVal UserID As Integer) As Boolean Implements ICommandManager.RemoveCommandGroup
            Return m_Groups.RemoveAll(Function(g) g.UserID = UserID) > 0
        End Function

        Friend Function NextCommandID() As Integer
            m_NextID += 1
            Return m_NextID
        End Function

        ''' <summary>
        ''' Names of the activated items, as shown on the toolbar.
        ''' </summary>
        Public Function CommandNames() As List(Of String)
            Return m_Groups.Where(Function(g) g.Active).SelectMany(Function(g) g.Items).Select(Function(i) i.Name).ToList()
        End Function

        ''' <summary>
        ''' Clicks the activated item of that name (or tool tip). Returns False when there is none or its enable
        ''' callback does not answer 1; otherwise runs the callback and returns True.
        ''' </summary>
        Public Function PressCommand(ByVal name As String) As Boolean
            Dim item = m_Groups.Where(Function(g) g.Active).SelectMany(Function(g) g.Items).
                FirstOrDefault(Function(i) String.Equals(i.Name, name, StringComparison.OrdinalIgnoreCase) OrElse
                                           String.Equals(i.ToolTip, name, StringComparison.OrdinalIgnoreCase))
            Dim target As Object = m_App.CallbackObject
            If item Is Nothing OrElse target Is Nothing Then Return False
            If Not String.IsNullOrEmpty(item.EnableMethod) Then
                If CInt(CallByName(target, item.EnableMethod)) <> 1 Then Return False
            End If
            CallByName(target, item.Callback)
            Return True
        End Function

        ''' <summary>
        ''' Calls a public method by name, giving optional parameters their defaults.
        ''' </summary>
        Private Shared Function CallByName(ByVal target As Object, ByVal method As String) As Object
            Dim mi As MethodInfo = target.GetType().GetMethods(BindingFlags.Public Or BindingFlags.Instance).
                First(Function(m) String.Equals(m.Name, method, StringComparison.OrdinalIgnoreCase))
            Dim args As Object() = mi.GetParameters().Select(Function(p) p.DefaultValue).ToArray()
            Try
                Return mi.Invoke(target, args)
            Catch ex As TargetInvocationException
                Throw ex.InnerException
            End Try
        End Function
    End Class

    Public Class CommandGroup
        Implements ICommandGroup

        Friend Class Item
            Public Name As String
            Public ToolTip As String
            Public Callback As String
            Public EnableMethod As String
            Public UserID As Integer
            Public CommandID As Integer
        End Class

        Private ReadOnly m_Mgr As CommandManager
        Friend ReadOnly UserID As Integer
        Friend ReadOnly Title As String
        Friend ReadOnly Items As New List(Of Item)
        Friend Active As Boolean

        Friend Sub New(ByVal mgr As CommandManager, ByVal id As Integer, ByVal groupTitle As String)
            m_Mgr = mgr
            UserID = id
            Title = groupTitle
        End Sub

        Public Property LargeIconList As Object Implements ICommandGroup.LargeIconList
        Public Property SmallIconList As Object Implements ICommandGroup.SmallIconList
        Public Property LargeMainIcon As Object Implements ICommandGroup.LargeMainIcon
        Public Property SmallMainIcon As Object Implements ICommandGroup.SmallMainIcon
        Public Property HasToolbar As Boolean Implements ICommandGroup.HasToolbar
        Public Property HasMenu As Boolean Implements ICommandGroup.HasMenu

        ''' <summary>
        ''' Position, HintString, ImageListIndex and MenuTBOption are ignored in this stub, so no
        ''' hint or icon is kept and an item can be pressed whatever menu or toolbar option it was
        ''' given, while SolidWorks uses MenuTBOption to decide whether the item shows on a menu, a
        ''' toolbar or both.
        ''' </summary>
        Public Function AddCommandItem2(ByVal Name As String, ByVal Position As Integer, ByVal HintString As String, ByVal ToolTip As String,
                                        ByVal ImageListIndex As Integer, ByVal CallbackFunction As String, ByVal EnableMethod As String,
                                        ByVal UserID As Integer, ByVal MenuTBOption As Integer) As Integer Implements ICommandGroup.AddCommandItem2
            Items.Add(New Item With {.Name = Name, .ToolTip = ToolTip, .Callback = CallbackFunction, .EnableMethod = EnableMethod, .UserID = UserID})
            Return Items.Count - 1
        End Function

        ''' <summary>
        ''' Each call hands out new IDs, numbered from 1001 in order of activation across all groups
        ''' of the manager, while SolidWorks assigns command IDs of its own choosing.
        ''' </summary>
        Public Function Activate() As Boolean Implements ICommandGroup.Activate
            For Each i In Items
                i.CommandID = m_Mgr.NextCommandID()
            Next
            Active = True
            Return True
        End Function

        Public ReadOnly Property CommandID(ByVal Index As Integer) As Integer Implements ICommandGroup.CommandID
            Get
                Return Items(Index).CommandID
            End Get
        End Property
    End Class

    Public Class CommandTab
        Friend ReadOnly DocumentType As Integer
        Friend ReadOnly Name As String
        Friend ReadOnly Boxes As New List(Of CommandTabBox)

        Friend Sub New(ByVal docType As Integer, ByVal tabName As String)
            DocumentType = docType
            Name = tabName
        End Sub

        Public Function AddCommandTabBox() As CommandTabBox
            Dim b As New CommandTabBox
            Boxes.Add(b)
            Return b
        End Function
    End Class

    Public Class CommandTabBox
        Friend ReadOnly CommandIDs As New List(Of Integer)

        ''' <summary>
        ''' TextType is ignored in this stub, which keeps only the IDs, while SolidWorks uses it to
        ''' set how the text of each button shows on the tab.
        ''' </summary>
        Public Function AddCommands(ByVal CommandIDs As Object, ByVal TextType As Object) As Boolean
            For Each id As Integer In CType(CommandIDs, IEnumerable)
                Me.CommandIDs.Add(id)
            Next
            Return True
        End Function
    End Class

End Namespace
