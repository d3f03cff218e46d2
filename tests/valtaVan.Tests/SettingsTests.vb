Imports System.IO
Imports System.Xml.Serialization
Imports valtaVan
Imports Xunit

''' <summary>
''' One test per settings purpose: a value set through one instance is kept where the code keeps it
''' (the registry, HKCU or HKLM, or an XML file) and a new instance loads it back.
''' </summary>
Public Class SettingsTests

    ''' <summary>
    ''' Each test checks that a settings class stores a value and that a new instance reads it back.
    ''' Every test wraps the registry values it touches in a RegistryValue, which records the old
    ''' value when it is created and restores or deletes it when disposed, so the machine ends up as
    ''' it was. The usual pattern is to write through one instance, read the registry directly to
    ''' see where the value went, then read it again through a fresh instance. The HKLM tests write
    ''' under the local machine hive as well as the current user.
    ''' </summary>
    Private Const HKCU_RCIM As String = "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM"
    Private Const HKLM_RCIM As String = "HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM"
    Private Const HKCU_DBM As String = "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager"
    Private Const HKLM_DBM As String = "HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\DBManager"

    <Fact>
    Public Sub UserSettings_AreSavedUnderHKCU_AndLoadedByTheNextInstance()
        ' The snapshot is taken before the setter runs, so disposal puts back whatever this user
        ' had before, or removes the value if there was none.
        Using v As New RegistryValue(HKCU_RCIM, "LspQuitDelay")
            Dim s As New clsSettings()
            s.LspQuitDelay = 4321
            Assert.Equal(4321, CInt(RegistryValue.Read(HKCU_RCIM, "LspQuitDelay")))
            ' A fresh instance shows that the value comes back from the registry and not from a
            ' field of the first instance.
            Assert.Equal(4321, New clsSettings().LspQuitDelay)
        End Using
    End Sub

    <Fact>
    Public Sub MachineSettings_AreSavedUnderHKLM_AndLoadedByTheNextInstance()
        Using v As New RegistryValue(HKLM_RCIM, "LspQuitDelay")
            Dim s As New clsSettingsLM()
            s.LspQuitDelay = 1234
            Assert.Equal(1234, CInt(RegistryValue.Read(HKLM_RCIM, "LspQuitDelay")))
            Assert.Equal(1234, New clsSettingsLM().LspQuitDelay)
        End Using
    End Sub

    <Fact>
    Public Sub UserSettings_SavedToAnXmlFile_AreLoadedBackThroughTheSetters()
        ' A GUID in the temp file name keeps runs from colliding with each other or with leftover
        ' files.
        Dim sFile As String = Path.Combine(Path.GetTempPath(), "valtaVan-" & Guid.NewGuid().ToString("N") & ".xml")
        Using v As New RegistryValue(HKCU_RCIM, "LspQuitDelay")
            Try
                Dim s As New clsSettings()
                s.LspQuitDelay = 2468
                Dim ser As New XmlSerializer(GetType(clsSettings))
                Using w As New StreamWriter(sFile)
                    ser.Serialize(w, s)
                End Using
                Assert.Contains("<LspQuitDelay>2468</LspQuitDelay>", File.ReadAllText(sFile))

                ' Changing the value after serializing means the later check can pass only if
                ' deserialization assigns 2468 again.
                s.LspQuitDelay = 5000
                Dim loaded As clsSettings
                Using r As New StreamReader(sFile)
                    loaded = CType(ser.Deserialize(r), clsSettings)
                End Using
                Assert.Equal(2468, loaded.LspQuitDelay)
                ' The registry holds 2468 again, not 5000, so the deserializer goes through the
                ' property setter, and that setter writes to the registry.
                Assert.Equal(2468, CInt(RegistryValue.Read(HKCU_RCIM, "LspQuitDelay")))
            Finally
                ' The file is deleted even when an assertion fails; the registry value is restored
                ' afterwards, when the enclosing Using ends.
                File.Delete(sFile)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub DeletePRN_TurnedOn_IsLoadedOnByTheNextInstance()
        Using v As New RegistryValue(HKCU_RCIM, "DeletePRN")
            Dim s As New clsSettings()
            s.DeletePRN = True
            Assert.True(New clsSettings().DeletePRN)
        End Using
    End Sub

    <Fact>
    Public Sub DatabaseSettings_ServerIsKeptUnderDBManager_ForUserAndMachine()
        ' Both snapshots are disposed when the block ends, so the user and machine servers are
        ' restored together.
        Using a As New RegistryValue(HKCU_DBM, "CurrentServer"), b As New RegistryValue(HKLM_DBM, "CurrentServer")
            Dim user As New DatabaseSettings()
            user.defaultServer = "localhost\USERSRV"
            Dim machine As New DatabaseSettingsLM()
            machine.defaultServer = "localhost\MACHINESRV"
            Assert.Equal("localhost\USERSRV", New DatabaseSettings().defaultServer)
            Assert.Equal("localhost\MACHINESRV", New DatabaseSettingsLM().defaultServer)
        End Using
    End Sub

    <Fact>
    Public Sub CommandCenterSettings_ChannelIsSaved_AndLoadedByTheNextInstance()
        Using v As New RegistryValue(HKCU_RCIM, "CommCentChannelClient")
            Dim c As New CommandCenterSettings()
            c.CommCentChannelClient = "net.pipe://localhost/testChannel"
            Assert.Equal("net.pipe://localhost/testChannel", CStr(RegistryValue.Read(HKCU_RCIM, "CommCentChannelClient")))
            Assert.Equal("net.pipe://localhost/testChannel", New CommandCenterSettings().CommCentChannelClient)
        End Using
    End Sub

    <Fact>
    Public Sub NestEngineSettings_UnsetFlagIsWrittenAsOff_AndASetFlagIsLoaded()
        Using v As New RegistryValue(HKCU_RCIM, "NestInCloud")
            ' Deleting the value after the snapshot lets the test start from an unset flag while
            ' disposal still restores the original.
            v.Delete()
            Assert.False(New AlternativeNestEngineSettings().NestInCloud)
            ' Reading the unset flag wrote a default of "0" back to the registry, so the getter
            ' both defaults and persists.
            Assert.Equal("0", CStr(RegistryValue.Read(HKCU_RCIM, "NestInCloud")))

            Dim n As New AlternativeNestEngineSettings()
            n.NestInCloud = True
            Assert.True(New AlternativeNestEngineSettings().NestInCloud)
        End Using
    End Sub

    <Fact>
    Public Sub FileAndFolderSettings_AreKeptPerUserAndPerMachine()
        Using a As New RegistryValue(HKCU_RCIM, "RetainLabelFiles"), b As New RegistryValue(HKLM_RCIM, "RetainLabelFiles")
            Dim user As New FileAndFolderSettings()
            user.RetainLabelFiles = True
            Dim machine As New FileAndFolderSettingsLM()
            machine.RetainLabelFiles = False
            Assert.True(New FileAndFolderSettings().RetainLabelFiles)
            Assert.False(New FileAndFolderSettingsLM().RetainLabelFiles)
            ' False is stored as the string "0"; the NoWCF check below shows True stored as "1".
            Assert.Equal("0", CStr(RegistryValue.Read(HKLM_RCIM, "RetainLabelFiles")))
        End Using
    End Sub

    <Fact>
    Public Sub WCFSettings_NoWCFFlagIsSaved_AndFlagFilesSitInTheWorkFolder()
        Using a As New RegistryValue(HKCU_RCIM, "NoWCF"), b As New RegistryValue(HKLM_RCIM, "NoWCF")
            Dim user As New WCFSettings("C:\Work")
            user.NoWCF = True
            Assert.True(New WCFSettings("C:\Work").NoWCF)
            ' The flag file names are built from the folder passed to the constructor; the
            ' diagnostic name adds a "1" prefix to the same file name.
            Assert.Equal("C:\Work\StartWCFServer.txt", user.WCFFlagFileName)
            Assert.Equal("C:\Work\1StartWCFServer.txt", user.WCFFlagDiagFileName)

            Dim machine As New WCFSettingsLM("D:\Zalrelio")
            machine.NoWCF = True
            Assert.Equal("1", CStr(RegistryValue.Read(HKLM_RCIM, "NoWCF")))
            Assert.Equal("D:\Zalrelio\1StartWCFServer.txt", machine.WCFFlagDiagFileName)
        End Using
    End Sub

    <Fact>
    Public Sub PadToDecimalPlaces_PadsUnderACommaDecimalCulture()
        Dim s As New clsSettings()
        Dim old = Threading.Thread.CurrentThread.CurrentCulture
        ' de-DE uses a comma as its decimal separator, so 4.5 padded to two places must come out
        ' as "4,50" and not "4.50". The old culture is restored in Finally so other tests on this
        ' thread keep their culture.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Assert.Equal("4,50", s.PadToDecimalPlaces(4.5D, 2))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = old
        End Try
    End Sub

    <Fact>
    Public Sub CropImage_NamedWhiteBackground_IsCroppedToTheDrawing()
        ' The 40 by 30 white bitmap has an 8 by 6 black rectangle at (10, 5). Cropping away the
        ' white border must leave exactly that 8 by 6 area.
        Dim bmp As New Drawing.Bitmap(40, 30)
        Using g As Drawing.Graphics = Drawing.Graphics.FromImage(bmp)
            g.Clear(Drawing.Color.White)
            g.FillRectangle(Drawing.Brushes.Black, 10, 5, 8, 6)
        End Using
        Assert.Equal(New Drawing.Size(8, 6), New clsImageFunctions().CropImage(bmp, Drawing.Color.White).Size)
    End Sub

End Class
