' Recognises an eight-face solid of a fixed footprint, OverSizeLength by OverSizeWidth scaled by
' Units in either orientation. Its flat top face must be bounded by four straight edges and two
' circular arcs, with one straight edge lying on a side of the context's extents. The footprint is
' checked first, and only then is a BRep built and its faces scanned for the first exterior top
' loop with six edges. A matching loop is flattened into a polyline at topZ and passed through
' SupportFunctions.ExtendCutOutUsingProfile. It is then extruded downward by the top-to-bottom
' span, moved by the context matrix and added to the drawing, and the ByRef completed flag is set.
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.ApplicationServices
Imports Microsoft.VisualBasic
Imports System.Math

<AlgorithmCode("HMI")>
Public Class S9205247
    Implements IFeatureAlgorithm

    Private ReadOnly _acad As AutoCADContext
    Private ReadOnly Units As Double

    Sub New(acad As AutoCADContext)
        _acad = acad
        Units = acad.Units
    End Sub

    Public ReadOnly Property Name As String Implements CabinetRecognition.IFeatureAlgorithm.Name
        Get
            Return "S9205247"
        End Get
    End Property
    ''' <summary>
    ''' Completed goes in ByRef, so the reset to False at the start and the later True both reach
    ''' ctx.Completed.
    ''' </summary>
    Public Sub Execute(ctx As FeatureContext) Implements IFeatureAlgorithm.Execute
        CreateS9205247Feature(ctx.Solc, ctx.TopZ, ctx.BotZ, ctx.MaxPt, ctx.MinPt, ctx.SolExtents, ctx.Mat, ctx.Completed)
    End Sub
    ''' <summary>
    ''' Besides the checks Rafix uses, BotZ must also match MinPt.Z within 0.001 * Units, so both
    ''' the top and the bottom of the solid must line up with the context bounds.
    ''' </summary>
    Public Function CanExecute(ctx As FeatureContext) As Boolean Implements IFeatureAlgorithm.CanExecute
        Return (Not ctx.Completed) AndAlso
       ctx.CutPlaneLayerName = "" AndAlso
       Abs(ctx.TopZ - ctx.MaxPt.Z) < 0.001 * Units AndAlso
       Abs(ctx.BotZ - ctx.MinPt.Z) < 0.001 * Units
    End Function
    Private Sub CreateS9205247Feature(ByRef solt As Solid3d, ByVal topZ As Double, ByVal botZ As Double, ByVal maxPt As Point3d, ByVal minPt As Point3d, solextents As Extents3d, mat As Matrix3d, ByRef completed As Boolean)
        Dim i, index As Integer
        Dim faceLoop As BoundaryLoop
        Dim anArc As NurbCurve3d
        Dim thisNurb As NurbSurface = Nothing
        Dim Delta As Double
        Dim DecAdjust As Double
        Dim OkToProcess As Boolean
        Dim OkToMakeCutOut As Boolean
        Dim HasCutOut As Boolean
        Dim LineCount, ArcCount As Integer
        Dim minpt1, maxpt1 As Point3d
        Dim flatarcsegment As Polyline
        Dim ent As Entity = Nothing
        Dim plane1 As Plane = Nothing
        Dim CenterPoint As Point3d = New Point3d
        Dim nvect As Vector3d
        Dim Depth As Double
        Dim coll1 As Collection
        Dim Name As String = ""
        Dim brepface1 As Autodesk.AutoCAD.BoundaryRepresentation.Face
        ' Footprint sizes in units of 1; both are multiplied by Units before they are compared.
        Const OverSizeLength As Double = 3.62
        Const OverSizeWidth As Double = 0.84

        ' Same tolerance as Rafix: 0.1 raised to (Settings.Decs - 1), e.g. Decs = 2 gives 0.1.
        Delta = 1
        For i = 1 To Settings.Decs - 1
            Delta *= 0.1
        Next i
        ' Cleared up front, so a solid that does not match reports not completed even if the flag
        ' came in set.
        completed = False

        Dim solextents1 As Extents3d = solt.GeometricExtents

        ' Width is the X span and Length the Y span of the solid's own extents, not of the
        ' passed-in solextents.
        Dim Width As Double = Abs(solextents1.MaxPoint.X - solextents1.MinPoint.X)
        Dim Length As Double = Abs(solextents1.MaxPoint.Y - solextents1.MinPoint.Y)

        ' With Units = 1 and Delta = 0.01, a 0.84 by 3.62 footprint passes, and so does 3.62 by
        ' 0.84 through the ElseIf branch; anything else skips the BRep work entirely.
        If Abs(Length - (OverSizeLength * Units)) < Delta Then
            If Abs(Width - (OverSizeWidth * Units)) < Delta Then
                OkToProcess = True
            End If
        ElseIf Abs(Width - (OverSizeLength * Units)) < Delta Then
            If Abs(Length - (OverSizeWidth * Units)) < Delta Then
                OkToProcess = True
            End If
        End If

        DecAdjust = Abs(topZ - botZ)

        If OkToProcess Then
            Using brep1 = New Brep(solt)
                ' Exactly eight faces are required, and any other count leaves OkToMakeCutOut
                ' False, so nothing is added.
                If brep1.Faces.Count = 8 Then
                    OkToProcess = False
                    ' Face position counter; it is not advanced past the face that ends the
                    ' search, so index refers back into brep1.Faces.
                    i = 0
                    For Each face As Autodesk.AutoCAD.BoundaryRepresentation.Face In brep1.Faces
                        Using face
                            If face.Loops.Count = 1 Then
                                thisNurb = face.GetSurfaceAsNurb
                                Using thisNurb
                                    If thisNurb.DegreeInU = 1 And thisNurb.DegreeInV = 1 Then
                                        faceLoop = face.Loops(0)
                                        Using faceLoop
                                            If faceLoop.LoopType = LoopType.LoopExterior Then
                                                SupportFunctions.GetMinMaxOfLoop(faceLoop, minpt1, maxpt1)
                                                ' Only a planar exterior loop lying wholly at topZ
                                                ' within Delta is examined further.
                                                If Abs(minpt1.Z - topZ) < Delta And Abs(maxpt1.Z - topZ) < Delta Then
                                                    ' A six-edge top loop is the only shape classified
                                                    ' here.
                                                    If faceLoop.Edges.Count = 6 Then
                                                        LineCount = 0
                                                        ArcCount = 0
                                                        For Each edge As Edge In faceLoop.Edges

                                                            Using edge
                                                                anArc = edge.GetCurveAsNurb
                                                                Using anArc
                                                                    Select Case anArc.Degree
                                                                        Case 1
                                                                            LineCount += 1

                                                                            ' At least one straight edge must lie along a
                                                                            ' vertical side of the context extents, with both
                                                                            ' vertices on the same X or Y limit.
                                                                            If ((Abs(edge.Vertex1.Point.Y - solextents.MinPoint.Y) < Delta And Abs(edge.Vertex2.Point.Y - solextents.MinPoint.Y) < Delta) Or (Abs(edge.Vertex1.Point.X - solextents.MaxPoint.X) < Delta And Abs(edge.Vertex2.Point.X - solextents.MaxPoint.X) < Delta) Or (Abs(edge.Vertex1.Point.Y - solextents.MaxPoint.Y) < Delta And Abs(edge.Vertex2.Point.Y - solextents.MaxPoint.Y) < Delta) Or (Abs(edge.Vertex1.Point.X - solextents.MinPoint.X) < Delta And Abs(edge.Vertex2.Point.X - solextents.MinPoint.X) < Delta)) Then  'on a face
                                                                                HasCutOut = True
                                                                            End If
                                                                        ' Degree-2 edges count as arcs only if the external
                                                                        ' curve is a circular arc.
                                                                        Case 2
                                                                            Dim ThisExtCurve As ExternalCurve3d = edge.Curve
                                                                            Using ThisExtCurve
                                                                                If ThisExtCurve.IsCircularArc() Then
                                                                                    Using CircleArc1 As CircularArc3d = ThisExtCurve.NativeCurve
                                                                                        ArcCount += 1
                                                                                    End Using
                                                                                End If
                                                                            End Using
                                                                    End Select
                                                                End Using
                                                            End Using
                                                        Next
                                                        ' The pattern needs exactly four lines, two arcs and
                                                        ' the on-side edge; only then is the face index
                                                        ' recorded.
                                                        If (LineCount = 4 And ArcCount = 2 And HasCutOut) Then
                                                            OkToMakeCutOut = True
                                                            index = i
                                                        End If
                                                        ' Set for every six-edge top loop, so the first such
                                                        ' face ends the search whether or not it matched.
                                                        OkToProcess = True

                                                    End If
                                                End If
                                            End If
                                        End Using
                                    End If
                                End Using
                            End If
                        End Using

                        If OkToProcess Then Exit For
                        i += 1
                    Next
                End If
                'create the cutout
                If OkToMakeCutOut Then
                    ' The face is fetched again by its recorded position in the same BRep, so the
                    ' BRep must still be open here.
                    brepface1 = brep1.Faces(index)
                    Using brepface1

                        faceLoop = brepface1.Loops(0)

                        ' Depth is the span between the Z values, e.g. topZ = 18 and
                        ' botZ = 0 give 18.
                        Depth = Abs(topZ - botZ)

                        ' CenterPoint starts at the origin, so the projection plane passes through
                        ' (0, 0, topZ) with a +Z normal.
                        CenterPoint = New Point3d(CenterPoint.X, CenterPoint.Y, topZ)

                        nvect = New Vector3d(0.0, 0.0, 1.0)

                        plane1 = New Plane(CenterPoint, nvect)

                        coll1 = New Collection

                        ' A BRep exception abandons the feature. The plane and the curves
                        ' gathered before it are disposed and nothing is converted.
                        Try
                            ' Edge curves are cloned into the collection so that each edge and its
                            ' curve can be disposed at the end of its iteration.
                            For Each edge1 As Edge In faceLoop.Edges
                                Using edge1
                                    Using curve1 = edge1.Curve
                                        If (Not IsNothing(curve1)) AndAlso (Not curve1.IsDegenerate(curve1)) Then
                                            coll1.Add(curve1.Clone())
                                        End If
                                    End Using
                                End Using
                            Next
                        Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                            plane1.Dispose()
                            For Each curve1 As Curve3d In coll1
                                curve1.Dispose()
                            Next
                            Return
                        End Try

                        ' After conversion the plane and the cloned curves are no longer used, and
                        ' they are disposed here.
                        ent = SupportFunctions.ConvertLoopToEntity(coll1, plane1, False)
                        plane1.Dispose()

                        For Each curve1 As Curve3d In coll1
                            curve1.Dispose()
                        Next

                        ' e.g. a measure of 18 with Settings.Decs = 2 gives the name
                        ' "HMIS9205247_18.00".
                        Name = "HMI" & "S9205247" & "_" &
                FormatNumber(SupportFunctions.ConvertToMeasure(Depth), Settings.Decs)

                        ' This assignment needs the converted entity to be a Polyline at run time.
                        flatarcsegment = ent
                        Dim Exptype As Boolean
                        ' The returned polyline replaces the converted one, and the two 0.1 values
                        ' are passed as they are, without scaling by Units.
                        flatarcsegment = SupportFunctions.ExtendCutOutUsingProfile(flatarcsegment, 0.1, 0.1, Exptype, Nothing)
                        ' The negative thickness extrudes the outline downward by topZ - botZ from
                        ' the top face.
                        flatarcsegment.Thickness = -Depth
                        flatarcsegment.TransformBy(mat)

                        ' Unlike Rafix, the last argument here is False.
                        _acad.AddEntity(flatarcsegment, Name, False)

                        ' Set only after the entity has been added, so an early return from the
                        ' catch block leaves completed False.
                        completed = True
                    End Using
                End If
            End Using
        End If
    End Sub
End Class
