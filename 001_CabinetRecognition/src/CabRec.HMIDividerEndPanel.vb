' Generates HMI machining tool paths from two kinds of panel outline polylines, a divider and an
' end panel, as methods of the CabRec partial class. Each method first prepares the outline in
' place. It ensures the ZALRELIO_PREDEF regapp exists, orients the polyline by PlineDirection,
' gives it a negative thickness equal to its Z extent, moves it onto a 501_450 layer and tags it
' with "PD" XData. It then builds a full-outline path, a zigzag of stepped negative offsets and
' one connector path at each end, and hands every path to AddHMIToolPath with its layer name. Both
' methods rely on class state (Trans, DB, LT, Units, _HMIFeatureSuffix) and leave the outline
' reversed from the orientation they chose.
Imports Autodesk.AutoCAD.ApplicationServices
Imports ACMDB = Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry

Imports System.Math
Partial Public Class CabRec

#Region "Machining"
#Region "Create HMI Parts and Operations"


#Region "Create HMI FF 50/15 Divider Paths"
    ''' <summary>
    ''' Works on ent in place: ent must be a Polyline, since the CType cast below throws otherwise,
    ''' and its direction, thickness, layer and XData all change. Most distances scale with Units,
    ''' but the 1/8 offset and the 1/8 connector position are used unscaled.
    ''' </summary>
    Private Sub CreateHMIFF50_15_DividerPaths(ByRef ent As Entity, ByRef BTR2 As BlockTableRecord, ByRef newDB As Database, _
                                              ByRef newBTR As BlockTableRecord, ByRef newLT As LayerTable)

        Dim NewPline As ACMDB.Polyline
        Dim PL As New ACMDB.Polyline
        Dim ToolPline As New ACMDB.Polyline

        Dim Polyline As ACMDB.Polyline
        Dim newPoly As ACMDB.Polyline
        Dim ptcol As Point3dCollection
        Dim bulges As Autodesk.AutoCAD.Geometry.DoubleCollection
        Dim Lay As ACMDB.LayerTableRecord
        Dim layName As String = ""
        Dim j, k As Integer
        ' cnntrmax names the outline layers (…_7) and caps the offset count at cnntrmax − 1 = 6,
        ' which also names the zigzag layer.
        Dim cnntrmax As Integer = 7
        ' op1max is the lead length of each connector path and the distance along the outline at
        ' which pr is sampled.
        Dim op1max As Double = 0.3 * Units
        Dim AppName As String = "ZALRELIO_PREDEF"
        ' 1001 and 1000 are the DXF group codes for a registered application name and a string;
        ' the XData written below is that pair.
        Dim appNameCode As Integer = 1001
        Dim stringCode As Integer = 1000
        Dim RB As ACMDB.ResultBuffer

        ' create PD regapp
        Dim RegTbl As ACMDB.RegAppTable = Trans.GetObject(DB.RegAppTableId, ACMDB.OpenMode.ForRead)
        Dim NewRegTbl As ACMDB.RegAppTableRecord
        ' The ZALRELIO_PREDEF regapp must exist before XData naming it is attached to the outline
        ' below.
        If Not RegTbl.Has(AppName) Then
            RegTbl.UpgradeOpen()
            NewRegTbl = New ACMDB.RegAppTableRecord
            NewRegTbl.Name = AppName
            RegTbl.Add(NewRegTbl)
            Trans.AddNewlyCreatedDBObject(NewRegTbl, True)
        End If

        ptcol = New Point3dCollection
        bulges = New Autodesk.AutoCAD.Geometry.DoubleCollection
        Polyline = CType(ent, ACMDB.Polyline)
        'in case the points are declared in an entmake anticlockwise,

        For j = 0 To Polyline.NumberOfVertices - 1
            ptcol.Add(Polyline.GetPoint3dAt(j))
            bulges.Add(Polyline.GetBulgeAt(j))
        Next
        ' When PlineDirection reports a negative result the outline is reversed, so the signed
        ' offsets below always start from the same orientation.
        If PlineDirection(ptcol, bulges) < 0 Then Polyline.ReverseCurve()

        Dim ext3 = ent.GeometricExtents
        ' anc is the entity's height along Z. Each path gets -anc as thickness, so it extrudes the
        ' same depth opposite its normal.
        Dim anc As Double = Math.Abs(ext3.MaxPoint.Z - ext3.MinPoint.Z)

        ' ensure thickness and reverse

        Polyline.Thickness = -anc

        ' The layer is added to LT inside Trans only when missing, so repeated calls reuse it.
        layName = "501_450_TLTL_" & cnntrmax & _HMIFeatureSuffix
        If LT.Has(layName) = False Then
            Lay = New ACMDB.LayerTableRecord
            Lay.Name = layName
            LT.Add(Lay)
            Trans.AddNewlyCreatedDBObject(Lay, True)
        End If
        ent.Layer = layName

        RB = New ACMDB.ResultBuffer(New ACMDB.TypedValue(appNameCode, AppName), New ACMDB.TypedValue(stringCode, "PD"))
        ent.XData = RB
        RB.Dispose()

        ' The outline entity itself is not passed to AddHMIToolPath; a clone carries the 503
        ' full-outline path.
        NewPline = CType(Polyline.Clone(), ACMDB.Polyline)

        ''' Create 503_450_TLTL_7 CNNCTR
        layName = "503_450_TLTL_" & cnntrmax & _HMIFeatureSuffix
        AddHMIToolPath(NewPline, layName, BTR2, newDB, newBTR, newLT)

        ' divlen is half the straight distance from start point to end point, not half the curve
        ' length.
        Dim divlen As Double = Polyline.StartPoint.DistanceTo(Polyline.EndPoint) / 2


        ' One offset per 0.25·Units of divlen, less one when divlen is within 0.001·Units of an
        ' exact multiple, capped at 6. With Units = 1, divlen 1.0 gives 4 − 1 = 3, 0.9 gives 3,
        ' and 2.0 gives 8, capped to 6.
        Dim CNTr As Integer = CInt(Fix(divlen / (0.25 * Units)))
        If divlen Mod (0.25 * Units) < (0.001 * Units) Then CNTr -= 1
        If CNTr > cnntrmax - 1 Then CNTr = cnntrmax - 1
        ' Alternate reversal makes successive offsets run back and forth once their vertices are
        ' joined into one polyline. Starting False leaves the first offset in its own direction.
        Dim reversePline As Boolean = False
        Dim coords2d As New Point2dCollection

        For j = 1 To CNTr
            ' Subtraction binds before &, so this is the …_6 layer. If CNTr is 0, layName stays at
            ' 503_450 but is unused because coords2d stays empty.
            layName = "501_450_TLTL_" & cnntrmax - 1 & _HMIFeatureSuffix
            ' divlen is reused here as the signed offset distance, -0.25·Units·j.
            divlen = -0.25 * Units * j

            Dim objs = Polyline.GetOffsetCurves(divlen)
            ' An offset that yields no curve adds no vertices, and the alternation does not
            ' advance for that step.
            If objs.Count > 0 Then
                NewPline = CType(objs(0), ACMDB.Polyline)
                If reversePline Then
                    NewPline.ReverseCurve()
                    reversePline = False
                Else
                    reversePline = True
                End If
                For k = 0 To NewPline.NumberOfVertices - 1
                    coords2d.Add(NewPline.GetPoint2dAt(k))
                Next
            End If

            ' On the last step, one more pass is taken as a further -1/8 offset of the final
            ' offset curve, continuing the same alternation.
            If j = CNTr Then

                objs = Polyline.GetOffsetCurves(divlen)
                If objs.Count > 0 Then

                    NewPline = CType(objs(0), ACMDB.Polyline)
                    objs = NewPline.GetOffsetCurves(-1 / 8)
                    If objs.Count > 0 Then
                        NewPline = CType(objs(0), ACMDB.Polyline)
                        If reversePline Then
                            NewPline.ReverseCurve()
                            reversePline = False
                        Else
                            reversePline = True
                        End If
                        For k = 0 To NewPline.NumberOfVertices - 1
                            coords2d.Add(NewPline.GetPoint2dAt(k))
                        Next
                    End If
                End If
            End If
        Next

        ' Vertices are appended last to first, so the path starts at the final pass and ends at
        ' the first offset. All bulges are written as 0, so arcs in the offsets become chords
        ' between their vertices.
        If coords2d.Count > 0 Then

            For j = coords2d.Count - 1 To 0 Step -1
                PL.AddVertexAt(PL.NumberOfVertices, coords2d.Item(j), 0, 0, 0)
            Next
            PL.Thickness = -anc
            AddHMIToolPath(PL, layName, BTR2, newDB, newBTR, newLT)
        End If

        '''503_730_TLNL
        Dim p0, pr As Point3d
        Dim ptcol2 As Point3dCollection
        ' p0 sits 1/8 along the outline from its start; pr, at op1max, gives the lead direction.
        p0 = Polyline.GetPointAtDist(1 / 8) ' a point close to the startpoint
        pr = Polyline.GetPointAtDist(op1max)
        ptcol2 = New Point3dCollection
        ptcol2.Add(p0)
        ' The first piece of the split runs from the outline's start to p0, so newPoly.StartPoint
        ' is the outline's start point.
        newPoly = CType(Polyline.GetSplitCurves(ptcol2)(0), ACMDB.Polyline)

        divlen = Polyline.StartPoint.DistanceTo(Polyline.EndPoint) / 2


        ' Move the startpoint by 0.3 units to form the toolPath
        Dim v3d As Vector3d
        Dim v2d As Vector2d
        ' With Units = 1, start (0,0), the first segment along +X and divlen 0.5: p0 = (0.125,0),
        ' vp0 = (-0.175,0) (0.3 backward), vr = (0.125,0.5) (0.5 at +90°), vm = (-0.175,0.5).
        v3d = newPoly.StartPoint.GetVectorTo(pr)
        ' Projecting onto the world XY plane drops Z, so the connector is built in plan; the
        ' vector is then normalised to unit length before scaling.
        v2d = v3d.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        v2d = v2d.MultiplyBy(1 / v2d.Length)
        v2d = v2d.RotateBy(-PI)
        v2d = v2d.MultiplyBy(op1max)
        Dim vp0, vr, vm As Point2d
        vp0 = New Point2d(p0.X + v2d.X, p0.Y + v2d.Y)
        ToolPline.AddVertexAt(ToolPline.NumberOfVertices, vp0, 0, 0, 0)
        ToolPline.AddVertexAt(ToolPline.NumberOfVertices, New Point2d(p0.X, p0.Y), 0, 0, 0)

        v3d = newPoly.StartPoint.GetVectorTo(p0)
        v2d = v3d.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        v2d = v2d.MultiplyBy(1 / v2d.Length)
        v2d = v2d.RotateBy(PI / 2)
        v2d = v2d.MultiplyBy(divlen)
        vr = New Point2d(p0.X + v2d.X, p0.Y + v2d.Y)
        ToolPline.AddVertexAt(ToolPline.NumberOfVertices, vr, 0, 0, 0)

        v3d = p0.GetVectorTo(newPoly.StartPoint)
        v2d = v3d.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        v2d = v2d.MultiplyBy(1 / v2d.Length)
        v2d = v2d.MultiplyBy(op1max)
        vm = New Point2d(vr.X + v2d.X, vr.Y + v2d.Y)
        ToolPline.AddVertexAt(ToolPline.NumberOfVertices, vm, 0, 0, 0)

        ' After reversal the path runs vm → vr → p0 → vp0.
        ToolPline.ReverseCurve()
        layName = "503_730_TLNL" & _HMIFeatureSuffix
        ToolPline.Thickness = -anc
        AddHMIToolPath(ToolPline, layName, BTR2, newDB, newBTR, newLT)

        ToolPline = New ACMDB.Polyline
        ' Reversing a clone lets the same construction build the connector at the outline's other
        ' end without changing ent here.
        Dim rev As ACMDB.Polyline = CType(Polyline.Clone(), ACMDB.Polyline)
        rev.ReverseCurve()

        p0 = rev.GetPointAtDist(1 / 8) ' a point close to the startpoint
        pr = rev.GetPointAtDist(op1max)
        ptcol2 = New Point3dCollection
        ptcol2.Add(p0)
        newPoly = CType(rev.GetSplitCurves(ptcol2)(0), ACMDB.Polyline)

        ' Move the startpoint by 0.3 units to form the toolPath
        v3d = newPoly.StartPoint.GetVectorTo(pr)
        v2d = v3d.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        v2d = v2d.MultiplyBy(1 / v2d.Length)
        v2d = v2d.RotateBy(-PI)
        v2d = v2d.MultiplyBy(op1max)
        vp0 = New Point2d(p0.X + v2d.X, p0.Y + v2d.Y)
        ToolPline.AddVertexAt(ToolPline.NumberOfVertices, vp0, 0, 0, 0)
        ToolPline.AddVertexAt(ToolPline.NumberOfVertices, New Point2d(p0.X, p0.Y), 0, 0, 0)

        v3d = newPoly.StartPoint.GetVectorTo(p0)
        v2d = v3d.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        v2d = v2d.MultiplyBy(1 / v2d.Length)
        ' The rotation is -PI/2 here against +PI/2 at the start end. rev runs the other way, so
        ' turning clockwise from it points to the same local side of the outline as before.
        v2d = v2d.RotateBy(-PI / 2)
        v2d = v2d.MultiplyBy(divlen)
        vr = New Point2d(p0.X + v2d.X, p0.Y + v2d.Y)
        ToolPline.AddVertexAt(ToolPline.NumberOfVertices, vr, 0, 0, 0)

        v3d = p0.GetVectorTo(newPoly.StartPoint)
        v2d = v3d.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        v2d = v2d.MultiplyBy(1 / v2d.Length)
        v2d = v2d.MultiplyBy(op1max)
        vm = New Point2d(vr.X + v2d.X, vr.Y + v2d.Y)
        ToolPline.AddVertexAt(ToolPline.NumberOfVertices, vm, 0, 0, 0)

        ToolPline.ReverseCurve()
        layName = "501_730_TLNL" & _HMIFeatureSuffix
        ToolPline.Thickness = -anc
        AddHMIToolPath(ToolPline, layName, BTR2, newDB, newBTR, newLT)

        ' ent leaves this method reversed relative to the orientation set near the top.
        Polyline.ReverseCurve()

    End Sub
#End Region


#Region "Create HMI CH200 End Panel Paths"
    ''' <summary>
    ''' Uses the same outline preparation and connector pattern as the divider method, with these
    ''' differences: op1max is 0.45·Units, the offset count comes from the smaller plan extent, a
    ''' lead-out vertex is appended to the zigzag, and connector points lie 0.15 from each end.
    ''' </summary>
    Private Sub CreateHMICH200_End_PanelPaths(ByRef ent As Entity, ByRef BTR2 As BlockTableRecord, ByRef newDB As Database, _
                                              ByRef newBTR As BlockTableRecord, ByRef newLT As LayerTable)

        Dim NewPline As ACMDB.Polyline
        Dim PL As New ACMDB.Polyline
        Dim ToolPline As New ACMDB.Polyline

        Dim Polyline As ACMDB.Polyline
        Dim ptcol As Point3dCollection
        Dim bulges As Autodesk.AutoCAD.Geometry.DoubleCollection
        Dim Lay As ACMDB.LayerTableRecord
        Dim layName As String = ""
        Dim j, k As Integer
        Dim cnntrmax As Integer = 7
        Dim op1max As Double = 0.45 * Units
        Dim AppName As String = "ZALRELIO_PREDEF"
        Dim appNameCode As Integer = 1001
        Dim stringCode As Integer = 1000
        Dim RB As ACMDB.ResultBuffer

        ' create PD regapp
        Dim RegTbl As ACMDB.RegAppTable = Trans.GetObject(DB.RegAppTableId, ACMDB.OpenMode.ForRead)
        Dim NewRegTbl As ACMDB.RegAppTableRecord
        If Not RegTbl.Has(AppName) Then
            RegTbl.UpgradeOpen()
            NewRegTbl = New ACMDB.RegAppTableRecord
            NewRegTbl.Name = AppName
            RegTbl.Add(NewRegTbl)
            Trans.AddNewlyCreatedDBObject(NewRegTbl, True)
        End If

        ptcol = New Point3dCollection
        bulges = New Autodesk.AutoCAD.Geometry.DoubleCollection
        Polyline = CType(ent, ACMDB.Polyline)
        'in case the points are declared in an entmake anticlockwise,

        For j = 0 To Polyline.NumberOfVertices - 1
            ptcol.Add(Polyline.GetPoint3dAt(j))
            bulges.Add(Polyline.GetBulgeAt(j))
        Next
        If PlineDirection(ptcol, bulges) < 0 Then Polyline.ReverseCurve()

        Dim ext3 = ent.GeometricExtents
        Dim anc As Double = Math.Abs(ext3.MaxPoint.Z - ext3.MinPoint.Z)

        ' ensure thickness and reverse

        Polyline.Thickness = -anc

        layName = "501_450_TLTL_" & cnntrmax & _HMIFeatureSuffix
        If LT.Has(layName) = False Then
            Lay = New ACMDB.LayerTableRecord
            Lay.Name = layName
            LT.Add(Lay)
            Trans.AddNewlyCreatedDBObject(Lay, True)
        End If
        ent.Layer = layName

        RB = New ACMDB.ResultBuffer(New ACMDB.TypedValue(appNameCode, AppName), New ACMDB.TypedValue(stringCode, "PD"))
        ent.XData = RB
        RB.Dispose()

        NewPline = CType(Polyline.Clone(), ACMDB.Polyline)

        ''' Create 503_450_TLTL_7 CNNCTR
        layName = "503_450_TLTL_" & cnntrmax & _HMIFeatureSuffix
        AddHMIToolPath(NewPline, layName, BTR2, newDB, newBTR, newLT)


        ''''''''''' Compute how many CNNCTR we need 
        Dim rangeX As Double = ext3.MaxPoint.X - ext3.MinPoint.X
        Dim rangeY As Double = ext3.MaxPoint.Y - ext3.MinPoint.Y
        Dim longsize As Double
        ' longsize takes the smaller of the X and Y extents. With Units = 1 and extents 1.6 by
        ' 0.7, 0.7/0.25 = 2.8 gives 2 offsets, at -0.25 and -0.5. There is no exact-multiple
        ' reduction here, so 0.75 gives 3.
        If rangeX < rangeY Then longsize = rangeX Else longsize = rangeY


        Dim CNTr As Integer = CInt(Fix(longsize / (0.25 * Units)))
        If CNTr > cnntrmax - 1 Then CNTr = cnntrmax - 1
        ' Starting True reverses the first offset, the opposite phase from the divider zigzag.
        Dim reversePline As Boolean = True
        Dim coords2d As New Point2dCollection

        For j = 1 To CNTr
            ' The layer is always …_6, the cnntrmax − 1 value written as a literal.
            layName = "501_450_TLTL_" & "6" & _HMIFeatureSuffix
            longsize = -0.25 * Units * j

            Dim objs = Polyline.GetOffsetCurves(longsize)

            If objs.Count > 0 Then
                NewPline = CType(objs(0), ACMDB.Polyline)
                If reversePline Then
                    NewPline.ReverseCurve()
                    reversePline = False
                Else
                    reversePline = True
                End If
                For k = 0 To NewPline.NumberOfVertices - 1

                    coords2d.Add(NewPline.GetPoint2dAt(k))
                Next
            End If
        Next

        If coords2d.Count > 0 Then
            ' Vertices go in collection order here; reversal happens only after the lead-out
            ' vertex is appended.
            For j = 0 To coords2d.Count - 1
                PL.AddVertexAt(PL.NumberOfVertices, coords2d.Item(j), 0, 0, 0)
            Next
        End If

        ' connectortoleg and the 0.3 lead-out length below are not multiplied by Units.
        Dim connectortoleg As Double = 0.15
        Dim divlen As Double

        ''''' For now the paths for 503_730 are not correct

        Dim p0 As Point3d = Polyline.GetPointAtDist(connectortoleg) ' a point close to the startpoint
        Dim ptcol2 As New Point3dCollection
        ptcol2.Add(p0)
        Dim newPoly0 As ACMDB.Polyline = CType(Polyline.GetSplitCurves(ptcol2)(0), ACMDB.Polyline)

        divlen = Polyline.StartPoint.DistanceTo(Polyline.EndPoint) / 2

        ' Move the startpoint by 0.3 units to form the toolPath
        Dim v3d As Vector3d
        Dim v2d As Vector2d
        v3d = newPoly0.StartPoint.GetVectorTo(p0)
        v2d = v3d.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        v2d = v2d.MultiplyBy(1 / v2d.Length)
        v2d = v2d.RotateBy(-PI)
        ' v2d becomes the unit direction from the outline start toward p0, reversed and scaled to
        ' 0.3; it serves as the zigzag's lead-out offset.
        v2d = v2d.MultiplyBy(0.3)

        Dim vp0, vpl, vr, vm As Point2d
        If coords2d.Count > 0 Then
        ' The lead-out vertex is the zigzag's last point shifted 0.3 against the start→p0
        ' direction. Reversing PL then makes the path begin at that lead-out.
        vpl = New Point2d(PL.EndPoint.X + v2d.X, PL.EndPoint.Y + v2d.Y)

        PL.AddVertexAt(PL.NumberOfVertices, vpl, 0, 0, 0)
        PL.ReverseCurve()

        PL.Thickness = -anc
        AddHMIToolPath(PL, layName, BTR2, newDB, newBTR, newLT)
        End If


        ' The connector construction matches the divider method's, except that the lead direction
        ' comes from start→p0 instead of a separately sampled pr.
        v3d = newPoly0.StartPoint.GetVectorTo(p0)
        v2d = v3d.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        v2d = v2d.MultiplyBy(1 / v2d.Length)
        v2d = v2d.RotateBy(-PI)
        v2d = v2d.MultiplyBy(op1max)
        vp0 = New Point2d(p0.X + v2d.X, p0.Y + v2d.Y)
        ToolPline.AddVertexAt(ToolPline.NumberOfVertices, vp0, 0, 0, 0)
        ToolPline.AddVertexAt(ToolPline.NumberOfVertices, New Point2d(p0.X, p0.Y), 0, 0, 0)


        ''''''''''''''''''' Connector part 1
        v3d = newPoly0.StartPoint.GetVectorTo(p0)
        v2d = v3d.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        v2d = v2d.MultiplyBy(1 / v2d.Length)
        v2d = v2d.RotateBy(PI / 2)
        v2d = v2d.MultiplyBy(divlen)
        vr = New Point2d(p0.X + v2d.X, p0.Y + v2d.Y)
        ToolPline.AddVertexAt(ToolPline.NumberOfVertices, vr, 0, 0, 0)

        v3d = p0.GetVectorTo(newPoly0.StartPoint)
        v2d = v3d.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        v2d = v2d.MultiplyBy(1 / v2d.Length)
        v2d = v2d.MultiplyBy(op1max)
        vm = New Point2d(vr.X + v2d.X, vr.Y + v2d.Y)
        ToolPline.AddVertexAt(ToolPline.NumberOfVertices, vm, 0, 0, 0)

        ToolPline.ReverseCurve()
        layName = "503_730_TLNL" & _HMIFeatureSuffix
        ToolPline.Thickness = -anc
        AddHMIToolPath(ToolPline, layName, BTR2, newDB, newBTR, newLT)


        ToolPline = New ACMDB.Polyline
        ' The reversed clone places the second connector at the outline's other end.
        Dim rev As ACMDB.Polyline = CType(Polyline.Clone(), ACMDB.Polyline)
        rev.ReverseCurve()

        p0 = rev.GetPointAtDist(connectortoleg) ' a point close to the startpoint
        ptcol2 = New Point3dCollection
        ptcol2.Add(p0)
        newPoly0 = CType(rev.GetSplitCurves(ptcol2)(0), ACMDB.Polyline)

        ' Move the startpoint by 0.3 units to form the toolPath

        v3d = newPoly0.StartPoint.GetVectorTo(p0)
        v2d = v3d.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        v2d = v2d.MultiplyBy(1 / v2d.Length)
        v2d = v2d.RotateBy(-PI)
        v2d = v2d.MultiplyBy(op1max)
        vp0 = New Point2d(p0.X + v2d.X, p0.Y + v2d.Y)
        ToolPline.AddVertexAt(ToolPline.NumberOfVertices, vp0, 0, 0, 0)
        ToolPline.AddVertexAt(ToolPline.NumberOfVertices, New Point2d(p0.X, p0.Y), 0, 0, 0)

        v3d = newPoly0.StartPoint.GetVectorTo(p0)
        v2d = v3d.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        v2d = v2d.MultiplyBy(1 / v2d.Length)
        ' Clockwise from the reversed direction lands on the same local side as the +PI/2 leg at
        ' the start end.
        v2d = v2d.RotateBy(-PI / 2)
        v2d = v2d.MultiplyBy(divlen)
        vr = New Point2d(p0.X + v2d.X, p0.Y + v2d.Y)
        ToolPline.AddVertexAt(ToolPline.NumberOfVertices, vr, 0, 0, 0)


        v3d = p0.GetVectorTo(newPoly0.StartPoint)
        v2d = v3d.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        v2d = v2d.MultiplyBy(1 / v2d.Length)
        v2d = v2d.MultiplyBy(op1max)
        vm = New Point2d(vr.X + v2d.X, vr.Y + v2d.Y)
        ToolPline.AddVertexAt(ToolPline.NumberOfVertices, vm, 0, 0, 0)

        ToolPline.ReverseCurve()
        layName = "501_730_TLNL" & _HMIFeatureSuffix
        ToolPline.Thickness = -anc
        AddHMIToolPath(ToolPline, layName, BTR2, newDB, newBTR, newLT)


        ' As in the divider method, ent ends reversed from the orientation chosen at the top.
        Polyline.ReverseCurve()

    End Sub

#End Region


#Region "Misc functions"


#End Region

#End Region
#End Region
End Class
