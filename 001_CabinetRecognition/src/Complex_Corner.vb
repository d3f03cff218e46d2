' Recognises a solid as one of two hard-coded corner templates and, on a match, adds a two-point
' polyline marker whose name comes from the template. Execute passes the feature context to
' CreateComplexCornerFeature, which checks the solid's footprint and face count against each
' template. It then scans the solid's boundary representation for two faces: a flat top face whose
' edge mix matches the template, and a side face with one arc. The top face tells which corner of
' the part the solid sits at. The side face supplies the rotation axis and one end of the marker.
' On success it sets the caller's completed flag by reference.
Imports System.Math
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports System.Windows.Forms
Imports System.Collections.Generic
Imports Autodesk.AutoCAD.EditorInput
<AlgorithmCode("HMI")>
Public Class Complex_Corner
    Implements IFeatureAlgorithm

    ''' <summary>
    ''' Host wrapper used only to read the unit scale and to add the finished marker entity.
    ''' </summary>
    Private ReadOnly _acad As AutoCADContext
    ''' <summary>
    ''' Scale applied to every template dimension and to the small 0.001 tolerances, so the template
    ''' numbers stay in one base unit whatever the drawing uses.
    ''' </summary>
    Private ReadOnly Units As Double
    ''' <summary>
    ''' Describes one template. Only Length, Width, FaceCount, TopEdgeCount, LineCount and ArcCount
    ''' take part in the matching below, and Name picks the marker name.
    ''' </summary>
    Structure CCFeat
        Dim Name As String
        Dim Length As Double
        Dim Width As Double
        Dim Depth As Double
        Dim FaceCount As Integer
        Dim TopEdgeCount As Integer
        Dim LineCount As Integer
        Dim ArcCount As Integer
        Dim Holes As Double()
    End Structure
    Public Sub New(acad As AutoCADContext)
        _acad = acad
        Units = acad.Units
    End Sub
    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            Return "Complex Corner"
        End Get
    End Property

    ''' <summary>
    ''' Hands every context value to the worker. Completed is passed ByRef, so the context records
    ''' whether a marker was added.
    ''' </summary>
    Public Sub Execute(ctx As FeatureContext) Implements IFeatureAlgorithm.Execute

        CreateComplexCornerFeature(ctx.Solc, ctx.TopZ, ctx.BotZ, ctx.MaxPt, ctx.MinPt, ctx.SolExtents, ctx.Mat, ctx.PartExtents, ctx.Completed)

    End Sub
    ''' <summary>
    ''' Runs only while no earlier algorithm has completed the part and a cut plane layer name is
    ''' present.
    ''' </summary>
    Public Function CanExecute(ctx As FeatureContext) As Boolean Implements IFeatureAlgorithm.CanExecute
        Return Not ctx.Completed AndAlso ctx.CutPlaneLayerName <> ""
    End Function
    ''' <summary>
    ''' Stops at the first template and face pair that match. solt is only read here, and maxPt,
    ''' minPt and botZ are not used by this body.
    ''' </summary>
    Private Sub CreateComplexCornerFeature(ByRef solt As Solid3d, topZ As Double, botZ As Double, maxPt As Point3d, minPt As Point3d, solextents As Extents3d, mat As Matrix3d, oextents As Extents3d, ByRef completed As Boolean)
        Dim FeatureFound As Boolean
        Dim minLinePt As Point3d
        Dim maxLinePt As Point3d
        Dim TotalFaces As Integer
        Dim LineVec As Vector3d
        Dim CandVec As Vector3d
        Dim CircleTest As Integer
        Dim LineTest As Integer
        Dim InnerFaceIndex As Integer
        Dim OuterFaceIndex As Integer = -1
        Dim LineMidX As Double
        Dim LineMidY As Double
        Dim NewSP As Point3d
        Dim polye As Entity = Nothing
        Dim InnerLoopPlane As Plane = Nothing
        Dim testPt As Point3d
        Dim CornerFound As Boolean
        testPt = New Point3d(0, 0, 0)
        Dim scrname As String = ""
        Dim OuterPoly As Boolean = False
        Dim ccFeatures As New Collection
        Dim Holes As Double()
        Dim CCData As New Dictionary(Of Integer, Integer)
        Dim CCDimX As Double
        Dim CCDimY As Double
        Dim CCDimZ As Double
        Dim CornerPos As String = ""
        ' Tolerance is 10^-(Decs-1). With Decs = 3 the loop runs twice, giving 0.01. With Decs of
        ' 1 or less the loop does not run and the tolerance stays 1.
        Dim Roundoff As Double = 1
        For i As Integer = 1 To Settings.Decs - 1
            Roundoff *= 0.1
        Next
        ' Cleared first, so the caller sees False unless a marker is actually added.
        completed = False
        ' The footprint comes from the solid's own extents, while solextents and oextents (part
        ' extents) are used later for edge and corner tests.
        Dim CCext As Extents3d = solt.GeometricExtents
        CCDimX = Abs(CCext.MaxPoint.X - CCext.MinPoint.X)
        CCDimY = Abs(CCext.MaxPoint.Y - CCext.MinPoint.Y)
        CCDimZ = Abs(CCext.MaxPoint.Z - CCext.MinPoint.Z)
        ' First template: a 3.525 by 0.97 footprint with 24 faces, whose top loop has 10 edges, 7
        ' of them lines and 3 of them arcs.
        Dim cf As New CCFeat
        cf.Name = "1B29ZB"
        cf.Length = 3.525 * Units
        cf.Width = 0.97 * Units
        cf.Depth = 1.6 * Units
        cf.FaceCount = 24
        cf.TopEdgeCount = 10
        cf.LineCount = 7
        cf.ArcCount = 3
        ReDim Holes(1)
        Holes(0) = 0.156 * Units
        Holes(1) = 0.156 * Units
        cf.Holes = Holes
        ccFeatures.Add(cf)
        ' Second template: a 3.25 by 0.97 footprint with 22 faces, whose top loop has 6 edges, 5
        ' of them lines and 1 of them an arc.
        cf = New CCFeat
        cf.Name = "SB6F93"
        cf.Length = 3.25 * Units
        cf.Width = 0.97 * Units
        cf.Depth = 1.6 * Units
        cf.FaceCount = 22
        cf.TopEdgeCount = 6
        cf.LineCount = 5
        cf.ArcCount = 1
        ReDim Holes(1)
        Holes(0) = 0.156 * Units
        Holes(1) = 0.156 * Units
        cf.Holes = Holes
        ccFeatures.Add(cf)

        ' The Brep is disposed at the end of the Using block, so the face lookup by index for the
        ' marker has to happen inside it.
        Using brp As New Brep(solt)
            FeatureFound = False
            CircleTest = 0
            LineTest = 0
            TotalFaces = brp.Faces.Count
            ' cf is the loop variable itself, so after Exit For it still holds the matched
            ' template, and the marker code relies on that.
            For Each cf In ccFeatures
                ' The footprint may lie either way round. With Units = 1, a solid measuring 0.97
                ' in X and 3.525 in Y matches the first clause. The same solid turned a quarter
                ' turn matches the second clause.
                If (Abs(CCDimY - cf.Length) < Roundoff And Abs(CCDimX - cf.Width) < Roundoff And TotalFaces = cf.FaceCount) Or
                (Abs(CCDimX - cf.Length) < Roundoff And Abs(CCDimY - cf.Width) < Roundoff And TotalFaces = cf.FaceCount) Then
                    CornerFound = False
                    ' Counts faces in enumeration order. Its value is saved as the outer or inner
                    ' face index and later used with brp.Faces(index).
                    Dim FaceCount = 0
                    InnerFaceIndex = -1
                    OuterFaceIndex = -1
                    For Each fc As Autodesk.AutoCAD.BoundaryRepresentation.Face In brp.Faces
                        Using fc
                            ' Only single-loop faces whose surface is bilinear (degree 1 in U and
                            ' V) are considered, so curved faces and faces with holes are skipped.
                            If fc.Loops.Count = 1 Then
                                Using srfNurb As NurbSurface = fc.GetSurfaceAsNurb
                                    If srfNurb.DegreeInU = 1 And srfNurb.DegreeInV = 1 Then
                                        Using brplp As BoundaryLoop = fc.Loops(0)
                                            If brplp.LoopType = LoopType.LoopExterior Then
                                                ' Fills minLinePt and maxLinePt with the loop's
                                                ' bounds. Both must sit at topZ for the face to
                                                ' count as the top face.
                                                Call SupportFunctions.GetMinMaxOfLoop(brplp, minLinePt, maxLinePt)
                                                If Abs(minLinePt.Z - topZ) < Roundoff And Abs(maxLinePt.Z - topZ) < Roundoff Then
                                                    ' A wrong edge count skips this face. The jump still
                                                    ' advances FaceCount, so the indices stay aligned.
                                                    If brplp.Edges.Count <> cf.TopEdgeCount Then GoTo BRPfound
                                                    LineTest = 0
                                                    CircleTest = 0
                                                    OuterPoly = False
                                                    ' Saved so a top loop that fails the line or arc
                                                    ' test does not leave a stale corner position
                                                    ' behind.
                                                    Dim PrevCornerPos As String = CornerPos
                                                    Dim EC As Integer = 0
                                                    ' Degree 1 curves are counted as lines. Degree 2
                                                    ' curves are counted as arcs only when the
                                                    ' underlying curve is a circular arc.
                                                    For Each e2 As Edge In brplp.Edges
                                                        Using e2
                                                            Using nc3d As NurbCurve3d = e2.GetCurveAsNurb
                                                                Dim ne3d As NurbCurve3d = nc3d
                                                                Select Case ne3d.Degree
                                                                    Case 1
                                                                        LineTest += 1
                                                                        ' A line lying fully on one side of the solid's
                                                                        ' extents marks this loop as the outer outline. Each
                                                                        ' such line recomputes CornerPos, so the last one
                                                                        ' found decides.
                                                                        If Abs(e2.Vertex1.Point.Y - solextents.MinPoint.Y) < Roundoff And Abs(e2.Vertex2.Point.Y - solextents.MinPoint.Y) < Roundoff Or
                                                                           Abs(e2.Vertex1.Point.X - solextents.MaxPoint.X) < Roundoff And Abs(e2.Vertex2.Point.X - solextents.MaxPoint.X) < Roundoff Or
                                                                           Abs(e2.Vertex1.Point.Y - solextents.MaxPoint.Y) < Roundoff And Abs(e2.Vertex2.Point.Y - solextents.MaxPoint.Y) < Roundoff Or
                                                                           Abs(e2.Vertex1.Point.X - solextents.MinPoint.X) < Roundoff And Abs(e2.Vertex2.Point.X - solextents.MinPoint.X) < Roundoff Then
                                                                            OuterPoly = True
                                                                            ' Picks the part-extent corner nearest the line's
                                                                            ' first vertex, measured at Z = 0. With a part
                                                                            ' spanning (0,0) to (10,5) and a vertex at
                                                                            ' (9.8,0.1), LR is nearest.
                                                                            Dim p3d As New Point3d(oextents.MinPoint.X, oextents.MinPoint.Y, 0)
                                                                            Dim d1 As Double = e2.Vertex1.Point.DistanceTo(p3d)
                                                                            CornerPos = "LL"
                                                                            p3d = New Point3d(oextents.MaxPoint.X, oextents.MinPoint.Y, 0)
                                                                            Dim d2 As Double = e2.Vertex1.Point.DistanceTo(p3d)
                                                                            If d2 < d1 Then
                                                                                d1 = d2
                                                                                CornerPos = "LR"
                                                                            End If
                                                                            p3d = New Point3d(oextents.MaxPoint.X, oextents.MaxPoint.Y, 0)
                                                                            d2 = e2.Vertex1.Point.DistanceTo(p3d)
                                                                            If d2 < d1 Then
                                                                                d1 = d2
                                                                                CornerPos = "UR"
                                                                            End If
                                                                            p3d = New Point3d(oextents.MinPoint.X, oextents.MaxPoint.Y, 0)
                                                                            d2 = e2.Vertex1.Point.DistanceTo(p3d)
                                                                            If d2 < d1 Then
                                                                                d1 = d2
                                                                                CornerPos = "UL"
                                                                            End If
                                                                        End If
                                                                    Case 2
                                                                        Using ecv As ExternalCurve3d = e2.Curve
                                                                            If ecv.IsCircularArc Then
                                                                                Dim arc As CircularArc3d = DirectCast(ecv.NativeCurve, CircularArc3d)
                                                                                CircleTest += 1
                                                                            End If
                                                                        End Using
                                                                End Select
                                                            End Using
                                                        End Using
                                                        EC += 1
                                                    Next
                                                    ' The top face is accepted only when the line count,
                                                    ' the arc count and the outer-side test all agree
                                                    ' with the template.
                                                    If LineTest <> cf.LineCount Or CircleTest <> cf.ArcCount Or Not OuterPoly Then
                                                        CornerPos = PrevCornerPos
                                                    Else
                                                        OuterFaceIndex = FaceCount
                                                        ' Without a matching side face the scan continues.
                                                        ' The side-face branch completes the match if that
                                                        ' face comes later.
                                                        If InnerFaceIndex = -1 Then GoTo BRPfound
                                                        CornerFound = True
                                                        FeatureFound = True
                                                        GoTo BRPfound
                                                    End If
                                                Else
                                                    ' Any other single-loop planar face is a side-face
                                                    ' candidate, but only if it has 4 or 6 edges.
                                                    If brplp.Edges.Count = 4 Or brplp.Edges.Count = 6 Then

                                                        LineTest = 0
                                                        CircleTest = 0
                                                        For Each e2 As Edge In brplp.Edges
                                                            Using e2
                                                                Using nc3d As NurbCurve3d = e2.GetCurveAsNurb
                                                                    Dim ne3d As NurbCurve3d = nc3d
                                                                    Select Case ne3d.Degree
                                                                        Case 1
                                                                            LineTest += 1
                                                                            ' Only horizontal lines record the axis. For
                                                                            ' vertices (2,0,1) and (0,0,1), the midpoint is
                                                                            ' (1,0) and the direction is (-2,0,0). The last
                                                                            ' horizontal line wins.
                                                                            If Abs(e2.Vertex1.Point.Z - e2.Vertex2.Point.Z) < 0.001 * Units Then
                                                                                LineMidX = e2.Vertex2.Point.X + (e2.Vertex1.Point.X - e2.Vertex2.Point.X) / 2
                                                                                LineMidY = e2.Vertex2.Point.Y + (e2.Vertex1.Point.Y - e2.Vertex2.Point.Y) / 2
                                                                                CandVec = e2.Vertex1.Point.GetVectorTo(e2.Vertex2.Point)
                                                                            End If
                                                                        Case 2
                                                                            Using ecv As ExternalCurve3d = e2.Curve
                                                                                If ecv.IsCircularArc Then
                                                                                    CircleTest += 1
                                                                                End If
                                                                            End Using
                                                                    End Select
                                                                End Using
                                                            End Using
                                                        Next
                                                        ' 4 edges must split as 3 lines plus 1 arc, and 6
                                                        ' edges as 5 lines plus 1 arc. Mixed loops such as 4
                                                        ' edges with 5 lines do not qualify.
                                                        If brplp.Edges.Count = 4 And LineTest = 3 And CircleTest = 1 Or
                                                           brplp.Edges.Count = 6 And LineTest = 5 And CircleTest = 1 Then
                                                            InnerFaceIndex = FaceCount
                                                            LineVec = CandVec
                                                            ' The axis point drops Z, so the rotation and the
                                                            ' marker's second vertex lie in the Z = 0 plane.
                                                            NewSP = New Point3d(LineMidX, LineMidY, 0)
                                                            ' The side face may be found before or after the top
                                                            ' face. Whichever completes the pair sets both
                                                            ' flags.
                                                            If OuterFaceIndex <> -1 Then
                                                                CornerFound = True
                                                                FeatureFound = True
                                                            End If
                                                        End If
                                                    End If

                                                End If
                                            End If
                                        End Using
                                    End If
                                End Using
                            End If
                        End Using

' CornerFound is set only together with FeatureFound, so breaking here also ends the template loop
' below.
BRPfound:               If CornerFound Then Exit For
                        FaceCount += 1
                    Next
                End If
                If CornerFound Then Exit For
            Next

            ' From here on, cf, InnerFaceIndex, LineVec, NewSP and CornerPos all come from the
            ' matching pass.
            If FeatureFound Then
                'Yes we have a Complex Corner, so create the feature entity
                scrname = "HMI" & cf.Name
                Dim disp_object As Matrix3d
                ' Quarter-turn rotation about the recorded horizontal edge. Its inverse is applied
                ' to the marker before the part matrix.
                disp_object = Matrix3d.Rotation(PI / -2, LineVec, NewSP)


                Dim CCLoop As New Collection
                ' Reopens the side face by its counted index to fetch its single circular arc.
                Dim fc As Autodesk.AutoCAD.BoundaryRepresentation.Face = brp.Faces(InnerFaceIndex)
                Using fc
                    Using brplp As BoundaryLoop = fc.Loops(0)
                        For Each e2 As Edge In brplp.Edges
                            Using e2
                                Using nc3d As NurbCurve3d = e2.GetCurveAsNurb
                                    Dim ne3d As NurbCurve3d = nc3d
                                    Select Case ne3d.Degree
                                        Case 2
                                            Using ecv As ExternalCurve3d = e2.Curve
                                                If ecv.IsCircularArc Then
                                                    ' A rotated clone is used, so the Brep's own curve
                                                    ' is left untouched. The clones are disposed once
                                                    ' converted.
                                                    Dim ce As Curve3d = e2.Curve.Clone
                                                    ce.TransformBy(disp_object)
                                                    CCLoop.Add(ce)
                                                    ' Only the first circular arc is taken, so CCLoop
                                                    ' holds exactly one curve.
                                                    Exit For
                                                End If
                                            End Using
                                    End Select
                                End Using
                            End Using
                        Next
                    End Using
                End Using
                testPt = New Point3d(testPt.X, testPt.Y, testPt.Z)
                Dim nplane As New Vector3d(0, 0, 1)
                ' The conversion plane passes through the origin with a Z normal.
                InnerLoopPlane = New Plane(testPt, nplane)
                polye = SupportFunctions.ConvertLoopToEntity(CCLoop, InnerLoopPlane, False)
                InnerLoopPlane.Dispose()
                For Each li As Object In CCLoop
                    li.Dispose()
                Next
                ' The converted entity is used as a Polyline. Opening it makes Length the arc
                ' length alone, so half of it gives the arc's midpoint.
                Dim plent As Polyline = polye
                plent.Elevation = 0.0
                plent.Closed = False
                Dim MidPt As Point3d = plent.GetPointAtDist(plent.Length / 2)
                plent.Dispose()
                ' The marker is a single segment from the arc midpoint to the side face's edge
                ' midpoint.
                plent = New Polyline
                plent.AddVertexAt(0, New Point2d(MidPt.X, MidPt.Y), 0, 0, 0)
                plent.AddVertexAt(1, New Point2d(NewSP.X, NewSP.Y), 0, 0, 0)
                ' Only the first template has direction-dependent names. Every other template
                ' keeps "HMI" plus its name as set above.
                Select Case cf.Name
                    Case "1B29ZB"
                        ' Within 0.001 units, a vertical segment names LL and UR HMISBPRZ4 and LR
                        ' and UL HMI plus the name. A horizontal segment gives the reverse. A
                        ' segment that is neither keeps the default.
                        Select Case CornerPos
                            Case "LL"
                                If Abs(plent.GetPoint2dAt(0).X - plent.GetPoint2dAt(1).X) < 0.001 * Units Then
                                    scrname = "HMISBPRZ4"
                                ElseIf Abs(plent.GetPoint2dAt(0).Y - plent.GetPoint2dAt(1).Y) < 0.001 * Units Then
                                    scrname = "HMI" & cf.Name
                                End If
                            Case "LR"
                                If Abs(plent.GetPoint2dAt(0).X - plent.GetPoint2dAt(1).X) < 0.001 * Units Then
                                    scrname = "HMI" & cf.Name
                                ElseIf Abs(plent.GetPoint2dAt(0).Y - plent.GetPoint2dAt(1).Y) < 0.001 * Units Then
                                    scrname = "HMISBPRZ4"
                                End If
                            Case "UR"
                                If Abs(plent.GetPoint2dAt(0).X - plent.GetPoint2dAt(1).X) < 0.001 * Units Then
                                    scrname = "HMISBPRZ4"
                                ElseIf Abs(plent.GetPoint2dAt(0).Y - plent.GetPoint2dAt(1).Y) < 0.001 * Units Then
                                    scrname = "HMI" & cf.Name
                                End If
                            Case "UL"
                                If Abs(plent.GetPoint2dAt(0).X - plent.GetPoint2dAt(1).X) < 0.001 * Units Then
                                    scrname = "HMI" & cf.Name
                                ElseIf Abs(plent.GetPoint2dAt(0).Y - plent.GetPoint2dAt(1).Y) < 0.001 * Units Then
                                    scrname = "HMISBPRZ4"
                                End If
                        End Select

                End Select

                ' Undoes the quarter-turn first and then applies the part matrix. This order puts
                ' the marker back where the solid was before it moves with the part.
                plent.TransformBy(disp_object.Inverse)
                plent.TransformBy(mat)
                plent.ColorIndex = 7
                ' The marker is added under the chosen name. Only after that is completed set, so
                ' a failure beforehand leaves it False.
                _acad.AddEntity(plent, scrname, False)
                completed = True
            End If
        End Using
    End Sub
End Class
