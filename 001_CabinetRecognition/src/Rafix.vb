' Recognises a small six-face solid whose flat top face is bounded by three straight edges and one
' circular arc, with one straight edge lying on a side of the context's extents, and turns that
' face into a pocket cut-out. Execute unpacks the FeatureContext into CreateHMIRafix, which scans
' the solid's BRep faces to find the first exterior top loop at topZ. If that loop qualifies, its
' edges are flattened into a polyline on a plane at topZ. The polyline is given a negative
' thickness equal to the solid's height, moved by the context matrix and added to the drawing. The
' shared ByRef completed flag is then set so that later algorithms are skipped.
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.ApplicationServices
Imports Microsoft.VisualBasic
Imports System.Math

<AlgorithmCode("HMIPM")>
Public Class Rafix
    Implements IFeatureAlgorithm

    Private ReadOnly _acad As AutoCADContext
    ''' <summary>
    ''' Drawing unit scale copied from the context at construction; CanExecute uses it to scale its
    ''' Z tolerance.
    ''' </summary>
    Private ReadOnly Units As Double

    Sub New(acad As AutoCADContext)
        _acad = acad
        Units = acad.Units
    End Sub

    Public ReadOnly Property Name As String Implements CabinetRecognition.IFeatureAlgorithm.Name
        Get
            Return "Rafix"
        End Get
    End Property
    ''' <summary>
    ''' ctx.Completed is passed ByRef, so the flag set inside CreateHMIRafix is written back to the
    ''' context, and for a property VB copies the value back after the call.
    ''' </summary>
    Public Sub Execute(ctx As FeatureContext) Implements IFeatureAlgorithm.Execute
        CreateHMIRafix(ctx.Solc, ctx.TopZ, ctx.BotZ, ctx.MaxPt, ctx.MinPt, ctx.SolExtents, ctx.Mat, ctx.Completed)
    End Sub

    ''' <summary>
    ''' Runs only while no earlier algorithm has completed, no cut-plane layer is named, and TopZ
    ''' matches MaxPt.Z within 0.001 * Units; with Units = 25.4 that tolerance is 0.0254.
    ''' </summary>
    Public Function CanExecute(ctx As FeatureContext) As Boolean Implements IFeatureAlgorithm.CanExecute
        Return (Not ctx.Completed) AndAlso
           ctx.CutPlaneLayerName = "" AndAlso
           Abs(ctx.TopZ - ctx.MaxPt.Z) < 0.001 * Units
    End Function
    ''' <summary>
    ''' Leaves completed untouched unless a cut-out is actually added, so a non-matching solid lets
    ''' later algorithms try.
    ''' </summary>
    Public Sub CreateHMIRafix(ByRef solt As Solid3d, ByVal topZ As Double, ByVal botZ As Double, ByVal maxPt As Point3d, ByVal minPt As Point3d, solextents As Extents3d, mat As Matrix3d, ByRef completed As Boolean)
        Dim i, index As Integer
        Dim thisFace As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim thisLoop As BoundaryLoop
        Dim Delta As Double
        Dim DecAdjust As Double
        Dim OkToMakeCutout As Boolean
        Dim HasCutOut As Boolean
        Dim LineCount, ArcCount As Integer
        Dim OkToProcess As Boolean
        Dim minpt1, maxpt1 As Point3d
        Dim CenterPoint As Point3d = Nothing
        Dim StartPoint As Point3d = Nothing
        Dim ThisExtCurve As ExternalCurve3d
        Dim flatarcsegment As Polyline
        Dim ent As Entity
        Dim plane1 As Plane
        Dim nvect As Vector3d
        Dim Depth As Double
        Dim coll1 As Collection
        Dim Name As String = ""

        ' The solid's own extents give the extrusion depth, while the solextents parameter is used
        ' only for the on-side edge tests.
        Dim solextents1 As Extents3d = solt.GeometricExtents

        DecAdjust = Abs(topZ - botZ)

        ' Delta becomes 0.1 raised to (Settings.Decs - 1), e.g. Decs = 3 gives 1 * 0.1 * 0.1 =
        ' 0.01; with Decs = 1 the loop does not run and Delta stays 1.
        Delta = 1

        For i = 1 To Settings.Decs - 1
            Delta *= 0.1
        Next i

        Using brep1 = New Brep(solt)
            'check for rafix
            If brep1.Faces.Count = 6 Then
                OkToProcess = False
                ' i counts faces in enumeration order, so the matching face can be fetched again
                ' later by index from the same BRep.
                i = 0
                For Each face1 As Autodesk.AutoCAD.BoundaryRepresentation.Face In brep1.Faces
                    Using face1
                        If face1.Loops.Count = 1 Then
                            Using surface1 = face1.GetSurfaceAsNurb
                                ' Degree 1 in both U and V marks a planar face; curved faces are
                                ' passed over.
                                If surface1.DegreeInU = 1 And surface1.DegreeInV = 1 Then
                                    Using loop1 As BoundaryLoop = face1.Loops(0)
                                        If loop1.LoopType = LoopType.LoopExterior Then
                                            SupportFunctions.GetMinMaxOfLoop(loop1, minpt1, maxpt1)
                                            ' Both loop extremes must sit at topZ within Delta, so
                                            ' only a horizontal face at the top qualifies.
                                            If Abs(minpt1.Z - topZ) < Delta And Abs(maxpt1.Z - topZ) < Delta Then
                                                Dim sum1 As Double = 0
                                                ' Only a four-edge loop is classified; any other
                                                ' edge count moves on to the next face.
                                                If loop1.Edges.Count = 4 Then
                                                    LineCount = 0
                                                    ArcCount = 0
                                                    'has 3 LINES and 1 ARC
                                                    For Each edge1 As Edge In loop1.Edges
                                                        Using edge1
                                                            Using curve2 As NurbCurve3d = edge1.GetCurveAsNurb()
                                                                Select Case curve2.Degree
                                                                    Case 1
                                                                        LineCount += 1
                                                                        ' The straight edge must lie on one of the four
                                                                        ' vertical sides of solextents, with both vertices
                                                                        ' on the same X or Y limit.
                                                                        If ((Abs(edge1.Vertex1.Point.Y - solextents.MinPoint.Y) < Delta And Abs(edge1.Vertex2.Point.Y - solextents.MinPoint.Y) < Delta) Or (Abs(edge1.Vertex1.Point.X - solextents.MaxPoint.X) < Delta And Abs(edge1.Vertex2.Point.X - solextents.MaxPoint.X) < Delta) Or (Abs(edge1.Vertex1.Point.Y - solextents.MaxPoint.Y) < Delta And Abs(edge1.Vertex2.Point.Y - solextents.MaxPoint.Y) < Delta) Or (Abs(edge1.Vertex1.Point.X - solextents.MinPoint.X) < Delta And Abs(edge1.Vertex2.Point.X - solextents.MinPoint.X) < Delta)) Then  'on a face
                                                                            HasCutOut = True
                                                                            ' StartPoint becomes the midpoint of the boundary
                                                                            ' edge at Z = 0, e.g. vertices (0,0) and (10,0) give
                                                                            ' a unit vector (1,0) scaled by 5, so StartPoint is
                                                                            ' (5,0,0).
                                                                            sum1 = edge1.Vertex1.Point.DistanceTo(edge1.Vertex2.Point)
                                                                            Dim vect1 As Vector3d = edge1.Vertex1.Point.GetVectorTo(edge1.Vertex2.Point)
                                                                            vect1 = vect1.MultiplyBy(1 / vect1.Length)
                                                                            vect1 = vect1.MultiplyBy(sum1 / 2)
                                                                            StartPoint = New Point3d(edge1.Vertex1.Point.X + vect1.X, edge1.Vertex1.Point.Y + vect1.Y, 0)
                                                                        End If
                                                                    ' A degree-2 NURBS is counted as an arc only when
                                                                    ' the underlying external curve reports itself
                                                                    ' circular.
                                                                    Case 2
                                                                        ThisExtCurve = edge1.Curve
                                                                        Using ThisExtCurve
                                                                            If ThisExtCurve.IsCircularArc() Then
                                                                                ArcCount += 1
                                                                            End If
                                                                        End Using
                                                                End Select
                                                            End Using
                                                        End Using
                                                    Next
                                                    If (LineCount = 3 And ArcCount = 1 And HasCutOut) Then
                                                        OkToMakeCutout = True
                                                        index = i
                                                        OkToProcess = True
                                                        Exit For
                                                    Else
                                                        ' The first four-edge top face ends the search
                                                        ' whether or not it matched, so no other face is
                                                        ' tried after it.
                                                        OkToProcess = True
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
                    ' i is not advanced past the matching face, so index keeps that face's
                    ' position.
                    If OkToProcess Then Exit For
                    i += 1
                Next
            End If
            If OkToMakeCutout Then
                thisFace = brep1.Faces(index)
                Using thisFace

                    thisLoop = thisFace.Loops(0)

                    Depth = Abs(solextents1.MaxPoint.Z - solextents1.MinPoint.Z)

                    ' CenterPoint was never assigned, so the plane passes through (0, 0, topZ)
                    ' with a +Z normal.
                    CenterPoint = New Point3d(CenterPoint.X, CenterPoint.Y, topZ)

                    nvect = New Vector3d(0.0, 0.0, 1.0)

                    plane1 = New Plane(CenterPoint, nvect)

                    coll1 = New Microsoft.VisualBasic.Collection

                    ' A BRep exception here is swallowed, and conversion continues with whatever
                    ' curves were gathered before it.
                    Try
                        For Each edge1 As Edge In thisLoop.Edges
                            Using edge1
                                Using curve1 = edge1.Curve
                                    ' Null and degenerate edge curves are skipped, and clones are
                                    ' stored so that the edges can be disposed right away.
                                    If (Not IsNothing(curve1)) AndAlso (Not curve1.IsDegenerate(curve1)) Then
                                        coll1.Add(curve1.Clone())
                                    End If
                                End Using
                            End Using
                        Next
                    Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                    End Try

                    ent = SupportFunctions.ConvertLoopToEntity(coll1, plane1, False)
                    plane1.Dispose()

                    ' The clones belong to this method and are disposed once the entity has been
                    ' built.
                    For Each curve1 As Curve3d In coll1
                        curve1.Dispose()
                    Next

                    ' This assignment needs the converted entity to be a Polyline at run time.
                    flatarcsegment = ent
                    SupportFunctions.NewStartPoint(flatarcsegment, StartPoint)

                    ' FormatNumber shows Settings.Decs decimals, so a measure of 18 with Decs = 2
                    ' names the entity "PktCutOut_18.00".
                    Name = "PktCutOut_" &
                           FormatNumber(SupportFunctions.ConvertToMeasure(Depth), Settings.Decs)

                    ' The negative thickness extrudes the outline downward by the solid's full Z
                    ' span, starting from the top face.
                    flatarcsegment.Thickness = -Depth
                    ' The outline is built in the solid's working frame and is mapped by the
                    ' context matrix before it is added.
                    flatarcsegment.TransformBy(mat)

                    _acad.AddEntity(flatarcsegment, Name, True)
                    completed = True
                    Return
                End Using
            End If
        End Using

    End Sub
End Class
