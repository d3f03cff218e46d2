' Converts the loops of a B-rep face into flat outlines for a panel, builds rectangular outlines
' around bounding boxes and segments, compares the vertical drop at the ends of two edges, and
' moves the start of a polyline to a chosen point. Face outlines go from edge curves, through
' SupportFunctions.ConvertLoopToEntity, to Circle or Polyline entities. The largest of these may
' then be swapped for a rectangle drawn from the supplied extents, under rules set by the global
' Settings flags. Distances are scaled by the shared Units factor, so offsets and tolerances
' written as multiples of Units follow the drawing's unit size.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Colors
Imports System.Security.Cryptography

Imports System.Collections.Generic
Imports System.ServiceModel
Imports System.Xml.Serialization

Partial Public Class CabRec

    ''' <summary>
    ''' Returns a 1-based Collection of the face's loop outlines with the largest-area outline
    ''' always placed last. That outline is either the converted loop itself or a closed rectangle
    ''' built from the extents at MaxPt.Z. The rectangle replaces it when the panel checks below
    ''' keep AddToPanelCollection True. When Top and hasBoss are set and the shape was not forced
    ''' rectangular, only that last outline is returned. Callers own and must dispose every entity
    ''' in the result.
    ''' </summary>
    Private Function GetFacePlines(ByRef Fce As Autodesk.AutoCAD.BoundaryRepresentation.Face, ByRef FcePlane As Plane, ByVal extents As Extents3d,
                            ByVal hasBoss As Boolean, ByVal Top As Boolean, ByVal Rounded As Boolean) As Collection

        ' A Microsoft.VisualBasic.Collection is 1-based, so ctr starts at 1 and MaxVariable can be
        ' passed straight to Item and Remove.
        Dim SolCollection As New Collection
        Dim CrvCollection As Collection
        Dim Loop1 As BoundaryLoop
        Dim SolDummyLine As Polyline = Nothing
        Dim ctr As Integer
        ' The sentinel is below any real area, so the first converted loop always becomes the
        ' maximum and MaxVariable is at least 1 whenever SolCollection is non-empty.
        Dim MaxVal As Double = -999999999.9#
        Dim MaxVariable As Integer             'facial boss/round circle dia or boss/round polyline area'
        Dim facialBossEnt As Entity = Nothing
        Dim FcShapeEnt As Entity = Nothing
        Dim FcePerimeter As Entity
        Dim facevariable As Double

        Dim PlnePnt As Point3d
        Dim DefaultCoords As Point2d

        Dim VertexCount As Integer = 0
        Dim tempLine As LineSegment3d
        Dim yLn As Double

        Dim MinPt As Point3d
        Dim MaxPt As Point3d

        Dim ForceRectangular As Boolean = False

        Dim TempArc As CircularArc2d
        Dim TempPt As Point2d
        Dim TempPoint As Point3d
        Dim Pt1_3dHlf As Point3d
        Dim Pt2_3dHlf As Point3d
        Dim OutSideOpenShape As Boolean = False

        Dim extent As Double

        MinPt = extents.MinPoint
        MaxPt = extents.MaxPoint
        Dim xLen As Double = Math.Abs(MaxPt.X - MinPt.X)

        yLn = Math.Abs(MaxPt.Y - MinPt.Y)
        Dim zLn As Double = Math.Abs(MaxPt.Z - MinPt.Z)
        ' Only the X/Y footprint of the extents is used, so the area and edge tests below assume
        ' the face lies parallel to the XY plane.
        Dim extentsArea As Double = xLen * yLn

        ' The four footprint corners sit at the top Z of the extents; the rounded-corner test
        ' measures arc centres against them.
        Dim OrignalPt As Point3d = New Point3d(MinPt.X, MinPt.Y, MaxPt.Z)
        Dim pt As Point3d = New Point3d(MaxPt.X, MinPt.Y, MaxPt.Z)
        Dim Pt3 As Point3d = New Point3d(MaxPt.X, MaxPt.Y, MaxPt.Z)
        Dim Pt4 As Point3d = New Point3d(MinPt.X, MaxPt.Y, MaxPt.Z)

        '' These are not exact values but will work in most of the cases
        ctr = 1
        Try
            For Each Loop1 In Fce.Loops
                Using Loop1

                    Try
                        CrvCollection = New Collection
                        Try
                            For Each e As Edge In Loop1.Edges
                                Using (e)
                                    Using Cv As Curve3d = e.Curve
                                        If Not IsNothing(Cv) Then
                                            If Not Cv.IsDegenerate(Cv) Then
                                                ' The curve is cloned because the Using block
                                                ' disposes e.Curve as soon as this iteration ends.
                                                CrvCollection.Add(DirectCast(Cv, Entity3d).Clone(), Nothing, Nothing, Nothing)
                                            End If
                                        End If
                                    End Using
                                End Using
                            Next
                        Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                        End Try

                        'Call to convert Loops to polylines
                        FcShapeEnt = SupportFunctions.ConvertLoopToEntity(CrvCollection, FcePlane, False)
                        ' The cloned curves are needed only for the conversion, so they are
                        ' released here whatever ConvertLoopToEntity returned.
                        For Each cv As Curve3d In CrvCollection
                            cv.Dispose()
                        Next
                        CrvCollection.Clear()

                        If Not IsNothing(FcShapeEnt) Then
                            'add shape in collection
                            SolCollection.Add(FcShapeEnt, Nothing, Nothing, Nothing)
                            ' Shapes are classified by runtime type name. Circles give their area
                            ' directly, and every other shape is treated as a Polyline.
                            If FcShapeEnt.GetType().Name.ToUpper = "CIRCLE" Then
                                Dim circle1 As Circle = FcShapeEnt
                                Dim radius As Double = circle1.Radius
                                facevariable = circle1.Area
                            Else
                                Dim TempPline As Polyline = FcShapeEnt          '' polyline
                                extent = TempPline.Length
                                facevariable = TempPline.Area
                            End If

                            ' Strict greater-than keeps the earlier loop on equal areas.
                            ' MaxVariable counts only loops that converted, so it matches their
                            ' position in SolCollection.
                            If facevariable > MaxVal Then
                                MaxVal = facevariable
                                MaxVariable = ctr
                            End If
                            ctr = ctr + 1
                        End If

                    Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                    End Try
                End Using
            Next
        Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
        End Try

        ' Either open-shape mode switches off panel suppression in the global Settings, which
        ' stays off for every later call, not just this face.
        If Settings.OutSideOpenShape Or Settings.OutSideSplitOpenShape Then
            OutSideOpenShape = True
            Settings.SuppressPanels = False
        End If

        If SolCollection.Count > 0 Then

            Dim AddToPanelCollection As Boolean = True

            ' With suppression on, the largest outline is never inspected and the loops are
            ' returned as converted. The largest one is still moved to the end below.
            If Settings.SuppressPanels Then
                AddToPanelCollection = False
            Else
                facialBossEnt = SolCollection.Item(MaxVariable)
            End If
            If AddToPanelCollection And Not IsNothing(facialBossEnt) Then

                'polyline'
                If AddToPanelCollection And facialBossEnt.GetType().Name.ToUpper = "POLYLINE" Then
                    Dim TempPPline As Polyline = CType(facialBossEnt.Clone, Polyline)

                    Dim area As Double = TempPPline.Area

                    ' A loop whose area matches the footprint within 0.1 already is the rectangle.
                    ' For example, a 600 x 400 face with area 240000.05 keeps its own outline.
                    If (Math.Abs(area - extentsArea) < 0.1) And Not OutSideOpenShape Then
                        AddToPanelCollection = False

                    ElseIf hasBoss And Not OutSideOpenShape Then      ' it is a boss or round on the surface so suppress the boss
                        AddToPanelCollection = False
                    Else
                        If Not Settings.HMIApplication AndAlso Not OutSideOpenShape AndAlso Not hasBoss Then     ' check for round corners
                            ' Walks every segment of the largest outline and rejects it on the
                            ' first arc or diagonal segment found.
                            For ctr = 0 To TempPPline.NumberOfVertices - 1 ''Starts looping through outer most polyline

                                If (Settings.HMIApplication And TempPPline.GetBulgeAt(ctr) <> 0) Then      'for rounded corners 
                                    TempArc = TempPPline.GetArcSegment2dAt(ctr)

                                    TempPt = TempArc.Center
                                    TempPoint = New Point3d(TempPt.X, TempPt.Y, MaxPt.Z)
                                    If ((TempPoint.DistanceTo(OrignalPt) < (5.0 * Units)) Or (TempPoint.DistanceTo(pt) < (5.0 * Units))) Or (TempPoint.DistanceTo(pt) < (5.0 * Units)) Or (TempPoint.DistanceTo(pt) < (5.0 * Units)) Then      'pt is either TL or TR or BR or BL
                                        If (TempArc.Radius > 1.0 * Units) Then      'radius of less than 1 mm is not a round corner
                                            AddToPanelCollection = False
                                            Exit For
                                        End If
                                    Else
                                        AddToPanelCollection = False
                                        Exit For
                                    End If
                                ElseIf (TempPPline.GetBulgeAt(ctr) <> 0) Then
                                    AddToPanelCollection = False
                                    Exit For
                                Else
                                    tempLine = TempPPline.GetLineSegmentAt(ctr)
                                    Pt1_3dHlf = tempLine.StartPoint
                                    Pt2_3dHlf = tempLine.EndPoint
                                    ' A segment counts as diagonal only when both its X and Y
                                    ' changes exceed 0.001. Horizontal and vertical segments pass.
                                    If ((Math.Abs(Pt1_3dHlf.X - Pt2_3dHlf.X) > (0.001)) And (Math.Abs(Pt1_3dHlf.Y - Pt2_3dHlf.Y) > (0.001))) Then
                                        AddToPanelCollection = False
                                        Exit For
                                    End If
                                End If
                            Next
                        End If
                        If AddToPanelCollection And Not OutSideOpenShape Then
                            ForceRectangular = False
                            ' An outline covering over 90% of the footprint is forced to a
                            ' rectangle. For example, 220000 / 240000 is about 0.917, which sets
                            ' hasBoss and ForceRectangular. hasBoss is ByVal, so this change stays
                            ' inside this call.
                            If (TempPPline.Area / extentsArea) > 0.9 Then
                                AddToPanelCollection = True
                                hasBoss = True
                                ForceRectangular = True
                            Else
                                Dim extent3d As Extents3d = TempPPline.Bounds
                                ' The outline is rejected only when all four of its sides stand
                                ' more than 0.01 inside the extents, so touching a single side is
                                ' enough to pass.
                                If (Math.Abs(extent3d.MinPoint.X - MinPt.X) > 0.01) And (Math.Abs(extent3d.MinPoint.Y - MinPt.Y) > 0.01) And (Math.Abs(extent3d.MaxPoint.X - MaxPt.X) > 0.01) And (Math.Abs(extent3d.MaxPoint.Y - MaxPt.Y) > 0.01) Then
                                    AddToPanelCollection = False
                                End If
                            End If
                        End If

                        ' Whenever panel suppression is off, the checks above are overridden and
                        ' the outline is kept for replacement.
                        If Not Settings.SuppressPanels Then
                            AddToPanelCollection = True
                        End If

                        '' Only for shape segments which are not boss the structure must be a rectangle
                        If AddToPanelCollection Then
                            If Not hasBoss And Not OutSideOpenShape Then ''for the cases where it is represented as call out
                                Dim LeftEdge As Boolean = False
                                Dim RightEdge As Boolean = False
                                Dim TopEdge As Boolean = False
                                Dim BottomEdge As Boolean = False
                                ' Counts how many distinct footprint sides (left, bottom, right,
                                ' top) have a straight segment lying on them within 0.1. Each side
                                ' is counted at most once, so VertexCount ends between 0 and 4.
                                For ctr = 0 To TempPPline.NumberOfVertices - 1 ''Starts looping through outer most polyline
                                    ''Looks for vertices on all 4 sides of the panel. This is done to eliminate concaves
                                    If TempPPline.GetBulgeAt(ctr) = 0.0 Then   ''If the segment is a line
                                        tempLine = TempPPline.GetLineSegmentAt(ctr)
                                        Dim Len As Double = tempLine.Length
                                        If Not LeftEdge And (Math.Abs(MinPt.X - tempLine.StartPoint.X) < (0.1)) And Math.Abs(MinPt.X - tempLine.EndPoint.X) < (0.1) Then
                                            VertexCount = VertexCount + 1  '' All the 4 vertices lie on the left edge therefore skip
                                            LeftEdge = True
                                        ElseIf Not BottomEdge And (Math.Abs(MinPt.Y - tempLine.StartPoint.Y) < (0.1)) And Math.Abs(MinPt.Y - tempLine.EndPoint.Y) < (0.1) Then
                                            VertexCount = VertexCount + 1  '' All the 4 vertices lie on the bottom edge therefore skip
                                            BottomEdge = True
                                        ElseIf Not RightEdge And (Math.Abs(MaxPt.X - tempLine.StartPoint.X) < (0.1)) And Math.Abs(MaxPt.X - tempLine.EndPoint.X) < (0.1) Then
                                            VertexCount = VertexCount + 1  '' All the 4 vertices lie on the right edge therefore skip
                                            RightEdge = True
                                        ElseIf Not TopEdge And (Math.Abs(MaxPt.Y - tempLine.StartPoint.Y) < (0.1)) And Math.Abs(MaxPt.Y - tempLine.EndPoint.Y) < (0.1) Then
                                            VertexCount = VertexCount + 1  '' All the 4 vertices lie on the top edge therefore skip
                                            TopEdge = True
                                        End If
                                    End If
                                Next
                            End If

                            ' Builds the rectangle when any listed condition holds. For example, a
                            ' five-vertex outline with three sides matched passes even though
                            ' VertexCount is below 4.
                            If Settings.HMIApplication Or hasBoss = True Or VertexCount = 4 Or (VertexCount >= 3 And TempPPline.NumberOfVertices = 5) Or OutSideOpenShape = True Or Not Settings.SuppressPanels Then

                                Dim NewPlaneEntity3d As Entity3d = DirectCast(FcePlane, Autodesk.AutoCAD.Geometry.Entity3d)
                                ' The plane is cloned so that shifting it does not alter the
                                ' caller's FcePlane.
                                Dim NewPlane As Plane = DirectCast(NewPlaneEntity3d.Clone(), Plane)

                                'Move the plane point to X = 0, Y = 0
                                Dim pnt1 As Autodesk.AutoCAD.Geometry.Point3d = NewPlane.PointOnPlane
                                ' Only X and Y of the plane origin are removed, so the converted
                                ' 2D coordinates stay close to world X/Y for planes parallel to
                                ' XY.
                                Dim UnMtrx As Matrix3d = Matrix3d.Displacement(New Vector3d(-pnt1.X, -pnt1.Y, 0))
                                NewPlane.TransformBy(UnMtrx)
                                Dim NewPlaneNormal As Vector3d = NewPlane.Normal
                                SolDummyLine = New Polyline
                                SolDummyLine.SetDatabaseDefaults()
                                SolDummyLine.Normal = NewPlaneNormal

                                ' The five vertices trace the footprint counter-clockwise from the
                                ' min corner and repeat it at the end, before the polyline is also
                                ' marked Closed.
                                PlnePnt = New Point3d(MinPt.X, MinPt.Y, MaxPt.Z)
                                DefaultCoords = PlnePnt.Convert2d(NewPlane)
                                SolDummyLine.AddVertexAt(SolDummyLine.NumberOfVertices, DefaultCoords, 0, 0, 0.0)

                                PlnePnt = New Point3d(MaxPt.X, MinPt.Y, MaxPt.Z)
                                DefaultCoords = PlnePnt.Convert2d(NewPlane)
                                SolDummyLine.AddVertexAt(SolDummyLine.NumberOfVertices, DefaultCoords, 0, 0, 0.0)

                                PlnePnt = New Point3d(MaxPt.X, MaxPt.Y, MaxPt.Z)
                                DefaultCoords = PlnePnt.Convert2d(NewPlane)
                                SolDummyLine.AddVertexAt(SolDummyLine.NumberOfVertices, DefaultCoords, 0, 0, 0.0)

                                PlnePnt = New Point3d(MinPt.X, MaxPt.Y, MaxPt.Z)
                                DefaultCoords = PlnePnt.Convert2d(NewPlane)
                                SolDummyLine.AddVertexAt(SolDummyLine.NumberOfVertices, DefaultCoords, 0, 0, 0.0)

                                PlnePnt = New Point3d(MinPt.X, MinPt.Y, MaxPt.Z)
                                DefaultCoords = PlnePnt.Convert2d(NewPlane)
                                SolDummyLine.AddVertexAt(SolDummyLine.NumberOfVertices, DefaultCoords, 0, 0, 0.0)
                                'close dummy line'
                                SolDummyLine.Closed = True
                                NewPlane.Dispose()
                            Else
                                AddToPanelCollection = False
                            End If
                        End If
                    End If
                    TempPPline.Dispose()
                Else
                    AddToPanelCollection = False
                End If
            End If

            If AddToPanelCollection Then
                ' The converted largest outline is disposed and replaced by the rectangle, which
                ' is appended, so it becomes the last item.
                FcePerimeter = SolCollection.Item(MaxVariable)
                SolCollection.Remove(MaxVariable)
                FcePerimeter.Dispose()     'remove selected item from solcollection
                SolCollection.Add(SolDummyLine, Nothing, Nothing, Nothing)     'add polyline in solcollection

            Else
                ' Without replacement, the largest outline is still moved to the end, as a clone,
                ' unless it is already last. This keeps the outer outline last for callers.
                If MaxVariable <> SolCollection.Count Then
                    'remove the selected polyline from the collection
                    'move to the end of the collection'
                    FcePerimeter = SolCollection.Item(MaxVariable)
                    SolCollection.Remove(MaxVariable)
                    SolCollection.Add(FcePerimeter.Clone(), Nothing, Nothing, Nothing)
                    FcePerimeter.Dispose()
                End If
            End If
            If Top And (hasBoss And Not ForceRectangular) Then
                ' Repeatedly removes and disposes the first item until only the last one, the
                ' outer outline, remains.
                Do While SolCollection.Count > 1
                    FcePerimeter = CType(SolCollection.Item(1), Entity)
                    SolCollection.Remove(1)
                    FcePerimeter.Dispose()
                Loop
            End If

        End If

        ' SolCollection is empty when no loop could be converted; the caller then receives an
        ' empty collection.
        GetFacePlines = SolCollection
    End Function
    ''' <summary>
    ''' Returns a closed rectangle 10 * Units larger on every side than the solid's X/Y bounds, with
    ''' default database settings and a WCS normal. The caller owns it.
    ''' </summary>
    Private Function CreatePanelForSubtract(ByVal original_solid As Solid3d) As Polyline

        Dim newPline As Polyline = New Polyline
        newPline.SetDatabaseDefaults()

        Dim newPoint As Point2d

        ' Bounds is read through Value, so the solid must have extents; a solid without them makes
        ' Value throw.
        Dim ext As Extents3d = DirectCast(original_solid, Entity).Bounds.Value
        Dim min As Point3d = ext.MinPoint
        Dim max As Point3d = ext.MaxPoint

        Dim Pt1_3d As Point3d
        Pt1_3d = min
        Dim Pt2_3d As Point3d
        Pt2_3d = max

        ' With bounds (0,0)-(600,400) and Units = 1, the vertices are (-10,-10), (610,-10),
        ' (610,410), (-10,410) and back to (-10,-10).
        newPoint = New Point2d(Pt1_3d.X - (Units * 10), Pt1_3d.Y - (Units * 10))
        newPline.AddVertexAt(newPline.NumberOfVertices, newPoint, 0, 0.0, 0.0)
        newPoint = New Point2d(Pt2_3d.X + (Units * 10), Pt1_3d.Y - (Units * 10))
        newPline.AddVertexAt(newPline.NumberOfVertices, newPoint, 0, 0.0, 0.0)
        newPoint = New Point2d(Pt2_3d.X + (Units * 10), Pt2_3d.Y + (Units * 10))
        newPline.AddVertexAt(newPline.NumberOfVertices, newPoint, 0, 0.0, 0.0)
        newPoint = New Point2d(Pt1_3d.X - (Units * 10), Pt2_3d.Y + (Units * 10))
        newPline.AddVertexAt(newPline.NumberOfVertices, newPoint, 0, 0.0, 0.0)
        newPoint = New Point2d(Pt1_3d.X - (Units * 10), Pt1_3d.Y - (Units * 10))
        newPline.AddVertexAt(newPline.NumberOfVertices, newPoint, 0, 0.0, 0.0)
        newPline.Closed = True

        CreatePanelForSubtract = newPline
    End Function

    ''' <summary>
    ''' Returns True only when both edges show the same vertical drop within 0.001 and that drop is
    ''' more than 0.001 less than SolDepth. For example, with SolDepth 18, drops 6 and 6 give True,
    ''' 18 and 18 give False, and 6 and 9 give False.
    ''' </summary>
    Private Function CompareEdgDepths(ByVal SolDepth As Double, ByVal edg1 As Edge, ByVal edg2 As Edge) As Boolean

        Dim ReturnValue As Boolean
        Dim ConDepth1, ConDepth2 As Double
        Dim TempEdg As Edge
        Dim TempVertex As Vertex
        Dim TempPoint As Point3d
        Dim TempPoint1 As Point3d
        Dim TempPoint2 As Point3d
        TempPoint = New Point3d
        TempPoint1 = New Point3d
        TempPoint2 = New Point3d
        Dim TempValue As Double = -999999999.9
        TempVertex = edg1.Vertex1
        Using (TempVertex)
            TempPoint = TempVertex.Point
            ' For each edge meeting this vertex, the Z difference to whichever end differs by more
            ' than 0.001 is taken as a depth. While TempValue is at the sentinel, each such edge
            ' overwrites ConDepth1, so the last one enumerated wins.
            For Each TempEdg In TempVertex.Edges
                Using (TempEdg)
                    TempPoint1 = TempEdg.Vertex1.Point
                    TempPoint2 = TempEdg.Vertex2.Point
                    If (Math.Abs(TempPoint.Z - TempPoint1.Z) > 0.001) Then
                        If (Math.Abs(TempPoint.Z - TempPoint1.Z) > TempValue) Then
                            ConDepth1 = Math.Abs(TempPoint.Z - TempPoint1.Z)
                        End If
                    Else
                        If (Math.Abs(TempPoint.Z - TempPoint2.Z) > 0.001) Then
                            If (Math.Abs(TempPoint.Z - TempPoint2.Z) > TempValue) Then
                                ConDepth1 = Math.Abs(TempPoint.Z - TempPoint2.Z)
                            End If
                        End If
                    End If
                End Using
            Next
        End Using

        ' At the second vertex of edg1, only a larger drop than the one already found replaces
        ' ConDepth1.
        TempValue = ConDepth1
        TempVertex = edg1.Vertex2
        Using (TempVertex)
            TempPoint = TempVertex.Point
            For Each TempEdg In TempVertex.Edges
                Using (TempEdg)
                    TempPoint1 = TempEdg.Vertex1.Point
                    TempPoint2 = TempEdg.Vertex2.Point
                    If (Math.Abs(TempPoint.Z - TempPoint1.Z) > 0.001) Then
                        If (Math.Abs(TempPoint.Z - TempPoint1.Z) > TempValue) Then
                            ConDepth1 = Math.Abs(TempPoint.Z - TempPoint1.Z)
                        End If
                    Else
                        If (Math.Abs(TempPoint.Z - TempPoint2.Z) > 0.001) Then
                            If (Math.Abs(TempPoint.Z - TempPoint2.Z) > TempValue) Then
                                ConDepth1 = Math.Abs(TempPoint.Z - TempPoint2.Z)
                            End If
                        End If
                    End If
                End Using
            Next
        End Using

        ' The sentinel is restored so that the first vertex of edg2 sets ConDepth2 afresh,
        ' mirroring the steps for edg1.
        TempValue = -999999999.9
        TempVertex = edg2.Vertex1
        Using (TempVertex)
            TempPoint = TempVertex.Point
            For Each TempEdg In TempVertex.Edges
                Using (TempEdg)
                    TempPoint1 = TempEdg.Vertex1.Point
                    TempPoint2 = TempEdg.Vertex2.Point
                    If (Math.Abs(TempPoint.Z - TempPoint1.Z) > 0.001) Then
                        If (Math.Abs(TempPoint.Z - TempPoint1.Z) > TempValue) Then
                            ConDepth2 = Math.Abs(TempPoint.Z - TempPoint1.Z)
                        End If
                    Else
                        If (Math.Abs(TempPoint.Z - TempPoint2.Z) > 0.001) Then
                            If (Math.Abs(TempPoint.Z - TempPoint2.Z) > TempValue) Then
                                ConDepth2 = Math.Abs(TempPoint.Z - TempPoint2.Z)
                            End If
                        End If
                    End If
                End Using
            Next
        End Using

        TempValue = ConDepth2
        TempVertex = edg2.Vertex2
        Using (TempVertex)
            TempPoint = TempVertex.Point
            For Each TempEdg In TempVertex.Edges
                Using (TempEdg)
                    TempPoint1 = TempEdg.Vertex1.Point
                    TempPoint2 = TempEdg.Vertex2.Point
                    If (Math.Abs(TempPoint.Z - TempPoint1.Z) > 0.001) Then
                        If (Math.Abs(TempPoint.Z - TempPoint1.Z) > TempValue) Then
                            ConDepth2 = Math.Abs(TempPoint.Z - TempPoint1.Z)
                        End If
                    Else
                        If (Math.Abs(TempPoint.Z - TempPoint2.Z) > 0.001) Then
                            If (Math.Abs(TempPoint.Z - TempPoint2.Z) > TempValue) Then
                                ConDepth2 = Math.Abs(TempPoint.Z - TempPoint2.Z)
                            End If
                        End If
                    End If
                End Using
            Next
        End Using

        ' A vertex with no neighbouring edge that changes Z leaves its depth at 0. Two such edges
        ' therefore compare equal and shallower than any SolDepth above 0.001.
        If Math.Abs(ConDepth1 - ConDepth2) < 0.001 And (Math.Abs(ConDepth1 - SolDepth) > 0.001 And ConDepth1 < SolDepth) And (Math.Abs(ConDepth2 - SolDepth) > 0.001 And ConDepth2 < SolDepth) Then
            ReturnValue = True
        Else
            ReturnValue = False
        End If
        CompareEdgDepths = ReturnValue
    End Function
    ''' <summary>
    ''' Appends four vertices forming a closed outline around the segment pt1 to pt2, and ignores Z.
    ''' CtrType is compared case-insensitively. SLOT gives rounded ends, RABBET an outline on one
    ''' side only, and any other type a plain rectangle of full width wid. Vertices are added after
    ''' any the polyline already has.
    ''' </summary>
    Private Sub PtsToContour(ByRef pline As Polyline, ByVal pt1 As Point3d, ByVal pt2 As Point3d, ByVal wid As Double, ByVal CtrType As String)
        Dim vec As Vector2d
        vec = New Vector2d(pt2.X - pt1.X, pt2.Y - pt1.Y)
        Dim wid2 As Double
        Dim ang As Double
        wid2 = wid / 2.0
        ang = vec.Angle
        Dim ang1 As Double
        Dim ang2 As Double
        ang1 = ang + (Math.PI / 2.0)
        ang2 = ang - (Math.PI / 2.0)
        Dim x1 As Double
        Dim y1 As Double

        ' A rabbet is offset on one side only, by the full width plus Settings.RabbetExtension.
        ' For example, pt1 (0,0), pt2 (100,0), wid 10 and an extension of 2 give (0,0), (0,-12),
        ' (100,-12), (100,0).
        If CtrType.ToUpper = "RABBET" Then
            wid2 = wid + Settings.RabbetExtension
        End If

        If CtrType.ToUpper = "RABBET" Then
            x1 = pt1.X
            y1 = pt1.Y
        Else
            ' ang1 is the left normal of the direction pt1 to pt2. For a plain type with the same
            ' points, this gives (0,5), then (0,-5), (100,-5), (100,5).
            x1 = pt1.X + (Math.Cos(ang1) * wid2)
            y1 = pt1.Y + (Math.Sin(ang1) * wid2)
        End If

        If CtrType.ToUpper = "SLOT" Then
            ' A bulge of 1.0 draws a semicircle, so for SLOT the segment from (0,5) to (0,-5)
            ' becomes a half circle through (-5,0), rounding the pt1 end.
            pline.AddVertexAt(pline.NumberOfVertices, New Point2d(x1, y1), 1.0, 0.0, 0.0)
        Else
            pline.AddVertexAt(pline.NumberOfVertices, New Point2d(x1, y1), 0.0, 0.0, 0.0)
        End If

        x1 = pt1.X + (Math.Cos(ang2) * wid2)
        y1 = pt1.Y + (Math.Sin(ang2) * wid2)
        pline.AddVertexAt(pline.NumberOfVertices, New Point2d(x1, y1), 0.0, 0.0, 0.0)

        x1 = pt2.X + (Math.Cos(ang2) * wid2)
        y1 = pt2.Y + (Math.Sin(ang2) * wid2)
        If CtrType.ToUpper = "SLOT" Then
            ' The second bulge of 1.0 rounds the pt2 end in the same way, through (105,0) in the
            ' example.
            pline.AddVertexAt(pline.NumberOfVertices, New Point2d(x1, y1), 1.0, 0.0, 0.0)
        Else
            pline.AddVertexAt(pline.NumberOfVertices, New Point2d(x1, y1), 0.0, 0.0, 0.0)
        End If

        If CtrType.ToUpper = "RABBET" Then
            x1 = pt2.X
            y1 = pt2.Y
        Else
            x1 = pt2.X + (Math.Cos(ang1) * wid2)
            y1 = pt2.Y + (Math.Sin(ang1) * wid2)
        End If
        pline.AddVertexAt(pline.NumberOfVertices, New Point2d(x1, y1), 0.0, 0.0, 0.0)
        pline.Closed = True
    End Sub

    ''' <summary>
    ''' Rotates the vertices of Pline so that its start lies on the point of the curve nearest to
    ''' ipt. It splits the curve there and rewrites the vertex list in place, keeping bulges. A
    ''' start already within 0.001 * Units of that point leaves Pline untouched.
    ''' </summary>
    Private Sub NewStartPoint(ByRef Pline As Polyline, ByVal ipt As Point3d)

        Dim plBulg As Polyline = Nothing
        Dim Pts As Point3dCollection
        Dim Solns As DBObjectCollection
        Dim II, ii1, ii2 As Integer
        Dim Indexes(1) As Integer
        Dim TempPt As Point3d
        Dim FirstPlSt As Point3d
        Dim PlClosed As Boolean
        Dim SecondPlSt As Point3d

        Try
            ' ipt is snapped onto the curve, which the split below needs.
            ipt = Pline.GetClosestPointTo(ipt, False)

            'if ipt is already on start point'
            If Pline.StartPoint.DistanceTo(ipt) < (0.001 * Units) Then Exit Sub

            PlClosed = Pline.Closed

            Pts = New Point3dCollection()
            Pts.Add(ipt)

            ' Splitting at one point gives two pieces when the point is inside the curve: original
            ' start to ipt, then ipt to the end. It gives one piece when ipt falls on an end.
            Solns = Pline.GetSplitCurves(Pts)
            Dim tmpPline As Curve = DirectCast(Solns.Item(0), Curve)
            FirstPlSt = tmpPline.StartPoint.TransformBy(Pline.Ecs)

            If Solns.Count = 2 Then
                tmpPline = DirectCast(Solns.Item(1), Curve)
                SecondPlSt = tmpPline.StartPoint.TransformBy(Pline.Ecs)
            End If

            ' With a single piece, Indexes(1) = -1 skips the second pass and Indexes(0) keeps its
            ' default of 0. With two pieces, the one starting nearer ipt is copied first.
            Indexes(1) = -1
            If Solns.Count = 2 Then
                If FirstPlSt.DistanceTo(ipt.TransformBy(Pline.Ecs)) < SecondPlSt.DistanceTo(ipt.TransformBy(Pline.Ecs)) Then
                    Indexes(0) = 0
                    Indexes(1) = 1
                Else
                    Indexes(0) = 1
                    Indexes(1) = 0
                End If
            End If


            Dim NewPtsCol As New Point3dCollection
            Dim NewBulgeCol As New DoubleCollection

            ' Each piece's last vertex is left out, because it equals the next piece's start or,
            ' for a closed polyline, the new start. Points are converted back to the polyline's
            ' own coordinate system with Z set to 0.
            For ii1 = 0 To 1
                II = Indexes(ii1)
                If II <> -1 Then
                    plBulg = CType(Solns.Item(II).Clone, Polyline)
                    For ii2 = 0 To plBulg.NumberOfVertices - 2
                        TempPt = plBulg.GetPoint3dAt(ii2)
                        TempPt = TempPt.TransformBy(Pline.Ecs.Inverse())
                        NewPtsCol.Add(New Point3d(TempPt.X, TempPt.Y, 0))
                        NewBulgeCol.Add(plBulg.GetBulgeAt(ii2))
                    Next
                    TempPt = plBulg.GetPoint3dAt(plBulg.NumberOfVertices - 1)
                    TempPt = TempPt.TransformBy(Pline.Ecs.Inverse())
                    plBulg.Dispose()
                End If
            Next

            ' An open polyline has no closing segment back to the start, so the last vertex of the
            ' final piece is added explicitly, with zero bulge.
            If PlClosed = False Then
                NewPtsCol.Add(New Point3d(TempPt.X, TempPt.Y, 0))
                NewBulgeCol.Add(0)
            End If

            tmpPline.Dispose()
            Solns.Item(0).Dispose()

            If Solns.Count = 2 Then
                Solns.Item(1).Dispose()
            End If

            Solns.Dispose()

            ' Existing vertices are overwritten in order, and any extra new vertices are appended
            ' after them.
            For ii1 = 0 To Pline.NumberOfVertices - 1
                If ii1 <= NewPtsCol.Count - 1 Then
                    Pline.SetPointAt(ii1, New Point2d(NewPtsCol.Item(ii1).X, NewPtsCol.Item(ii1).Y))
                    Pline.SetBulgeAt(ii1, NewBulgeCol.Item(ii1))
                End If
            Next
            If NewPtsCol.Count > Pline.NumberOfVertices Then
                For ii1 = Pline.NumberOfVertices To NewPtsCol.Count - 1
                    Pline.AddVertexAt(ii1, New Point2d(NewPtsCol.Item(ii1).X, NewPtsCol.Item(ii1).Y),
                                       NewBulgeCol.Item(ii1), 0.0, 0.0)
                Next
            End If

            NewPtsCol.Dispose()


        Catch ex As System.Exception
            ' Any exception is shown in a message box and not rethrown, so the caller continues
            ' with Pline as it stands at that point.
            MsgBox("Exception. NewStartPoint: " & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Solid-CIM 3D")
        End Try

    End Sub

End Class
