Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports System.Windows.Forms.DialogResult
Imports Inventor


''' <summary> Dialog for activating commands added by add-in for Inventor. </summary>

Friend Class MfgPropertiesCmd
    Inherits Command

#Region "private variables"
    'this private variable holds a pointer to the current active document in Inventor
    Private m_ActiveDoc As Inventor.Document
    'this private variable holds a pointer to a strongly typed AssemblyDocument in the present Inventor environment. This should only be set if the active document is actually an assembly
    Private m_AssemblyDocument As Inventor.AssemblyDocument
    'this is a boolean variable to show whether the acticve document is actually an assembly
    Private m_IsAssembly As Boolean

    Private frmmProperties1 As frmmProperties

#End Region

#Region "properties"

    Private Property AssemblyDocument() As Inventor.AssemblyDocument
        'property to get and set the private variable.
        Get
            AssemblyDocument = m_AssemblyDocument
        End Get

        Set(ByVal value As Inventor.AssemblyDocument)
            m_AssemblyDocument = value
        End Set

    End Property

    Private Property IsAssembly() As Boolean
        'property to get or set this connect is active assembly boolean variable
        Get
            IsAssembly = m_IsAssembly
        End Get

        Set(ByVal value As Boolean)
            m_IsAssembly = value
        End Set

    End Property

    Private Property ActiveDoc() As Inventor.Document
        'property to set the active doc variable.
        'the code checks to see if the new active document is an assembly.
        Get
            ActiveDoc = m_ActiveDoc
        End Get

        Set(ByVal value As Inventor.Document)
            ' The value must not be Nothing, since DocumentType is read right away.
            ' AssemblyDocument is assigned only for assemblies, so read it only when IsAssembly is
            ' True.
            m_ActiveDoc = value


            'Is the current active document an assembly
            If m_ActiveDoc.DocumentType = Inventor.DocumentTypeEnum.kAssemblyDocumentObject Then
                'Set the current active assembly
                AssemblyDocument = m_ActiveDoc
                'set the IsAssembly boolean variable
                IsAssembly = True
            Else : IsAssembly = False
            End If
        End Set

    End Property


#End Region

#Region "public functions and subroutines"
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>Executes the ButtonDefinition's Command.</summary>
    ''' <remarks>This method will be called when the user clicks on 
    ''' the button control created on the ribbon.</remarks>
    ''' 
    Protected Overrides Sub ButtonDefinition_OnExecute(ByVal context As NameValueMap)
        '
        ' an override of the superclass ButtonDefinition_OnExecute
        '


        Dim objEnv As Inventor.Environment = m_application.UserInterfaceManager.ActiveEnvironment
        ' Both sides are lower-cased, so the match ignores case. Any other environment shows the
        ' error and returns before the command starts.
        Select Case LCase(objEnv.InternalName)
            'the command is enabled only for part, sheet metal and assembly environments
            Case LCase("AMxAssemblyEnvironment"), _
                 LCase("PMxPartEnvironment"), _
                 LCase("MBxSheetMetalEnvironment")
                ' Leaves the Select so a matched environment goes on to start the command.
                Exit Select
            Case Else
                MsgBox("This command applies only to Assembly or Part Environments", MsgBoxStyle.Critical, "Solid-CIM 3D Error")
                Exit Sub
        End Select


        'test whether any other addin's command is running
        'in this case, only one command is allowed in the whole application
        If m_commandIsRunning = True Then
            ' Stops the running command first so that only one command runs at a time.
            Me.StopCommand()
        End If
        Me.StartCommand()



    End Sub 'ButtonDefinition1_OnExecute



    Public Overrides Sub StartCommand()
        '
        ' an override of the superclass StartCommand
        '

        MyBase.StartCommand()

        'subscribe to the selection interaction
        SubscribeToEvent(Interaction.InteractionTypeEnum.kSelection)

        EnableInteraction()

        ' Going through the property also refreshes IsAssembly and, for assemblies,
        ' AssemblyDocument.
        ActiveDoc = objInvApp.ActiveDocument

        ' An empty FullFileName means the document has never been saved, so the dialog is not
        ' shown.
        If ActiveDoc.FullFileName = "" Then

            MsgBox("This file has not been saved." & vbCrLf & "Solid-CIM 3D Connect disabled." & vbCrLf & "Save this file and try again.", MsgBoxStyle.Exclamation, "Solid-CIM 3D Error")

        Else

            ' This returns only after the modal dialog closes, so the cleanup below runs after the
            ' user is done.
            Me.ExecuteCommand(False)

        End If

        ' Interaction is disabled and the command stopped on both branches, so the command never
        ' stays running after StartCommand returns.
        Me.DisableInteraction()

        Me.StopCommand()
    End Sub 'StartCommand

    ''' <summary>
    ''' The dialog opens only when a database name is set and GetZalrelioMatCodes returns True. Each
    ''' call creates a new dialog instance.
    ''' </summary>
    Public Overrides Sub ExecuteCommand(Optional ByVal SCIMConnectACIM As Boolean = False)

        'performs the primary task of the command: shows the manufacturing properties dialog.

        If objCommonSettings.CurrentlyActiveDatabase <> "" Then

            dMsgBox("Current Active Database is: " & objCommonSettings.CurrentlyActiveDatabase)
            If GetZalrelioMatCodes() Then

                dMsgBox("Showing the Properties Window")
                frmmProperties1 = New frmmProperties

                frmmProperties1.ShowDialog()
                frmmProperties1.Dispose()

                Exit Sub

            Else
                'Routine Ended Early.
                Exit Sub

            End If
        Else
            ' An empty database name means no connection can be made, so nothing else runs.
            MsgBox("Unable to connect to Router-CIM Server: No Active Router-CIM Database")
            Exit Sub

        End If

    End Sub 'ExecuteCommand

    Public Overrides Sub StopCommand()
        '
        ' an override of the superclass StopCommand to release any resources/references and such.
        '
        MyBase.StopCommand()

    End Sub 'StopCommand

    Public Overrides Sub EnableInteraction()
        'enables interaction within the addin system
        '
        ' an override of the superclass EnableInteraction
        '
        MyBase.EnableInteraction()

    End Sub 'EnableInteraction

    Public Overrides Sub DisableInteraction()
        'disables the interaction between this addin and the inventor object model
        '
        ' an override of the superclass DisableInteraction
        '
        MyBase.DisableInteraction()
        ' Clears any status bar text the command left behind.
        m_interactionEvents.StatusBarText = String.Empty

    End Sub

#End Region


End Class
