Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports CabinetRecognition
Imports Xunit

''' <summary>
''' Runs the SCIM command the way the host runs it, on a new drawing that holds one box. The test
''' captures the command-line output and loads the CabRec assembly before the command runs. It then
''' checks that SCIM printed its lock message and left the drawing untouched.
''' </summary>
Public Class ScimCommandTests

    ' SCIM as the host runs it: the licence stand-ins refuse, so it ends with its own message before recognising anything.
    <Fact>
    Public Sub ScimStopsAtTheLicenceLock()
        ' The panel lands on layer 0 in a fresh document, which ModelSpace later reads as the
        ' active one.
        Dim db = Core.Application.DocumentManager.Add("").Database
        Using tr = db.TransactionManager.StartTransaction()
            Dim ms As BlockTableRecord = tr.GetObject(SymbolUtilityServices.GetBlockModelSpaceId(db), OpenMode.ForWrite)
            Dim panel = Box(24, 30, 0.75, 0, 0, 0)
            ms.AppendEntity(panel)
            tr.AddNewlyCreatedDBObject(panel, True)
            tr.Commit()
        End Using
        Dim out = CaptureOutput()
        ' Loading the assembly that holds CabRec is what lets the command line resolve "SCIM".
        AcadHost.Program.NetLoad(GetType(CabRec).Assembly.Location)

        AcadHost.MessageBoxes.Install()
        Try
            InSettingsDir(Sub() CommandLine.Execute("SCIM"))
        Finally
            AcadHost.MessageBoxes.Uninstall()
        End Try

        Assert.Contains("[Solid-CIM 3D] SCIM Lock not found. Exiting Solid-CIM 3D.", out.ToString())
        ' The panel stays on layer 0 and no hatch is made, so no recognition step touched the
        ' drawing.
        Assert.Equal("0", ModelSpace(Of Solid3d)().Single().Layer)
        Assert.Empty(ModelSpace(Of Hatch)())
    End Sub

End Class
