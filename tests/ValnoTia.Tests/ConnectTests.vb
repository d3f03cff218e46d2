Imports System.IO
Imports Xunit

''' <summary>
''' The Connect button (ValnoTiaCmd). CheckSoftwareVersion stays in force, so the job is run from the step
''' after it: the steps of ExecuteCommand up to driving AutoCAD, in their order.
''' </summary>
Public Class ConnectTests

    Friend Shared Sub RunConnectStepsAfterTheGate(w As Workbench)
        Dim cmd = w.Command("m_ValnoTiaCmd")
        Workbench.CallOn(cmd, "ActiveDoc", w.App.ActiveDocument)
        Workbench.CallOn(cmd, "SaveCopyAsDWG3D")
        Workbench.CallOn("PublicFunctions", "ReadSCIMSettings")
        Workbench.CallOn(cmd, "BOMExport")
        Workbench.CallOn("PublicFunctions", "GetPartInfo", False)
        Workbench.CallOn(cmd, "WriteConnectFile")
    End Sub

    <Fact>
    Public Sub Connect_OnAnAssembly_WritesDrawingBomAndConnectFileForEveryPart()
        Using w As New Workbench
            RunConnectStepsAfterTheGate(w)

            Dim iscc = File.ReadAllLines("C:\zalrelio_work\temp.iscc")
            Assert.Equal("Inventor-Solid-CIM 3D Connection file", iscc(0))
            Assert.Equal("c:\zalrelio_work\Cabinet.dwg", iscc(1))
            ' Twelve lines a part: name, stock, grain, material, Label1..Label8. Side stands twice; the drawer's
            ' parts come from the sub-assembly.
            Dim parts = Enumerable.Range(0, (iscc.Length - 3) \ 12).Select(Function(i) iscc.Skip(3 + 12 * i).Take(12).ToArray()).ToList()
            Assert.Equal({"Side", "Side", "Top", "Plain", "Front", "Bottom"}, parts.Select(Function(p) p(0)))
            Assert.Equal({"Side", "MAP-075", "0", "Maple", "Left/Right", "", "Edge 1", "", "", "", "", ""}, parts(0))
            Assert.Equal("45", parts(2)(2))
            ' A part with no iProperties set: empty stock and labels.
            Assert.Equal({"Plain", "", "0", "Generic", "", "", "", "", "", "", "", ""}, parts(3))

            ' The 3D DWG: the AutoCAD stand-in's drawing file, a solid for each part.
            Assert.Equal(6, Xml.Linq.XDocument.Load("c:\zalrelio_work\Cabinet.dwg").Descendants("solid").Count())
            Dim bom = File.ReadAllLines("c:\zalrelio_work\Cabinet_BOM.xls").Select(Function(l) l.Split(CChar(vbTab))).ToList()
            Assert.Equal({"1", "Side", "2", "MAP-075", ""}, bom(1))
            Assert.Equal(6, bom.Count)
        End Using
    End Sub

    <Fact>
    Public Sub GetPartInfo_OnASquarePanel_MeasuresTheGrainFromItsXSide()
        Using w As New Workbench
            ' X and Y tie for the longest side; the grain sketch's line runs along Y, at 90 degrees to X.
            Dim square = w.MakePart("Square.ipt", "Maple", "MAP-075", 59.055, 59.055, 1.905)
            square.ComponentDefinition.Sketches.Add("Sketch1", New Inventor.Plane(New Inventor.Point(0, 0, 0), New Inventor.UnitVector(1, 0, 0), New Inventor.UnitVector(0, 1, 0))).
                SketchBlocks.Add("SOLID-CIM_GRAIN_DIR:1", New Inventor.Matrix2d(0, 10, 10)).Definition.SketchLines.AddByTwoPoints(New Inventor.Point2d(0, 0), New Inventor.Point2d(0, 5))
            square.Activate()
            Workbench.CallOn("PublicFunctions", "GetPartInfo", False)
            Assert.Equal(90, CType(Workbench.CallOn("PublicFunctions", "PartInfo"), Collection)("Square").GrainDirection)
        End Using
    End Sub

    <Fact>
    Public Sub Connect_Pressed_WithoutAnApplicationGuid_IsRefusedBeforeAnyFileIsWritten()
        Using w As New Workbench
            ' Pressed where Activate placed it: on the Router-CIM panel of the assembly ribbon.
            Dim panel = w.App.UserInterfaceManager.Ribbons("Assembly").RibbonTabs("id_TabEnvironments").RibbonPanels.Single(Function(p) p.DisplayName = "Router-CIM")
            Dim messages = Workbench.MessagesOf(Sub() panel.CommandControls.Single(Function(b) b.InternalName = "ValnoTia:ValnoTiaCmd").Execute())

            Assert.Single(messages)
            Assert.Contains("not compatible with this version of Autodesk Inventor", messages(0))
            Assert.False(File.Exists("c:\zalrelio_work\Cabinet.dwg"))
        End Using
    End Sub

End Class
