' Builds sets of derived polylines from one cabinet-feature polyline for three feature kinds: a
' stepped notch, an angled cutout cut into three straight tab segments, and a closed outline split
' into four tab pieces. Every derived polyline goes to AddHMIToolPath with a layer name and the
' target database objects. Each method first registers the ZALRELIO_PREDEF application, then uses
' PlineDirection to decide whether to reverse the source entity in place, so all derived geometry
' depends on that orientation. Paths are usually produced in pairs: a 501-prefixed layer and a
' 503-prefixed layer, running in opposite directions. The methods share the class's Trans, DB, LT
' and Units.
Imports System.Math
Imports ACOMP = Autodesk.AutoCAD.Colors
Imports ADBR = Autodesk.AutoCAD.DatabaseServices
Imports APL = Autodesk.AutoCAD.Geometry
Imports APL2D = Autodesk.AutoCAD.Geometry
Imports APL3D = Autodesk.AutoCAD.Geometry
Imports ARX = Autodesk.AutoCAD.Runtime
Imports AGI = Autodesk.AutoCAD.GraphicsInterface
Imports COMP = System.Collections.Generic
Imports COMPO = System.Collections.ObjectModel
Imports CUSO = CabinetRecognition.UserDefSettings.OptionType
Imports MDoc = Autodesk.AutoCAD.ApplicationServices.Document

Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Windows
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports System.Collections.Generic
Imports System.Linq


Imports Autodesk.AutoCAD.PlottingServices
Imports Autodesk.AutoCAD.DatabaseServices.Filters
Imports System.Security
Imports System.Security.Permissions
Imports System.Runtime.InteropServices
Imports Autodesk.AutoCAD.GraphicsInterface
Imports Autodesk.AutoCAD.GraphicsSystem
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AutoCAD.PlottingServices.PlotSettingsValidator
Imports System.Windows.Forms

Partial Public Class CabRec

    ''' <summary>
    ''' Changes ent in place: it is cast to Polyline, oriented, given a negative thickness, a layer
    ''' and an XData tag. The method then emits an outline copy, a zig-zag of inward offset rings,
    ''' and a short entry/exit move at each end, and reverses ent once more at the end.
    ''' </summary>
    Private Sub CreateHMINarniaNotchPaths(ByRef ent As Autodesk.AutoCAD.DatabaseServices.Entity, ByRef BTR2 As Autodesk.AutoCAD.DatabaseServices.BlockTableRecord,
                                          ByRef newDB As Autodesk.AutoCAD.DatabaseServices.Database, ByRef newBTR As Autodesk.AutoCAD.DatabaseServices.BlockTableRecord, ByRef newLT As Autodesk.AutoCAD.DatabaseServices.LayerTable)


        Dim plCurve As Autodesk.AutoCAD.DatabaseServices.Polyline
        Dim newCurve As Autodesk.AutoCAD.DatabaseServices.Polyline
        Dim path1 As Autodesk.AutoCAD.DatabaseServices.Polyline = New Autodesk.AutoCAD.DatabaseServices.Polyline
        Dim ptColl As Point3dCollection
        Dim ptColl2d As Point2dCollection
        Dim bulgeVals As DoubleCollection
        Dim ltr As LayerTableRecord

        Dim layerName As String = ""
        Dim i As Integer
        ' notchDepth is used only in layer names and as the cap on the ring count; the outline
        ' layer uses 7 and the zig-zag layer uses 6.
        Dim notchDepth As Integer = 7
        ' Distance along the outline, scaled by Units, where each end move joins the outline; with
        ' Units = 1 it is 0.585.
        Dim quarter As Double = 0.585 * Units

        Dim AppName As String = "ZALRELIO_PREDEF"
        Dim ZALRELIO_GP As Integer = 1001
        Dim ZALRELIO_STR As Integer = 1000


        Dim rBuf As Autodesk.AutoCAD.DatabaseServices.ResultBuffer
        Dim acRegAppTbl As Autodesk.AutoCAD.DatabaseServices.RegAppTable
        ' XData whose 1001 group names an application is rejected unless that application is in
        ' the RegAppTable, so it is added here when missing.
        acRegAppTbl = DirectCast(Trans.GetObject(DB.RegAppTableId, OpenMode.ForRead), RegAppTable)
        If acRegAppTbl.Has(AppName) = False Then
            acRegAppTbl.UpgradeOpen()
            Dim acRegAppTblRec As New RegAppTableRecord()
            acRegAppTblRec.Name = AppName
            acRegAppTbl.Add(acRegAppTblRec)
            Trans.AddNewlyCreatedDBObject(acRegAppTblRec, True)
        End If

        ptColl = New Point3dCollection
        bulgeVals = New DoubleCollection
        plCurve = CType(ent, Autodesk.AutoCAD.DatabaseServices.Polyline)

        ' Vertices and bulges are copied only so PlineDirection can judge the winding.
        For i = 0 To plCurve.NumberOfVertices - 1
            ptColl.Add(plCurve.GetPoint3dAt(i))
            bulgeVals.Add(plCurve.GetBulgeAt(i))
        Next

        ' A negative result reverses ent itself. The offset side, the end moves and the final
        ' reversal all rely on the orientation set here.
        If PlineDirection(ptColl, bulgeVals) < 0 Then
            plCurve.ReverseCurve()
        End If

        Dim ext As Extents3d = plCurve.GeometricExtents
        ' The Z span of the extents serves as the cut depth; every path gets it as a negative
        ' thickness.
        Dim thickness As Double = Math.Abs(ext.MaxPoint.Z - ext.MinPoint.Z)

        plCurve.Thickness = -thickness

        layerName = "501_450_TLTL_" & CStr(notchDepth) & _HMIFeatureSuffix


        If LT.Has(layerName) = False Then
            ltr = New LayerTableRecord()
            ltr.Name = layerName
            LT.Add(ltr)
            Trans.AddNewlyCreatedDBObject(ltr, True)
        End If

        ' The source entity moves to the 7-step layer in the drawing's own LT, not in newLT.
        ent.Layer = layerName

        ' Tag made of group 1001 (application name) followed by group 1000 holding the string
        ' "PD".
        rBuf = New Autodesk.AutoCAD.DatabaseServices.ResultBuffer(
                    New Autodesk.AutoCAD.DatabaseServices.TypedValue(ZALRELIO_GP, AppName),
                    New Autodesk.AutoCAD.DatabaseServices.TypedValue(ZALRELIO_STR, "PD"))

        ent.XData = rBuf
        rBuf.Dispose()

        ' The outline path is a clone, so AddHMIToolPath never receives ent itself.
        newCurve = plCurve.Clone

        layerName = "503_450_TLTL_" & CStr(notchDepth) & _HMIFeatureSuffix
        AddHMIToolPath(newCurve, layerName, BTR2, newDB, newBTR, newLT)

        Dim xSize As Double
        Dim ySize As Double
        Dim maxDepth As Double
        Dim numDepths As Integer

        ' The step count comes from the shorter side of the extents.
        xSize = Math.Abs(plCurve.GeometricExtents.MinPoint.X - plCurve.GeometricExtents.MaxPoint.X)
        ySize = Math.Abs(plCurve.GeometricExtents.MinPoint.Y - plCurve.GeometricExtents.MaxPoint.Y)

        If xSize < ySize Then
            maxDepth = xSize
        Else
            maxDepth = ySize
        End If

        ' Example with Units = 1: shorter side 1.2 gives (1.2-0.5)/0.25 = 2.8, Fix gives 2, plus 1
        ' gives 3; a side of 2.0 gives 7, capped to 6. A side under 0.5 makes maxDepth negative,
        ' e.g. -1.2 truncates to -1 and then 0, and no rings are made.
        maxDepth = maxDepth - 0.5
        numDepths = CInt(Fix(maxDepth / (0.25 * Units)))
        numDepths = numDepths + 1

        If numDepths > notchDepth - 1 Then numDepths = notchDepth - 1

        Dim firstPass As Boolean = False

        ptColl2d = New Point2dCollection
        bulgeVals = New DoubleCollection

        ' A leading zero shifts the bulges by one place. When the points are replayed backwards,
        ' point i then gets the negated bulge of the segment that ran from i-1 to i, which is the
        ' bulge of the same arc travelled in reverse, and the final vertex gets 0.
        bulgeVals.Add(0)

        ' The loop yields numDepths-1 rings; with numDepths = 3 it offsets by 0.25 and 0.5 Units.
        For i = 1 To numDepths - 1

            layerName = "501_450_TLTL_" & CStr(notchDepth - 1) & _HMIFeatureSuffix

            'get offset edge

            maxDepth = -0.25 * Units * i

            Dim offsetCurves As Autodesk.AutoCAD.DatabaseServices.DBObjectCollection

            offsetCurves = plCurve.GetOffsetCurves(maxDepth)

            ' Only the first curve GetOffsetCurves returns is used, and it is cast to Polyline. An
            ' empty result skips that ring without breaking the alternation.
            If offsetCurves.Count > 0 Then

                newCurve = offsetCurves(0)

                ' Successive rings alternate direction: the first is kept, the second reversed,
                ' the third kept. Joined end to end, they form a zig-zag.
                If firstPass = True Then
                    newCurve.ReverseCurve()
                    firstPass = False
                Else
                    firstPass = True
                End If

                ' All rings go into one point list, with their bulges stored one slot further on.
                For j = 0 To newCurve.NumberOfVertices - 1
                    ptColl2d.Add(New APL2D.Point2d(newCurve.GetPoint2dAt(j).X, newCurve.GetPoint2dAt(j).Y))
                    bulgeVals.Add(newCurve.GetBulgeAt(j))
                Next

            End If
        Next

        If ptColl2d.Count > 0 Then
            ' The list is walked backwards, so the combined path starts at the end of the deepest
            ' ring.
            For i = ptColl2d.Count - 1 To 0 Step -1
                path1.AddVertexAt(path1.NumberOfVertices, ptColl2d(i), -bulgeVals(i), 0, 0)
            Next
            path1.Thickness = -thickness
            ' This layerName is the 6-step name set inside the loop; a non-empty ptColl2d means
            ' the loop ran.
            AddHMIToolPath(path1, layerName, BTR2, newDB, newBTR, newLT)
        End If

        Dim newMidPt As APL3D.Point3d
        Dim splitPtColl As Point3dCollection
        ' The split piece runs from the outline's start to the point quarter along it.
        newMidPt = plCurve.GetPointAtDist(quarter)
        splitPtColl = New Point3dCollection
        splitPtColl.Add(newMidPt)
        newCurve = plCurve.GetSplitCurves(splitPtColl)(0)
        Dim distAlongCurve As Double
        ' Half the straight distance between the outline's ends becomes the sideways length of
        ' both end moves; it is zero when the ends coincide.
        distAlongCurve = plCurve.StartPoint.DistanceTo(plCurve.EndPoint) / 2

        Dim vect3d As APL3D.Vector3d
        Dim vect2d As APL2D.Vector2d
        Dim pt2d As APL2D.Point2d

        ' The chord from start to midpoint is flattened to XY, made a unit vector, turned 90°
        ' counterclockwise and scaled. Example: start (0,0), midpoint (0.585,0), distance 5 gives
        ' the side point (0.585,5).
        vect3d = newCurve.StartPoint.GetVectorTo(newMidPt)
        vect2d = vect3d.Convert2d(New Autodesk.AutoCAD.Geometry.Plane(New Autodesk.AutoCAD.Geometry.Point3d(0, 0, 0), New Autodesk.AutoCAD.Geometry.Vector3d(0, 0, 1)))
        vect2d = vect2d.MultiplyBy(1 / vect2d.Length)
        vect2d = vect2d.RotateBy(PI / 2)
        vect2d = vect2d.MultiplyBy(distAlongCurve)
        pt2d = New Point2d(newMidPt.X + vect2d.X, newMidPt.Y + vect2d.Y)
        newCurve.AddVertexAt(newCurve.NumberOfVertices, pt2d, 0, 0, 0)

        ' From the side point the path steps 0.585 back toward the start, a distance not scaled by
        ' Units. In the example it ends at (0,5), giving the path (0,0)→(0.585,0)→(0.585,5)→(0,5).
        vect3d = newMidPt.GetVectorTo(newCurve.StartPoint)
        vect2d = vect3d.Convert2d(New Autodesk.AutoCAD.Geometry.Plane(New Autodesk.AutoCAD.Geometry.Point3d(0, 0, 0), New Autodesk.AutoCAD.Geometry.Vector3d(0, 0, 1)))
        vect2d = vect2d.MultiplyBy(1 / vect2d.Length)
        vect2d = vect2d.MultiplyBy(0.585)
        pt2d = New Point2d(pt2d.X + vect2d.X, pt2d.Y + vect2d.Y)
        newCurve.AddVertexAt(newCurve.NumberOfVertices, pt2d, 0, 0, 0)
        ' Reversing makes the move begin at the offset point and arrive on the outline at its
        ' start.
        newCurve.ReverseCurve()

        layerName = "503_730_TLNL" & _HMIFeatureSuffix

        newCurve.Thickness = -thickness
        AddHMIToolPath(newCurve, layerName, BTR2, newDB, newBTR, newLT)

        Dim plCurve2 As Autodesk.AutoCAD.DatabaseServices.Polyline

        ' For the far end, a reversed clone is measured so ent keeps its orientation. On a
        ' straight outline, rotating the reversed chord by -90° puts the side point on the same
        ' side as the first move.
        plCurve2 = plCurve.Clone
        plCurve2.ReverseCurve()
        newMidPt = plCurve2.GetPointAtDist(quarter)
        splitPtColl = New Point3dCollection
        splitPtColl.Add(newMidPt)
        newCurve = plCurve2.GetSplitCurves(splitPtColl)(0)

        vect3d = newCurve.StartPoint.GetVectorTo(newMidPt)
        vect2d = vect3d.Convert2d(New Autodesk.AutoCAD.Geometry.Plane(New Autodesk.AutoCAD.Geometry.Point3d(0, 0, 0), New Autodesk.AutoCAD.Geometry.Vector3d(0, 0, 1)))
        vect2d = vect2d.MultiplyBy(1 / vect2d.Length)
        vect2d = vect2d.RotateBy(-PI / 2)
        vect2d = vect2d.MultiplyBy(distAlongCurve)
        pt2d = New Point2d(newMidPt.X + vect2d.X, newMidPt.Y + vect2d.Y)
        newCurve.AddVertexAt(newCurve.NumberOfVertices, pt2d, 0, 0, 0)

        vect3d = newMidPt.GetVectorTo(newCurve.StartPoint)
        vect2d = vect3d.Convert2d(New Autodesk.AutoCAD.Geometry.Plane(New Autodesk.AutoCAD.Geometry.Point3d(0, 0, 0), New Autodesk.AutoCAD.Geometry.Vector3d(0, 0, 1)))
        vect2d = vect2d.MultiplyBy(1 / vect2d.Length)
        vect2d = vect2d.MultiplyBy(0.585)
        pt2d = New Point2d(pt2d.X + vect2d.X, pt2d.Y + vect2d.Y)
        newCurve.AddVertexAt(newCurve.NumberOfVertices, pt2d, 0, 0, 0)
        newCurve.ReverseCurve()

        layerName = "501_730_TLNL" & _HMIFeatureSuffix

        newCurve.Thickness = -thickness
        AddHMIToolPath(newCurve, layerName, BTR2, newDB, newBTR, newLT)

        ' This second reversal restores ent's original direction if it was flipped at the start;
        ' otherwise it leaves ent flipped.
        plCurve.ReverseCurve()

    End Sub

    ''' <summary>
    ''' Splits the cutout line into three straight chords: tabDepth from the start, tabDepth from
    ''' the end, and the span between them. Each chord is emitted once per layer prefix, in opposite
    ''' directions.
    ''' </summary>
    Private Sub CreateHMIAngledCutoutPaths(ByRef ent As Autodesk.AutoCAD.DatabaseServices.Entity, ByRef BTR2 As Autodesk.AutoCAD.DatabaseServices.BlockTableRecord,
                                           ByRef newDB As Autodesk.AutoCAD.DatabaseServices.Database, ByRef newBTR As Autodesk.AutoCAD.DatabaseServices.BlockTableRecord, ByRef newLT As Autodesk.AutoCAD.DatabaseServices.LayerTable)

        Dim plCurve As Autodesk.AutoCAD.DatabaseServices.Polyline
        Dim ptColl As Point3dCollection
        Dim bulgeVals As DoubleCollection
        Dim layerName As String = ""
        Dim i As Integer
        Dim direction As Double
        Dim AppName As String = "ZALRELIO_PREDEF"
        Dim acRegAppTbl As Autodesk.AutoCAD.DatabaseServices.RegAppTable
        Dim acRegAppTblRec As RegAppTableRecord
        ' Fixed distance from each end, not scaled by Units.
        Dim tabDepth As Double = 1.3302

        acRegAppTbl = DirectCast(Trans.GetObject(DB.RegAppTableId, OpenMode.ForRead), RegAppTable)
        If acRegAppTbl.Has(AppName) = False Then
            acRegAppTbl.UpgradeOpen()
            acRegAppTblRec = New RegAppTableRecord()
            acRegAppTblRec.Name = AppName
            acRegAppTbl.Add(acRegAppTblRec)
            Trans.AddNewlyCreatedDBObject(acRegAppTblRec, True)
        End If

        ptColl = New Point3dCollection
        bulgeVals = New DoubleCollection
        plCurve = CType(ent, Autodesk.AutoCAD.DatabaseServices.Polyline)

        For i = 0 To plCurve.NumberOfVertices - 1
            ptColl.Add(plCurve.GetPoint3dAt(i))
            bulgeVals.Add(plCurve.GetBulgeAt(i))
        Next

        Dim isXDir As Boolean = False
        Dim isYDir As Boolean = False

        ' isXDir is true only when the first vertex lies at least 0.001 to the right of the
        ' second; example (10,0)→(0,0) gives true, while a line running right or vertical gives
        ' false.
        If plCurve.GetPoint2dAt(0).X - plCurve.GetPoint2dAt(1).X < 0.001 Then
            isXDir = False
        Else
            isXDir = True
        End If

        ' In the same way, isYDir is true only when the line runs downward by at least 0.001.
        If plCurve.GetPoint2dAt(0).Y - plCurve.GetPoint2dAt(1).Y < 0.001 Then
            isYDir = False
        Else
            isYDir = True
        End If

        ' For a two-vertex line the direction comes from the layer name, and the first keyword
        ' found wins in the order Top, Bottom, Right, Left. With no keyword, direction stays 0 and
        ' the line is not reversed. Example: a Top layer with isXDir true gives 1, so no reversal.
        If ptColl.Count = 2 Then

            Select Case True
                Case plCurve.Layer.Contains("Top")
                    If isXDir = True Then
                        direction = 1
                    Else
                        direction = -1
                    End If
                Case plCurve.Layer.Contains("Bottom")
                    If isXDir = True Then
                        direction = -1
                    Else
                        direction = 1
                    End If
                Case plCurve.Layer.Contains("Right")
                    If isYDir = True Then
                        direction = -1
                    Else
                        direction = 1
                    End If
                Case plCurve.Layer.Contains("Left")
                    If isYDir = True Then
                        direction = 1
                    Else
                        direction = -1
                    End If
            End Select
        Else
            direction = PlineDirection(ptColl, bulgeVals)
        End If

        If direction < 0 Then
            plCurve.ReverseCurve()
        End If

        Dim newMidPt As APL3D.Point3d
        ' The line must be longer than tabDepth for this point to exist.
        newMidPt = plCurve.GetPointAtDist(tabDepth)
        Dim plcurveN As Autodesk.AutoCAD.DatabaseServices.Polyline
        plcurveN = New Autodesk.AutoCAD.DatabaseServices.Polyline
        ' Only X and Y are copied, so the chords take the new polyline's own elevation; thickness
        ' is copied from the source.
        plcurveN.AddVertexAt(0, New Point2d(plCurve.StartPoint.X, plCurve.StartPoint.Y), 0, 0, 0)
        plcurveN.AddVertexAt(1, New Point2d(newMidPt.X, newMidPt.Y), 0, 0, 0)
        plcurveN.Thickness = plCurve.Thickness
        layerName = "501_TAB1A"

        AddHMIToolPath(plcurveN, layerName, BTR2, newDB, newBTR, newLT)

        ' Reversing ent lets the same GetPointAtDist call measure from the far end. ent is left in
        ' this reversed state.
        plCurve.ReverseCurve()

        Dim newMidPt2 As APL3D.Point3d
        newMidPt2 = plCurve.GetPointAtDist(tabDepth)
        Dim plcurveN2 As Autodesk.AutoCAD.DatabaseServices.Polyline
        plcurveN2 = New Autodesk.AutoCAD.DatabaseServices.Polyline
        plcurveN2.AddVertexAt(0, New Point2d(plCurve.StartPoint.X, plCurve.StartPoint.Y), 0, 0, 0)
        plcurveN2.AddVertexAt(1, New Point2d(newMidPt2.X, newMidPt2.Y), 0, 0, 0)
        plcurveN2.Thickness = plCurve.Thickness

        ' After reversal, TAB3A runs from its inner point to the original end, so 501 TAB1A, TAB2A
        ' and TAB3A trace start→p1→p2→end.
        plcurveN2.ReverseCurve()
        layerName = "501_TAB3A"
        AddHMIToolPath(plcurveN2, layerName, BTR2, newDB, newBTR, newLT)


        ' The middle chord is straight even if the source has bulges.
        Dim NewPoly As Autodesk.AutoCAD.DatabaseServices.Polyline

        NewPoly = New Autodesk.AutoCAD.DatabaseServices.Polyline
        NewPoly.AddVertexAt(0, New Point2d(newMidPt.X, newMidPt.Y), 0, 0, 0)
        NewPoly.AddVertexAt(1, New Point2d(newMidPt2.X, newMidPt2.Y), 0, 0, 0)
        NewPoly.Thickness = plCurve.Thickness
        layerName = "501_TAB2A"
        AddHMIToolPath(NewPoly, layerName, BTR2, newDB, newBTR, newLT)

        ' The 503 set is made of reversed clones with swapped names: 503_TAB1A runs end→p2, TAB2A
        ' runs p2→p1 and TAB3A runs p1→start, retracing the line backwards.
        plcurveN = plcurveN.Clone
        plcurveN.ReverseCurve()

        layerName = "503_TAB3A"
        AddHMIToolPath(plcurveN, layerName, BTR2, newDB, newBTR, newLT)

        plcurveN2 = plcurveN2.Clone
        plcurveN2.ReverseCurve()
        layerName = "503_TAB1A"
        AddHMIToolPath(plcurveN2, layerName, BTR2, newDB, newBTR, newLT)


        NewPoly = NewPoly.Clone
        NewPoly.ReverseCurve()
        layerName = "503_TAB2A"
        AddHMIToolPath(NewPoly, layerName, BTR2, newDB, newBTR, newLT)

    End Sub

    ''' <summary>
    ''' Splits a closed outline at two tab positions on each long side of its extents. Each of the
    ''' four pieces is emitted under a 503 name and, reversed, under a 501 name.
    ''' </summary>
    Private Sub CreateHMIFeatureTabbingPaths(ByRef ent As Autodesk.AutoCAD.DatabaseServices.Entity, ByRef BTR2 As Autodesk.AutoCAD.DatabaseServices.BlockTableRecord,
                                             ByRef newDB As Autodesk.AutoCAD.DatabaseServices.Database, ByRef newBTR As Autodesk.AutoCAD.DatabaseServices.BlockTableRecord, ByRef newLT As Autodesk.AutoCAD.DatabaseServices.LayerTable)


        Dim newCurve As Autodesk.AutoCAD.DatabaseServices.Polyline = New Autodesk.AutoCAD.DatabaseServices.Polyline
        Dim newCurve2 As Autodesk.AutoCAD.DatabaseServices.Polyline = New Autodesk.AutoCAD.DatabaseServices.Polyline
        Dim plCurve As Autodesk.AutoCAD.DatabaseServices.Polyline
        Dim ptColl As Point3dCollection
        Dim bulgeVals As DoubleCollection
        Dim ltr As LayerTableRecord

        Dim layerName As String = ""
        Dim i As Integer

        Dim AppName As String = "ZALRELIO_PREDEF"
        Dim ZALRELIO_GP As Integer = 1001
        Dim ZALRELIO_STR As Integer = 1000


        Dim rBuf As Autodesk.AutoCAD.DatabaseServices.ResultBuffer
        Dim acRegAppTbl As Autodesk.AutoCAD.DatabaseServices.RegAppTable
        acRegAppTbl = DirectCast(Trans.GetObject(DB.RegAppTableId, OpenMode.ForRead), RegAppTable)
        If acRegAppTbl.Has(AppName) = False Then
            acRegAppTbl.UpgradeOpen()
            Dim acRegAppTblRec As New RegAppTableRecord()
            acRegAppTblRec.Name = AppName
            acRegAppTbl.Add(acRegAppTblRec)
            Trans.AddNewlyCreatedDBObject(acRegAppTblRec, True)
        End If

        ptColl = New Point3dCollection
        bulgeVals = New DoubleCollection
        plCurve = CType(ent, Autodesk.AutoCAD.DatabaseServices.Polyline)

        For i = 0 To plCurve.NumberOfVertices - 1
            ptColl.Add(plCurve.GetPoint3dAt(i))
            bulgeVals.Add(plCurve.GetBulgeAt(i))
        Next


        'test order of points and direction of curve
        If PlineDirection(ptColl, bulgeVals) < 0 Then
            plCurve.ReverseCurve()
        End If


        'get limits
        Dim LimitMin As APL3D.Point3d
        Dim LimitMax As APL3D.Point3d
        Dim LimitCent As APL3D.Point3d
        Dim xSize As Double
        Dim ySize As Double

        ' The extents give the box and its center, and the split points are placed relative to
        ' both.
        LimitMin = plCurve.GeometricExtents.MinPoint
        LimitMax = plCurve.GeometricExtents.MaxPoint
        LimitCent = New Point3d(LimitMin.X + ((LimitMax.X - LimitMin.X) / 2), LimitMin.Y + ((LimitMax.Y - LimitMin.Y) / 2), 0)

        xSize = Math.Abs(LimitMax.X - LimitMin.X)
        ySize = Math.Abs(LimitMax.Y - LimitMin.Y)

        Dim ptColl3d As Point3dCollection
        Dim ptColl3d2 As APL3D.Point3d

        ptColl3d = New Point3dCollection

        ' The longer axis gets the tabs; equal sides take the Y branch.
        If xSize > ySize Then

            ' NewStartPoint is given the bottom-middle of the extents.
            Call NewStartPoint(plCurve, New Point3d(LimitCent.X, LimitMin.Y, 0))

            Dim tabOffset As Double

            ' The offset is a sixth of the long side, with a minimum of 2. Example: xSize 30 gives
            ' 5; xSize 9 gives 1.5, raised to 2.
            tabOffset = (xSize / 3) / 2

            If tabOffset < 2 Then tabOffset = 2


            ' Split points are the outline points nearest to spots either side of center on the
            ' bottom and top of the box, in the order bottom-right, top-right, top-left,
            ' bottom-left.
            ptColl3d2 = plCurve.GetClosestPointTo(New Point3d(LimitCent.X + tabOffset, LimitMin.Y, 0), False)
            ptColl3d.Add(ptColl3d2)

            ptColl3d2 = plCurve.GetClosestPointTo(New Point3d(LimitCent.X + tabOffset, LimitMax.Y, 0), False)
            ptColl3d.Add(ptColl3d2)

            ptColl3d2 = plCurve.GetClosestPointTo(New Point3d(LimitCent.X - tabOffset, LimitMax.Y, 0), False)
            ptColl3d.Add(ptColl3d2)

            ptColl3d2 = plCurve.GetClosestPointTo(New Point3d(LimitCent.X - tabOffset, LimitMin.Y, 0), False)
            ptColl3d.Add(ptColl3d2)


        Else

            ' For taller outlines, NewStartPoint gets the left-middle of the extents, and the tabs
            ' go on the left and right sides.
            Call NewStartPoint(plCurve, New Point3d(LimitMin.X, LimitCent.Y, 0))

            Dim tabOffset As Double

            tabOffset = (ySize / 3) / 2

            If tabOffset < 2 Then tabOffset = 2


            ' The order here is left-lower, right-lower, right-upper, left-upper.
            ptColl3d2 = plCurve.GetClosestPointTo(New Point3d(LimitMin.X, LimitCent.Y - tabOffset, 0), False)
            ptColl3d.Add(ptColl3d2)

            ptColl3d2 = plCurve.GetClosestPointTo(New Point3d(LimitMax.X, LimitCent.Y - tabOffset, 0), False)
            ptColl3d.Add(ptColl3d2)

            ptColl3d2 = plCurve.GetClosestPointTo(New Point3d(LimitMax.X, LimitCent.Y + tabOffset, 0), False)
            ptColl3d.Add(ptColl3d2)

            ptColl3d2 = plCurve.GetClosestPointTo(New Point3d(LimitMin.X, LimitCent.Y + tabOffset, 0), False)
            ptColl3d.Add(ptColl3d2)

        End If

        ' Each name list holds four entries indexed by j, so the loop expects at most four pieces.
        Dim splitCurves As Autodesk.AutoCAD.DatabaseServices.DBObjectCollection = plCurve.GetSplitCurves(ptColl3d)
        ' Pairs by piece index: 0 gets 503_TAB2 and 501_TAB4, 1 gets TAB3 and TAB3, 2 gets TAB4
        ' and TAB2, 3 gets TAB1 and TAB1.
        Dim layerName1 As List(Of String) = New List(Of String)({"501_INSIDE_TAB4", "501_INSIDE_TAB3", "501_INSIDE_TAB2", "501_INSIDE_TAB1"})
        Dim layerNames As List(Of String) = New List(Of String)({"503_INSIDE_TAB2", "503_INSIDE_TAB3", "503_INSIDE_TAB4", "503_INSIDE_TAB1"})
        Dim j As Integer = 0
        Dim pts As Autodesk.AutoCAD.DatabaseServices.Polyline


        For Each crv As Object In splitCurves
            pts = crv
            ' Each piece gets the same "PD" tag as the notch outline before it is emitted.
            rBuf = New Autodesk.AutoCAD.DatabaseServices.ResultBuffer(
                        New Autodesk.AutoCAD.DatabaseServices.TypedValue(ZALRELIO_GP, AppName),
                        New Autodesk.AutoCAD.DatabaseServices.TypedValue(ZALRELIO_STR, "PD"))
            pts.XData = rBuf
            rBuf.Dispose()
            layerName = layerNames(j)
            ' Both layer names are created in the drawing's LT if missing, separately from
            ' whatever AddHMIToolPath does with newLT.
            If Not LT.Has(layerName) Then
                ltr = New LayerTableRecord()
                ltr.Name = layerName
                LT.Add(ltr)
                Trans.AddNewlyCreatedDBObject(ltr, True)
            End If
            pts.Layer = layerName
            AddHMIToolPath(pts, layerName, BTR2, newDB, newBTR, newLT)

            layerName = layerName1(j)

            If Not LT.Has(layerName) Then
                ltr = New LayerTableRecord()
                ltr.Name = layerName
                LT.Add(ltr)
                Trans.AddNewlyCreatedDBObject(ltr, True)
            End If
            ' The 501 path is a reversed clone of the same piece, so the two paths for a piece run
            ' in opposite directions.
            Dim newLine As Autodesk.AutoCAD.DatabaseServices.Polyline = pts.Clone
            newLine.Layer = layerName
            newLine.ReverseCurve()
            AddHMIToolPath(newLine, layerName, BTR2, newDB, newBTR, newLT)

            j += 1

        Next

    End Sub


End Class
