' Recognizes a feature whose top face outline has four straight edges and twelve arcs of one
' radius, and adds that outline to the drawing as an extruded polyline. CanExecute admits a
' context only while it is not completed, has no cut-plane layer name, and has TopZ and BotZ
' within 0.001 times Units of MaxPt.Z and MinPt.Z. Execute then passes the context fields to
' IsDogBoneFeature. That routine scans the solid's boundary representation for the matching top
' face and converts its loop into an entity. It names the entity by the gap between the two
' longest edges and by the depth, then sets the completed flag.
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports System.Math

<AlgorithmCode("HMI")>
Public Class Dog_Bone
    Implements IFeatureAlgorithm
    Private ReadOnly _acad As AutoCADContext
    ''' <summary>
    ''' Units scales every length tolerance below: 0.001 * Units for matching lines and 0.005 *
    ''' Units for matching arc radii.
    ''' </summary>
    Private ReadOnly Units As Double
    Public Sub New(acad As AutoCADContext)
        Me._acad = acad
        Me.Units = acad.Units
    End Sub
    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            Return "Dog Bone"
        End Get
    End Property

    ''' <summary>
    ''' Execute does not recheck the conditions tested in CanExecute.
    ''' </summary>
    Public Sub Execute(ctx As FeatureContext) Implements IFeatureAlgorithm.Execute
        Call IsDogBoneFeature(ctx.Solc,
                              ctx.TopZ,
                              ctx.BotZ,
                              ctx.MaxPt,
                              ctx.MinPt,
                              ctx.SolExtents,
                              ctx.Mat,
                              ctx.Completed)
    End Sub
    ''' <summary>
    ''' Each check rejects the context. With Units 1 and MaxPt.Z 18, a TopZ of 17.9995 passes
    ''' (difference 0.0005) while 17.998 is refused (difference 0.002).
    ''' </summary>
    Public Function CanExecute(ctx As FeatureContext) As Boolean Implements IFeatureAlgorithm.CanExecute
        If ctx.Completed Then Return False
        If ctx.CutPlaneLayerName <> "" Then Return False
        If Math.Abs(ctx.TopZ - ctx.MaxPt.Z) >= 0.001 * Units Then Return False
        If Math.Abs(ctx.BotZ - ctx.MinPt.Z) >= 0.001 * Units Then Return False
        Return True
    End Function
    ''' <summary>
    ''' completed is ByRef, so setting it changes the caller's ctx.Completed, and CanExecute then
    ''' refuses that context.
    ''' </summary>
    Private Sub IsDogBoneFeature(ByRef solt As Solid3d,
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
        Dim polyMid As Point3d
        Dim polyMid2 As Point3d
        Dim brepface As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim bplline As BoundaryLoop
        Dim ledgeinfo As Edge
        Dim degree As Integer
        Dim nurbC3d As NurbCurve3d
        Dim nurbSurf As NurbSurface = Nothing
        Dim secMaxLength As Double
        Dim min0 As Integer
        Dim iTransFile As Double

        Dim cnt0 As Integer
        Dim cnt1 As Integer
        Dim foundok As Boolean
        Dim found0 As Boolean
        Dim lghtind0 As Integer
        Dim ext As ExternalCurve3d
        Dim cirArc As CircularArc3d
        Dim polyline2 As Polyline
        Dim adrill As Entity = Nothing
        Dim pln As Plane = Nothing
        Dim pmin As New Point3d
        Dim pmax As New Point3d
        Dim normal As Vector3d
        Dim height As Double
        Dim osloop As Collection
        Dim FeatureName As String = ""
        Dim lght As Double = 0
        Dim length As Double = 0

        Dim MaxLength As Double = 0

        ' Indicatore per ciclare tra i valori
        Dim nIndex As Integer = 0

        ' iTransFile becomes 10 to the power of 1 minus Settings.Decs. With Decs 3 the loop runs
        ' twice, taking it from 1 to 0.1 to 0.01; with Decs 1 or less it stays 1.0. It bounds how
        ' far a face may sit from topZ.
        iTransFile = 1.0
        For nIndex = 1 To Settings.Decs - 1
            iTransFile = 0.1 * iTransFile
        Next
        ' The Brep is built from solt and disposed by the Using block that follows, which also
        ' covers the second pass over its faces.
        Dim sold As New Brep(solt)
        Dim repBrepface As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim errMin As Boolean

        Using sold
            foundok = False
            ' Only a solid with exactly 18 faces is examined; any other count leaves foundok
            ' False, and nothing is added.
            If sold.Faces.Count = 18 Then
                found0 = False
                min0 = 0
                ' min0 counts faces in enumeration order so the matching face can be fetched again
                ' by index. It is incremented only after the found0 test, so an early exit leaves
                ' it on the current face.
                For Each brepface In sold.Faces
                    Using brepface
                        ' A candidate face has one loop, a surface of degree 1 in U and V, an
                        ' exterior loop type, and both loop extremes within iTransFile of topZ.
                        If brepface.Loops.Count = 1 Then

                            nurbSurf = brepface.GetSurfaceAsNurb()
                            Using nurbSurf
                                If nurbSurf.DegreeInU = 1 And nurbSurf.DegreeInV = 1 Then

                                    bplline = brepface.Loops(0)
                                    Using bplline

                                        If bplline.LoopType = LoopType.LoopExterior Then
                                            Call SupportFunctions.GetMinMaxOfLoop(bplline, minEdgMid, maxEdgMid)

                                            If Abs(minEdgMid.Z - topZ) < iTransFile And Abs(maxEdgMid.Z - topZ) < iTransFile Then


                                                ' The first top face with 16 edges ends the search
                                                ' whether or not it matches, because found0 is set
                                                ' in both branches below. Top faces with other edge
                                                ' counts let the scan continue.
                                                If bplline.Edges.Count = 16 Then
                                                    ' cnt0 counts straight edges, and cnt1 counts
                                                    ' circular arcs whose radius agrees with the first
                                                    ' arc seen.
                                                    cnt0 = 0
                                                    cnt1 = 0

                                                    For Each ledgeinfo In bplline.Edges
                                                        Using ledgeinfo
                                                            nurbC3d = ledgeinfo.GetCurveAsNurb()
                                                            Using nurbC3d
                                                                degree = nurbC3d.Degree()
                                                                If degree = 1 Then
                                                                    cnt0 = cnt0 + 1
                                                                    ' Each straight edge is projected onto XY as a
                                                                    ' two-vertex polyline so its length and midpoint can
                                                                    ' be read. Z is dropped because the face lies at
                                                                    ' topZ.
                                                                    Dim poly As New Autodesk.AutoCAD.DatabaseServices.Polyline
                                                                    Dim ptn1 As New Point2d(ledgeinfo.Vertex1.Point.X, ledgeinfo.Vertex1.Point.Y)
                                                                    Dim ptn2 As New Point2d(ledgeinfo.Vertex2.Point.X, ledgeinfo.Vertex2.Point.Y)
                                                                    poly.AddVertexAt(0, ptn1, 0.0, 0.0, 0.0)
                                                                    poly.AddVertexAt(1, ptn2, 0.0, 0.0, 0.0)

                                                                    ' MaxLength tracks the longest edge and polyMid its
                                                                    ' midpoint, while an edge equal to it within 0.001 *
                                                                    ' Units stores its midpoint in polyMid2. With edges
                                                                    ' 100, 30, 100, 30, the first 100 sets polyMid, the
                                                                    ' 30s are ignored and the second 100 sets polyMid2.
                                                                    If MaxLength = 0 Then
                                                                        MaxLength = poly.Length

                                                                        polyMid = poly.GetPointAtDist(poly.Length / 2)
                                                                    ElseIf Abs(poly.Length - MaxLength) < 0.001 * Units Then

                                                                        polyMid2 = poly.GetPointAtDist(poly.Length / 2)

                                                                    Else
                                                                        ' A shorter edge changes nothing, while a longer one
                                                                        ' replaces both polyMid and MaxLength.
                                                                        If MaxLength >= poly.Length Then

                                                                        Else
                                                                            polyMid = poly.GetPointAtDist(poly.Length / 2)
                                                                            MaxLength = poly.Length
                                                                        End If
                                                                    End If

                                                                ElseIf degree = 2 Then
                                                                    ext = ledgeinfo.Curve
                                                                    Using ext
                                                                        If ext.IsCircularArc = True Then
                                                                            cirArc = ext.NativeCurve
                                                                            Using cirArc
                                                                                ' lght starts at 0, so the first arc always sets it
                                                                                ' and counts. Later arcs count only within 0.005 *
                                                                                ' Units of it; with Units 1, radius 4.003 against 4
                                                                                ' counts and 4.01 does not.
                                                                                If lght = 0 Then
                                                                                    lght = cirArc.Radius
                                                                                    cnt1 = cnt1 + 1
                                                                                ElseIf Abs(lght - cirArc.Radius) <= 0.005 * Units Then
                                                                                    cnt1 = cnt1 + 1

                                                                                End If
                                                                            End Using
                                                                        End If
                                                                    End Using
                                                                End If
                                                            End Using
                                                        End Using
                                                    Next
                                                    ' Four lines and twelve equal-radius arcs make a
                                                    ' match. lghtind0 keeps the face index, and Exit For
                                                    ' leaves the face loop before min0 is incremented.
                                                    If cnt0 = 4 And cnt1 = 12 Then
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
            End If

            If foundok = True Then

                ' The matched face is fetched again by its recorded index, because the enumerated
                ' face was disposed when its Using block ended.
                brepface = sold.Faces(lghtind0)
                Using brepface

                    bplline = brepface.Loops(0)
                    ' Height is the absolute difference of the Z values. For example, topZ 18 and
                    ' botZ 0 give 18.
                    height = Abs(topZ - botZ)
                    ' pmax is still a default Point3d at the origin, so the plane passes through
                    ' (0, 0, topZ) with a Z normal; ConvertLoopToEntity receives it.
                    pmax = New Point3d(pmax.X, pmax.Y, topZ)
                    normal = New Vector3d(0.0, 0.0, 1.0)
                    pln = New Plane(pmax, normal)

                    osloop = New Collection
                    ' A boundary-representation exception abandons the feature. The plane and the
                    ' curves gathered before it are disposed and nothing is converted.
                    Try
                        For Each ledgeinfo In bplline.Edges
                            Using ledgeinfo
                                ' Each kept curve is cloned into osloop so it outlives the
                                ' disposal of myc at the end of this Using block.
                                Using myc = ledgeinfo.Curve
                                    If (Not IsNothing(myc)) Then
                                        ' I will only store the curve if it is not degenerate
                                        If (Not myc.IsDegenerate(myc)) Then
                                            osloop.Add(CType(myc, Entity3d).Clone())
                                        End If
                                    End If
                                End Using
                            End Using
                        Next
                    Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                        pln.Dispose()
                        For Each myc1 As Curve3d In osloop
                            myc1.Dispose()
                        Next
                        Return
                    End Try
                    ' The clones and the plane are disposed only after ConvertLoopToEntity
                    ' returns, so the conversion can still read them.
                    adrill = SupportFunctions.ConvertLoopToEntity(osloop, pln, False)
                    pln.Dispose()
                    For Each myc1 As Curve3d In osloop
                        myc1.Dispose()
                    Next
                    ' length is the distance between the midpoints of the two longest equal edges;
                    ' two 100-long edges lying 30 apart give 30.
                    length = polyMid.DistanceTo(polyMid2)

                    ' Both measures pass through ConvertToMeasure and are formatted to
                    ' Settings.Decs decimals. If ConvertToMeasure returns them unchanged, length
                    ' 30 and height 18 with Decs 2 give HMIDogBone_30.00_18.00.
                    FeatureName = "HMIDogBone_" & FormatNumber(ConvertToMeasure(length), Settings.Decs, , , ) & "_" & FormatNumber(ConvertToMeasure(height), Settings.Decs, , , )
                    ' The assignment needs the converted entity to be a Polyline at run time. A
                    ' negative Thickness extends the outline opposite its normal by the feature
                    ' height.
                    polyline2 = adrill
                    polyline2.Thickness = -height

                    ' mat is applied only after the outline is built in the coordinates the brep
                    ' was read in, and the entity is then added under FeatureName.
                    polyline2.TransformBy(mat)
                    _acad.AddEntity(polyline2, FeatureName, False)


                    ' completed is set only here, so a failed match or a caught exception leaves
                    ' the caller's flag unchanged.
                    completed = True

                End Using
            End If
        End Using



    End Sub
End Class
