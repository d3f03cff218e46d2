' Connects the add-in to Inventor's user interface and keeps four command buttons in step with it.
' The class holds the Inventor application and four command objects in fields, and each
' user-interface handler reads the `ButtonDefinition` of every command. On a command bar reset,
' the buttons are added to the part and assembly feature bars. On a ribbon reset, a new panel
' holding them is built in the Part and Assembly ribbons. On an environment change, the buttons
' are turned on or off for the part, assembly and sheet metal environments. `SCIMConnect` lets an
' outside component run the main command directly.
Imports System.Runtime.InteropServices
Imports Inventor
Imports System.Reflection

Namespace ValnoTiaion
    <ProgIdAttribute("ValnoTia.StandardAddInServer"), _
     GuidAttribute("1a47c18f-f1af-4fff-a4f0-944dbe3d64fb")> _
    Partial Public Class ValnoTiaAddInServer
        Implements Inventor.ApplicationAddInServer
        Implements SCIMConnectACIM

#Region "Declarations"
        ''' <summary>
        ''' Only the ribbon reset handler uses this field, to reach `UserInterfaceManager`; if it is
        ''' still Nothing when that handler runs, the resulting exception is caught and shown in a
        ''' message box.
        ''' </summary>
        Private m_inventorApplication As Inventor.Application = Nothing

        ' Commands
        Private m_ValnoTiaCmd As ValnoTiaCmd = Nothing
        ''' <summary>
        ''' The four command fields are read in the same order (manufacturing properties, main
        ''' command, settings, help) by all three interface handlers, and that order decides the
        ''' order of the buttons on bars and panels.
        ''' </summary>
        Private m_MfgPropertiesCmd As MfgPropertiesCmd = Nothing

        Private m_addInCLSIDString As String
        Private m_SolidCimSettingsCmd As SylaNia3DSettings = Nothing
        ''' <summary>
        ''' Unlike the fields above it, this one has no explicit initializer, but as a reference
        ''' type it still starts as Nothing.
        ''' </summary>
        Private m_SolidCimHelpCmd As SylaNia3DHelp
        Private m_userInterfaceEvents As UserInterfaceEvents

#End Region

#Region "Interface Implementation"
        ' Returns the this pointer for the AddInServer object.  This is important
        '  in cases where the interface is being used from an unmanaged (VB) client.
        Public ReadOnly Property Automation() As Object Implements Inventor.ApplicationAddInServer.Automation
            Get
                ' Returning the server object itself means automation clients also reach its
                ' public members, such as `SCIMConnect`, through this property.
                Return Me
            End Get
        End Property

        Public Sub ExecuteCommand(commandID As Integer) Implements Inventor.ApplicationAddInServer.ExecuteCommand
            ' This method is no longer required as of Inventor 11.0.
        End Sub

        ''' <summary>
        ''' Looks through every command bar and adds the four buttons only to the bars whose
        ''' internal names match the part or assembly feature bar. The empty `Catch` ends the whole
        ''' loop at the first failure, for example a command field that is Nothing, so buttons
        ''' already added stay and any later bars are skipped without notice.
        ''' </summary>
        Public Sub UserInterfaceEvents_OnResetCommandBars(commandBars As ObjectsEnumerator, context As NameValueMap)
            Try
                Dim commandBar As CommandBar
                For Each commandBar In commandBars
                    ' The two tests are separate `If` blocks, but the names differ, so each bar
                    ' gets the buttons at most once per reset.
                    If commandBar.InternalName = "PMxPartFeatureCmdBar" Then
                        commandBar.Controls.AddButton(Me.m_MfgPropertiesCmd.ButtonDefinition)
                        commandBar.Controls.AddButton(Me.m_ValnoTiaCmd.ButtonDefinition)
                        commandBar.Controls.AddButton(Me.m_SolidCimSettingsCmd.ButtonDefinition)
                        commandBar.Controls.AddButton(Me.m_SolidCimHelpCmd.ButtonDefinition)
                    End If
                    If commandBar.InternalName = "AMxAssemblyPanelCmdBar" Then
                        commandBar.Controls.AddButton(Me.m_MfgPropertiesCmd.ButtonDefinition)
                        commandBar.Controls.AddButton(Me.m_ValnoTiaCmd.ButtonDefinition)
                        commandBar.Controls.AddButton(Me.m_SolidCimSettingsCmd.ButtonDefinition)
                        commandBar.Controls.AddButton(Me.m_SolidCimHelpCmd.ButtonDefinition)
                    End If
                Next
            Catch

            End Try

        End Sub

        ''' <summary>
        ''' Enables or disables all four buttons together for the part, assembly and sheet metal
        ''' environments. For example, a suspend for `PMxPartEnvironment` disables all four, and a
        ''' later resume enables them again. Other environment names change nothing. `beforeOrAfter`
        ''' is not checked, so both timings of one event run the same assignments, and repeating
        ''' them does no harm.
        ''' </summary>
        Public Sub UserInterfaceEvents_OnEnvironmentChange(environment As Inventor.Environment, _
                                                           environmentState As Inventor.EnvironmentStateEnum, _
                                                           beforeOrAfter As Inventor.EventTimingEnum, _
                                                           context As Inventor.NameValueMap, _
                                                           ByRef handlingCode As Inventor.HandlingCodeEnum)

            Try
                ' Environments are matched by exact internal name, so a name outside the three
                ' cases falls through the `Select` without changing any button.
                Select Case environment.InternalName

                    ''''''''''''' PMxPartEnvironment '''''''''''''''''''''
                    Case "PMxPartEnvironment"
                        ' Activate and resume both mean the environment is now in use, so the
                        ' button is enabled. Terminate and suspend below both mean it is leaving,
                        ' so the button is disabled. Any other state value leaves the button as it
                        ' was.
                        If environmentState = EnvironmentStateEnum.kActivateEnvironmentState Or environmentState = EnvironmentStateEnum.kResumeEnvironmentState Then
                            Me.m_MfgPropertiesCmd.ButtonDefinition.Enabled = True

                        End If

                        If environmentState = EnvironmentStateEnum.kTerminateEnvironmentState Or environmentState = EnvironmentStateEnum.kSuspendEnvironmentState Then
                            Me.m_MfgPropertiesCmd.ButtonDefinition.Enabled = False

                        End If


                        ' Each command gets its own pair of tests in a fixed order. If an earlier
                        ' command field is Nothing, the exception skips every later button and the
                        ' handling code line.
                        If environmentState = EnvironmentStateEnum.kActivateEnvironmentState Or environmentState = EnvironmentStateEnum.kResumeEnvironmentState Then
                            Me.m_ValnoTiaCmd.ButtonDefinition.Enabled = True

                        End If

                        If environmentState = EnvironmentStateEnum.kTerminateEnvironmentState Or environmentState = EnvironmentStateEnum.kSuspendEnvironmentState Then
                            Me.m_ValnoTiaCmd.ButtonDefinition.Enabled = False
                        End If

                        If environmentState = EnvironmentStateEnum.kActivateEnvironmentState Or environmentState = EnvironmentStateEnum.kResumeEnvironmentState Then
                            Me.m_SolidCimSettingsCmd.ButtonDefinition.Enabled = True

                        End If

                        If environmentState = EnvironmentStateEnum.kTerminateEnvironmentState Or environmentState = EnvironmentStateEnum.kSuspendEnvironmentState Then
                            Me.m_SolidCimSettingsCmd.ButtonDefinition.Enabled = False
                        End If

                        If environmentState = EnvironmentStateEnum.kActivateEnvironmentState Or environmentState = EnvironmentStateEnum.kResumeEnvironmentState Then
                            Me.m_SolidCimHelpCmd.ButtonDefinition.Enabled = True

                        End If

                        If environmentState = EnvironmentStateEnum.kTerminateEnvironmentState Or environmentState = EnvironmentStateEnum.kSuspendEnvironmentState Then
                            Me.m_SolidCimHelpCmd.ButtonDefinition.Enabled = False
                        End If

                    ''''''''''''' AMxAssemblyEnvironment '''''''''''''''''''''
                    Case "AMxAssemblyEnvironment"
                        ' The assembly case repeats the part case step for step, so any change to
                        ' the part logic has to be made here too.
                        If environmentState = EnvironmentStateEnum.kActivateEnvironmentState Or environmentState = EnvironmentStateEnum.kResumeEnvironmentState Then
                            Me.m_MfgPropertiesCmd.ButtonDefinition.Enabled = True

                        End If

                        If environmentState = EnvironmentStateEnum.kTerminateEnvironmentState Or environmentState = EnvironmentStateEnum.kSuspendEnvironmentState Then
                            Me.m_MfgPropertiesCmd.ButtonDefinition.Enabled = False

                        End If


                        If environmentState = EnvironmentStateEnum.kActivateEnvironmentState Or environmentState = EnvironmentStateEnum.kResumeEnvironmentState Then
                            Me.m_ValnoTiaCmd.ButtonDefinition.Enabled = True

                        End If

                        If environmentState = EnvironmentStateEnum.kTerminateEnvironmentState Or environmentState = EnvironmentStateEnum.kSuspendEnvironmentState Then
                            Me.m_ValnoTiaCmd.ButtonDefinition.Enabled = False
                        End If

                        If environmentState = EnvironmentStateEnum.kActivateEnvironmentState Or environmentState = EnvironmentStateEnum.kResumeEnvironmentState Then
                            Me.m_SolidCimSettingsCmd.ButtonDefinition.Enabled = True

                        End If

                        If environmentState = EnvironmentStateEnum.kTerminateEnvironmentState Or environmentState = EnvironmentStateEnum.kSuspendEnvironmentState Then
                            Me.m_SolidCimSettingsCmd.ButtonDefinition.Enabled = False
                        End If

                        If environmentState = EnvironmentStateEnum.kActivateEnvironmentState Or environmentState = EnvironmentStateEnum.kResumeEnvironmentState Then
                            Me.m_SolidCimHelpCmd.ButtonDefinition.Enabled = True

                        End If

                        If environmentState = EnvironmentStateEnum.kTerminateEnvironmentState Or environmentState = EnvironmentStateEnum.kSuspendEnvironmentState Then
                            Me.m_SolidCimHelpCmd.ButtonDefinition.Enabled = False
                        End If

                    ''''''''''''' MBxSheetMetalEnvironment '''''''''''''''''''''
                    Case "MBxSheetMetalEnvironment"
                        ' The sheet metal environment shares the same four buttons, so switching
                        ' between part, assembly and sheet metal keeps them enabled as long as
                        ' each environment sends its own activate or terminate states.
                        If environmentState = EnvironmentStateEnum.kActivateEnvironmentState Or environmentState = EnvironmentStateEnum.kResumeEnvironmentState Then
                            Me.m_MfgPropertiesCmd.ButtonDefinition.Enabled = True

                        End If

                        If environmentState = EnvironmentStateEnum.kTerminateEnvironmentState Or environmentState = EnvironmentStateEnum.kSuspendEnvironmentState Then
                            Me.m_MfgPropertiesCmd.ButtonDefinition.Enabled = False

                        End If


                        If environmentState = EnvironmentStateEnum.kActivateEnvironmentState Or environmentState = EnvironmentStateEnum.kResumeEnvironmentState Then
                            Me.m_ValnoTiaCmd.ButtonDefinition.Enabled = True

                        End If

                        If environmentState = EnvironmentStateEnum.kTerminateEnvironmentState Or environmentState = EnvironmentStateEnum.kSuspendEnvironmentState Then
                            Me.m_ValnoTiaCmd.ButtonDefinition.Enabled = False
                        End If

                        If environmentState = EnvironmentStateEnum.kActivateEnvironmentState Or environmentState = EnvironmentStateEnum.kResumeEnvironmentState Then
                            Me.m_SolidCimSettingsCmd.ButtonDefinition.Enabled = True

                        End If

                        If environmentState = EnvironmentStateEnum.kTerminateEnvironmentState Or environmentState = EnvironmentStateEnum.kSuspendEnvironmentState Then
                            Me.m_SolidCimSettingsCmd.ButtonDefinition.Enabled = False
                        End If

                        If environmentState = EnvironmentStateEnum.kActivateEnvironmentState Or environmentState = EnvironmentStateEnum.kResumeEnvironmentState Then
                            Me.m_SolidCimHelpCmd.ButtonDefinition.Enabled = True

                        End If

                        If environmentState = EnvironmentStateEnum.kTerminateEnvironmentState Or environmentState = EnvironmentStateEnum.kSuspendEnvironmentState Then
                            Me.m_SolidCimHelpCmd.ButtonDefinition.Enabled = False
                        End If


                End Select
                ' Reporting the event as not handled lets Inventor go on with its own processing.
                ' Because this line comes after the `Select`, an exception inside the cases skips
                ' it.
                handlingCode = HandlingCodeEnum.kEventNotHandled

            Catch

            End Try


        End Sub

        ''' <summary>
        ''' Builds one panel in the Environments tab of the Part ribbon and another in the Assembly
        ''' ribbon, each placed after the named add-ins panel because the last argument is `False`.
        ''' The panels differ only in internal name and client id. Any failure is shown in a message
        ''' box, and a part panel built before an assembly failure stays in place.
        ''' </summary>
        Public Sub UserInterfaceEvents_OnResetRibbonInterface(context As Inventor.NameValueMap)
            ' Modify the Ribbon user interface.
            Try

                ' Ribbons are looked up by name ("Part", "Assembly"), and tabs by internal id, so
                ' a name that does not exist throws and ends up in the message box.
                Dim ribbons As Ribbons = m_inventorApplication.UserInterfaceManager.Ribbons

                ' Get the assembly ribbon.
                Dim assemblyRibbon As Ribbon = ribbons("Assembly")

                ' Create a new ribbon panel.
                Dim partRibbonPanel As RibbonPanel = ribbons("Part").RibbonTabs("id_TabEnvironments").RibbonPanels.Add("Router-CIM", _
                   "PartEnvironmentsRouterCIM3DPanel", _
                    "PartRouterCIM3DClientID", _
                    "id_PanelP_EnvironmentsAddIns", _
                    False)

                ' SolidCIM~Connect Custom Command
                partRibbonPanel.CommandControls.AddButton(Me.m_MfgPropertiesCmd.ButtonDefinition, True, True)
                ' The first button of each panel is added with its large icon. These three use
                ' `False` for the large-icon flag, so they show small icons, and all four show
                ' their text.
                partRibbonPanel.CommandControls.AddButton(Me.m_ValnoTiaCmd.ButtonDefinition, False, True)
                partRibbonPanel.CommandControls.AddButton(Me.m_SolidCimSettingsCmd.ButtonDefinition, False, True)
                partRibbonPanel.CommandControls.AddButton(Me.m_SolidCimHelpCmd.ButtonDefinition, False, True)
                ' Get the Assembly environment ribbon.


                Dim assemblyRibbonPanel As RibbonPanel = _
                assemblyRibbon.RibbonTabs("id_TabEnvironments").RibbonPanels.Add("Router-CIM", _
                   "AssmEnvironmentsRouterCIM3DPanel", "AssmRouterCIM3DClientID", "id_PanelA_EnvironmentsAddIns", False)


                ' SolidCIM~Connect Custom Command
                assemblyRibbonPanel.CommandControls.AddButton(Me.m_MfgPropertiesCmd.ButtonDefinition, True, True)
                ' These calls keep the same order and icon sizes as the part panel, so both
                ' ribbons look alike.
                assemblyRibbonPanel.CommandControls.AddButton(Me.m_ValnoTiaCmd.ButtonDefinition, False, True)
                assemblyRibbonPanel.CommandControls.AddButton(Me.m_SolidCimSettingsCmd.ButtonDefinition, False, True)
                assemblyRibbonPanel.CommandControls.AddButton(Me.m_SolidCimHelpCmd.ButtonDefinition, False, True)

            Catch exc As Exception
                MsgBox(exc.ToString)
            End Try

        End Sub
#End Region

#Region "Properties, Methods, Events for this class"
        ' Creates an icon from an embedded resource instead of from an URI to an icon.
        Private Function GetEmbeddedIcon(strName As String) As System.Drawing.Icon
            ' The resource name must match the manifest name embedded in this assembly exactly. If
            ' no resource matches, the stream comes back as Nothing and building the icon throws.
            Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
            Return New System.Drawing.Icon(asm.GetManifestResourceStream(strName))

        End Function

#End Region

        ''' <summary>
        ''' This needs m_ValnoTiaCmd to be created first. If it is Nothing, the
        ''' NullReferenceException reaches the calling component, since nothing here catches it.
        ''' </summary>
        Public Sub SCIMConnect() Implements SCIMConnectACIM.SCIMConnect
            ' The call does not check the current environment or whether the button is enabled, so
            ' an outside caller can run the command even while the button is disabled.
            Me.m_ValnoTiaCmd.ExecuteCommand(True)
        End Sub
    End Class


End Namespace
