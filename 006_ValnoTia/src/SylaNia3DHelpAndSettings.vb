' Defines two Inventor button commands: one opens the help file in PublicFunctions.AppFolder, and
' the other starts the settings program from the same folder. Both follow the same lifecycle. A
' click first stops any run still marked active, then StartCommand starts the base command,
' subscribes to selection, enables interaction, records the active document, runs ExecuteCommand,
' and disables and stops again, all inside that one call. The two classes differ only in their
' module name and in the file that ExecuteCommand starts.
Option Strict Off

Imports Inventor
Imports System.Diagnostics
Imports ValnoTia.SylaNia3DEnableSCIMConnect
Imports ValnoTia.Constants
Imports System.Runtime.InteropServices
Imports ValnoTia.ChangeLength
Imports System.Xml.Serialization


Class SylaNia3DHelp
    Inherits Command

    Const MODULE_NAME As String = "SylaNia3DHelp.vb"


    Private m_ActiveDoc As Inventor.Document
    Private m_AssemblyDocument As Inventor.AssemblyDocument
    Private m_IsAssembly As Boolean
    Private objDocCollection As Inventor.Documents
    Private m_DwgName As String
    Private Property DwgName As String

        Get
            Return Me.m_DwgName
        End Get
        Set(ByVal Value As String)
            Me.m_DwgName = Value
        End Set

    End Property

    Private Property AssemblyDocument As Inventor.AssemblyDocument
        Get
            Return Me.m_AssemblyDocument
        End Get
        Set(value As Inventor.AssemblyDocument)
            m_AssemblyDocument = value
        End Set
    End Property

    Private Property IsAssembly As Boolean
        Get
            Return Me.m_IsAssembly
        End Get
        Set(value As Boolean)
            Me.m_IsAssembly = value
        End Set
    End Property
    ''' <summary>
    ''' Setting ActiveDoc also classifies the document. An assembly is stored in AssemblyDocument as
    ''' well, converted implicitly under Option Strict Off, and IsAssembly becomes True. Any other
    ''' type sets IsAssembly to False but leaves AssemblyDocument holding any earlier assembly.
    ''' Assigning Nothing fails at DocumentType, so StartCommand checks for a document before
    ''' assigning.
    ''' </summary>
    Private Property ActiveDoc As Inventor.Document
        Get
            Return Me.m_ActiveDoc
        End Get
        Set(value As Inventor.Document)
            Me.m_ActiveDoc = value

            If Me.m_ActiveDoc.DocumentType = DocumentTypeEnum.kAssemblyDocumentObject Then

                Me.AssemblyDocument = Me.m_ActiveDoc
                Me.IsAssembly = True
            Else
                Me.IsAssembly = False
            End If
        End Set
    End Property

    Private frmProgressBar1 As frmProgressBar
    Private m_ResultFileFolder As String = ""

    Private Property ResultFileFolder As String
        Get
            Return Me.m_ResultFileFolder
        End Get
        Set(value As String)
            Me.m_ResultFileFolder = value
        End Set
    End Property

    Private m_ShowResultFolder As Boolean = False
    Private Property ShowResultFolder As Boolean
        Get
            Return Me.m_ShowResultFolder
        End Get
        Set(value As Boolean)
            Me.m_ShowResultFolder = value
        End Set
    End Property
    ''' <summary>
    ''' A click while a run is still marked active stops that run first, so each click starts from a
    ''' stopped command.
    ''' </summary>
    Protected Overrides Sub ButtonDefinition_OnExecute(Context As Inventor.NameValueMap)
        Dim oEnvironment As Environment
        oEnvironment = m_application.UserInterfaceManager.ActiveEnvironment

        If m_commandIsRunning Then
            StopCommand()
        End If

        StartCommand()
    End Sub

    ''' <summary>
    ''' Interaction is enabled before ExecuteCommand and disabled before StopCommand, so each run
    ''' starts and stops within this one call.
    ''' </summary>
    Public Overrides Sub StartCommand()

        MyBase.StartCommand()
        SubscribeToEvent(Interaction.InteractionTypeEnum.kSelection)

        ' Enable command interaction.
        EnableInteraction()

        ' With no open document, ActiveDoc keeps its earlier value, which on the first run is
        ' Nothing.
        If PublicFunctions.objInvApp.ActiveDocument IsNot Nothing Then ActiveDoc = PublicFunctions.objInvApp.ActiveDocument

        ExecuteCommand()

        ' Disable command interaction.
        DisableInteraction()
        StopCommand()

    End Sub
    ''' <summary>
    ''' Process.Start hands the path to the operating system, which opens the help file with its
    ''' associated viewer. AppFolder is joined by plain concatenation, so it must end with a path
    ''' separator. SCIMConnectACIM has no effect here.
    ''' </summary>
    Public Overrides Sub ExecuteCommand(Optional SCIMConnectACIM As Boolean = False)
        System.Diagnostics.Process.Start(PublicFunctions.AppFolder + "Solid-CIM3D.chm")
    End Sub
    Public Overrides Sub StopCommand()

        ' Make sure to call the base class's method.
        MyBase.StopCommand()

    End Sub
    Public Overrides Sub EnableInteraction()

        ' Make sure to call the base class's method.
        MyBase.EnableInteraction()

    End Sub
    ''' <summary>
    ''' The status bar text is cleared after the base call. m_interactionEvents belongs to the base
    ''' Command.
    ''' </summary>
    Public Overrides Sub DisableInteraction()

        ' Make sure to call the base class's method.
        MyBase.DisableInteraction()

        ' Add command-specific behaviors here. For example:
        m_interactionEvents.StatusBarText = String.Empty


    End Sub
    ''' <summary>
    ''' The message is shown only when objCommonSettings.DebugMode is set; otherwise the text is
    ''' dropped.
    ''' </summary>
    Private Sub dMsgBox(ByVal psMsg As String)
        If objCommonSettings.DebugMode Then
            MsgBox(psMsg)
        End If
    End Sub
End Class


Class SylaNia3DSettings
    Inherits Command

    Const MODULE_NAME As String = "SylaNia3dSettings.vb"

    Private m_ActiveDoc As Inventor.Document
    Private m_AssemblyDocument As Inventor.AssemblyDocument
    Private m_IsAssembly As Boolean
    Private objDocCollection As Inventor.Documents
    Private m_DwgName As String
    Private Property DwgName As String

        Get
            Return Me.m_DwgName
        End Get
        Set(ByVal Value As String)
            Me.m_DwgName = Value
        End Set

    End Property

    Private Property AssemblyDocument As Inventor.AssemblyDocument
        Get
            Return Me.m_AssemblyDocument
        End Get
        Set(value As Inventor.AssemblyDocument)
            m_AssemblyDocument = value
        End Set
    End Property

    Private Property IsAssembly As Boolean
        Get
            Return Me.m_IsAssembly
        End Get
        Set(value As Boolean)
            Me.m_IsAssembly = value
        End Set
    End Property
    ''' <summary>
    ''' Works as in SylaNia3DHelp: an assembly also fills AssemblyDocument and sets IsAssembly,
    ''' while other types change only IsAssembly.
    ''' </summary>
    Private Property ActiveDoc As Inventor.Document
        Get
            Return Me.m_ActiveDoc
        End Get
        Set(value As Inventor.Document)
            Me.m_ActiveDoc = value

            If Me.m_ActiveDoc.DocumentType = DocumentTypeEnum.kAssemblyDocumentObject Then

                Me.AssemblyDocument = Me.m_ActiveDoc
                Me.IsAssembly = True
            Else
                Me.IsAssembly = False
            End If
        End Set
    End Property

    Private frmProgressBar1 As frmProgressBar
    Private m_ResultFileFolder As String = ""

    Private Property ResultFileFolder As String
        Get
            Return Me.m_ResultFileFolder
        End Get
        Set(value As String)
            Me.m_ResultFileFolder = value
        End Set
    End Property

    Private m_ShowResultFolder As Boolean = False
    Private Property ShowResultFolder As Boolean
        Get
            Return Me.m_ShowResultFolder
        End Get
        Set(value As Boolean)
            Me.m_ShowResultFolder = value
        End Set
    End Property
    ''' <summary>
    ''' Each click restarts the command, first stopping any run still marked active.
    ''' </summary>
    Protected Overrides Sub ButtonDefinition_OnExecute(Context As Inventor.NameValueMap)
        Dim oEnvironment As Environment
        oEnvironment = m_application.UserInterfaceManager.ActiveEnvironment

        If m_commandIsRunning Then
            StopCommand()
        End If

        StartCommand()
    End Sub

    ''' <summary>
    ''' Follows the same start, execute and stop sequence as SylaNia3DHelp. The launched program
    ''' runs as its own process, so this call does not wait for the settings program to close.
    ''' </summary>
    Public Overrides Sub StartCommand()

        MyBase.StartCommand()
        SubscribeToEvent(Interaction.InteractionTypeEnum.kSelection)

        ' Enable command interaction.
        EnableInteraction()

        If PublicFunctions.objInvApp.ActiveDocument IsNot Nothing Then ActiveDoc = PublicFunctions.objInvApp.ActiveDocument

        ExecuteCommand()

        ' Disable command interaction.
        DisableInteraction()
        StopCommand()

    End Sub
    ''' <summary>
    ''' A missing executable makes Process.Start throw, and nothing here catches the exception.
    ''' AppFolder must end with a separator, because it is joined by plain concatenation.
    ''' </summary>
    Public Overrides Sub ExecuteCommand(Optional SCIMConnectACIM As Boolean = False)
        System.Diagnostics.Process.Start(PublicFunctions.AppFolder + "Solid-Cim Settings.exe")
    End Sub
    Public Overrides Sub StopCommand()

        ' Make sure to call the base class's method.
        MyBase.StopCommand()

    End Sub
    Public Overrides Sub EnableInteraction()

        ' Make sure to call the base class's method.
        MyBase.EnableInteraction()

    End Sub
    ''' <summary>
    ''' As in the help command, the status bar text is cleared once interaction is disabled.
    ''' </summary>
    Public Overrides Sub DisableInteraction()

        ' Make sure to call the base class's method.
        MyBase.DisableInteraction()

        ' Add command-specific behaviors here. For example:
        m_interactionEvents.StatusBarText = String.Empty


    End Sub
    ''' <summary>
    ''' Shows the message box only in debug mode, as set in objCommonSettings.DebugMode.
    ''' </summary>
    Private Sub dMsgBox(ByVal psMsg As String)
        If objCommonSettings.DebugMode Then
            MsgBox(psMsg)
        End If
    End Sub
End Class
