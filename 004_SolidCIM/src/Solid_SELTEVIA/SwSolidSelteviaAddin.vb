' Hosts a SolidWorks add-in. It registers itself under the SolidWorks registry keys. On connection
' it hooks an assembly resolver, keeps the application and command manager, and builds a command
' group of three commands shown on part and assembly tabs. SolidWorks calls back by name into
' Export, SCIMSET, SCIMHelp and their Enable functions, so those public method names must match
' the strings given to AddCommandItem2. Export requires a saved document and a build accepted by
' CheckSoftwareVersion before handing the document to SwModelTranslator, while SCIMSET writes
' property names into the settings XML and starts the external settings program. DisconnectFromSW
' undoes the connection in reverse order: it unhooks the resolver, removes the command group,
' releases the COM references and forces collection.
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports SolidWorks.Interop.swpublished
Imports SolidWorksTools
Imports SolidWorksTools.File

Namespace Solid_SELTEVIA
''' <summary>
''' RegisterFunction writes its registry entries under this Guid (through t.GUID), so changing it
''' leaves keys from an earlier registration behind; LoadAtStartup is copied into the startup key as
''' a DWord.
''' </summary>
<Guid("8fe05d0c-1e8e-4edc-981e-11b7172890f8"),
 ComVisible(True),
 SwAddinAttribute(Description:="Solid_SELTEVIA description",
 Title:="Solid_SELTEVIA",
 LoadAtStartup:=True)>
Public Class SwSolidSelteviaAddin
    Implements SwAddin
    Implements SCIMConnectACIM
#Region "Globals"
    ''' <summary>
    ''' Inside this class these fields hide the same-named fields of the Utils module, so SCIMSET,
    ''' SCIMHelp and GenerateSettingsXML read these values and not the module's.
    ''' </summary>
    Public AppFolder As String = "C:\Program Files\SELTEVIA-Tech.com, Inc\Solid-SELTEVIA3D\"
    Public AppSettingsFolder As String = "C:\Users\Public\Documents\SELTEVIA-Tech.Com\Solid-SELTEVIA3D\"

#End Region
#Region "Local Variables"

    ''' <summary>
    ''' Set in ConnectToSW and released and cleared in DisconnectFromSW; every callback dereferences
    ''' it, so callbacks are only valid between those two calls.
    ''' </summary>
    Private m_SwApp As SldWorks
    Private m_CmdMgr As ICommandManager
    Private m_AddinID As Integer
    ''' <summary>
    ''' Created lazily by AddCommandMgr and disposed in RemoveCommandMgr.
    ''' </summary>
    Private m_BmpUtils As BitmapHandler
#End Region

#Region "Constants"

    ''' <summary>
    ''' Command group ID shared by GetGroupDataFromRegistry, CreateCommandGroup2 and
    ''' RemoveCommandGroup; all three must use the same value or the stored layout and removal
    ''' target a different group.
    ''' </summary>
    Const EXPORT_GROUP_ID As Integer = 0

    ''' <summary>
    ''' User IDs of the three command items; AddCommandMgr compares this set with the IDs saved in
    ''' the registry, so adding, removing or renumbering one forces the group and its tabs to be
    ''' rebuilt.
    ''' </summary>
    Const SCIMConnectCMD As Integer = 0
    Const SCIMSETCMD As Integer = 1
    Const SCIMHelpCMD As Integer = 2

#End Region

#Region "SolidWorks Registration"

    ''' <summary>
    ''' Called during COM registration with the add-in type. It reads SwAddinAttribute from this
    ''' class, writes Description and Title under the machine-wide Addins key and the startup flag
    ''' under the current user's AddInsStartup key. If the attribute is absent SWattr stays Nothing,
    ''' and the first SetValue that reads it raises NullReferenceException, which the first Catch
    ''' reports. Other failures, such as lacking rights to write HKLM, reach the general Catch;
    ''' errors are shown, not rethrown.
    ''' </summary>
    <ComRegisterFunction()>
    Public Shared Sub RegisterFunction(ByVal t As System.Type)

        Dim SWattr As SwAddinAttribute = Nothing
        Dim attributes() As Object = Attribute.GetCustomAttributes(GetType(SwSolidSelteviaAddin), GetType(SwAddinAttribute))

        If attributes.Length > 0 Then
            SWattr = DirectCast(attributes(0), SwAddinAttribute)
        End If

        Try
            Dim hklm As RegistryKey = Registry.LocalMachine
            Dim hkcu As RegistryKey = Registry.CurrentUser

            ' Note these keys are the same for x86 and x64 computers
            Dim keyname As String = "SOFTWARE\SolidWorks\Addins\{" & t.GUID.ToString() & "}"
            Dim addinkey As RegistryKey = hklm.CreateSubKey(keyname)
            addinkey.SetValue(Nothing, 0)

            addinkey.SetValue("Description", SWattr.Description)
            addinkey.SetValue("Title", SWattr.Title)

            keyname = "Software\SolidWorks\AddInsStartup\{" & t.GUID.ToString() & "}"
            addinkey = hkcu.CreateSubKey(keyname)
            addinkey.SetValue(Nothing, SWattr.LoadAtStartup, RegistryValueKind.DWord)
        Catch nre As NullReferenceException
            Console.WriteLine("There was a problem registering this dll: SWattr is null.\n " & nre.Message)
            MessageBox.Show("There was a problem registering this dll: SWattr is null.\n" & nre.Message)
        Catch e As Exception
            Console.WriteLine("There was a problem registering this dll: " & e.Message)
            MessageBox.Show("There was a problem registering this dll: " & e.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the same two keys RegisterFunction creates, built from the same GUID. DeleteSubKey
    ''' throws when a key does not exist, which lands in the general Catch before the second key is
    ''' reached.
    ''' </summary>
    <ComUnregisterFunction()>
    Public Shared Sub UnregisterFunction(ByVal t As System.Type)
        Try
            Dim hklm As RegistryKey = Registry.LocalMachine
            Dim hkcu As RegistryKey = Registry.CurrentUser


            Dim keyname As String = "SOFTWARE\SolidWorks\Addins\{" & t.GUID.ToString() & "}"
            hklm.DeleteSubKey(keyname)

            keyname = "Software\SolidWorks\AddInsStartup\{" & t.GUID.ToString() & "}"
            hkcu.DeleteSubKey(keyname)
        Catch nre As NullReferenceException
            Console.WriteLine("There was a problem unregistering this dll: SWattr is null.\n " & nre.Message)
            MessageBox.Show("There was a problem unregistering this dll: SWattr is null.\n" & nre.Message)
        Catch e As Exception
            Console.WriteLine("There was a problem unregistering this dll: " & e.Message)
            MessageBox.Show("There was a problem unregistering this dll: " & e.Message)
        End Try
    End Sub

#End Region

#Region "ISwAddin Implementation"

    ''' <summary>
    ''' The resolver is hooked first so that dependency loads triggered while building the UI can be
    ''' satisfied. SetAddinCallbackInfo makes this object the target of the callback method names
    ''' passed in AddCommandMgr. Returns True unconditionally; an exception from AddCommandMgr
    ''' propagates out instead.
    ''' </summary>
    Public Function ConnectToSW(ByVal ThisSW As Object, ByVal Cookie As Integer) As Boolean Implements SwAddin.ConnectToSW
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, New ResolveEventHandler(AddressOf MyResolveEventHandler)

        m_SwApp = CType(ThisSW, SldWorks)

        m_AddinID = Cookie

        m_SwApp.SetAddinCallbackInfo(0, Me, m_AddinID)

        ' The cookie given to ConnectToSW is what ties this command manager to this add-in.
        m_CmdMgr = m_SwApp.GetCommandManager(Cookie)
        AddCommandMgr()
        Return True
    End Function


    ''' <summary>
    ''' Runs when the runtime cannot find an assembly. For the nine listed dependencies it matches
    ''' the start of the requested display name, for example "System.Memory, Version=...,
    ''' Culture=neutral" starts with "System.Memory". It then loads the DLL from the calling
    ''' assembly's folder if present there, otherwise from CommonDependencyFolder. LoadFile loads
    ''' whatever file is found, whatever version the request named. Any other name, or a listed one
    ''' present in neither folder, gets Nothing, so the load fails as usual.
    ''' </summary>
    Private Shared Function MyResolveEventHandler(ByVal sender As Object, ByVal args As ResolveEventArgs) _
                                                                       As System.Reflection.Assembly

        Dim CommonDependencyFolder = "C:\Program Files\Solid-Seltevia Works\"

        Dim StrUnsafe = "System.Runtime.CompilerServices.Unsafe"
        Dim Strmemory = "System.Memory"
        Dim StrTextJson = "System.Text.Json"
        Dim StrAsync = "Microsoft.Bcl.AsyncInterfaces"
        Dim StrEncodingsWeb = "System.Text.Encodings.Web"
        Dim StrNumerics = "System.Numerics.Vectors"
        Dim StrIOpipes = "System.IO.Pipes"
        Dim StrValueTuple = "System.ValueTuple"
        Dim StrBuffers = "System.Buffers"

        ' Every branch repeats the same two-folder lookup; a new dependency needs its own name
        ' variable and branch, and because the test is StartsWith, the first branch whose name is
        ' a prefix of the request wins.
        If args.Name.StartsWith(StrUnsafe) Then
            Dim thisAssembly As String = System.Reflection.Assembly.GetCallingAssembly().Location

            Dim thisFolder As String = System.IO.Path.GetDirectoryName(thisAssembly)

            Dim dependent1 As String = System.IO.Path.Combine(thisFolder, StrUnsafe & ".dll")


            If IO.File.Exists(dependent1) Then
                Return System.Reflection.Assembly.LoadFile(dependent1)

            ElseIf IO.File.Exists(IO.Path.Combine(CommonDependencyFolder, StrUnsafe & ".dll")) Then
                Return System.Reflection.Assembly.LoadFile(IO.Path.Combine(CommonDependencyFolder, StrUnsafe & ".dll"))

            End If

        ElseIf args.Name.StartsWith(StrTextJson) Then
            ' System.Text.Json and System.Memory are looked for beside the calling assembly,
            ' then in CommonDependencyFolder.
            Dim thisAssembly1 As String = System.Reflection.Assembly.GetCallingAssembly().Location
            Dim thisFolder As String = System.IO.Path.GetDirectoryName(thisAssembly1)
            Dim dependent As String = System.IO.Path.Combine(thisFolder, StrTextJson & ".dll")
            If IO.File.Exists(dependent) Then
                Return System.Reflection.Assembly.LoadFile(dependent)
            ElseIf IO.File.Exists(IO.Path.Combine(CommonDependencyFolder, StrTextJson & ".dll")) Then
                Return System.Reflection.Assembly.LoadFile(IO.Path.Combine(CommonDependencyFolder, StrTextJson & ".dll"))
            End If


        ElseIf args.Name.StartsWith(Strmemory) Then
            Dim thisAssembly As String = System.Reflection.Assembly.GetCallingAssembly().Location
            Dim thisFolder As String = System.IO.Path.GetDirectoryName(thisAssembly)
            Dim dependent1 As String = System.IO.Path.Combine(thisFolder, Strmemory & ".dll")
            If IO.File.Exists(dependent1) Then
                Return System.Reflection.Assembly.LoadFile(dependent1)
            ElseIf IO.File.Exists(IO.Path.Combine(CommonDependencyFolder, Strmemory & ".dll")) Then
                Return System.Reflection.Assembly.LoadFile(IO.Path.Combine(CommonDependencyFolder, Strmemory & ".dll"))
            End If


        ElseIf args.Name.StartsWith(StrAsync) Then
            Dim thisAssembly As String = System.Reflection.Assembly.GetCallingAssembly().Location

            Dim thisFolder As String = System.IO.Path.GetDirectoryName(thisAssembly)

            Dim dependent1 As String = System.IO.Path.Combine(thisFolder, StrAsync & ".dll")


            If IO.File.Exists(dependent1) Then
                Return System.Reflection.Assembly.LoadFile(dependent1)

            ElseIf IO.File.Exists(IO.Path.Combine(CommonDependencyFolder, StrAsync & ".dll")) Then
                Return System.Reflection.Assembly.LoadFile(IO.Path.Combine(CommonDependencyFolder, StrAsync & ".dll"))

            End If


        ElseIf args.Name.StartsWith(StrEncodingsWeb) Then
            Dim thisAssembly As String = System.Reflection.Assembly.GetCallingAssembly().Location

            Dim thisFolder As String = System.IO.Path.GetDirectoryName(thisAssembly)

            Dim dependent1 As String = System.IO.Path.Combine(thisFolder, StrEncodingsWeb & ".dll")


            If IO.File.Exists(dependent1) Then
                Return System.Reflection.Assembly.LoadFile(dependent1)

            ElseIf IO.File.Exists(IO.Path.Combine(CommonDependencyFolder, StrEncodingsWeb & ".dll")) Then
                Return System.Reflection.Assembly.LoadFile(IO.Path.Combine(CommonDependencyFolder, StrEncodingsWeb & ".dll"))

            End If


        ElseIf args.Name.StartsWith(StrNumerics) Then

            Dim thisAssembly As String = System.Reflection.Assembly.GetCallingAssembly().Location

            Dim thisFolder As String = System.IO.Path.GetDirectoryName(thisAssembly)

            Dim dependent1 As String = System.IO.Path.Combine(thisFolder, StrNumerics & ".dll")


            If IO.File.Exists(dependent1) Then
                Return System.Reflection.Assembly.LoadFile(dependent1)

            ElseIf IO.File.Exists(IO.Path.Combine(CommonDependencyFolder, StrNumerics & ".dll")) Then
                Return System.Reflection.Assembly.LoadFile(IO.Path.Combine(CommonDependencyFolder, StrNumerics & ".dll"))

            End If

        ElseIf args.Name.StartsWith(StrIOpipes) Then

            Dim thisAssembly As String = System.Reflection.Assembly.GetCallingAssembly().Location

            Dim thisFolder As String = System.IO.Path.GetDirectoryName(thisAssembly)

            Dim dependent1 As String = System.IO.Path.Combine(thisFolder, StrIOpipes & ".dll")


            If IO.File.Exists(dependent1) Then
                Return System.Reflection.Assembly.LoadFile(dependent1)

            ElseIf IO.File.Exists(IO.Path.Combine(CommonDependencyFolder, StrIOpipes & ".dll")) Then
                Return System.Reflection.Assembly.LoadFile(IO.Path.Combine(CommonDependencyFolder, StrIOpipes & ".dll"))

            End If


        ElseIf args.Name.StartsWith(StrValueTuple) Then

            Dim thisAssembly As String = System.Reflection.Assembly.GetCallingAssembly().Location

            Dim thisFolder As String = System.IO.Path.GetDirectoryName(thisAssembly)

            Dim dependent1 As String = System.IO.Path.Combine(thisFolder, StrValueTuple & ".dll")


            If IO.File.Exists(dependent1) Then
                Return System.Reflection.Assembly.LoadFile(dependent1)

            ElseIf IO.File.Exists(IO.Path.Combine(CommonDependencyFolder, StrValueTuple & ".dll")) Then
                Return System.Reflection.Assembly.LoadFile(IO.Path.Combine(CommonDependencyFolder, StrValueTuple & ".dll"))

            End If


        ElseIf args.Name.StartsWith(StrBuffers) Then

            Dim thisAssembly As String = System.Reflection.Assembly.GetCallingAssembly().Location

            Dim thisFolder As String = System.IO.Path.GetDirectoryName(thisAssembly)

            Dim dependent1 As String = System.IO.Path.Combine(thisFolder, StrBuffers & ".dll")


            If IO.File.Exists(dependent1) Then
                Return System.Reflection.Assembly.LoadFile(dependent1)

            ElseIf IO.File.Exists(IO.Path.Combine(CommonDependencyFolder, StrBuffers & ".dll")) Then
                Return System.Reflection.Assembly.LoadFile(IO.Path.Combine(CommonDependencyFolder, StrBuffers & ".dll"))

            End If

        End If

        ' if you cannot resolve it, return Nothing
        Return Nothing
    End Function


    ''' <summary>
    ''' RemoveHandler with a fresh delegate still detaches the handler added in ConnectToSW, because
    ''' delegates to the same shared method compare equal. RemoveCommandMgr must run before m_CmdMgr
    ''' is released, since it calls RemoveCommandGroup on it.
    ''' </summary>
    Public Function DisconnectFromSW() As Boolean Implements SwAddin.DisconnectFromSW
        RemoveHandler AppDomain.CurrentDomain.AssemblyResolve, New ResolveEventHandler(AddressOf MyResolveEventHandler)
        RemoveCommandMgr()
        Marshal.ReleaseComObject(m_CmdMgr)
        m_CmdMgr = Nothing
        Marshal.ReleaseComObject(m_SwApp)
        m_SwApp = Nothing
        'The addin _must_ call GC.Collect here in order to retrieve all managed code pointers 
        GC.Collect()
        ' Collecting twice with waits lets finalizers run by the first pass drop their COM
        ' references, so the second pass can reclaim what they held.
        GC.WaitForPendingFinalizers()
        GC.Collect()
        GC.WaitForPendingFinalizers()

        Return True
    End Function

#End Region

#Region "UI Methods"
    ''' <summary>
    ''' Builds the menu and toolbar group and a command tab for part and assembly documents. If the
    ''' registry holds IDs for this group and they differ from the current three, ignorePrevious
    ''' makes CreateCommandGroup2 discard the stored layout. The same flag forces each tab to be
    ''' removed and recreated, so its buttons point at the new command IDs.
    ''' </summary>
    Public Sub AddCommandMgr()

        '<DOCLINK(b0b226da-57d4-4f5a-b2b8-0f22d74fbeb3)>
        ' Setup command group info
        Dim groupTitle As String = "Solid-SELTEVIA"
        Dim groupDescription As String = "Solid-SELTEVIA"

        '<DOCLINK(961c791e-409d-48b0-b53c-5413a57e672b)>
        ' Setup tabs
        Dim menuTabs As Integer() = New Integer() {swDocumentTypes_e.swDocASSEMBLY, swDocumentTypes_e.swDocPART}

        Dim thisAssembly As System.Reflection.Assembly
        thisAssembly = System.Reflection.Assembly.GetAssembly(Me.[GetType]())

        ' Created on the first call; a later call reuses the same handler.
        If m_BmpUtils Is Nothing Then m_BmpUtils = New BitmapHandler
        '<DOCLINK(6679d673-eb61-405a-b31c-af4c2f166e8a)>
        ' Create command group by calling CreateCommandGroup2
        Dim cmdGroup As ICommandGroup
        Dim errors As Integer = 0
        Dim cmdIndex0, cmdIndex1, cmdIndex2 As Integer
        Dim ignorePrevious As Boolean = False

        '<DOCLINK(7d5049bd-3c9a-46d0-97b7-8b449f4a2749)>
        Dim registryIDs As Object = Nothing
        ' registryIDs receives the previously saved user IDs. getDataResult is False when nothing
        ' is stored for this group, and in that case no comparison is made and ignorePrevious
        ' stays False.
        Dim getDataResult As Boolean = m_CmdMgr.GetGroupDataFromRegistry(EXPORT_GROUP_ID, registryIDs)
        Dim thisaddinIDs As Integer() =
        New Integer() {
        SCIMConnectCMD,
        SCIMSETCMD,
        SCIMHelpCMD
        }

        If getDataResult Then
            If Not CompareIDs(registryIDs, thisaddinIDs) Then 'if the IDs don't match, reset the commandgroup
                ' If the IDs don't match, reset the commandGroup
                ignorePrevious = True
            End If
        End If

        ' errors is an output value that is not inspected; a failed creation is caught only by the
        ' Nothing test that follows.
        cmdGroup = m_CmdMgr.CreateCommandGroup2(EXPORT_GROUP_ID, groupTitle, groupDescription, "", -1, ignorePrevious, errors)
        If cmdGroup Is Nothing Or thisAssembly Is Nothing Then
            Throw New NullReferenceException
        End If
        ' BitmapHandler writes each embedded bitmap, named by root namespace plus file name, to a
        ' file and returns the path assigned here; renaming a resource or the root namespace
        ' breaks these lookups.
        cmdGroup.LargeIconList = m_BmpUtils.CreateFileFromResourceBitmap("Solid_SELTEVIA.ToolbarLarge.bmp", thisAssembly)
        cmdGroup.SmallIconList = m_BmpUtils.CreateFileFromResourceBitmap("Solid_SELTEVIA.ToolbarSmall.bmp", thisAssembly)

        cmdGroup.LargeMainIcon = m_BmpUtils.CreateFileFromResourceBitmap("Solid_SELTEVIA.MainIconLarge.bmp", thisAssembly)
        cmdGroup.SmallMainIcon = m_BmpUtils.CreateFileFromResourceBitmap("Solid_SELTEVIA.MainIconSmall.bmp", thisAssembly)

        ' Or combines the two flags, so each item appears both in the menu and on the toolbar.
        Dim menuToolbarOption As Integer = swCommandItemType_e.swMenuItem Or swCommandItemType_e.swToolbarItem
        ' The two strings after the user ID name the method called on click and the method asked
        ' for the enabled state. They are invoked on this object through SetAddinCallbackInfo, so
        ' they must match Export/EnableExport, SCIMSET/EnableSCIMSET and SCIMHelp/EnableSCIMHelp
        ' exactly. The returned index, not the user ID, is what CommandID needs later.
        cmdIndex0 = cmdGroup.AddCommandItem2("Solid-SELTEVIA Connect", -1, "Export Model for Solid-SELTEVIA", "Solid-SELTEVIA Connect", SCIMConnectCMD, "Export", "EnableExport", SCIMConnectCMD, menuToolbarOption)
        cmdIndex1 = cmdGroup.AddCommandItem2("Solid-Seltevia Settings", -1, "Solid-Seltevia Settings", "Solid-Seltevia Settings", SCIMSETCMD, "SCIMSET", "EnableSCIMSET", SCIMSETCMD, menuToolbarOption)
        cmdIndex2 = cmdGroup.AddCommandItem2("Solid-Seltevia Help", -1, "Solid-Seltevia Help", "Solid-Seltevia Help", SCIMHelpCMD, "SCIMHelp", "EnableSCIMHelp", SCIMHelpCMD, menuToolbarOption)

        cmdGroup.HasToolbar = True
        cmdGroup.HasMenu = True
        ' Activate commits the group; the CommandID values read in the tab loop come from the
        ' activated group.
        cmdGroup.Activate()

        Dim bResult As Boolean

        For Each menuTab As Integer In menuTabs
            Dim oTab = m_CmdMgr.GetCommandTab(menuTab, groupTitle)

            ' And binds tighter than Or, so this reads as (tab exists and no stored group data) or
            ' ignorePrevious; an existing tab is therefore removed whenever the IDs changed or no
            ' group data was stored.
            If oTab IsNot Nothing And Not getDataResult Or ignorePrevious Then 'If tab exists, but we have ignored the registry info (or changed command group ID), re-create the tab.  Otherwise the ids won't matchup and the tab will be blank

                Dim res = m_CmdMgr.RemoveCommandTab(oTab)
                oTab = Nothing 'Need to set to nothing after removal
            End If

            ' A tab that survives from an earlier session with matching IDs is left untouched;
            ' only a newly added tab gets a box with the three buttons.
            If oTab Is Nothing Then ' if tab doesn't exist, add it.
                oTab = m_CmdMgr.AddCommandTab(menuTab, groupTitle)
                '<DOCLINK(44085746-8f5a-4418-af0b-2a5ed07a1aa9)>
                Dim cmdBox As CommandTabBox = oTab.AddCommandTabBox()

                ' Arrays declared with upper bound 2 hold three slots, indices 0 to 2, one per
                ' command; cmdIDs and TextType are paired by index.
                Dim cmdIDs(2) As Integer
                Dim TextType(2) As Integer

                cmdIDs(0) = cmdGroup.CommandID(cmdIndex0)
                TextType(0) = swCommandTabButtonTextDisplay_e.swCommandTabButton_TextHorizontal

                cmdIDs(1) = cmdGroup.CommandID(cmdIndex1)
                TextType(1) = swCommandTabButtonTextDisplay_e.swCommandTabButton_TextHorizontal

                cmdIDs(2) = cmdGroup.CommandID(cmdIndex2)
                TextType(2) = swCommandTabButtonTextDisplay_e.swCommandTabButton_TextHorizontal

                bResult = cmdBox.AddCommands(cmdIDs, TextType)

            End If
        Next
        thisAssembly = Nothing
    End Sub

    ''' <summary>
    ''' Dispose and RemoveCommandGroup share one Try with an empty Catch, so an exception from
    ''' Dispose also skips removing the group, and nothing is reported.
    ''' </summary>
    Sub RemoveCommandMgr()
        Try
            m_BmpUtils.Dispose()
            m_CmdMgr.RemoveCommandGroup(EXPORT_GROUP_ID)
        Catch e As Exception

        End Try
    End Sub
#End Region

#Region "UI Callbacks"

    ''' <summary>
    ''' Requires a saved active document, then lets CheckSoftwareVersion gate the translation. The
    ''' flag reaches TranslateAsync unchanged and is True only when called through SCIMConnect; the
    ''' toolbar button calls Export with no argument, so it gets False.
    ''' </summary>
    Public Sub Export(Optional ByVal SCIMCONNECTACIM As Boolean = False)


        ' GetPathName is empty for a document that was never saved; on the button path
        ' EnableExport has already required an open part or assembly.
        If String.IsNullOrEmpty(m_SwApp.IActiveDoc2.GetPathName) Then
            ShowErrorMessage("Export Error", "Please save document before running export command")

        Else

            Dim CorrectVersion As Boolean = CheckSoftwareVersion()
            If CorrectVersion = False Then
                MsgBox("Solid-SELTEVIA 3D is not compatible with this version of SolidWorks. Please contact SELTEVIA-TECH at 555-0100 for more assistance.", vbExclamation, "Solid-SELTEVIA 3D Incompatible Version")
            Else
                Dim translator As New SwModelTranslator
                Call translator.TranslateAsync(m_SwApp, m_SwApp.IActiveDoc2, SCIMCONNECTACIM)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enable callback for the export button: a part or assembly enables it, while a drawing or no
    ''' open document yields ModuleDisable.
    ''' </summary>
    Public Function EnableExport() As Integer
        If TypeOf m_SwApp.ActiveDoc Is IPartDoc Or TypeOf m_SwApp.ActiveDoc Is IAssemblyDoc Then
            Return CType(ModuleEnableStates_e.ModuleEnable, Integer)
        Else
            Return CType(ModuleEnableStates_e.ModuleDisable, Integer)
        End If
    End Function

    ''' <summary>
    ''' Seeds seven built-in summary names with False, then adds custom property names with True,
    ''' taken from the active part or gathered from the parts in an assembly. With no active
    ''' document, sw is Nothing, neither branch runs, and only the seven defaults reach
    ''' GenerateSettingsXML. The settings program is started only if its executable exists in
    ''' AppFolder.
    ''' </summary>
    Public Sub SCIMSET()
        Dim PropertySetDict As New Dictionary(Of String, Boolean)
        Dim sw As ModelDoc2 = m_SwApp.IActiveDoc2
        PropertySetDict.Add("Subject", False)
        PropertySetDict.Add("Author", False)
        PropertySetDict.Add("Keywords", False)
        PropertySetDict.Add("Comment", False)
        PropertySetDict.Add("Saved By", False)
        PropertySetDict.Add("Date Created", False)
        PropertySetDict.Add("Date Saved", False)
        If TypeOf sw Is AssemblyDoc Then
            GetAssemblyProperties(sw, PropertySetDict)
        ElseIf TypeOf sw Is PartDoc Then
            Dim swPart As PartDoc = sw
            Dim swCustPropMngr As CustomPropertyManager, vCustPropNames As Object = Nothing
            ' String.Empty selects the document-level custom properties rather than those of a
            ' configuration.
            swCustPropMngr = sw.Extension.CustomPropertyManager(String.Empty)
            vCustPropNames = swCustPropMngr.GetNames
            If vCustPropNames IsNot Nothing Then
                ' Names already in the dictionary are skipped, and ContainsKey compares
                ' case-sensitively, so a custom property named Author keeps the False of the
                ' built-in entry.
                For Each name In vCustPropNames
                    If Not PropertySetDict.ContainsKey(name) Then
                        PropertySetDict.Add(name, True)
                    End If
                Next
            End If
        End If
        Call GenerateSettingsXML(PropertySetDict)
        If System.IO.File.Exists(AppFolder & "Solid-Cim Settings.exe") Then
            System.Diagnostics.Process.Start(AppFolder & "Solid-Cim Settings.exe")
        Else
            Dim msg As String = "Solid-Seltevia Settings Not Available." & vbNewLine _
            & "Please make sure Solid-Seltevia is installed"
            MsgBox(msg, vbExclamation, "Solid-Seltevia Not Found")
        End If
    End Sub

    Public Sub SCIMHelp()
        If System.IO.File.Exists(AppFolder & "Solid-SELTEVIA3D.chm") Then
            System.Diagnostics.Process.Start(AppFolder & "Solid-SELTEVIA3D.chm")
        Else
            Dim msg As String = "Solid-Seltevia Help Not Available." & vbNewLine _
            & "Please make sure Solid-Seltevia is installed"
            MsgBox(msg, vbExclamation, "Solid-Seltevia Not Found")
        End If
    End Sub

    ''' <summary>
    ''' Reads an application identifier from the current user's registry and compares it with five
    ''' fixed values. Each value accepts SolidWorks builds whose base build string, read as an
    ''' integer from the four characters at offset 2, is at or below that entry's limit. For
    ''' example, characters "2023" pass for the entries with limits 2023, 2024 and 2025 and fail for
    ''' 2021 and 2022.
    ''' </summary>
    Private Function CheckSoftwareVersion() As Boolean
        Dim CompatibleGUIDS As String = vbNullString

        ' Registry.GetValue returns the default "" when the value is missing and Nothing when the
        ' key itself is absent; both fall through to Case Else and return False.
        CompatibleGUIDS = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\SELTEVIA-TECH.COM\Applications\Solid-SELTEVIA3D", "ApplicationGUID", ""))

        Dim Base_Version As String = Nothing, Current_Version As String = Nothing, HotFix_Version As String = Nothing

        m_SwApp.GetBuildNumbers2(Base_Version, Current_Version, HotFix_Version)

        ' Only characters 2 through 5 are kept; anything after them in the base build string is
        ' ignored.
        Base_Version = Base_Version.Substring(2, 4)

        ' CInt throws on non-numeric characters; the Catch shows the three build strings and
        ' execution falls through to the final Return.
        Try
            Select Case CompatibleGUIDS
                Case Is = "bb19aee3-5136-42d4-857a-5610cf341489"

                    If CInt(Base_Version) <= 2025 Then
                        Return True
                    Else
                        Return False
                    End If

                Case Is = "b4671b0f-98b6-4c37-a5d8-ad3477620fc0"

                    If CInt(Base_Version) <= 2024 Then
                        Return True
                    Else
                        Return False
                    End If

                Case Is = "f51c1aa6-7fa8-4086-809f-8c11ff1cebd7"

                    If CInt(Base_Version) <= 2023 Then
                        Return True
                    Else
                        Return False
                    End If

                Case Is = "7fa7d640-3c86-4bd8-8d4d-0b11a563f4d0"

                    If CInt(Base_Version) <= 2022 Then
                        Return True
                    Else
                        Return False
                    End If

                Case Is = "42ad5669-abda-42ca-a60c-4931034b6700"

                    If CInt(Base_Version) <= 2021 Then
                        Return True
                    Else
                        Return False
                    End If

                Case Else
                    Return False

            End Select
        Catch ex As Exception
            MsgBox("There was an issue starting Solid-SELTEVIA. Please Contact Technical Support with the below information if this continues." & vbCr _
            & vbCr & "Base Version: " & Base_Version _
            & vbCr & "Current Version: " & Current_Version _
            & vbCr & "HotFix Version: " & HotFix_Version)
        End Try

        ' Nothing converts to False for a Boolean, so a caught error counts as an incompatible
        ' version.
        Return Nothing
    End Function

    ''' <summary>
    ''' Does nothing unless Settings.xml already exists in AppSettingsFolder. Otherwise it loads the
    ''' file and replaces FilterCategory wholesale with one Field per dictionary entry, deduplicated
    ''' case-insensitively. PART NAME and MATERIAL are appended as non-custom fields if absent, and
    ''' the file is written back. Filter fields stored earlier that are not in the dictionary are
    ''' dropped.
    ''' </summary>
    Private Sub GenerateSettingsXML(ByVal PropertySetDict As Dictionary(Of String, Boolean))
        Dim currentSettings As New SCIMSettings
        Dim ss As New SettingsSerializer
        Dim FilterCategory As New ObjectModel.ObservableCollection(Of Field)

        If System.IO.File.Exists(AppSettingsFolder & "Settings.xml") Then

            currentSettings = ss.DeserializeConfiguration(AppSettingsFolder & "Settings.xml")

            For Each prop In PropertySetDict
                Dim newVar As New Field
                newVar.Name = prop.Key
                newVar.IsCustomProp = prop.Value
                ' Dictionary keys are case-sensitive, so both "Material" and "MATERIAL" could
                ' arrive; this check keeps the first spelling and its IsCustomProp value.
                If Not FilterCategory.Where(Function(n) n.Name.ToUpper = newVar.Name.ToUpper).Any Then
                    FilterCategory.Add(newVar)
                End If
            Next

            If Not FilterCategory.Where(Function(n) n.Name.ToUpper = "PART NAME").Any Then
                Dim newVar As New Field
                newVar.Name = "PART NAME"
                newVar.IsCustomProp = False
                FilterCategory.Add(newVar)
            End If

            If Not FilterCategory.Where(Function(n) n.Name.ToUpper = "MATERIAL").Any Then
                Dim newVar As New Field
                newVar.Name = "MATERIAL"
                newVar.IsCustomProp = False
                FilterCategory.Add(newVar)
            End If

            currentSettings.FilterCategory = FilterCategory

            ss.SerializeConfiguration(AppSettingsFolder & "Settings.xml", currentSettings)
        End If


    End Sub
    ''' <summary>
    ''' Requires only that some document is open, so unlike EnableExport it also stays enabled for
    ''' drawings.
    ''' </summary>
    Public Function EnableSCIMSET() As Integer
        If m_SwApp.ActiveDoc Is Nothing Then
            Return CType(ModuleEnableStates_e.ModuleDisable, Integer)
        Else
            Return CType(ModuleEnableStates_e.ModuleEnable, Integer)
        End If
    End Function

    ''' <summary>
    ''' Same rule as EnableSCIMSET: disabled only when no document is open.
    ''' </summary>
    Public Function EnableSCIMHelp() As Integer
        If m_SwApp.ActiveDoc Is Nothing Then
            Return CType(ModuleEnableStates_e.ModuleDisable, Integer)
        Else
            Return CType(ModuleEnableStates_e.ModuleEnable, Integer)
        End If
    End Function
#End Region

#Region "SCIMCONNECT ACIM INTERFACE"
    ''' <summary>
    ''' Entry point of the SCIMConnectACIM interface; it behaves like the export button except that
    ''' it passes True to the translator.
    ''' </summary>
    Public Sub SCIMConnect() Implements SCIMConnectACIM.SCIMConnect
        Call Export(True)
    End Sub

#End Region


End Class
End Namespace
