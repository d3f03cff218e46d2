' Recognizes a second notch type on a panel solid and adds it as an open extruded path. CanExecute
' applies the same gate as McFly_Notch, and Execute hands the context fields to
' CreateHMINarniaNotch. That method searches a 16-face solid for a planar top face whose
' fourteen-edge outer loop has eight straight edges and six arcs of two allowed radii, with a
' total edge length near one of two targets. On a match, the loop becomes a polyline, which is
' extended while a shared setting is temporarily overridden, then reordered and opened, given a
' negative thickness and added on a layer named from the thickness.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Runtime

<AlgorithmCode("HMI")>
Public Class Narnia_Notch
    Implements IFeatureAlgorithm

    Private ReadOnly _acad As AutoCADContext
    ''' <summary>
    ''' Scales every absolute tolerance, radius and target length below.
    ''' </summary>
    Private ReadOnly Units As Double

    Public Sub New(acad As AutoCADContext)
        _acad = acad
        Units = acad.Units
    End Sub

    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            Return "Narnia Notch"
        End Get
    End Property

    Public Sub Execute(ctx As FeatureContext) Implements IFeatureAlgorithm.Execute
        CreateHMINarniaNotch(ctx.Solc, ctx.TopZ, ctx.BotZ, ctx.MaxPt, ctx.MinPt, ctx.SolExtents, ctx.Mat, ctx.Completed)
    End Sub

    ''' <summary>
    ''' With Units = 25.4, TopZ and BotZ must each be within 0.0254 of the solid's max and min Z,
    ''' and the context must be neither completed nor tied to a cut-plane layer.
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

    ''' <summary>
    ''' completed is never reset here, so when nothing matches, the caller's flag keeps the value it
    ''' came in with.
    ''' </summary>
    Private Sub CreateHMINarniaNotch(ByRef solt As Solid3d, topZ As Double, botZ As Double, maxPt As Point3d,
                                      minPt As Point3d, solextents As Extents3d, mat As Matrix3d,
                                      ByRef completed As Boolean)
        Dim p1 As Point3d
        Dim p2 As Point3d, error_ As Double, index As Integer
        Dim brp As Brep, face As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim bl As BoundaryLoop, ed As Edge
        Dim newCones As Integer
        Dim degree As Integer, sp As NurbCurve3d
        Dim ns As Double, faceSurface As NurbSurface = Nothing
        Dim excCrv As ExternalCurve3d, AA As CircularArc3d
        Dim mPoly As Polyline, entloop As Entity = Nothing, mPln As Plane = Nothing, mpt3d As New Point3d

        ' error_ becomes 10^-(Decs-1), e.g. 0.01 for Settings.Decs = 3, and stays 1 when Decs is 1
        ' or less.
        error_ = 1
        For index = 1 To Settings.Decs - 1
            error_ = error_ * 0.1
        Next

        Dim checkingZ = Math.Abs(topZ - botZ)
        brp = New Brep(solt)
        Using brp
            Dim isGood As Boolean = False
            ' Only 16-face solids are searched; any other count leaves isGood False.
            Select Case brp.Faces.Count
                Case 16
                    Dim iPlanarLoops As Boolean = False
                    ' Counts faces in enumeration order, so brp.Faces(index) later reaches the
                    ' matched face.
                    Dim tempIndex As Integer = 0
                    For Each face In brp.Faces
                        Using face
                            ' A candidate top face has one loop, a NURBS surface of degree 1 in
                            ' both directions, an exterior loop, and loop min and max corners
                            ' within error_ of topZ.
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

                                                    ' ns accumulates the lengths of the straight edges
                                                    ' plus the lengths of the qualifying arcs of this
                                                    ' loop.
                                                    ns = 0.0

                                                    If bl.Edges.Count = 14 Then 'Определяемся с отверстием при соединении
                                                        Dim oldCones As Integer = 0
                                                        newCones = 0

                                                        Dim CCdistance As Double = 0.0
                                                        Dim ARClength As Double = 0.0

                                                        For Each ed In bl.Edges
                                                            Using ed
                                                                sp = ed.GetCurveAsNurb
                                                                Using sp
                                                                    degree = sp.Degree
                                                                    If degree = 1 Then
                                                                        ' For a straight edge, the distance between its
                                                                        ' vertices is its length.
                                                                        CCdistance = ed.Vertex1.Point.DistanceTo(ed.Vertex2.Point)
                                                                        ns = ns + CCdistance

                                                                        oldCones = oldCones + 1
                                                                        Continue For
                                                                    End If

                                                                    If degree = 2 Then
                                                                        excCrv = ed.Curve
                                                                        Using excCrv
                                                                            If excCrv.IsCircularArc Then
                                                                                AA = excCrv.NativeCurve
                                                                                Using AA
                                                                                    ' Only arcs of radius 0.125 or 0.25 units, within
                                                                                    ' error_, add to ns and newCones; arcs of other
                                                                                    ' radii are counted nowhere.
                                                                                    If (Math.Abs(AA.Radius - (0.125 * Units)) < error_) Or
                                                                                                    (Math.Abs(AA.Radius - (0.25 * Units)) < error_) Then
                                                                                        ' Arc length runs from the start parameter to the
                                                                                        ' end parameter with a tolerance of 0.0001 * Units.
                                                                                        ARClength = AA.GetLength(AA.GetParameterOf(AA.StartPoint),
                                                                                                                 AA.GetParameterOf(AA.EndPoint), 0.0001 * Units)
                                                                                        ns = ns + ARClength
                                                                                        newCones = newCones + 1
                                                                                    End If
                                                                                End Using
                                                                            End If
                                                                        End Using
                                                                    End If
                                                                End Using
                                                            End Using
                                                        Next

                                                        ' The length targets are d1 + d3 + d4 or d2 + d3 +
                                                        ' d4, which come to about 16.373 and 16.493 when
                                                        ' Units = 1.
                                                        Dim d1 As Double = 14.802 * Units
                                                        Dim d2 As Double = 14.922 * Units
                                                        Dim d3 As Double = 0.7853981633974483 * Units
                                                        Dim d4 As Double = 0.7853981633974483 * Units

                                                        ' Acceptance needs eight straight edges, six
                                                        ' qualifying arcs, and ns within 0.1 * Units of
                                                        ' either target. For example, with Units = 1, ns =
                                                        ' 16.42 is within 0.1 of both targets and is
                                                        ' accepted.
                                                        If oldCones = 8 And newCones = 6 Then
                                                            If (Math.Abs(ns - (d1 + d3 + d4)) < 0.1 * Units) Or
                                                                    (Math.Abs(ns - (d2 + d3 + d4)) < 0.1 * Units) Then
                                                                isGood = True
                                                                index = tempIndex

                                                                ' The flag makes the check after this face's Using
                                                                ' block leave the face loop.
                                                                iPlanarLoops = True
                                                            End If
                                                        End If

                                                        ' This sits after the edge loop, so it leaves the
                                                        ' face loop: the search ends at the first top face
                                                        ' with 14 edges, whether or not that face matched.
                                                        Exit For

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
                ' The face was disposed during the search, so it is fetched again by position.
                face = brp.Faces(index)
                Using face
                    bl = face.Loops(0)

                    Dim topThickness = Math.Abs(topZ - botZ)

                    ' mpt3d is the default origin, so the plane passes through (0, 0, topZ) with a
                    ' +Z normal.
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
                                            ' Cloned because the edge and its curve are disposed
                                            ' each iteration; dbObjs owns the clones until they
                                            ' are disposed after conversion.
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

                    ' The outline is built from the clones; the plane and the clones are disposed
                    ' right after.
                    entloop = SupportFunctions.ConvertLoopToEntity(dbObjs, mPln, False)
                    mPln.Dispose()
                    For Each crv As Curve3d In dbObjs
                        crv.Dispose()
                    Next

                    mPoly = CType(entloop, Polyline)

                    ' The shared Settings.CutOutExtension is set to 0.5 * Units only around the
                    ' ExtendCutOutUsingProfile call, whose numeric arguments are both 0, and the
                    ' previous value is put back right after.
                    Dim cutOutExtension_ = Settings.CutOutExtension
                    Settings.CutOutExtension = 0.5 * Units

                    mPoly = SupportFunctions.ExtendCutOutUsingProfile(mPoly, 0, 0, False, Nothing)

                    Settings.CutOutExtension = cutOutExtension_

                    ' The last vertex is handed to SupportFunctions.NewStartPoint as the new
                    ' start. The polyline is then opened and its final vertex removed, leaving an
                    ' open path instead of a closed loop.
                    Dim outstartpoint = mPoly.GetPoint3dAt(mPoly.NumberOfVertices - 1)
                    SupportFunctions.NewStartPoint(mPoly, outstartpoint)

                    mPoly.Closed = False

                    mPoly.RemoveVertexAt(mPoly.NumberOfVertices - 1)
                    ' The measured thickness is used unsnapped and extrudes downward before mat
                    ' moves the path into place.
                    mPoly.Thickness = -topThickness
                    mPoly.TransformBy(mat)

                    ' The layer is "HMINarniaNotch_" plus the converted thickness at Settings.Decs
                    ' decimals.
                    _acad.AddEntity(mPoly, "HMINarniaNotch_" & FormatNumber(SupportFunctions.ConvertToMeasure(topThickness), Settings.Decs), False)

                    ' Set only after the entity is added; through the ByRef parameter this reaches
                    ' ctx.Completed, so a later CanExecute returns False.
                    completed = True
                End Using
            End If
        End Using
    End Sub

End Class
