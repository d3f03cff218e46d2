' Recognizes a dog-bone cut in a 3D solid and records it as a drawing entity. IsDogBoneFeature
' walks the solid's boundary representation looking for a flat face at topZ. That face's outer
' loop must hold exactly 4 straight edges and 12 circular arcs of one radius. On a match it turns
' the loop into an outline and gives it a negative thickness so it reaches down toward botZ. It
' places the outline on a layer named from the feature's length and depth, transforms it by the
' caller's matrix, and appends it to model space and to Features. completed becomes True only on
' that path, and the class-level DWG, DB, Trans, LT, BT and BTR members are reassigned along the
' way; the structures describe faces and features by size and by face, edge, line and arc counts.
Imports Acad = Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.ApplicationServices

Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common

Imports System.Runtime.InteropServices

Imports Autodesk.AutoCAD.EditorInput
Imports System.Math
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Exception = System.Exception
Imports Face = Autodesk.AutoCAD.BoundaryRepresentation.Face


Partial Public Class SpecialFeatures

#Region " Parameters "

#End Region

#Region " Objects "

#End Region

#Region " Dog Bone "
    ''' <summary>
    ''' Summary record for one Brep face: its index, a Z level, area, bounding box, edge count,
    ''' extreme points, normal and a collection of shared edges.
    ''' </summary>
    Private Structure FaceInxZ

        Dim FaceInx As Integer
        Dim FaceZ As Double
        Dim Area As Double
        Dim BndBox As BoundBlock3d
        Dim NumOfEdges As Integer
        Dim minpt As Point3d
        Dim maxpt As Point3d

        Dim FaceNormal As Vector3d
        Dim SharedEdges As Collection
    End Structure
    ''' <summary>
    ''' topZ and botZ bound the feature's depth, mat maps the created polyline into its final
    ''' position, and Features receives the new entity. completed is only ever set to True here and
    ''' never reset, so on a miss it keeps whatever value the caller passed in.
    ''' </summary>
    Private Sub IsDogBoneFeature(ByRef Features As Collection, ByRef solt As Solid3d, ByVal topZ As Double, ByVal botZ As Double, ByVal maxPt As Point3d,
                                 ByVal minPt As Point3d, ByVal solextents As Extents3d, ByVal mat As Matrix3d, ByRef completed As Boolean)

        Dim minPt1, maxpt2 As Point3d
        Dim faceIndex As Integer

        Dim dogP1, dogp2 As Point3d

        Dim arcRadius As Double = 0
        Dim lineLength As Double = 0

        ' Coordinate tolerance from Settings.Decs: the loop multiplies by 0.1 Decs minus 1 times,
        ' so Decs of 3 gives 0.01, and Decs of 1 or less leaves it at 1.
        Dim Deci As Double
        Deci = 1
        Dim i As Integer
        For i = 1 To Settings.Decs - 1
            Deci *= 0.1
        Next

        Dim Height As Double = Math.Abs(topZ - botZ)

        ' The Brep wraps the solid for topology queries; the Using block below disposes it however
        ' the method leaves, including through the early Return.
        Dim solBrep As New Autodesk.AutoCAD.BoundaryRepresentation.Brep(solt)
        Dim myface As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Using brep As Autodesk.AutoCAD.BoundaryRepresentation.Brep = solBrep

            Dim result As Boolean
            result = False

            'goes through all faces to check to see what is the plane face for cutting 
            'it checks for condition that the solid should have 18 faces
            If solBrep.Faces.Count = 18 Then
                ' Set once a top face with 16 outer edges has been examined, whether it matched or
                ' not, so only the first such face is ever tested.
                Dim getout As Boolean
                getout = False
                ' Zero-based position of the current face, kept in step with the enumeration so
                ' the matched face can be fetched again by index after the loop.
                Dim ii As Integer = 0

                For Each myface In solBrep.Faces
                    Using face As Autodesk.AutoCAD.BoundaryRepresentation.Face = myface
                        ' Only faces bounded by a single loop qualify; faces with inner loops are
                        ' skipped.
                        If myface.Loops.Count = 1 Then
                            Dim nurbsface As Autodesk.AutoCAD.Geometry.NurbSurface

                            'check if the face is a plain face then get its boundry loops
                            nurbsface = myface.GetSurfaceAsNurb
                            Using nss As Autodesk.AutoCAD.Geometry.NurbSurface = nurbsface
                                ' A surface of degree 1 in both U and V is taken as a flat face;
                                ' curved faces such as the arc walls are skipped here.
                                If nurbsface.DegreeInU = 1 And nurbsface.DegreeInV = 1 Then
                                    Dim singleloop As Autodesk.AutoCAD.BoundaryRepresentation.BoundaryLoop
                                    singleloop = myface.Loops(0)
                                    Using sl As Autodesk.AutoCAD.BoundaryRepresentation.BoundaryLoop = singleloop
                                        If singleloop.LoopType = LoopType.LoopExterior Then
                                            'if the extereior loop found, make sure that this is the top with correct height
                                            SupportFunctions.GetMinMaxOfLoop(singleloop, minPt1, maxpt2)
                                            ' Both the lowest and highest loop points must lie
                                            ' within Deci of topZ, which confines the test to a
                                            ' horizontal face at the top level.
                                            If Math.Abs(minPt1.Z - topZ) < Deci And Math.Abs(maxpt2.Z - topZ) < Deci Then
                                                'this loop should have 16 edges
                                                'this is the top face that will be used for extracting geometry
                                                If singleloop.Edges.Count = 16 Then
                                                    ' Running tallies of straight edges and of arcs
                                                    ' sharing the first arc's radius; the face matches
                                                    ' only if they end at exactly 4 and 12.
                                                    Dim countofl, countofc As Integer
                                                    countofl = 0
                                                    countofc = 0
                                                    'go through all of the edges for checking the specialfeature
                                                    'using type of edges 4 lines and 12 arcs
                                                    For Each edge As Autodesk.AutoCAD.BoundaryRepresentation.Edge In singleloop.Edges

                                                        Using myedge As Autodesk.AutoCAD.BoundaryRepresentation.Edge = edge

                                                            Dim mynurb As Autodesk.AutoCAD.Geometry.NurbCurve3d
                                                            mynurb = edge.GetCurveAsNurb

                                                            Using nc As Autodesk.AutoCAD.Geometry.NurbCurve3d = mynurb
                                                                Dim deg As Integer
                                                                deg = mynurb.Degree
                                                                If deg = 1 Then
                                                                    'it is a line, and count this one 
                                                                    countofl += 1
                                                                    ' A degree-1 edge is straight; its endpoints are
                                                                    ' projected to XY in a temporary two-vertex polyline
                                                                    ' so its length and midpoint can be measured.
                                                                    Dim pLine As New Autodesk.AutoCAD.DatabaseServices.Polyline
                                                                    Dim pt1, pt2 As Autodesk.AutoCAD.Geometry.Point2d
                                                                    pt1 = New Autodesk.AutoCAD.Geometry.Point2d(edge.Vertex1.Point.X, edge.Vertex1.Point.Y)
                                                                    pt2 = New Autodesk.AutoCAD.Geometry.Point2d(edge.Vertex2.Point.X, edge.Vertex2.Point.Y)

                                                                    pLine.AddVertexAt(0, pt1, 0, 0, 0)
                                                                    pLine.AddVertexAt(1, pt2, 0, 0, 0)

                                                                    'finding the dog point 
                                                                    'the midpoint of the long line would be one end of the dog bone
                                                                    If lineLength = 0 Then
                                                                        lineLength = pLine.Length
                                                                        dogP1 = pLine.GetPointAtDist(pLine.Length / 2)
                                                                    Else
                                                                        ' dogP1 and dogp2 end as midpoints of two
                                                                        ' equal-length lines of the longest length seen. For
                                                                        ' lengths 4, 10, 4, 10 in that order: the first 4
                                                                        ' sets dogP1, 10 is longer so it replaces dogP1 and
                                                                        ' lineLength, the next 4 passes neither test and is
                                                                        ' ignored, and the last 10 matches within 0.001 and
                                                                        ' sets dogp2.
                                                                        If Math.Abs(pLine.Length - lineLength) < 0.001 Then
                                                                            dogp2 = pLine.GetPointAtDist(pLine.Length / 2)
                                                                        Else
                                                                            If lineLength < pLine.Length Then
                                                                                dogP1 = pLine.GetPointAtDist(pLine.Length / 2)
                                                                                lineLength = pLine.Length
                                                                            End If
                                                                        End If
                                                                    End If

                                                                ElseIf deg = 2 Then
                                                                    Dim arc As ExternalCurve3d
                                                                    'find the number of arcs
                                                                    arc = edge.Curve
                                                                    Using curv As ExternalCurve3d = arc
                                                                        ' A degree-2 edge counts only if its underlying
                                                                        ' curve is a true circular arc, whose radius can
                                                                        ' then be read from the native CircularArc3d.
                                                                        If arc.IsCircularArc Then
                                                                            'it is an arc
                                                                            Dim arciGeo As CircularArc3d
                                                                            arciGeo = arc.NativeCurve
                                                                            Using arciGeo
                                                                                ' The first arc fixes the reference radius; later
                                                                                ' arcs count only if they are within 0.005 of it, so
                                                                                ' an outline with mixed radii falls short of 12.
                                                                                If arcRadius = 0 Then
                                                                                    arcRadius = arciGeo.Radius
                                                                                    countofc += 1
                                                                                Else
                                                                                    If Math.Abs(arcRadius - arciGeo.Radius) <= 0.005 Then
                                                                                        countofc += 1
                                                                                    End If
                                                                                End If
                                                                            End Using
                                                                        End If
                                                                    End Using
                                                                End If
                                                            End Using
                                                        End Using

                                                    Next

                                                    'making sure that it is matching the specific number of elements
                                                    If countofl = 4 And countofc = 12 Then
                                                        ' Records the matched face's index and leaves the
                                                        ' loop; the GoTo jumps out of the enclosing Using
                                                        ' blocks, which still dispose their objects.
                                                        result = True
                                                        'remember the top plan face to extract for new geometry creation
                                                        faceIndex = ii
                                                        getout = True

                                                        GoTo endloop
                                                    Else
                                                        'it is false
                                                        getout = True
                                                    End If
                                                End If
                                            End If
                                        End If

                                    End Using
                                End If
                            End Using
                        End If

                    End Using
endloop:
                    ' Stops after the first 16-edge top face whether or not it matched; otherwise
                    ' the index advances to the next face.
                    If getout Then Exit For
                    ii += 1
                Next
            End If

            ' Only a matched face leads to geometry; on any other outcome nothing is created and
            ' completed is untouched.
            If result = True Then
                'define the plan face to move it from 0 level to the specific altitude
                myface = solBrep.Faces(faceIndex)
                Using face As Autodesk.AutoCAD.BoundaryRepresentation.Face = myface
                    Dim faceLoop As Autodesk.AutoCAD.BoundaryRepresentation.BoundaryLoop
                    faceLoop = face.Loops(0)

                    Dim thickness As Double
                    ' Thickness as the span from botZ to topZ, e.g. topZ 18 and botZ 2 give 16.
                    thickness = Math.Abs(topZ - botZ)

                    'plain geometry
                    Dim planeGeo As Autodesk.AutoCAD.DatabaseServices.Entity = Nothing
                    ' pPoint starts at the origin, so the drawing plane passes through (0, 0,
                    ' topZ) with a +Z normal, at the top face's level.
                    Dim pPoint As New Autodesk.AutoCAD.Geometry.Point3d
                    pPoint = New Point3d(pPoint.X, pPoint.Y, topZ)
                    Dim pNorm As New Autodesk.AutoCAD.Geometry.Vector3d
                    pNorm = New Vector3d(0, 0, 1)

                    Dim PlanG As New Autodesk.AutoCAD.Geometry.Plane(pPoint, pNorm)

                    ' Holds clones of the edge curves so they outlive the disposed Edge and
                    ' Curve3d wrappers; the clones are disposed after conversion, or on failure.
                    Dim LoopCurves As New Collection
                    Try
                        For Each edge As Autodesk.AutoCAD.BoundaryRepresentation.Edge In faceLoop.Edges
                            Using myedge As Autodesk.AutoCAD.BoundaryRepresentation.Edge = edge
                                Using myCurve As Autodesk.AutoCAD.Geometry.Curve3d = edge.Curve
                                    If Not IsNothing(myCurve) Then

                                        Dim myCurv As Autodesk.AutoCAD.Geometry.Curve3d = myCurve
                                        Dim myCurve2t As Autodesk.AutoCAD.Geometry.Entity3d = myCurve
                                        ' Degenerate curves, collapsed to a point, are left out of
                                        ' the outline.
                                        If Not myCurv.IsDegenerate(myCurve2t) Then

                                            LoopCurves.Add(CType(myCurve, Autodesk.AutoCAD.Geometry.Entity3d).Clone, Nothing, Nothing, Nothing)

                                        End If
                                    End If
                                End Using
                            End Using
                        Next
                    Catch ex1 As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                        ' A Brep exception while reading edges ends the method after freeing the
                        ' plane and any clones gathered so far, creating nothing and leaving
                        ' completed unchanged.
                        PlanG.Dispose()
                        For Each entity As Autodesk.AutoCAD.Geometry.Curve3d In LoopCurves
                            entity.Dispose()
                        Next
                        Return
                    End Try

                    ' ConvertLoopToEntity builds the outline on PlanG from the cloned curves;
                    ' after this the plane and clones are no longer needed.
                    planeGeo = SupportFunctions.ConvertLoopToEntity(LoopCurves, PlanG, False)
                    PlanG.Dispose()

                    For Each entity As Autodesk.AutoCAD.Geometry.Curve3d In LoopCurves
                        entity.Dispose()
                    Next

                    ' Writing to the drawing requires a lock on the active document; DWG, DB,
                    ' Trans, LT, BT and BTR are class members reassigned here.
                    DWG = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
                    Using DWG.LockDocument(DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
                    DB = DWG.Database
                    Trans = DB.TransactionManager.StartTransaction
                    Try
                    LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForRead)
                    BT = Trans.GetObject(DB.BlockTableId, OpenMode.ForRead)
                    BTR = BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)
                    Dim layerDog As String = ""

                    'create layer for the DogBone in the drawing 
                    Dim LTR As LayerTableRecord

                    Dim len As Double

                    len = dogP1.DistanceTo(dogp2)
                    ' The layer name encodes the distance between the two line midpoints and the
                    ' depth, each passed through ConvertToMeasure and formatted to Settings.Decs
                    ' decimals; converted values 50 and 16 with Decs of 2 give
                    ' HMIDogBone_50.00_16.00.
                    layerDog = "HMIDogBone_" & FormatNumber(SupportFunctions.ConvertToMeasure(len), Settings.Decs) & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(thickness), Settings.Decs)


                    ' Each distinct layer name is created only once; the layer table is upgraded
                    ' to write access only when a new record must be added.
                    If Not LT.Has(layerDog) Then
                        LTR = New LayerTableRecord
                        LTR.Name = layerDog
                        LT.UpgradeOpen()
                        LT.Add(LTR)
                        Trans.AddNewlyCreatedDBObject(LTR, True)
                    End If


                    ' The converted outline is used as a Polyline so its Thickness can extrude it
                    ' along its normal.
                    Dim polyOBJ1 As Autodesk.AutoCAD.DatabaseServices.Polyline = planeGeo

                    polyOBJ1.Layer = layerDog
                    ' The plane normal is +Z, so a negative thickness extends the outline downward
                    ' from topZ by the depth; topZ 18 and botZ 2 give a body reaching down to Z 2.
                    polyOBJ1.Thickness = -thickness

                    BTR.AppendEntity(polyOBJ1)
                    Trans.AddNewlyCreatedDBObject(polyOBJ1, True)

                    ' The polyline is appended first, then reopened for write and moved into place
                    ' by mat.
                    polyOBJ1 = Trans.GetObject(polyOBJ1.ObjectId, OpenMode.ForWrite)
                    polyOBJ1.TransformBy(mat)

                    ' Features receives the appended, transformed polyline.
                    Features.Add(polyOBJ1)

                    completed = True

                    Trans.Commit()
                    Finally
                    ' Disposing the transaction without Commit aborts it, so a failure before
                    ' Commit leaves neither the layer nor the polyline in the drawing.
                    Trans.Dispose()
                    End Try
                    End Using
                End Using

            End If
        End Using


    End Sub

#End Region

    ''' <summary>
    ''' Describes a named feature by overall length, width and depth, face and top-edge counts, line
    ''' and arc counts, and hole offsets; these are the same kinds of counts the dog-bone test
    ''' checks.
    ''' </summary>
    Public Structure CCFeat

        Dim Name As String 'Feature Name
        Dim Length As Double 'Length
        Dim Width As Double 'Width
        Dim Depth As Double 'Thickness
        Dim FaceCount As Integer 'Number of faces
        Dim TopEdgeCount As Integer 'Number of edges on top face
        Dim LineCount As Integer 'Number of lines on top face
        Dim ArcCount As Integer 'Number of Arcs on top face 
        Dim Holes() As Double 'Distance of Holes from left edge of Part

    End Structure

    ''' <summary>
    ''' The same kind of feature description, with a radius in place of depth and no hole offsets.
    ''' </summary>
    Public Structure Series43426

        Dim Name As String 'Feature Name
        Dim Length As Double 'Length
        Dim Width As Double 'Width
        Dim Radius As Double 'Radius
        Dim FaceCount As Integer 'Number of faces
        Dim TopEdgeCount As Integer 'Number of edges on top face
        Dim LineCount As Integer 'Number of lines on top face
        Dim ArcCount As Integer 'Number of Arcs on top face 

    End Structure

End Class
