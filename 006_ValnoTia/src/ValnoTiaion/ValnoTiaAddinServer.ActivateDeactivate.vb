Imports System.Runtime.InteropServices
Imports Inventor

Namespace ValnoTiaion
    Partial Public Class ValnoTiaAddInServer

        ''' <summary>
        ''' Called by Inventor when it loads the add-in. Creates the four commands with their button definitions,
        ''' hooks the user interface events, and on the first load places the buttons on the Router-CIM ribbon
        ''' panels. PublicFunctions.objInvApp is set here, since every command reads Inventor through it.
        ''' </summary>
        Public Sub Activate(addInSiteObject As Inventor.ApplicationAddInSite, firstTime As Boolean) Implements Inventor.ApplicationAddInServer.Activate

            m_inventorApplication = addInSiteObject.Application
            PublicFunctions.objInvApp = m_inventorApplication

            Dim addInGuid As GuidAttribute = CType(Attribute.GetCustomAttribute(GetType(ValnoTiaAddInServer), GetType(GuidAttribute)), GuidAttribute)
            m_addInCLSIDString = "{" & addInGuid.Value.ToUpper & "}"

            m_MfgPropertiesCmd = New MfgPropertiesCmd
            m_MfgPropertiesCmd.CreateButton(m_inventorApplication, "Mfg Properties", "ValnoTia:MfgPropertiesCmd", m_addInCLSIDString, "Choose a Router-CIM material code and write it into the parts", "Manufacturing Properties")

            m_ValnoTiaCmd = New ValnoTiaCmd
            m_ValnoTiaCmd.CreateButton(m_inventorApplication, "Solid-CIM 3D Connect", "ValnoTia:ValnoTiaCmd", m_addInCLSIDString, "Send the model to AutoCAD and run Solid-CIM 3D Connect", "Solid-CIM 3D Connect")

            m_SolidCimSettingsCmd = New SylaNia3DSettings
            m_SolidCimSettingsCmd.CreateButton(m_inventorApplication, "Settings", "ValnoTia:SolidCIM3DSettings", m_addInCLSIDString, "Open the Solid-CIM 3D settings program", "Solid-CIM 3D Settings")

            m_SolidCimHelpCmd = New SylaNia3DHelp
            m_SolidCimHelpCmd.CreateButton(m_inventorApplication, "Help", "ValnoTia:SolidCIM3DHelp", m_addInCLSIDString, "Open the Solid-CIM 3D help", "Solid-CIM 3D Help")

            m_userInterfaceEvents = m_inventorApplication.UserInterfaceManager.UserInterfaceEvents
            AddHandler m_userInterfaceEvents.OnResetRibbonInterface, AddressOf UserInterfaceEvents_OnResetRibbonInterface
            AddHandler m_userInterfaceEvents.OnResetCommandBars, AddressOf UserInterfaceEvents_OnResetCommandBars
            AddHandler m_userInterfaceEvents.OnEnvironmentChange, AddressOf UserInterfaceEvents_OnEnvironmentChange

            If firstTime Then
                UserInterfaceEvents_OnResetRibbonInterface(Nothing)
            End If

        End Sub

        ''' <summary>
        ''' Called by Inventor when it unloads the add-in: unhooks the user interface events and lets go of the
        ''' commands and of Inventor.
        ''' </summary>
        Public Sub Deactivate() Implements Inventor.ApplicationAddInServer.Deactivate

            If m_userInterfaceEvents IsNot Nothing Then
                RemoveHandler m_userInterfaceEvents.OnResetRibbonInterface, AddressOf UserInterfaceEvents_OnResetRibbonInterface
                RemoveHandler m_userInterfaceEvents.OnResetCommandBars, AddressOf UserInterfaceEvents_OnResetCommandBars
                RemoveHandler m_userInterfaceEvents.OnEnvironmentChange, AddressOf UserInterfaceEvents_OnEnvironmentChange
                m_userInterfaceEvents = Nothing
            End If

            m_MfgPropertiesCmd = Nothing
            m_ValnoTiaCmd = Nothing
            m_SolidCimSettingsCmd = Nothing
            m_SolidCimHelpCmd = Nothing

            PublicFunctions.objInvApp = Nothing
            m_inventorApplication = Nothing

            GC.Collect()
            GC.WaitForPendingFinalizers()

        End Sub

    End Class
End Namespace
