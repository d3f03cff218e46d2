Imports Inventor

''' <summary>
''' Base of every ribbon command of the add-in. It owns the command's button definition, forwards a press of
''' that button to ButtonDefinition_OnExecute, and starts and stops the command's interaction with Inventor.
''' m_commandIsRunning is True from StartCommand until StopCommand.
''' </summary>
Public MustInherit Class Command

    Protected m_application As Inventor.Application
    Protected m_commandIsRunning As Boolean = False
    Protected m_interactionEvents As InteractionEvents
    Private m_subscribedEvents As New List(Of Interaction.InteractionTypeEnum)
    Private WithEvents m_buttonDefinition As ButtonDefinition

    Public ReadOnly Property ButtonDefinition As ButtonDefinition
        Get
            Return m_buttonDefinition
        End Get
    End Property

    ''' <summary>
    ''' Adds the command's button definition to Inventor's control definitions. The ribbon and the command bars
    ''' place this one definition, so enabling or disabling it shows everywhere.
    ''' </summary>
    Public Sub CreateButton(application As Inventor.Application, displayName As String, internalName As String, clientId As String, description As String, toolTip As String)
        m_application = application
        m_buttonDefinition = application.CommandManager.ControlDefinitions.AddButtonDefinition(displayName, internalName, CommandTypesEnum.kShapeEditCmdType, clientId, description, toolTip)
    End Sub

    Private Sub m_buttonDefinition_OnExecute(Context As NameValueMap) Handles m_buttonDefinition.OnExecute
        ButtonDefinition_OnExecute(Context)
    End Sub

    Protected MustOverride Sub ButtonDefinition_OnExecute(context As NameValueMap)

    Public MustOverride Sub ExecuteCommand(Optional ByVal SCIMConnectACIM As Boolean = False)

    Public Overridable Sub StartCommand()
        m_interactionEvents = m_application.CommandManager.CreateInteractionEvents()
        m_commandIsRunning = True
    End Sub

    Public Overridable Sub StopCommand()
        If m_interactionEvents IsNot Nothing Then
            m_interactionEvents.Stop()
            m_interactionEvents = Nothing
        End If
        m_subscribedEvents.Clear()
        m_commandIsRunning = False
    End Sub

    Public Overridable Sub EnableInteraction()
        m_interactionEvents.Start()
    End Sub

    Public Overridable Sub DisableInteraction()
        m_interactionEvents.Stop()
    End Sub

    ''' <summary>Notes which interaction events the command listens to while it runs.</summary>
    Public Sub SubscribeToEvent(eventType As Interaction.InteractionTypeEnum)
        If Not m_subscribedEvents.Contains(eventType) Then m_subscribedEvents.Add(eventType)
    End Sub

End Class

''' <summary>The kinds of interaction events a command can subscribe to.</summary>
Public Class Interaction
    Public Enum InteractionTypeEnum
        kSelection = 0
    End Enum
End Class
