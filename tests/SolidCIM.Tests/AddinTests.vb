''' <summary>
''' The add-in as SolidWorks loads it: ConnectToSW, then a click on one of its toolbar commands.
''' </summary>
Public Class AddinTests

    Private Shared Function Connect(fx As Fixture) As SwSolidSelteviaAddin
        Dim addin As New SwSolidSelteviaAddin With {.AppSettingsFolder = Utils.AppSettingsFolder, .AppFolder = Path.Combine(fx.Folder, "app") & "/"}
        Assert.True(addin.ConnectToSW(fx.App, 1))
        Return addin
    End Function

    ''' <summary>
    ''' Settings collects the summary names and the custom property names of every part in the assembly and its
    ''' sub-assemblies (once each, case-insensitively) into FilterCategory, then reports the missing settings program.
    ''' </summary>
    <Fact>
    Public Sub SettingsWritesFilterCategory()
        Using fx As New Fixture
            fx.Settings(False, {}, {})
            fx.Part("Side", "Maple", {"Panel"}, "Finish=Lacquer", "Edge=PVC")
            fx.Part("Runner", "Steel", {"Rail"}, "Vendor=Acme", "finish=none")
            Dim drawer = CType(fx.App.NewAssembly(), AssemblyDocClass)
            drawer.AddComponent4(Path.GetFullPath("parts/Runner.sldprt"), "", 0, 0, 0)
            drawer.Extension.SaveAs(Path.GetFullPath("parts/Drawer.sldasm"), 0, 1, Nothing, 0, 0)
            Dim asm = CType(fx.App.NewAssembly(), AssemblyDocClass)
            asm.AddComponent4(Path.GetFullPath("parts/Side.sldprt"), "", 0, 0, 0)
            asm.AddComponent4(drawer.GetPathName, "", 0, 0, 0)
            Dim addin = Connect(fx)

            Dim msgs = Fixture.Messages(Sub() Assert.True(fx.App.PressCommand("Solid-Seltevia Settings")))

            Assert.Equal({"Solid-Seltevia Not Found: Solid-Seltevia Settings Not Available." & vbCrLf & "Please make sure Solid-Seltevia is installed"},
                         msgs.Select(Function(m) m.Replace(vbLf, vbCrLf).Replace(vbCr & vbCrLf, vbCrLf)))
            Dim s = New SettingsSerializer().DeserializeConfiguration(Utils.AppSettingsFolder & "Settings.xml")
            Assert.Equal("Subject,Author,Keywords,Comment,Saved By,Date Created,Date Saved,Finish,Edge,Vendor,PART NAME,MATERIAL",
                         String.Join(",", s.FilterCategory.Select(Function(f) f.Name)))
            Assert.Equal(3, s.FilterCategory.Where(Function(f) f.IsCustomProp).Count)
        End Using
    End Sub

    ''' <summary>Settings starts the settings editor 011 builds, `Solid-Cim Settings.exe`, from AppFolder.</summary>
    <Fact>
    Public Sub SettingsStartsTheEditor011Builds()
        Using fx As New Fixture
            fx.Settings(False, {}, {})
            fx.App.NewPart()
            Dim addin = Connect(fx)
            Dim exe = addin.AppFolder & "Solid-Cim Settings.exe", mark = Path.Combine(fx.Folder, "started")
            Directory.CreateDirectory(addin.AppFolder)
            File.WriteAllText(exe, "#!/bin/sh" & vbLf & "touch '" & mark & "'" & vbLf)
            Process.Start("chmod", "+x """ & exe & """").WaitForExit()

            Assert.Empty(Fixture.Messages(Sub() Assert.True(fx.App.PressCommand("Solid-Seltevia Settings"))))
            For i = 1 To 50
                If File.Exists(mark) Then Exit For
                Threading.Thread.Sleep(100)
            Next
            Assert.True(File.Exists(mark))
        End Using
    End Sub

    ''' <summary>Settings cannot write Settings.xml while another program holds it open; the user is told so.</summary>
    <Fact>
    Public Sub SettingsReportsASettingsFileItCannotWrite()
        Using fx As New Fixture
            fx.Settings(False, {}, {})
            fx.App.NewPart()
            Dim addin = Connect(fx)
            Dim msgs As List(Of String)
            Using held As New FileStream(Utils.AppSettingsFolder & "Settings.xml", FileMode.Open, FileAccess.Read, FileShare.Read)
                msgs = Fixture.Messages(Sub() Assert.True(fx.App.PressCommand("Solid-Seltevia Settings")))
            End Using
            Assert.StartsWith("Solid-Seltevia Settings: Settings were not saved to " & Utils.AppSettingsFolder & "Settings.xml: ", msgs.First())
        End Using
    End Sub

    ''' <summary>
    ''' Connect refuses an unsaved document with its message, and a saved one at the version gate (no
    ''' ApplicationGUID is registered here); neither writes any output.
    ''' </summary>
    <Fact>
    Public Sub ConnectStopsAtAnUnsavedDocumentAndAtTheVersionGate()
        Using fx As New Fixture
            Dim addin = Connect(fx)
            fx.App.NewPart()
            Dim msgs = Fixture.Messages(Sub() fx.App.PressCommand("Solid-SELTEVIA Connect"))
            Assert.Equal({"Solid SELTEVIA: Export Error : Please save document before running export command"}, msgs)

            fx.Part("Side", "Maple", {"Panel"})
            msgs = Fixture.Messages(Sub() fx.App.PressCommand("Solid-SELTEVIA Connect"))
            Assert.Equal("Solid-SELTEVIA 3D Incompatible Version", msgs.Single().Split(":"c)(0))
            Assert.False(Directory.Exists("C:/zalrelio_work/SW_SCIM"))
        End Using
    End Sub

End Class
