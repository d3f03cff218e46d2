' Recognizes a solid whose top face is bounded by two circular-arc edges, and adds one circle per
' arc, named as a hole or cut-out. CanExecute admits the context while it is not completed and has
' no cut-plane layer name, and Execute forwards the context fields to CreateDoubleDrill. That
' routine scans the solid's boundary representation for the first degree-1 top face with two edges
' and collects a Circle for each circular arc. It classifies each circle by diameter and by
' whether the solid's height matches the context extents. It then adds the circle, extruded
' downward, through the AutoCAD context.
Imports System.Math
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.BoundaryRepresentation


<AlgorithmCode("HMI")>
Public Class DoubleDrill
    Implements IFeatureAlgorithm

    Private ReadOnly _acad As AutoCADContext
    ''' <summary>
    ''' Units scales the diameter and height tolerances used when naming the circles.
    ''' </summary>
    Private ReadOnly Units As Double
    Public Sub New(acad As AutoCADContext)
        Me._acad = acad
        Me.Units = acad.Units
    End Sub
    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            Return "DoubleDrill"
        End Get
    End Property
    Public Sub Execute(ctx As FeatureContext) Implements IFeatureAlgorithm.Execute
        Call CreateDoubleDrill(ctx.Solc,
                               ctx.TopZ,
                               ctx.BotZ,
                               ctx.MaxPt,
                               ctx.MinPt,
                               ctx.SolExtents,
                               ctx.Mat,
                               ctx.Completed)
    End Sub
    Public Function CanExecute(ctx As FeatureContext) As Boolean Implements IFeatureAlgorithm.CanExecute
        If ctx.Completed Then Return False
        If ctx.CutPlaneLayerName <> "" Then Return False
        Return True
    End Function
    ''' <summary>
    ''' completed is ByRef, so setting it changes the caller's ctx.Completed, and CanExecute then
    ''' refuses that context.
    ''' </summary>
    Public Sub CreateDoubleDrill(ByRef solt As Solid3d,
    ByVal topZ As Double,
    ByVal botZ As Double,
    ByVal maxPt As Point3d,
    ByVal minPt As Point3d,
    ByVal solextents As Extents3d,
    ByVal mat As Matrix3d,
    ByRef completed As Boolean)

        Dim minEdgMid As Point3d
        Dim maxEdgMid As Point3d
        Dim faceInx As Integer
        Dim brepface As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim bplline As BoundaryLoop
        Dim ledgeinfo As Edge
        Dim nurbC3d As NurbCurve3d
        Dim nurbSurf As NurbSurface = Nothing
        Dim secMaxLength As Double
        Dim min0 As Integer
        Dim iTransFile As Double

        Dim cnt0 As Integer

        Dim foundok As Boolean
        Dim found0 As Boolean
        Dim lghtind0 As Integer
        Dim ext As ExternalCurve3d
        Dim cirArc As CircularArc3d
        Dim circles2 As New List(Of Circle)
        Dim adrill As Entity = Nothing
        Dim pln As Plane = Nothing
        Dim pmin As New Point3d
        Dim pmax As New Point3d
        Dim normal As Vector3d
        Dim height As Double
        Dim osloop As Collection
        Dim FeatureName As String = ""
        Dim length As Double = 0

        Dim MaxLength As Double = 0


        ' Indicatore per ciclare tra i valori
        Dim nIndex As Integer = 0

        ' heightF is the Z span of the extents supplied by the context, and geoExt holds the
        ' solid's own extents. Comparing the two spans later decides between the depth-specific
        ' and the full-height names.
        Dim heightF As Double = Abs(solextents.MaxPoint.Z - solextents.MinPoint.Z)
        Dim errMin As Boolean
        Dim geoExt As Extents3d = solt.GeometricExtents

        ' As in Dog_Bone, iTransFile becomes 10 to the power of 1 minus Settings.Decs, for example
        ' 0.01 for Decs 3, and bounds how far a face may sit from topZ.
        iTransFile = 1.0
        For nIndex = 1 To Settings.Decs - 1
            iTransFile = 0.1 * iTransFile
        Next
        Dim sold As New Brep(solt)
        Dim repBrepface As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim cylFound As Boolean
        Using sold
            foundok = False
            ' Only a solid with exactly four faces is examined; otherwise nothing is added.
            If sold.Faces.Count = 4 Then
                found0 = False
                min0 = 0
                ' min0 counts faces in enumeration order so the match can be fetched by index. The
                ' first top face with exactly two edges ends the scan whether or not it matches.
                For Each brepface In sold.Faces
                    Using brepface
                        If brepface.Loops.Count = 1 Then
                            nurbSurf = brepface.GetSurfaceAsNurb()
                            Using nurbSurf
                                If nurbSurf.DegreeInU = 1 And nurbSurf.DegreeInV = 1 Then
                                    bplline = brepface.Loops(0)
                                    Using bplline
                                        If bplline.LoopType = LoopType.LoopExterior Then
                                            Call SupportFunctions.GetMinMaxOfLoop(bplline, minEdgMid, maxEdgMid)
                                            If Abs(minEdgMid.Z - topZ) < iTransFile And Abs(maxEdgMid.Z - topZ) < iTransFile Then

                                                If bplline.Edges.Count = 2 Then
                                                    cnt0 = 0
                                                    For Each ledgeinfo In bplline.Edges
                                                        Using ledgeinfo
                                                            nurbC3d = ledgeinfo.GetCurveAsNurb()
                                                            Using nurbC3d
                                                                ' Each degree-2 edge that is a circular arc becomes
                                                                ' a new Circle with the arc's center, its radius and
                                                                ' a Z normal. These circles exist even if the face
                                                                ' is then rejected, which is why the Else branch
                                                                ' below disposes them.
                                                                If nurbC3d.Degree = 2 Then
                                                                    ext = ledgeinfo.Curve
                                                                    Using ext
                                                                        If ext.IsCircularArc = True Then
                                                                            cirArc = ext.NativeCurve
                                                                            circles2.Add(New Circle(cirArc.Center, New Vector3d(0, 0, 1), cirArc.Radius))
                                                                            cnt0 = cnt0 + 1
                                                                        End If
                                                                    End Using
                                                                End If
                                                            End Using
                                                        End Using
                                                    Next
                                                    ' Both edges must be circular arcs. With only one
                                                    ' arc, foundok stays False and the single collected
                                                    ' circle is disposed below.
                                                    If cnt0 = 2 Then
                                                        foundok = True
                                                        lghtind0 = min0
                                                        found0 = True
                                                        Exit For
                                                    Else
                                                        found0 = True
                                                    End If

                                                End If
                                            End If
                                        End If
                                    End Using
                                End If
                            End Using
                        End If
                    End Using
                    If found0 Then Exit For
                    min0 = min0 + 1

                Next
                ' On a match, each of the two circles is named and added; otherwise every
                ' collected circle is disposed.
                If foundok And circles2.Count = 2 Then

                    For Each mycircle As Autodesk.AutoCAD.DatabaseServices.Circle In circles2

                        brepface = sold.Faces(lghtind0)
                        Using brepface
                            Dim geoExtZ As Double = Abs(geoExt.MaxPoint.Z - geoExt.MinPoint.Z)
                            ' A diameter more than 0.01 * Units above Settings.MaxDrillDiameter
                            ' counts as a cut-out. With MaxDrillDiameter 35 and Units 1, 35.005 is
                            ' still a hole and 35.02 is a cut-out.
                            If mycircle.Diameter - Settings.MaxDrillDiameter > 0.01 * Units Then
                                ' A solid Z span differing from heightF by more than 0.001 * Units
                                ' gives the PktCutOut name, and matching spans give CutOut.
                                If Abs(heightF - Abs(geoExtZ)) > 0.001 * Units Then
                                    ' The diameter is formatted with digit grouping off through
                                    ' the TriState.False argument, while the depth uses the
                                    ' defaults. Both pass through ConvertToMeasure first.
                                    FeatureName = "PktCutOut" & Settings.CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(mycircle.Diameter), Settings.Decs, , , TriState.False) & "_" & FormatNumber(ConvertToMeasure(geoExtZ), Settings.Decs, , , )

                                Else
                                    FeatureName = "CutOut" & Settings.CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(mycircle.Diameter), Settings.Decs, , , TriState.False) & "_" & FormatNumber(ConvertToMeasure(geoExtZ), Settings.Decs, , , )
                                End If

                            Else
                                ' Holes use the same span test. With heightF 18 and geoExtZ 12,
                                ' the name ends in the formatted diameter and 12, while matching
                                ' spans end in _Thru instead of a depth.
                                If Abs(heightF - Abs(geoExtZ)) > 0.001 * Units Then
                                    FeatureName = "Hole" & Settings.CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(mycircle.Diameter), Settings.Decs, , , TriState.False) & "_" & FormatNumber(ConvertToMeasure(geoExtZ), Settings.Decs, , , )
                                Else
                                    FeatureName = "Hole" & Settings.CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(mycircle.Diameter), Settings.Decs, , , TriState.False) & "_Thru"
                                End If

                            End If
                            ' A negative Thickness extends the circle opposite its Z normal by the
                            ' solid's own Z span. mat is applied before the circle is added under
                            ' FeatureName.
                            mycircle.Thickness = -geoExtZ
                            mycircle.TransformBy(mat)
                            _acad.AddEntity(mycircle, FeatureName, False)

                            ' completed is set for each added circle and stays unset when no match
                            ' is found.
                            completed = True
                        End Using
                    Next

                Else
                    For Each unusedCircle As Circle In circles2
                        unusedCircle.Dispose()
                    Next
                End If

            End If
        End Using
    End Sub
End Class
