' Converts a profile polyline into CNC geometry. The profile itself is oriented, given a short
' lead-in, moved to a tag layer and marked with XData. Two new paths are then built from a clone
' taken before the lead-in: a pocket made of kerf-spaced offset rings stitched end to end, and a
' four-point tick across the board's narrow extent near the clone's start. Both paths go to
' AddHMIToolPath with the target database, block and layer table. The layer and the registered
' application are written into DB through the shared Trans, so a transaction must already be open.
Imports System.IO.Path
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Colors

Partial Public Class CabRec

    ''' <summary>
    ''' Tags the profile with a BLIND_CUT7 layer and ZALRELIO_PREDEF XData, then emits a zig-zag
    ''' pocket path and an edge saw tick through AddHMIToolPath.
    ''' </summary>
    Private Sub CreateHMIL2EW_ShelfPaths(ByRef ent As Entity, ByRef BTR2 As BlockTableRecord, ByRef newDB As Database, ByRef newBTR As BlockTableRecord, ByRef newLT As LayerTable)
        Dim outerPL As Polyline = New Polyline
        Dim pl As Polyline
        Dim outerPL01Clone As Polyline = New Polyline
        Dim outerPL02Clone As Polyline = New Polyline
        Dim outerPL03Clone As Polyline = New Polyline
        Dim pointsIn As Point3dCollection
        Dim pointsIn2D As Point2dCollection
        Dim DblCol As DoubleCollection
        Dim Dir As Double = 0
        Dim i As Integer
        Dim LTR As LayerTableRecord
        Dim L2Name As String = ""


        Dim CutterCount As Integer
        Dim Direction As Integer
        Dim BigOffset As Double
        Dim SmallOffset As Double
        Dim StockDimension As Double
        Dim SawDimension As Double
        Dim kerf As Double
        Dim quarter As Double
        Dim ToolPathSize As Double


        ' The ring count is capped at CutterCount - 1, so at most 9 offset rings are cut.
        CutterCount = 10

        ' Every size scales by Units. SmallOffset is the tick's entry and exit, BigOffset the
        ' profile lead-in, SawDimension the tick's overshoot past the far edge, and kerf the
        ' spacing between rings.
        SmallOffset = 0.5 * Units
        BigOffset = 0.02 * Units
        StockDimension = 2.25 * Units
        SawDimension = 0.05 * Units
        kerf = 0.15 * Units

        Dim regAppName As String = "ZALRELIO_PREDEF"
        Dim appNameCode As Integer = 1001
        Dim stringCode As Integer = 1000

        ' AutoCAD rejects XData whose 1001 group names an application that is not in this table,
        ' so the name is registered once and the table is upgraded to write only when it is
        ' missing.
        Dim regAppTbl As RegAppTable = Trans.GetObject(DB.RegAppTableId, OpenMode.ForRead)

        Dim regAppTblRcd As RegAppTableRecord
        If regAppTbl.Has(regAppName) = False Then
            regAppTbl.UpgradeOpen()
            regAppTblRcd = New RegAppTableRecord
            regAppTblRcd.Name = regAppName
            regAppTbl.Add(regAppTblRcd)
            Trans.AddNewlyCreatedDBObject(regAppTblRcd, True)
        End If


        pointsIn = New Point3dCollection
        DblCol = New DoubleCollection

        ' This is a reference assignment, not a copy, so every reversal and the inserted vertex
        ' below change ent itself; ent must be a Polyline or the conversion fails.
        outerPL = ent
        Dim Distance As Double
        Dim totLen As Double
        Dim Sgn As Double
        Dim Vect2D As Vector2d
        Dim Vect As Vector3d
        Dim Point2D As Point2d
        Dim LSeg As LineSegment2d
        Dim Dim1 As Double
        Dim Dim2 As Double
        For i = 0 To outerPL.NumberOfVertices - 1
            pointsIn.Add(outerPL.GetPoint3dAt(i))
            DblCol.Add(outerPL.GetBulgeAt(i))
        Next

        ' A negative winding result is normalized by reversing the curve, leaving Dir positive.
        Dir = SupportFunctions.PlineDirection(pointsIn, DblCol)
        If Dir < 0 Then
            outerPL.ReverseCurve()
            Dir = -Dir
        End If

        Sgn = 1

        LSeg = outerPL.GetLineSegment2dAt(0)

        ' When the last segment is shorter than the first, the curve is reversed and Dir negated,
        ' and the next block reverses it back and sets Sgn to -1, so the geometry ends where it
        ' was and only Sgn records the case.
        If outerPL.GetLineSegment2dAt(outerPL.NumberOfVertices - 2).Length < LSeg.Length Then
            outerPL.ReverseCurve()
            LSeg = outerPL.GetLineSegment2dAt(0)
            Dim LSeg2 As LineSegment2d = outerPL.GetLineSegment2dAt(outerPL.NumberOfVertices - 2)
            Dir = -Dir
        End If

        If Dir < 0 Then
            outerPL.ReverseCurve()
            Sgn = -1
        End If


        ' The extents are read before the lead-in is added, and LenZ, the profile's Z span,
        ' becomes the downward thickness of the profile and of both paths.
        Dim ent_ext_03 As Extents3d = outerPL.GeometricExtents
        Dim LenZ As Double = Math.Abs(ent_ext_03.MaxPoint.Z - ent_ext_03.MinPoint.Z)

        outerPL.Thickness = -LenZ

        ' The clone holds the oriented profile without the lead-in, so the offsets and the tick
        ' are measured on it.
        outerPL01Clone = outerPL.Clone
        ' The first split piece begins at the polyline start, so start-to-Pt follows the first
        ' segment. Rotating by -π reverses that direction, placing the new vertex 0 BigOffset
        ' behind the start, in line with a straight first segment longer than BigOffset.
        Dim Pt As Point3d = outerPL.GetPointAtDist(BigOffset)
        Dim PtCol As New Point3dCollection
        PtCol.Add(Pt)
        pl = outerPL.GetSplitCurves(PtCol)(0)
        Dim halflen As Double
        halflen = outerPL.StartPoint.DistanceTo(outerPL.EndPoint) / 2
        Vect = pl.StartPoint.GetVectorTo(Pt)
        Vect2D = Vect.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        Vect2D = Vect2D.MultiplyBy(1 / Vect2D.Length)
        Vect2D = Vect2D.RotateBy(-Math.PI)
        Vect2D = Vect2D.MultiplyBy(BigOffset)
        Dim V1 As Vector2d
        Point2D = New Point2d(outerPL.StartPoint.X + Vect2D.X, outerPL.StartPoint.Y + Vect2D.Y)
        outerPL.AddVertexAt(0, Point2D, 0, 0, 0)


        ' After this reversal the lead-in is the profile's last segment.
        outerPL.ReverseCurve()

        L2Name = "BLIND_CUT7" & _HMIFeatureSuffix

        If LT.Has(L2Name) = False Then
            LTR = New LayerTableRecord
            LTR.Name = L2Name
            LT.Add(LTR)
            Trans.AddNewlyCreatedDBObject(LTR, True)
        End If

        ent.Layer = L2Name


        ' Group 1001 names the registered application and group 1000 carries the string "PD".
        Dim resbuf As New ResultBuffer(
                New TypedValue(appNameCode, regAppName),
                New TypedValue(stringCode, "PD")
                )
        ent.XData = resbuf
        resbuf.Dispose()

        'board length
        Dim mpx As Double = ent_ext_03.MaxPoint.X - ent_ext_03.MinPoint.X
        ' Distance is the smaller of the X and Y spans, so a 3.0 by 30.0 board gives 3.0; totLen
        ' keeps it because Distance is reused for offsets.
        Dim mpy As Double = ent_ext_03.MaxPoint.Y - ent_ext_03.MinPoint.Y
        If mpx < mpy Then
            Distance = mpx
        Else
            Distance = mpy
        End If
        totLen = Distance


        ' The ring count is truncated: with Units 1, a width of 1.0 gives 1.0 / 0.15 = 6.67, so 6
        ' rings, while a width of 3.0 gives 20, capped to 9.
        Dim numOfRings As Integer = CInt(Fix(Distance / (0.15 * Units)))

        If numOfRings > CutterCount - 1 Then
            numOfRings = CutterCount - 1
        End If
        Dim breakloops As Boolean = False

        pointsIn2D = New Point2dCollection


        ' For nonzero Dir, Sgn is -1 exactly when Dir < 0, so both branches offset by -kerf * i;
        ' only Dir = 0 gives +kerf * i. Ring 1 keeps the clone's direction, ring 2 is reversed,
        ' ring 3 kept, and so on, so each ring's end meets the next ring's start. A failed offset
        ' is skipped without toggling the alternation, and only vertices are kept, so arcs become
        ' chords.
        For i = 1 To numOfRings
            If Dir > 0 Then
                L2Name = "BLIND_CUT6"
                Distance = -kerf * i * Sgn
                Dim offsetCurves As DBObjectCollection = outerPL01Clone.GetOffsetCurves(Distance)
                If offsetCurves.Count > 0 Then
                    pl = offsetCurves.Item(0)
                    If breakloops = True Then
                        pl.ReverseCurve()
                        breakloops = False
                    Else
                        breakloops = True
                    End If
                    For ii = 0 To pl.NumberOfVertices - 1
                        pointsIn2D.Add(pl.GetPoint2dAt(ii))
                    Next
                End If

            Else
                L2Name = "BLIND_CUT6"
                Distance = kerf * i * Sgn
                Dim offsetCurves As DBObjectCollection = outerPL01Clone.GetOffsetCurves(Distance)
                If offsetCurves.Count > 0 Then
                    pl = offsetCurves.Item(0)
                    If breakloops = True Then
                        pl.ReverseCurve()
                        breakloops = False
                    Else
                        breakloops = True
                    End If
                    For ii = 0 To pl.NumberOfVertices - 1
                        pointsIn2D.Add(pl.GetPoint2dAt(ii))
                    Next
                End If

            End If

        Next
        ' Distance was overwritten by the offsets and is reset to the board width for the tick
        ' length.
        Distance = Math.Abs(totLen)
        If pointsIn2D.Count > 0 Then

            ' Points are added last first, so the path starts at the end of the last ring and
            ' finishes at ring 1's start. L2Name is BLIND_CUT6 here because points exist only if
            ' the loop ran.
            For i = pointsIn2D.Count - 1 To 0 Step -1
                outerPL02Clone.AddVertexAt(outerPL02Clone.NumberOfVertices, pointsIn2D.Item(i), 0, 0, 0)
            Next

            outerPL02Clone.Thickness = -LenZ

            AddHMIToolPath(outerPL02Clone, L2Name, BTR2, newDB, newBTR, newLT)

        End If



        '=======================================================================
        'New External Tick
        Pt = New Point3d
        Dim plCollection As New DBObjectCollection
        PtCol = New Point3dCollection
        Dim dx As Double
        Dim dy As Double
        dx = Math.Abs(outerPL01Clone.StartPoint.X - outerPL01Clone.EndPoint.X)
        dy = Math.Abs(outerPL01Clone.StartPoint.Y - outerPL01Clone.EndPoint.Y)
        ' Pt lies 0.205 Units along the clone from its start.
        Pt = outerPL01Clone.GetPointAtDist(0.205 * Units)
        PtCol = New Point3dCollection
        PtCol.Add(Pt) ' tricky, GetSplitCurves doesn't assume direction, so I give it the point nearest the start of the PL I want to return 
        pl = outerPL01Clone.GetSplitCurves(PtCol)(0)
        Vect = pl.StartPoint.GetVectorTo(Pt)
        Vect2D = Vect.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        Vect2D = Vect2D.MultiplyBy(1 / Vect2D.Length)
        Vect2D = Vect2D.RotateBy(-Math.PI)
        ' Vertex 1 sits SmallOffset (0.5 Units) behind Pt against the direction of travel, and
        ' vertex 2 is Pt on the edge.
        Vect2D = Vect2D.MultiplyBy(SmallOffset)
        Point2D = New Point2d(Pt.X + Vect2D.X, Pt.Y + Vect2D.Y)
        outerPL03Clone.AddVertexAt(outerPL03Clone.NumberOfVertices, Point2D, 0, 0, 0)
        outerPL03Clone.AddVertexAt(outerPL03Clone.NumberOfVertices, New Point2d(Pt.X, Pt.Y), 0, 0, 0)
        Vect = pl.StartPoint.GetVectorTo(Pt)
        Vect2D = Vect.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        Vect2D = Vect2D.MultiplyBy(1 / Vect2D.Length)
        Vect2D = Vect2D.MultiplyBy(Distance + SawDimension)
        ' Vertex 3 is Pt moved to the left (+π/2) by the width plus SawDimension, for example 3.0
        ' + 0.05 = 3.05 with Units 1, so the cut crosses the whole narrow side.
        Vect2D = Vect2D.RotateBy(Math.PI / 2)
        Point2D = New Point2d(Pt.X + Vect2D.X, Pt.Y + Vect2D.Y)
        outerPL03Clone.AddVertexAt(outerPL03Clone.NumberOfVertices, Point2D, 0, 0, 0)
        ' Vertex 4 steps SmallOffset from vertex 3 back toward the clone start as the exit.
        Vect = Pt.GetVectorTo(pl.StartPoint)
        Vect2D = Vect.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        Vect2D = Vect2D.MultiplyBy(1 / Vect2D.Length)
        Vect2D = Vect2D.MultiplyBy(SmallOffset)
        Point2D = New Point2d(Point2D.X + Vect2D.X, Point2D.Y + Vect2D.Y)
        outerPL03Clone.AddVertexAt(outerPL03Clone.NumberOfVertices, Point2D, 0, 0, 0)

        ' The extra 0.005 is not scaled by Units, so the tick goes that much deeper than the
        ' profile in drawing units.
        outerPL03Clone.Thickness = -LenZ + -0.005

        L2Name = "BLIND_CUT1"

        AddHMIToolPath(outerPL03Clone, L2Name, BTR2, newDB, newBTR, newLT)

    End Sub

End Class
