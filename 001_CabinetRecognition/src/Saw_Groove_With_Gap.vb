' Turns a solid recognised as a grooved panel into drawing entities: one extruded outline polyline
' for the groove profile and one extruded circle per distinct hole radius along each horizontal
' drilled axis. The solid goes through three steps. AnalyzeFaces sorts the Brep faces into flat
' faces keyed by height and horizontal cylinder groups keyed by origin. It keeps only cylinders
' whose axis passes through the centre of a single-edge circular cap face. CreateGrooveFeature and
' then CreateHorizontalHoles emit entities through the shared AutoCAD context. The solid is marked
' completed only when both emitters report success.
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices

''' <summary>
''' Feature algorithm tried only when the context reports a groove and the solid has not been
''' handled by another algorithm.
''' </summary>
<AlgorithmCode("HMIPM")>
Public Class Saw_Groove_With_Gap
    Implements IFeatureAlgorithm

    ''' <summary>
    ''' Receives every created entity through AddEntity; both emitters depend on it.
    ''' </summary>
    Private ReadOnly _acad As AutoCADContext

    Public Sub New(acad As AutoCADContext)
        _acad = acad
    End Sub
#Region "IFeatureAlgorithm"
    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            Return "Saw Groove with Gap"

        End Get
    End Property

    Public Sub Execute(ctx As FeatureContext) Implements IFeatureAlgorithm.Execute

        ' Completed is passed ByRef, so a True set by the worker ends up in ctx.Completed.
        CreateSawGrooveWHolesFeature(ctx.Solc, ctx.TopZ, ctx.BotZ, ctx.MaxPt, ctx.MinPt, ctx.PartExtents, ctx.Mat, ctx.Completed)
    End Sub


    Public Function CanExecute(ctx As FeatureContext) As Boolean Implements IFeatureAlgorithm.CanExecute

        Return Not ctx.Completed AndAlso ctx.IsGroove
    End Function

#End Region

    Private Sub CreateSawGrooveWHolesFeature(ByRef solt As Solid3d, ByVal topZ As Double, ByVal botZ As Double, ByVal maxPt As Point3d, ByVal minPt As Point3d, ByVal solextents As Extents3d, mat As Matrix3d, ByRef completed As Boolean)

        ' Height, rounded to 4 decimals, mapped to the indices of faces whose bounding box is flat
        ' at that height.
        Dim flatFaces As New Dictionary(Of Double, List(Of Integer)) ' Declare for flat faces
        ' Rounded cylinder origin mapped to the face indices sharing it; after AnalyzeFaces only
        ' hole-capped groups remain.
        Dim curvedFaces As New Dictionary(Of Point3d, List(Of Integer)) ' Declare for stored cylindrical faces
        Dim bottomFace As New List(Of Integer)
        ' Tolerance is 10^-(Decs-1); for example Decs = 3 gives 0.01, and Decs of 1 or less leaves
        ' it at 1.
        Dim tol As Double = 1.0
        For i = 1 To Settings.Decs - 1
            tol *= 0.1
        Next

        Dim pt As New Point3d(solextents.MinPoint.X + (solextents.MaxPoint.X - solextents.MinPoint.X) / 2, solextents.MinPoint.Y + (solextents.MaxPoint.Y - solextents.MinPoint.Y) / 2, 0)
        ' The Brep and the face indices stored in both dictionaries are only valid inside this
        ' Using block.
        Dim brp As New Brep(solt)
        Using (brp)
            AnalyzeFaces(brp, flatFaces, curvedFaces, tol)

            ' Only a solid with exactly six distinct flat heights, or at least one capped
            ' horizontal cylinder, goes on to emit features.
            If (flatFaces.Count = 6 Or curvedFaces.Count > 0) Then

                ' AndAlso means holes are emitted only after a groove outline was drawn, and
                ' completion needs both.
                If CreateGrooveFeature(brp, flatFaces, tol, mat) AndAlso CreateHorizontalHoles(brp, curvedFaces, mat) Then

                    completed = True
                End If
            End If
        End Using

    End Sub
    ''' <summary>
    ''' Draws each hole group as a circle on its axis plane, extruded by the cylinder's height lower
    ''' bound. Returns True if at least one circle was added.
    ''' </summary>
    Private Function CreateHorizontalHoles(brp As Brep, curvedFaces As Dictionary(Of Point3d, List(Of Integer)), ByVal mat As Matrix3d) As Boolean
        Dim CreatedRadius As New List(Of Double)
        Dim linAdded As Boolean = False
        For Each f In curvedFaces
            ' Radius de-duplication is per centre group, so equal radii on different axes are each
            ' drawn.
            CreatedRadius.Clear()
            For Each toch As Integer In f.Value
                Dim bfc As Autodesk.AutoCAD.BoundaryRepresentation.Face
                bfc = brp.Faces(toch)
                Using (bfc)
                    ' The face was accepted in AnalyzeFaces as an ExternalBoundedSurface over a
                    ' Cylinder, so the casts hold for these indices.
                    Dim cylinder As Cylinder = CType(bfc.Surface, ExternalBoundedSurface).BaseSurface
                    Dim origin As Point3d = cylinder.Origin
                    Dim axisDir As Vector3d = cylinder.AxisOfSymmetry.GetNormal ' Vector3d as the cylinder's axis direction
                    If Not CreatedRadius.Contains(cylinder.Radius) Then
                        Dim holeCircle As New Circle(origin, axisDir, cylinder.Radius)
                        ' The extrusion depth comes from the parametric height interval; the name
                        ' string uses its absolute value.
                        holeCircle.Thickness = cylinder.Height.LowerBound
                        ' Geometry is built in the solid's frame and then moved by mat into the
                        ' target orientation.
                        holeCircle.TransformBy(mat)

                        ' The name has the form Hole<direction>_<diameter>_<depth>. The diameter
                        ' is formatted without digit grouping, while the depth uses the default
                        ' grouping.
                        Dim NewHole As String = "Hole" & GetDirection(axisDir, holeCircle.Center) & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(holeCircle.Diameter), Settings.Decs, , , TriState.False) & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(Math.Abs(cylinder.Height.LowerBound)), Settings.Decs)
                        _acad.AddEntity(holeCircle, NewHole, False)
                        CreatedRadius.Add(cylinder.Radius)
                        linAdded = True
                    End If
                End Using
            Next

        Next
        Return linAdded
    End Function
    ''' <summary>
    ''' Draws the outer loop of the highest flat face with exactly two loops as a polyline extruded
    ''' downward, then stops after the first.
    ''' </summary>
    Private Function CreateGrooveFeature(brp As Brep, flatFaces As Dictionary(Of Double, List(Of Integer)), tol As Double, mat As Matrix3d) As Boolean
        Dim bfc As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim bfcl As BoundaryLoop
        Dim ed As Edge
        Dim width As Double
        Dim MyPl As Polyline
        Dim Et As Entity = Nothing
        Dim MyplPoint As Point3d = Nothing
        Dim MyPLPlan As Plane = Nothing
        Dim strg As String = ""
        Dim CreEnt As Boolean = False


        ' All heights, top first, so the first qualifying face found is the highest one.
        Dim zKeysDescending As List(Of KeyValuePair(Of Double, List(Of Integer))) = flatFaces.OrderByDescending(Function(kvp) kvp.Key).ToList()

        ' Only heights shared by two or more flat faces count as groove levels; if no height has
        ' more than one face, no groove is drawn.
        Dim grOnlyFlatFaces = flatFaces.Where(Function(kvp) kvp.Value.Count > 1).OrderByDescending(Function(kvp) kvp.Key).ToList()
        If grOnlyFlatFaces.Count = 0 Then Return False

        Dim topZ As Double = grOnlyFlatFaces.First().Key
        Dim bottomZ As Double = grOnlyFlatFaces.Last().Key
        ' Example: groove levels 18 and 6 give a difference of 12.
        Dim zKeysDifference As Double = Math.Abs(topZ - bottomZ)
        For Each face In zKeysDescending
            ' Only the first face stored at each height is inspected.
            bfc = brp.Faces(face.Value(0))

            Using (bfc)

                ' Two loops means an exterior boundary plus one inner loop.
                If (bfc.Loops.Count = 2) Then
                    For Each bfcl In bfc.Loops

                        Using (bfcl)

                            If bfcl.LoopType = LoopType.LoopExterior Then
                                ' MyplPoint is never assigned elsewhere, so the profile plane
                                ' passes through the origin with a Z normal.
                                MyplPoint = New Point3d(MyplPoint.X, MyplPoint.Y, 0)
                                ' Continuing the example: |18 - 12/2| = 12, used as the extrusion
                                ' depth.
                                width = Math.Abs(grOnlyFlatFaces.First().Key - zKeysDifference / 2)
                                Dim faceNormal As Vector3d = New Vector3d(0, 0, 1)
                                MyPLPlan = New Plane(MyplPoint, faceNormal)
                                Dim col As New Collection

                                Try
                                    ' A Brep exception while walking edges ends collection, and
                                    ' the outline is built from the curves gathered so far.
                                    For Each ed In bfcl.Edges

                                        Using (ed)
                                            Using Cv As Curve3d = ed.Curve
                                                If Not IsNothing(Cv) Then
                                                    If Not Cv.IsDegenerate(Cv) Then
                                                        ' Clones are kept because each edge curve is
                                                        ' disposed by its Using block; the clones are
                                                        ' disposed after conversion.
                                                        col.Add(Cv.Clone)
                                                    End If
                                                End If
                                            End Using
                                        End Using

                                    Next
                                Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                                End Try

                                ' Joins the collected edge curves into one planar entity on the
                                ' Z-normal plane.
                                Et = SupportFunctions.ConvertLoopToEntity(col, MyPLPlan, False)
                                MyPLPlan.Dispose()

                                For Each pot As Curve3d In col
                                    pot.Dispose()
                                Next
                                strg = "FRAMELESS_PROFILE"

                                ' The converted entity is used as a Polyline, and its elevation
                                ' and thickness are then set.
                                MyPl = Et
                                MyPl.Elevation = 0
                                ' Negative thickness extrudes the outline opposite the plane
                                ' normal.
                                MyPl.Thickness = -width
                                MyPl.TransformBy(mat)
                                _acad.AddEntity(MyPl, strg, False)
                                CreEnt = True
                                Exit For
                            End If
                        End Using
                    Next
                End If
            End Using
            If CreEnt Then
                Exit For
            End If
        Next
        Return CreEnt
    End Function

    ''' <summary>
    ''' Names the horizontal direction of a hole axis from its angle around world Z, measured on a
    ''' plane through the hole centre.
    ''' </summary>
    Private Function GetDirection(ByVal normal As Vector3d, pt As Point3d) As String
        ' Tolerance is in radians and is converted below, giving about 0.1 degree.
        Dim Threshold As Double = 0.001745
        Dim cwAngleDeg As Double = normal.AngleOnPlane(New Plane(pt, Vector3d.ZAxis)) * (180 / Math.PI)

        ' Folds the angle into 0 to under 360 degrees; 360 is still tested because a value just
        ' below it is within tolerance.
        cwAngleDeg = (cwAngleDeg + 360) Mod 360

        ' Define comparison function
        Dim Compare = Function(a As Double, b As Double) Math.Abs(a - b) <= Threshold * (180 / Math.PI)

        If Compare(cwAngleDeg, 0) OrElse Compare(cwAngleDeg, 360) Then
            Return "RIGHT"
        ElseIf Compare(cwAngleDeg, 90) Then
            Return "BACK"
        ElseIf Compare(cwAngleDeg, 180) Then
            Return "LEFT"
        ElseIf Compare(cwAngleDeg, 270) Then
            Return "FRONT"
        Else
            ' Non-axis directions get a rounded angle, for example an axis of (1,1,0) gives
            ' ANGLE_45.0.
            Return $"ANGLE_{Math.Round(cwAngleDeg, 1):0.0}"
        End If
    End Function
    ''' <summary>
    ''' Fills both dictionaries from the Brep. It then replaces curvedFaces with only the cylinder
    ''' groups whose axis passes through a recorded circular cap centre.
    ''' </summary>
    Private Sub AnalyzeFaces(ByRef brp As Brep, ByRef FlatFaces As Dictionary(Of Double, List(Of Integer)), curvedFaces As Dictionary(Of Point3d, List(Of Integer)), tol As Double)
        Dim FaceNo As Integer = 0
        Dim circles As New List(Of Circle)
        Dim facecount As Integer = 0

        'Next, identify the cylindrical faces and store their center and radius
        For Each fac As Autodesk.AutoCAD.BoundaryRepresentation.Face In brp.Faces
            ' The stored face index is the position in the brp.Faces enumeration; later lookups
            ' with brp.Faces(index) depend on that same order.
            Dim ns As NurbSurface = Nothing
            Dim bb As BoundBlock3d = Nothing
            Using (fac)
                ns = fac.GetSurfaceAsNurb()
                bb = fac.BoundBlock
                Using (ns)
                    ' Step 1: Check if the face is planar at a certain topZ (if needed by geometry)
                    Dim currentZ As Double = bb.GetMaximumPoint.Z
                    Dim minZ As Double = bb.GetMinimumPoint.Z

                    ' Check if the face is flat
                    If Math.Abs(currentZ - minZ) < tol * Settings.Units Then
                        ' Rounding to 4 decimals lets faces at nearly equal heights share a key.
                        Dim zKey As Double = Math.Round(bb.GetMaximumPoint().Z, 4)

                        ' Add the detected topZ to the dictionary
                        If Not FlatFaces.ContainsKey(zKey) Then FlatFaces(zKey) = New List(Of Integer)()
                        FlatFaces(zKey).Add(facecount)

                    ElseIf (ns.DegreeInU = 2 And ns.DegreeInV = 1) Or (ns.DegreeInU = 1 And ns.DegreeInV = 2) Then
                        ' Step 3: Check if the face is cylindrical (based on your criteria)
                        ' Use facecount for cylindrical face
                        Dim eb As ExternalBoundedSurface = CType(fac.Surface, ExternalBoundedSurface)
                        ' Only cylinder faces whose axis Z component is within tolerance, so holes
                        ' running across the panel, are grouped.
                        Using (eb)
                            If (eb.IsCylinder) Then
                                Dim cyl As Cylinder = CType(eb.BaseSurface, Cylinder)
                                Dim axisdir As Vector3d = cyl.AxisOfSymmetry
                                If Math.Abs(axisdir.Z) < tol * Settings.Units Then
                                    ' Origins are rounded so that segments of the same hole
                                    ' collapse onto one key.
                                    Dim center As New Point3d(Math.Round(cyl.Origin.X, 4), Math.Round(cyl.Origin.Y, 4), Math.Round(cyl.Origin.Z, 4))
                                    If Not curvedFaces.ContainsKey(center) Then
                                        curvedFaces(center) = New List(Of Integer)()
                                    End If
                                    curvedFaces(center).Add(facecount)
                                    ' Records the largest cylinder radius seen in the shared
                                    ' Settings state, where it persists across solids.
                                    If cyl.Radius > Settings.MaxRadius Then
                                        Settings.MaxRadius = cyl.Radius
                                    End If
                                End If
                            End If
                        End Using
                    ElseIf ns.DegreeInU = 1 And ns.DegreeInV = 1 Then
                        ' Non-flat planar faces with a single loop are tested as possible circular
                        ' hole caps.
                        If fac.Loops.Count = 1 Then
                            Dim sfInterval() As Interval
                            Dim surf As Autodesk.AutoCAD.Geometry.Surface = fac.Surface
                            Using (surf)
                                sfInterval = surf.GetEnvelope

                                ' The normal is sampled at the parametric midpoint of the surface
                                ' envelope.
                                Dim U As Double = sfInterval(0).LowerBound + (sfInterval(0).Length / 2)
                                Dim V As Double = sfInterval(1).LowerBound + (sfInterval(1).Length / 2)
                                Dim pt2d As New Point2d(U, V)
                                Dim pnt As New PointOnSurface(surf, pt2d)
                                Dim srf_nor As Vector3d
                                Using (pnt)
                                    srf_nor = pnt.GetNormal(pt2d)
                                End Using
                                'Check if face is facing down
                                If srf_nor.Z < tol * Settings.Units Then
                                    ' A loop made of one edge is treated as a full circle, whose
                                    ' centre and normal are recorded.
                                    If fac.Loops(0).Edges.Count = 1 Then
                                        Dim ce As CircularArc3d = TryCast(fac.Loops(0).Edges(0).Curve, ExternalCurve3d).NativeCurve
                                        Using (ce)
                                            'Check if it is a circular edge
                                            circles.Add(New Circle(ce.Center, ce.Normal, ce.Radius))
                                        End Using
                                    End If
                                End If
                            End Using
                        End If
                    End If
                End Using
            End Using
            ' Incremented for every face, including skipped ones, so it stays aligned with
            ' brp.Faces indices.
            facecount += 1
            FaceNo += 1

        Next

        Dim grooves As New Dictionary(Of Point3d, List(Of Integer))

        ' Step 3: Compare each circle with cylindrical faces
        For Each circ In circles
            ' Each circle claims the first cylinder group whose axis passes through its centre.
            For Each grv In curvedFaces
                Dim fce As Autodesk.AutoCAD.BoundaryRepresentation.Face = brp.Faces(grv.Value(0))
                Using (fce)
                    Dim ncyl = CType(fce.Surface, ExternalBoundedSurface)
                    Dim cyl As Cylinder = CType(ncyl.BaseSurface, Cylinder)
                    If CircleAndCylinderShareCenter(circ, cyl) Then
                        If Not grooves.ContainsKey(grv.Key) Then
                            grooves.Add(grv.Key, grv.Value)
                            ' The matched group is moved to grooves.
                            curvedFaces.Remove(grv.Key)
                        End If
                        ' Leaving right after the Remove means the curvedFaces enumerator is not
                        ' advanced after the dictionary changed.
                        Exit For
                    End If
                End Using
            Next
        Next
        For Each circ In circles
            circ.Dispose()
        Next
        ' Cylinder groups that no cap circle matched are dropped here.
        curvedFaces.Clear()
        For Each grv In grooves
            curvedFaces.Add(grv.Key, grv.Value)
        Next


    End Sub

    ''' <summary>
    ''' Tests whether the circle centre lies on the cylinder's axis line, not whether the two
    ''' origins coincide.
    ''' </summary>
    Public Function CircleAndCylinderShareCenter(circle As Autodesk.AutoCAD.DatabaseServices.Circle, cylinder As Cylinder, Optional tol As Double = 0.001) As Boolean
        ' Access the center of the circle
        Dim circleCenter As Point3d = circle.Center
        ' Access cylinder properties
        Dim cylinderOrigin As Point3d = cylinder.Origin
        Dim cylinderAxisDir As Vector3d = cylinder.AxisOfSymmetry.GetNormal
        ' Projects the circle centre onto the axis line through the cylinder origin.
        Dim vectorToCircleCenter = circleCenter - cylinderOrigin
        Dim seg = vectorToCircleCenter.DotProduct(cylinderAxisDir)
        Dim projectedPoint = cylinderOrigin + cylinderAxisDir * seg
        ' Example: origin (0,0,0), axis X, centre (5,0.0005,0): projection (5,0,0), distance
        ' 0.0005 ≤ 0.001, so True.
        Return circleCenter.DistanceTo(projectedPoint) <= tol
    End Function




End Class
