Imports System.Math
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry



Imports scWCFCommonIntf.CommonDataContracts

Imports ACCCoreLib
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AutoCAD.Runtime
Imports ACSMComponents.Palettes

Partial Public Class CabRec

    ''' <summary>
    ''' Turns the toe-kick outline ent (must be a Polyline) into machining paths: it orients and
    ''' tags the outline, then adds a reversed copy, offset passes and one corner path at each end
    ''' through AddHMIToolPath.
    ''' </summary>
    Private Sub CreateHMIL2CP_ToeKickPaths(ByRef ent As Entity, ByRef BTR2 As BlockTableRecord, ByRef newDB As Database, ByRef newBTR As BlockTableRecord, ByRef newLT As LayerTable)
        Dim Ent2, Ent3 As Polyline
        Dim ExteriorPl As New Polyline : Dim InteriorPl As New Polyline : Dim Pt3dBuff As Point3dCollection : Dim Pt2dBuff As Point2dCollection : Dim BulgeBuff As DoubleCollection : Dim LayerRec As LayerTableRecord : Dim CurrentPlName As String = ""
        Dim NumberOfToolPaths As Integer : Dim PlineDir As Double

        Dim MaxNumToolPaths As Integer = 8
        Dim ToolContactOffset As Double = 0.25 * Units
        Dim ToolToCNC_Offset As Double = 0.125 * Units
        Dim ToolSeparation As Double = 0.2 * Units

        Dim ZALRELIORegAppName As String = "ZALRELIO_PREDEF"
        Dim XCode1001 As Integer = 1001
        Dim XCode1000 As Integer = 1000
        Dim rb As ResultBuffer


        Dim rat As RegAppTable = Trans.GetObject(DB.RegAppTableId, OpenMode.ForRead)
        If Not rat.Has(ZALRELIORegAppName) Then
            rat.UpgradeOpen()
            Dim regAppRec As New RegAppTableRecord
            regAppRec.Name = ZALRELIORegAppName
            rat.Add(regAppRec)
            Trans.AddNewlyCreatedDBObject(regAppRec, True)
        End If

        'Toe Kick
        Pt3dBuff = New Point3dCollection
        BulgeBuff = New DoubleCollection
        Ent2 = CType(ent, Polyline)
        For i = 0 To Ent2.NumberOfVertices - 1
            Pt3dBuff.Add(Ent2.GetPoint3dAt(i))
            BulgeBuff.Add(Ent2.GetBulgeAt(i))
        Next
        ' A negative PlineDirection is reversed, so from here PlineDir is never negative.
        PlineDir = SupportFunctions.PlineDirection(Pt3dBuff, BulgeBuff)
        If PlineDir < 0 Then
            Ent2.ReverseCurve()
            PlineDir = -PlineDir
        End If

        ' Both end segments are read as line segments, so the outline is expected to start and end
        ' with straight edges and have at least two vertices.
        Dim DiscardDistance As Double = 1
        Dim LineEdge1, LineEdge2 As LineSegment2d
        LineEdge1 = Ent2.GetLineSegment2dAt(0)
        LineEdge2 = Ent2.GetLineSegment2dAt(Ent2.NumberOfVertices - 2)
        ' After this step the first segment is never longer than the last. PlineDir flips sign to
        ' record the reversal.
        If LineEdge2.Length < LineEdge1.Length Then
            Ent2.ReverseCurve()
            LineEdge1 = Ent2.GetLineSegment2dAt(0)
            LineEdge2 = Ent2.GetLineSegment2dAt(Ent2.NumberOfVertices - 2)
            PlineDir = -PlineDir
        End If

        ' PlineDir is left unchanged here, so it still records the orientation before this
        ' reversal. DiscardDistance flips the offset sign so the passes stay on the same side
        ' after reversing.
        If PlineDir > 0 Then
            Ent2.ReverseCurve()
            DiscardDistance = -1
        End If

        ' Extents are taken after the outline is oriented. ThickZ is the outline's Z span.
        Dim PolylineExtents As Extents3d = Ent2.GeometricExtents
        Dim ThickZ As Double = Abs(PolylineExtents.MaxPoint.Z - PolylineExtents.MinPoint.Z)
        Ent2.Thickness = -ThickZ 'this is hmi2cp

        CurrentPlName = "501_450_TLTL_7" & _HMIFeatureSuffix
        If LT.Has(CurrentPlName) = False Then
            LayerRec = New LayerTableRecord
            LayerRec.Name = CurrentPlName
            LT.Add(LayerRec)
            Trans.AddNewlyCreatedDBObject(LayerRec, True)
        End If
        ' ent and Ent2 are the same object, so the layer and the PD tag land on the oriented
        ' outline.
        ent.Layer = CurrentPlName
        rb = New ResultBuffer(New TypedValue(XCode1001, ZALRELIORegAppName), New TypedValue(XCode1000, "PD"))
        ent.XData = rb
        rb.Dispose()


        ' The copy is reversed, so the outline is cut once in each direction on two layers.
        Ent3 = CType(Ent2.Clone, Polyline)
        Ent3.ReverseCurve()

        CurrentPlName = "503_450_TLTL_7" & _HMIFeatureSuffix 'also hmi2cp
        AddHMIToolPath(Ent3, CurrentPlName, BTR2, newDB, newBTR, newLT)


        Dim PolylineW, PolylineH As Double
        Dim BBoxWidth, BBoxHeight As Double
        PolylineW = PolylineExtents.MaxPoint.X - PolylineExtents.MinPoint.X
        PolylineH = PolylineExtents.MaxPoint.Y - PolylineExtents.MinPoint.Y
        ' BBoxWidth is the narrower side of the bounding box. It limits how many offset passes
        ' fit.
        If PolylineW < PolylineH Then
            BBoxWidth = PolylineW
        Else
            BBoxWidth = PolylineH
        End If

        Dim TotalToolsArraySize As Double = BBoxWidth


        ' No offset passes are made when the narrow side is 0.25 or less, within tolerance.
        If Abs(Abs(TotalToolsArraySize) - 0.25) < 0.001 * Units Or Abs(TotalToolsArraySize) < 0.25 Then
            NumberOfToolPaths = 0
        Else
            NumberOfToolPaths = CInt(Fix(BBoxWidth / ToolSeparation))

            ' Caps the pass count at MaxNumToolPaths - 1, which is 7.
            If NumberOfToolPaths > MaxNumToolPaths - 1 Then NumberOfToolPaths = MaxNumToolPaths - 1
        End If

        ' Every other pass is reversed, starting with the first, so consecutive passes alternate
        ' direction.
        Dim ExteriorPl_DirectionFlag As Boolean = True

        'first generate the exterior ones w/ offsets
        Pt2dBuff = New Point2dCollection
        For i = 1 To NumberOfToolPaths
            'use ending layer names (e.g. 501_450_TL)
            If PlineDir > 0 Then
                'hmi4r
                CurrentPlName = "501_450_TLTL_6" & _HMIFeatureSuffix
                ' Each pass is one ToolSeparation further out. For example, with i = 3, Units = 1
                ' and DiscardDistance = 1, the offset is -0.6.
                BBoxHeight = -ToolSeparation * i * DiscardDistance

                Dim OffsetPl As DBObjectCollection = Ent2.GetOffsetCurves(BBoxHeight)
                ' If an offset fails, that pass is skipped and the direction flag does not toggle.
                If OffsetPl.Count > 0 Then
                    Ent3 = CType(OffsetPl(0), Polyline)
                    If ExteriorPl_DirectionFlag = True Then
                        Ent3.ReverseCurve()
                        ExteriorPl_DirectionFlag = False
                    Else
                        ExteriorPl_DirectionFlag = True
                    End If
                    For j = 0 To Ent3.NumberOfVertices - 1
                        Pt2dBuff.Add(Ent3.GetPoint2dAt(j))
                    Next
                End If
            Else
                'hmi3r
                CurrentPlName = "501_450_TLTL_6" & _HMIFeatureSuffix
                BBoxHeight = ToolSeparation * i * DiscardDistance

                Dim OffsetPl As DBObjectCollection = Ent2.GetOffsetCurves(BBoxHeight)
                If OffsetPl.Count > 0 Then
                    Ent3 = CType(OffsetPl(0), Polyline)
                    If ExteriorPl_DirectionFlag = True Then
                        Ent3.ReverseCurve()
                        ExteriorPl_DirectionFlag = False
                    Else
                        ExteriorPl_DirectionFlag = True
                    End If
                    For j = 0 To Ent3.NumberOfVertices - 1
                        Pt2dBuff.Add(Ent3.GetPoint2dAt(j))
                    Next
                End If
            End If
        Next
        ' All passes are joined into one polyline, last vertex first. Bulges are written as 0, so
        ' arcs in the offsets become straight chords.
        If Pt2dBuff.Count > 0 Then
            'now add them in reverse order
            For i = Pt2dBuff.Count - 1 To 0 Step -1
                ExteriorPl.AddVertexAt(ExteriorPl.NumberOfVertices, Pt2dBuff(i), 0, 0, 0)
            Next
            ExteriorPl.Thickness = -ThickZ 'this is hmi2cp

            ' CurrentPlName here is the pass layer set in the loop. This line is reached only when
            ' at least one pass produced vertices.
            AddHMIToolPath(ExteriorPl, CurrentPlName, BTR2, newDB, newBTR, newLT)
        End If

        'Then generate the corner ones w/ offsets
        'first find largest interior width
        Dim Width As Double = Abs(Ent2.StartPoint.X - Ent2.EndPoint.X)
        Dim Depth As Double = Abs(Ent2.StartPoint.Y - Ent2.EndPoint.Y)
        ' Re-read after orientation. The layer and reach below depend on which end edge is now
        ' shorter.
        LineEdge1 = Ent2.GetLineSegment2dAt(0)
        LineEdge2 = Ent2.GetLineSegment2dAt(Ent2.NumberOfVertices - 2)
        Dim ToolCenterPt3d As Point3d
        'start at the outermost point along long edge
        Dim StartPt3d As Point3d
        Dim Pt3dCol As Point3dCollection
        Dim VectorToStartPt3d As Vector3d
        Dim StartPtV As Vector2d

        ' The tool center sits 0.125 along the outline from its start. The contact point sits
        ' ToolContactOffset along it.
        ToolCenterPt3d = Ent2.GetPointAtDist(0.125)
        StartPt3d = Ent2.GetPointAtDist(ToolContactOffset)
        Pt3dCol = New Point3dCollection
        Pt3dCol.Add(ToolCenterPt3d)
        ' Ent3 is the piece from the outline start to the tool center. Only its start point is
        ' used below.
        Ent3 = CType(Ent2.GetSplitCurves(Pt3dCol)(0), Polyline)

        ' The reach is either the larger or the smaller of Width and Depth plus ToolToCNC_Offset.
        ' For example, with Units = 1, Width 10 and Depth 4, it is 10.125 or 4.125.
        If PlineDir > 0 Then
            'hmi4r
            If LineEdge1.Length < LineEdge2.Length Then
                'need to move perpendicular to depth
                CurrentPlName = "503_730_TLNL" & _HMIFeatureSuffix
                If Width < Depth Then
                    BBoxHeight = Depth + ToolToCNC_Offset
                Else
                    BBoxHeight = Width + ToolToCNC_Offset
                End If
            Else
                'need to move perpendicular to depth
                CurrentPlName = "501_730_TLNL" & _HMIFeatureSuffix
                If Width < Depth Then
                    BBoxHeight = Width + ToolToCNC_Offset
                Else
                    BBoxHeight = Depth + ToolToCNC_Offset
                End If
            End If
        Else
            If LineEdge1.Length < LineEdge2.Length Then
                'need to move perpendicular to depth
                CurrentPlName = "501_730_TLNL" & _HMIFeatureSuffix
                If Width < Depth Then
                    BBoxHeight = Depth + ToolToCNC_Offset
                Else
                    BBoxHeight = Width + ToolToCNC_Offset
                End If
            Else
                'need to move perpendicular to depth
                CurrentPlName = "503_730_TLNL" & _HMIFeatureSuffix
                If Width < Depth Then
                    BBoxHeight = Width + ToolToCNC_Offset
                Else
                    BBoxHeight = Depth + ToolToCNC_Offset
                End If
            End If
        End If

        ' Rotating by -PI points back past the outline start, so the first vertex lies
        ' ToolContactOffset outside the end. The start and contact point must not coincide, or the
        ' unit vector divides by zero.
        VectorToStartPt3d = Ent3.StartPoint.GetVectorTo(StartPt3d) 'get direction to Start Pt
        StartPtV = VectorToStartPt3d.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1))) 'convert it into the xy plane at the global origin
        StartPtV = StartPtV.MultiplyBy(1 / StartPtV.Length) 'scale it back to unit vector
        StartPtV = StartPtV.RotateBy(-PI) 'rotate for definition in note
        StartPtV = StartPtV.MultiplyBy(ToolContactOffset) 'mult by separation so toolcontact point is outside of pline
        'move (translate) the point
        Dim StartPt2d As Point2d = New Point2d(ToolCenterPt3d.X + StartPtV.X, ToolCenterPt3d.Y + StartPtV.Y)
        InteriorPl.AddVertexAt(InteriorPl.NumberOfVertices, StartPt2d, 0, 0, 0)

        'then add the tool center point
        InteriorPl.AddVertexAt(InteriorPl.NumberOfVertices, New Point2d(ToolCenterPt3d.X, ToolCenterPt3d.Y), 0, 0, 0)

        'then add  in the end point
        VectorToStartPt3d = Ent3.StartPoint.GetVectorTo(ToolCenterPt3d) 'get direction to Start Pt
        StartPtV = VectorToStartPt3d.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1))) 'convert it into the xy plane at the global origin
        StartPtV = StartPtV.MultiplyBy(1 / StartPtV.Length) 'scale it back to unit vector
        ' A quarter turn makes this leg run across the part, perpendicular to the first edge, for
        ' BBoxHeight.
        StartPtV = StartPtV.RotateBy(-PI / 2) 'rotate for definition in note
        StartPtV = StartPtV.MultiplyBy(BBoxHeight) 'mult by separation so toolcontact point is outside of pline
        'move (translate) the point
        StartPt2d = New Point2d(ToolCenterPt3d.X + StartPtV.X, ToolCenterPt3d.Y + StartPtV.Y)

        'ok now we just move this point inward from ToolCenterPt3d
        VectorToStartPt3d = ToolCenterPt3d.GetVectorTo(Ent3.StartPoint) 'get direction from tool center pt to Start Pt
        StartPtV = VectorToStartPt3d.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1))) 'convert it into the xy plane at the global origin
        StartPtV = StartPtV.MultiplyBy(1 / StartPtV.Length) 'scale it back to unit vector
        ' Pulls the far point back toward the outline start by ToolContactOffset.
        StartPtV = StartPtV.MultiplyBy(ToolContactOffset) 'mult by separation so toolcontact point is outside of pline
        'move (translate) the point
        StartPt2d = New Point2d(StartPt2d.X + StartPtV.X, StartPt2d.Y + StartPtV.Y)
        InteriorPl.AddVertexAt(InteriorPl.NumberOfVertices, StartPt2d, 0, 0, 0)

        ' Reversed so the path runs far point, then tool center, then out past the outline end.
        InteriorPl.ReverseCurve()
        InteriorPl.Thickness = -ThickZ 'this is hmi2cp

        AddHMIToolPath(InteriorPl, CurrentPlName, BTR2, newDB, newBTR, newLT)


        'then repeat for the other direction
        InteriorPl = New Polyline
        ' A reversed clone measures the distances from Ent2's end, which gives the opposite
        ' corner.
        Dim Ent4 As Polyline = CType(Ent2.Clone, Polyline)
        Ent4.ReverseCurve()

        ' These edges still come from Ent2, so each test matches the first corner. The layer and
        ' reach are swapped, which puts the two corners on opposite layers.
        LineEdge1 = Ent2.GetLineSegment2dAt(0)
        LineEdge2 = Ent2.GetLineSegment2dAt(Ent2.NumberOfVertices - 2)

        ToolCenterPt3d = Ent4.GetPointAtDist(0.125)
        StartPt3d = Ent4.GetPointAtDist(ToolContactOffset)
        Pt3dCol = New Point3dCollection
        Pt3dCol.Add(ToolCenterPt3d)
        Ent3 = CType(Ent4.GetSplitCurves(Pt3dCol)(0), Polyline)

        If PlineDir > 0 Then
            If LineEdge1.Length < LineEdge2.Length Then
                CurrentPlName = "501_730_TLNL" & _HMIFeatureSuffix
                If Width < Depth Then
                    BBoxHeight = Width + ToolToCNC_Offset
                Else
                    BBoxHeight = Depth + ToolToCNC_Offset
                End If
            Else
                CurrentPlName = "503_730_TLNL" & _HMIFeatureSuffix
                If Width < Depth Then
                    BBoxHeight = Depth + ToolToCNC_Offset
                Else
                    BBoxHeight = Width + ToolToCNC_Offset
                End If
            End If
        ElseIf LineEdge1.Length < LineEdge2.Length Then
            CurrentPlName = "503_730_TLNL" & _HMIFeatureSuffix
            If Width < Depth Then
                BBoxHeight = Width + ToolToCNC_Offset
            Else
                BBoxHeight = Depth + ToolToCNC_Offset
            End If
        Else
            CurrentPlName = "501_730_TLNL" & _HMIFeatureSuffix
            If Width < Depth Then
                BBoxHeight = Depth + ToolToCNC_Offset
            Else
                BBoxHeight = Width + ToolToCNC_Offset
            End If
        End If


        VectorToStartPt3d = Ent3.StartPoint.GetVectorTo(StartPt3d) 'get direction to Start Pt
        StartPtV = VectorToStartPt3d.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1))) 'convert it into the xy plane at the global origin
        StartPtV = StartPtV.MultiplyBy(1 / StartPtV.Length) 'scale it back to unit vector
        StartPtV = StartPtV.RotateBy(-PI) 'rotate for definition in note
        StartPtV = StartPtV.MultiplyBy(ToolContactOffset) 'mult by separation so toolcontact point is outside of pline
        'move (translate) the point
        StartPt2d = New Point2d(ToolCenterPt3d.X + StartPtV.X, ToolCenterPt3d.Y + StartPtV.Y)
        InteriorPl.AddVertexAt(InteriorPl.NumberOfVertices, StartPt2d, 0, 0, 0)

        'then add the tool center point
        InteriorPl.AddVertexAt(InteriorPl.NumberOfVertices, New Point2d(ToolCenterPt3d.X, ToolCenterPt3d.Y), 0, 0, 0)

        'then add  end point
        VectorToStartPt3d = Ent3.StartPoint.GetVectorTo(ToolCenterPt3d) 'get direction to Start Pt
        StartPtV = VectorToStartPt3d.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1))) 'convert it into the xy plane at the global origin
        StartPtV = StartPtV.MultiplyBy(1 / StartPtV.Length) 'scale it back to unit vector
        ' Walking from the other end reverses direction, so +PI/2 keeps this leg on the same side
        ' as the -PI/2 leg of the first corner.
        StartPtV = StartPtV.RotateBy(PI / 2) 'rotate for definition in note
        StartPtV = StartPtV.MultiplyBy(BBoxHeight) 'mult by separation so toolcontact point is outside of pline
        'move (translate) the point
        StartPt2d = New Point2d(ToolCenterPt3d.X + StartPtV.X, ToolCenterPt3d.Y + StartPtV.Y)

        'ok now we just move this point inward from ToolCenterPt3d
        VectorToStartPt3d = ToolCenterPt3d.GetVectorTo(Ent3.StartPoint) 'get direction from tool center pt to Start Pt
        StartPtV = VectorToStartPt3d.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1))) 'convert it into the xy plane at the global origin
        StartPtV = StartPtV.MultiplyBy(1 / StartPtV.Length) 'scale it back to unit vector
        StartPtV = StartPtV.MultiplyBy(ToolContactOffset) 'mult by separation so toolcontact point is outside of pline
        'move (translate) the point
        StartPt2d = New Point2d(StartPt2d.X + StartPtV.X, StartPt2d.Y + StartPtV.Y)
        InteriorPl.AddVertexAt(InteriorPl.NumberOfVertices, StartPt2d, 0, 0, 0)

        InteriorPl.ReverseCurve()
        InteriorPl.Thickness = -ThickZ 'this is hmi2cp

        AddHMIToolPath(InteriorPl, CurrentPlName, BTR2, newDB, newBTR, newLT)


    End Sub

End Class
