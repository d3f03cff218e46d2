''' <summary>
''' The export behind the version gate: SwModelTranslator.TranslateAsync on stand-in documents.
''' </summary>
Public Class TranslatorTests

    ''' <summary>
    ''' A part of several bodies: one record per visible body named part-body, the body's own material over the
    ''' part's, grain from the render material, labels from LABEL1 / "LABEL 2" properties (document and
    ''' configuration); the STEP file holds the same visible bodies.
    ''' </summary>
    <Fact>
    Public Sub APartOfSeveralBodiesTranslatesToStepAndIscc()
        Using fx As New Fixture
            fx.Settings(True, {}, {})
            Dim p = fx.Part("Cabinet", "Maple", {"Side", "Top", "Back", "Jig"}, "Label1=Shelf A", "Default|LABEL 2=Edge" & vbCr & "banded")
            p.GetBodies2(0, False)(2).SetMaterialPropertyName("", "", "MDF")
            p.GetBodies2(0, False)(3).HideBody(True)
            Dim rm = p.Extension.CreateRenderMaterial("oak.p2m")
            rm.RotationAngle = 90
            p.Extension.AddDisplayStateSpecificRenderMaterial(rm, 1, Nothing, 0, 0)

            Dim iscc = fx.Translate(p)

            Assert.Equal("SolidWorks-Solid-CIM 3D Connection file", iscc(0))
            Assert.Equal(fx.OutFile(p, "step"), iscc(1))
            Dim recs = Fixture.Records(iscc)
            Assert.Equal({"Cabinet-Side", "Cabinet-Top", "Cabinet-Back"}, recs.Select(Function(r) r(0)))
            Assert.Equal({"", "90", "Maple", "Shelf A", "Edge", ""}, recs(0).Skip(1).Take(6))
            Assert.Equal("MDF", recs(2)(3))
            Assert.All(recs, Sub(r) Assert.Equal(20, r.Length))
            Dim stp = File.ReadAllText(fx.OutFile(p, "step"))
            Assert.Equal(3, Text.RegularExpressions.Regex.Matches(stp, "MANIFOLD_SOLID_BREP").Count)
            Assert.DoesNotContain("'Jig'", stp)
        End Using
    End Sub

    ''' <summary>
    ''' An assembly with a sub-assembly: one record per visible component body, named after the component;
    ''' filtered components are neither in the .iscc nor in the STEP; mapped properties fill their labels.
    ''' </summary>
    <Theory>
    <InlineData(False, "MATERIAL", "Steel, brass", "Side,Side,Door,DrawerFront")>
    <InlineData(False, "PART NAME", "*wer*", "Side,Side,Door,Hinge,Hinge")>
    <InlineData(True, "PART NAME", "d*", "Door,DrawerFront,Runner")>
    Public Sub AnAssemblyTranslatesUnderIncludeAndExcludeFilters(include As Boolean, filter As String, value As String, expected As String)
        Using fx As New Fixture
            fx.Settings(False, {New PartFiltering With {.Filter = filter, .Value = value, .Include = include}},
                        {New PartPropertyMapping With {.BraviNorProperty = "Label 3", .PartProperty = "Material"},
                         New PartPropertyMapping With {.BraviNorProperty = "Label 16", .PartProperty = "Finish"}})
            fx.Part("Side", "Maple", {"Panel"}, "Type=Carcass", "Finish=Lacquer")
            fx.Part("Door", "Oak", {"Panel"})
            fx.Part("Hinge", "Steel", {"Cup", "Arm"})
            fx.Part("DrawerFront", "Maple", {"Panel"})
            fx.Part("Runner", "Brass", {"Rail"})
            Dim drawer = CType(fx.App.NewAssembly(), AssemblyDocClass)
            drawer.AddComponent4(Path.GetFullPath("parts/DrawerFront.sldprt"), "", 0, 0, 0)
            drawer.AddComponent4(Path.GetFullPath("parts/Runner.sldprt"), "", 0, 0.1, 0)
            Dim e As Integer, w As Integer
            drawer.Extension.SaveAs(Path.GetFullPath("parts/DrawerBox.sldasm"), 0, 1, Nothing, e, w)
            Dim asm = CType(fx.App.NewAssembly(), AssemblyDocClass)
            For Each f In {"Side.sldprt", "Side.sldprt", "Door.sldprt", "Hinge.sldprt", "DrawerBox.sldasm"}
                asm.AddComponent4(Path.GetFullPath("parts/" & f), "", 0, 0, 0)
            Next

            Dim recs = Fixture.Records(fx.Translate(asm))

            Assert.Equal(expected, String.Join(",", recs.Select(Function(r) r(0))))
            For Each r In recs
                Assert.Equal(r(3), r(6))
            Next
            If recs(0)(0) = "Side" Then Assert.Equal("Lacquer", recs(0)(19))
            Dim stp = File.ReadAllText(fx.OutFile(asm, "step"))
            Assert.Equal(recs.Count, Text.RegularExpressions.Regex.Matches(stp, "MANIFOLD_SOLID_BREP").Count)
        End Using
    End Sub

End Class
