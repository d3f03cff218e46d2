' Recognizes one kind of notch on a panel solid and adds it to the drawing as an extruded outline.
' CanExecute gates on the feature context: the context must not be completed, must have no
' cut-plane layer, and its top and bottom Z must match the solid's extents. Execute then passes
' the context fields to CreateMcFlyNotchFeature. That method walks the solid's BRep faces looking
' for a planar top face whose six-edge outer loop has one straight edge and five circular arcs.
' When one is found, the loop becomes a polyline, which is extended, given a negative thickness
' equal to the snapped part thickness, moved by the context matrix and added on a layer whose name
' carries that thickness.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Runtime

<AlgorithmCode("HMI")>
Public Class McFly_Notch
    Implements IFeatureAlgorithm

    Private ReadOnly _acad As AutoCADContext
    ''' <summary>
    ''' Copied from the context at construction; it scales every absolute tolerance in this class,
    ''' e.g. 0.001 * Units.
    ''' </summary>
    Private ReadOnly Units As Double

    Public Sub New(acad As AutoCADContext)
        _acad = acad
        Units = acad.Units
    End Sub

    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            Return "McFly Notch"
        End Get
    End Property

    Public Sub Execute(ctx As FeatureContext) Implements IFeatureAlgorithm.Execute
        CreateMcFlyNotchFeature(ctx.Solc, ctx.TopZ, ctx.BotZ, ctx.MaxPt, ctx.MinPt, ctx.SolExtents, ctx.Mat, ctx.Completed)
    End Sub

    ''' <summary>
    ''' All three conditions must hold; with Units = 1, TopZ and BotZ must each be within 0.001 of
    ''' the solid's max and min Z.
    ''' </summary>
    Public Function CanExecute(ctx As FeatureContext) As Boolean Implements IFeatureAlgorithm.CanExecute
        '---- Проверяем входную геометрию (Граница разделительной плоскости)
        If Not ctx.Completed Then
            If ctx.CutPlaneLayerName = "" Then
                '---- Проверяем допуск на возможную неточность на стыке разных границ детали
                If (Math.Abs(ctx.TopZ - ctx.MaxPt.Z) < (0.001 * Units)) AndAlso (Math.Abs(ctx.BotZ - ctx.MinPt.Z) < (0.001 * Units)) Then
                    Return True
                End If
            End If
        End If

        Return False
    End Function

    Private Sub CreateMcFlyNotchFeature(ByRef solt As Solid3d, topZ As Double, botZ As Double, maxPt As Point3d,
                                        minPt As Point3d, solextents As Extents3d, mat As Matrix3d,
                                        ByRef completed As Boolean)
        Dim p1 As Point3d
        Dim p2 As Point3d
        Dim error_ As Double, index As Integer
        Dim brp As Brep, face As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim bl As BoundaryLoop, ed As Edge
        Dim oldCones As Integer, newCones As Integer
        Dim degree As Integer, sp As NurbCurve3d
        Dim faceSurface As NurbSurface = Nothing
        Dim excCrv As ExternalCurve3d
        Dim mPoly As Polyline, entloop As Entity = Nothing, mPln As Plane = Nothing, mpt3d As New Point3d
        Dim LAYname As String = ""
        Dim PrfName As String = "McFlyNotch"

        ' error_ becomes 10^-(Decs-1): with Settings.Decs = 4 the loop runs three times and gives
        ' 0.001, while with Decs of 1 or less it never runs and the tolerance stays 1.
        error_ = 1
        For index = 1 To Settings.Decs - 1
            error_ = error_ * 0.1
        Next

        ' Reset first so that every early exit (no match, or a BRep exception) leaves the caller's
        ' flag False.
        completed = False
        Dim checkingZ = Math.Abs(topZ - botZ)
        brp = New Brep(solt)
        Using brp
            Dim isGood As Boolean = False
            ' Only solids with 16 or 18 faces are searched; any other count falls through to the
            ' isGood test with isGood still False.
            Select Case brp.Faces.Count
                Case 16, 18
                    Dim iPlanarLoops As Boolean = False
                    ' Counts faces in enumeration order, so brp.Faces(index) after the search
                    ' reaches the face that matched.
                    Dim tempIndex As Integer = 0
                    For Each face In brp.Faces
                        Using face
                            ' A face is a candidate top face only if it has one loop, its NURBS
                            ' surface is degree 1 in both directions, the loop is exterior, and
                            ' both the min and max corners of the loop lie within error_ of topZ.
                            If face.Loops.Count = 1 Then
                                faceSurface = face.GetSurfaceAsNurb()
                                Using faceSurface
                                    If faceSurface.DegreeInU = 1 And faceSurface.DegreeInV = 1 Then
                                        bl = face.Loops(0)
                                        Using bl
                                            If bl.LoopType = LoopType.LoopExterior Then
                                                SupportFunctions.GetMinMaxOfLoop(bl, p1, p2)
                                                'проверяем точки верхней грани
                                                If (Math.Abs(p1.Z - topZ) < error_) And
                                                            (Math.Abs(p2.Z - topZ) < error_) Then

                                                    If bl.Edges.Count = 6 Then 'Определяемся с отверстием при соединении
                                                        oldCones = 0
                                                        newCones = 0

                                                        For Each ed In bl.Edges
                                                            Using ed
                                                                sp = ed.GetCurveAsNurb
                                                                Using sp
                                                                    degree = sp.Degree
                                                                    If degree = 1 Then
                                                                        oldCones = oldCones + 1

                                                                        ' VB's And binds tighter than Or, so this tests four
                                                                        ' pairs: both endpoints on the solid's min Y, max X,
                                                                        ' max Y or min X side. Such an edge has already been
                                                                        ' counted in oldCones, and Continue For only skips
                                                                        ' the arc test for it.
                                                                        If (Math.Abs(ed.Vertex1.Point.Y - solextents.MinPoint.Y) < error_) And
                                                                                    (Math.Abs(ed.Vertex2.Point.Y - solextents.MinPoint.Y) < error_) Or
                                                                                    (Math.Abs(ed.Vertex1.Point.X - solextents.MaxPoint.X) < error_) And
                                                                                    (Math.Abs(ed.Vertex2.Point.X - solextents.MaxPoint.X) < error_) Or
                                                                                    (Math.Abs(ed.Vertex1.Point.Y - solextents.MaxPoint.Y) < error_) And
                                                                                    (Math.Abs(ed.Vertex2.Point.Y - solextents.MaxPoint.Y) < error_) Or
                                                                                    (Math.Abs(ed.Vertex1.Point.X - solextents.MinPoint.X) < error_) And
                                                                                    (Math.Abs(ed.Vertex2.Point.X - solextents.MinPoint.X) < error_) Then
                                                                            Continue For
                                                                        End If

                                                                    End If

                                                                    ' Only degree-2 edges that are true circular arcs
                                                                    ' raise newCones; edges of any other degree add to
                                                                    ' neither count.
                                                                    If degree = 2 Then
                                                                        excCrv = ed.Curve
                                                                        Using excCrv
                                                                            If excCrv.IsCircularArc Then
                                                                                Using AA As CircularArc3d = CType(excCrv.NativeCurve, CircularArc3d)

                                                                                    newCones = newCones + 1
                                                                                End Using
                                                                            End If
                                                                        End Using
                                                                    End If
                                                                End Using
                                                            End Using
                                                        Next

                                                        ' Exactly one straight edge and five arcs accepts
                                                        ' the face. The edge loop has already finished, so
                                                        ' Exit For leaves the face loop, and index keeps
                                                        ' this face's position.
                                                        If oldCones = 1 And newCones = 5 Then
                                                            isGood = True
                                                            index = tempIndex
                                                            Exit For
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End Using
                                    End If
                                End Using

                            End If
                        End Using
                        If iPlanarLoops = True Then Exit For
                        tempIndex = tempIndex + 1
                    Next
            End Select

            If isGood Then
                ' The face was disposed during the search, so it is fetched again by position and
                ' its single loop is read again.
                face = brp.Faces(index)
                Using face
                    bl = face.Loops(0)

                    Dim topThickness = Math.Abs(topZ - botZ)

                    ' mpt3d is still the default origin, so the plane passes through (0, 0, topZ)
                    ' with a +Z normal; the loop's curves are converted on this plane.
                    mpt3d = New Point3d(mpt3d.X, mpt3d.Y, topZ)
                    Dim normVector = New Vector3d(0, 0, 1)
                    mPln = New Plane(mpt3d, normVector)
                    Dim dbObjs = New Collection()
                    ' A BRep exception abandons the notch. The plane and the curves already
                    ' cloned are disposed and nothing is converted.
                    Try
                        For Each ed In bl.Edges
                            Using ed
                                Using curve = ed.Curve
                                    If Not IsNothing(curve) Then
                                        If Not curve.IsDegenerate(curve) Then
                                            ' Each non-degenerate curve is cloned because the edge
                                            ' and its curve are disposed at the end of each
                                            ' iteration; dbObjs holds the clones until they are
                                            ' disposed after conversion.
                                            dbObjs.Add(curve.Clone())
                                        End If
                                    End If
                                End Using
                            End Using
                        Next
                    Catch exp As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                        bl.Dispose()
                        mPln.Dispose()
                        For Each crv As Curve3d In dbObjs
                            crv.Dispose()
                        Next
                        Return
                    End Try
                    bl.Dispose()

                    ' ConvertLoopToEntity builds the outline from the clones, after which the
                    ' plane and the clones are no longer needed.
                    entloop = SupportFunctions.ConvertLoopToEntity(dbObjs, mPln, False)
                    mPln.Dispose()
                    For Each crv As Curve3d In dbObjs
                        crv.Dispose()
                    Next

                    ' The measured thickness is snapped to a nominal value when it falls in one of
                    ' these bands, checked with error_. For example, 1.182 lies in 1.179–1.1839
                    ' and becomes 1.18. A thickness outside every band is kept as measured.
                    If HelperFunctions.IsThicknessBetween(topThickness, 1.173, 1.1789, error_) Then
                        topThickness = 1.176
                    ElseIf HelperFunctions.IsThicknessBetween(topThickness, 1.179, 1.1839, error_) Then
                        topThickness = 1.18
                    ElseIf HelperFunctions.IsThicknessBetween(topThickness, 1.184, 1.1889, error_) Then
                        topThickness = 1.185
                    ElseIf HelperFunctions.IsThicknessBetween(topThickness, 1.189, 1.1969, error_) Then
                        topThickness = 1.192
                    ElseIf HelperFunctions.IsThicknessBetween(topThickness, 1.197, 1.2039, error_) Then
                        topThickness = 1.2
                    ElseIf HelperFunctions.IsThicknessBetween(topThickness, 1.204, 1.2089, error_) Then
                        topThickness = 1.205
                    End If

                    ' Gives "HMIMcFlyNotch_" followed by the converted thickness, formatted to
                    ' Settings.Decs decimals.
                    LAYname = "HMI" & PrfName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(topThickness), Settings.Decs)

                    'under
                    mPoly = CType(entloop, Polyline)
                    ' The returned polyline replaces mPoly, and every later step works on it
                    ' rather than on the converted loop.
                    mPoly = SupportFunctions.ExtendCutOutUsingProfile(mPoly, 0.1, 0.1, False, Nothing)
                    ' A negative thickness extrudes the outline downward from the top-face plane
                    ' by the part thickness. The outline is built in the face's coordinates and is
                    ' only then moved by mat.
                    mPoly.Thickness = -topThickness
                    mPoly.TransformBy(mat)

                    _acad.AddEntity(mPoly, LAYname, False)

                    ' Set only after the entity is added; through the ByRef parameter this reaches
                    ' ctx.Completed, so a later CanExecute on the same context returns False.
                    completed = True
                End Using
            End If
        End Using
    End Sub

End Class
