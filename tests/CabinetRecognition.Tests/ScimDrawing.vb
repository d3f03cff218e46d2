Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports CabinetRecognition

' A drawing set up the way SCIM sets it up behind its licence gate (its layers, an empty assembly, the solids
' selected), with the solids made as BOX and EXTRUDE make them; CabRec is then called as SCIM's options call it.
Public Module ScimDrawing

    Public Function Box(x As Double, y As Double, z As Double, minX As Double, minY As Double, minZ As Double) As Solid3d
        Dim s As New Solid3d()
        s.CreateBox(x, y, z)
        s.TransformBy(Matrix3d.Displacement(New Vector3d(minX + x / 2, minY + y / 2, minZ + z / 2)))
        Return s
    End Function

    ''' <summary>EXTRUDE of a closed polyline through the given points by the height.</summary>
    Public Function Extruded(height As Double, ParamArray xy() As Double) As Solid3d
        Dim pl As New Polyline()
        For i = 0 To xy.Length - 1 Step 2
            pl.AddVertexAt(i \ 2, New Point2d(xy(i), xy(i + 1)), 0, 0, 0)
        Next
        Return Extruded(height, pl)
    End Function

    ''' <summary>EXTRUDE of the polyline, closed, by the height.</summary>
    Public Function Extruded(height As Double, pl As Polyline) As Solid3d
        pl.Closed = True
        Dim reg = CType(Region.CreateFromCurves(New DBObjectCollection From {pl})(0), Region)
        Dim s As New Solid3d()
        s.Extrude(reg, height, 0)
        Return s
    End Function

    Public Function Cut(target As Solid3d, ParamArray tools() As Solid3d) As Solid3d
        For Each t In tools
            target.BooleanOperation(BooleanOperationType.BoolSubtract, t)
        Next
        Return target
    End Function

    ''' <summary>Answers the prompts of the next calls, as typed at the command line.</summary>
    Public Sub Answer(ParamArray lines() As String)
        For Each l In lines
            CommandLine.Enqueue(l & vbLf)
        Next
    End Sub

    ''' <summary>The settings as SCIM loads them first, from a settings folder of the test's own (the fixed C:\ name
    ''' would be a file of the runner's folder).</summary>
    Private ReadOnly SettingsDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "scim-settings-" & Guid.NewGuid().ToString("N")) & IO.Path.DirectorySeparatorChar
    Public Sub LoadSettings()
        InSettingsDir(AddressOf SCIMSET_StandAlone.GetSolidCIMSettings)
    End Sub
    Public Sub InSettingsDir(run As Action)
        Dim fixedDir = Settings.AppSettingsFolder
        IO.Directory.CreateDirectory(SettingsDir)
        Settings.AppSettingsFolder = SettingsDir
        Try
            run()
        Finally
            Settings.AppSettingsFolder = fixedDir
        End Try
    End Sub

    ''' <summary>What the next calls write on the command line.</summary>
    Public Function CaptureOutput() As IO.StringWriter
        Dim w As New IO.StringWriter
        CommandLine.Output = w
        Return w
    End Function

    ''' <summary>The drawing's MEASUREMENT for the next Recognize calls: 0 inches, 1 millimetres.</summary>
    Public Property Measurement As Integer = 0

    Public Function Recognize(ParamArray solids() As Solid3d) As CabRec
        CommandLine.Input = New IO.StringReader("")
        CommandLine.Output = IO.TextWriter.Null
        Dim doc As Document = Core.Application.DocumentManager.Add("")
        Core.Application.SetSystemVariable("MEASUREMENT", Measurement)
        LoadSettings()
        Settings.Decs = 4
        Settings.SuppressPartRec = False   ' PartRecognition on in the settings: duplicates share a code
        Using tr As Transaction = doc.Database.TransactionManager.StartTransaction()
            Dim bt As BlockTable = tr.GetObject(doc.Database.BlockTableId, OpenMode.ForRead)
            Dim ms As BlockTableRecord = tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
            For Each s In solids
                ms.AppendEntity(s)
                tr.AddNewlyCreatedDBObject(s, True)
            Next
            Dim lt As LayerTable = tr.GetObject(doc.Database.LayerTableId, OpenMode.ForWrite)
            For Each n In {"_CabzIgnoredParts", "_CabzzHatch", "_CabzzzTable", "_CabzzzReverseSide"}
                Dim l As New LayerTableRecord With {.Name = n}
                lt.Add(l)
                tr.AddNewlyCreatedDBObject(l, True)
            Next
            tr.Commit()
        End Using
        doc.Editor.SetImpliedSelection(doc.Editor.SelectAll().Value)
        Dim rec As New CabRec With {.CabAsmbly = New CabAssembly, .CabMats = New CabMaterials}
        rec.CabAsmbly = rec.ProcessSolids(False)
        Return rec
    End Function

    Public Function ModelSpace(Of T As Entity)(Optional layerStart As String = "") As List(Of T)
        Dim db = Core.Application.DocumentManager.MdiActiveDocument.Database
        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Dim ms As BlockTableRecord = tr.GetObject(CType(tr.GetObject(db.BlockTableId, OpenMode.ForRead), BlockTable)(BlockTableRecord.ModelSpace), OpenMode.ForRead)
            Return ms.Cast(Of ObjectId).Select(Function(id) tr.GetObject(id, OpenMode.ForRead)).OfType(Of T)().
                Where(Function(e) e.Layer.StartsWith(layerStart, StringComparison.OrdinalIgnoreCase)).ToList()
        End Using
    End Function

End Module
