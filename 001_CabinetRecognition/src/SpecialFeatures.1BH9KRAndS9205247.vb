' Recognizes two cabinet cut-out shapes on a solid and, when one is found, adds a flat profile
' polyline for it to model space. Each routine first checks that the solid's XY footprint matches
' a fixed length and width, in either orientation, within a tolerance set by Decs. It then walks
' the solid's boundary representation to find a planar face lying at topZ that is bounded by four
' lines and two circular arcs. That face's edges are cloned and joined into one entity. The entity
' goes on a layer named from the cabinet ID and the depth, is given a negative thickness, is
' transformed by mat and is added to Features. Both routines read Decs and assign DWG, DB, Trans,
' LT, BT and BTR, none of which are locals, and completed reports whether a polyline was added.
Imports System.Runtime.InteropServices
Imports System.Collections.ObjectModel
Imports System.Data.SqlClient
Imports mvXML
Imports Autodesk.AutoCAD
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.ApplicationServices.Application
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.DatabaseServices.TransactionManager
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports AcApp = Autodesk.AutoCAD.ApplicationServices.Core.Application

Imports Autodesk.AutoCAD.PlottingServices
Imports Autodesk.AutoCAD.Publishing
Imports Autodesk.AutoCAD.Internal.PlottingServices
Imports Autodesk.AutoCAD.Colors

Partial Public Class SpecialFeatures

    ''' <summary>
    ''' Looks for the 1BH9KR cut-out on solt and, when found, appends one polyline to Features and
    ''' sets completed True. Any rejection, or a BRep exception while reading edges, leaves
    ''' completed False and adds nothing.
    ''' </summary>
    Private Sub Create1BH9KRFeature(ByRef Features As Collection, ByRef solt As Solid3d, ByVal topZ As Double _
                                     , ByVal botZ As Double, ByVal maxPt As Point3d, ByVal minPt As Point3d _
                                     , ByVal solextents As Extents3d, ByVal mat As Matrix3d, ByRef completed As Boolean)
        ' Reset first so that every early exit, including the Exit Sub in the edge-reading Catch,
        ' reports failure.
        completed = False

        ' The footprint test uses the solid's own extents, while the edge test further down uses
        ' the solextents argument instead.
        Dim solidExtens As Extents3d = solt.GeometricExtents

        Dim LayerName As String = ""
        Dim ThisLayer As LayerTableRecord

        Dim DistZ As Double

        Dim AllValid As Boolean = False
        Dim Confirmed As Boolean = False


        Dim CabID As String = "1BH9KR"
        Dim HasCabinet As Boolean = False
        Dim HasHole As Boolean = False


        Const CabinetHoleDimHeight1 As Double = 12.98
        Const CabinetHoleWidth As Double = 4.49
        ' The tolerance becomes 10^-(Decs-1); for example, Decs = 3 runs the loop twice, giving 1
        ' → 0.1 → 0.01. If Decs is 1 or less, the loop never runs and the tolerance stays 1.
        Dim tolerance As Double = 1

        For j As Integer = 1 To Decs - 1
            tolerance = tolerance * 0.1
        Next

        ' These are the absolute widths of the bounding box, so their sign does not depend on
        ' which corner is the min.
        Dim Xdim As Double = Math.Abs(solidExtens.MaxPoint.X - solidExtens.MinPoint.X)
        Dim Ydim As Double = Math.Abs(solidExtens.MaxPoint.Y - solidExtens.MinPoint.Y)


        ' The footprint is accepted in either orientation. For example, Ydim 12.98 with Xdim 4.49
        ' matches on this branch, while Xdim 12.98 with Ydim 4.49 matches on the ElseIf branch.
        ' Both values must be within tolerance.
        If Math.Abs(Ydim - CabinetHoleDimHeight1) < tolerance Then
            If Math.Abs(Xdim - CabinetHoleWidth) < tolerance Then
                HasHole = True
            End If
        ElseIf Math.Abs(Xdim - CabinetHoleDimHeight1) < tolerance Then
            If Math.Abs(Ydim - CabinetHoleWidth) < tolerance Then
                HasHole = True
            End If
        End If
        Dim HoleDim As Double = Math.Abs(topZ - botZ)

        ' The BRep work below runs only for a matching footprint, so any other solid never builds
        ' a Brep.
        If HasHole = True Then
            'determine visible Face  of the hole and get lower face
            Using solidBrep As New Brep(solt)
                Dim m As Integer = 0
                Dim DimMatch As Boolean = False
                Dim FaceHeightIndex As Integer = 0
                ' Only solids whose BRep has exactly eight faces are searched. Any other count
                ' leaves DimMatch False, so nothing is created.
                If solidBrep.Faces.Count = 8 Then
                    Dim pnt, pnt2 As Point3d
                    Dim Useslt As Boolean = False
                    Dim solidFace As BoundaryRepresentation.Face
                    Dim loop1 As BoundaryLoop
                    Dim surface As Geometry.NurbSurface = Nothing

                    ' m tracks the zero-based position of the current face in this enumeration, so
                    ' the same face can be fetched again by index after the loop.
                    For Each solidFace In solidBrep.Faces
                        Using solidFace
                            ' A candidate face must have one loop and a surface of degree 1 in
                            ' both U and V, meaning it is planar with no inner holes.
                            If solidFace.Loops.Count = 1 Then
                                surface = solidFace.GetSurfaceAsNurb
                                Using surface
                                    If surface.DegreeInU = 1 And surface.DegreeInV = 1 Then
                                        loop1 = solidFace.Loops(0)
                                        Using loop1
                                            If loop1.LoopType = LoopType.LoopExterior Then
                                                ' GetMinMaxOfLoop gives the loop's extreme points.
                                                ' The face is kept only when both Z values sit at
                                                ' topZ, so the whole loop lies in that plane.
                                                GetMinMaxOfLoop(loop1, pnt, pnt2)
                                                If Math.Abs(pnt.Z - topZ) < tolerance And Math.Abs(pnt2.Z - topZ) < tolerance Then
                                                    'bottom face
                                                    If loop1.Edges.Count = 6 Then
                                                        Dim lineCount As Integer = 0
                                                        Dim ArcCount As Integer = 0
                                                        Dim previousCurve As SplineEntity3d = Nothing
                                                        Dim openClose As Boolean = False
                                                        Dim Edge As BoundaryRepresentation.Edge
                                                        Dim lineSplineEntity As Geometry.NurbCurve3d
                                                        Dim edgeType As Integer
                                                        ' Each edge is classified by the degree of its NURBS
                                                        ' form: degree 1 counts as a line and degree 2 is
                                                        ' checked for a circular arc. Edges of any other
                                                        ' degree are counted as neither.
                                                        For Each Edge In loop1.Edges
                                                            Using Edge
                                                                lineSplineEntity = Edge.GetCurveAsNurb
                                                                Using lineSplineEntity
                                                                    edgeType = lineSplineEntity.Degree
                                                                    If edgeType = 1 Then ' count existing edges
                                                                        lineCount += 1
                                                                        ' A line whose two vertices both lie on the same
                                                                        ' side of solextents (min Y, max X, max Y or min X)
                                                                        ' is part of the outer boundary. Such a line is
                                                                        ' counted but skipped.
                                                                        If Not (((Math.Abs(Edge.Vertex1.Point.Y - solextents.MinPoint.Y) < tolerance) And (Math.Abs(Edge.Vertex2.Point.Y - solextents.MinPoint.Y) < tolerance)) Or _
                                                                        ((Math.Abs(Edge.Vertex1.Point.X - solextents.MaxPoint.X) < tolerance) And (Math.Abs(Edge.Vertex2.Point.X - solextents.MaxPoint.X) < tolerance)) Or _
                                                                        ((Math.Abs(Edge.Vertex1.Point.Y - solextents.MaxPoint.Y) < tolerance) And (Math.Abs(Edge.Vertex2.Point.Y - solextents.MaxPoint.Y) < tolerance)) Or _
                                                                        ((Math.Abs(Edge.Vertex1.Point.X - solextents.MinPoint.X) < tolerance) And (Math.Abs(Edge.Vertex2.Point.X - solextents.MinPoint.X) < tolerance))) Then
                                                                            Continue For
                                                                        End If
                                                                        ' At least one line that is off all four sides of
                                                                        ' solextents is required, which keeps a face made
                                                                        ' only of outer edges from matching.
                                                                        openClose = True
                                                                        Continue For
                                                                    End If
                                                                    If edgeType = 2 Then
                                                                        Using exData As Geometry.ExternalCurve3d = Edge.Curve
                                                                            ' Only degree-2 edges whose external curve is a true
                                                                            ' circular arc add to ArcCount. Other degree-2
                                                                            ' curves fall through uncounted.
                                                                            If exData.IsCircularArc Then
                                                                                Using arc2 As Geometry.CircularArc3d = exData.NativeCurve
                                                                                    ArcCount += 1
                                                                                    Continue For
                                                                                End Using
                                                                            End If
                                                                        End Using
                                                                    End If
                                                                End Using ' assures spline entity always disposed
                                                            End Using 'assures loop always disposed
                                                        Next
                                                        ' The face matches only with exactly four lines, two
                                                        ' arcs and an off-boundary line. With six edges, an
                                                        ' elliptical or other curve therefore fails the
                                                        ' test.
                                                        If lineCount = 4 And ArcCount = 2 And openClose = True Then
                                                            DimMatch = True
                                                            FaceHeightIndex = m ' has match
                                                        End If
                                                        ' Confirmed is set whether or not the face matched.
                                                        ' The search therefore stops at the first planar
                                                        ' six-edge face at topZ, and later faces are never
                                                        ' tried.
                                                        Confirmed = True
                                                    End If

                                                End If
                                            End If
                                        End Using ' assures loop1 always disposed
                                    End If
                                End Using 'assures surface always disposed
                            End If
                        End Using
                        ' The exit comes before m is incremented, so FaceHeightIndex equals the
                        ' index of the face that was just examined.
                        If Confirmed = True Then
                            Exit For
                        End If
                        m += 1
                    Next
                End If
                If DimMatch = True Then
                    ' Fetching by index relies on Faces enumerating in the same order as during
                    ' the search.
                    Dim solidFace As BoundaryRepresentation.Face = solidBrep.Faces(FaceHeightIndex)
                    Using solidFace
                        Dim thickness As Double
                        Dim loop1 As BoundaryLoop = solidFace.Loops(0)
                        thickness = Math.Abs(topZ - botZ)
                        ' A Point3d assigned Nothing takes its default of (0,0,0), so the plane
                        ' passes through (0,0,topZ) with a +Z normal.
                        Dim centerPt As Point3d = Nothing
                        ' For each closed edge on the face, extract the loops
                        centerPt = New Point3d(centerPt.X, centerPt.Y, topZ)
                        Dim normal As Vector3d = New Vector3d(0, 0, 1)
                        Dim plane As New Geometry.Plane(centerPt, normal)
                        Dim edgeCurves As New Collection
                        Try
                            Dim edge As BoundaryRepresentation.Edge
                            ' Each edge curve is cloned because the Using block disposes the
                            ' original. Null and degenerate curves are dropped before the loop is
                            ' joined.
                            For Each edge In loop1.Edges
                                Using edge
                                    Using crv As Curve3d = edge.Curve
                                        If Not IsNothing(crv) Then
                                            If Not crv.IsDegenerate(crv) Then
                                                edgeCurves.Add(crv.Clone)
                                            End If
                                        End If
                                    End Using
                                End Using
                            Next
                        Catch ex As BoundaryRepresentation.Exception
                            ' On a BRep failure, the plane and any clones collected so far are
                            ' disposed before returning with completed still False.
                            plane.Dispose()
                            For Each c As Curve3d In edgeCurves
                                c.Dispose()
                            Next
                            Exit Sub
                        End Try
                        ' The cloned curves are joined in the topZ plane. The plane and the clones
                        ' are disposed only after the conversion returns.
                        Dim LoopEnt As Entity = SupportFunctions.ConvertLoopToEntity(edgeCurves, plane, False)
                        plane.Dispose()
                        For Each c As Curve3d In edgeCurves
                            c.Dispose()
                        Next


                        ' The active document is locked for writing before its database is opened
                        ' in a transaction.
                        DWG = AcApp.DocumentManager.MdiActiveDocument
                        Using DWG.LockDocument(DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
                        DB = DWG.Database
                        ' The transaction is disposed in Finally. If it was not committed, its
                        ' layer and polyline changes are discarded.
                        Trans = DB.TransactionManager.StartTransaction
                        Try
                        LT = Trans.GetObject(DB.LayerTableId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead)
                        BT = Trans.GetObject(DB.BlockTableId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead)
                        ' The layer table is opened for read and upgraded only when a new layer is
                        ' needed. Model space is opened for write, ready for the append.
                        BTR = BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)

                        ' The layer name joins "HMI", the cabinet ID and the converted depth
                        ' formatted to Decs places. For example, if ConvertToMeasure returns 0.75
                        ' and Decs is 2, the name is "HMI1BH9KR_0.75", so holes of the same depth
                        ' share a layer.
                        LayerName = "HMI" + CabID + "_" + FormatNumber(ConvertToMeasure(thickness), Decs)
                        ' An existing layer of that name is reused, so repeated detections do not
                        ' add duplicate layer records.
                        If LT.Has(LayerName) = False Then
                            ThisLayer = New LayerTableRecord
                            ThisLayer.Name = LayerName
                            LT.UpgradeOpen()
                            LT.Add(ThisLayer)
                            Trans.AddNewlyCreatedDBObject(ThisLayer, True)
                        End If

                        ' The conversion result is assigned to a Polyline. If ConvertLoopToEntity
                        ' returns another entity type, this assignment throws an invalid cast.
                        Dim ply As Polyline = LoopEnt
                        Dim IsItSheared As Boolean

                        ' ExtendCutOutUsingProfile returns the polyline that is used from here on,
                        ' with 0.1 passed for both of its numeric arguments.
                        ply = ExtendCutOutUsingProfile(ply, 0.1, 0.1, IsItSheared)

                        ply.Layer = LayerName
                        ' A negative thickness extrudes the profile against its normal. With the
                        ' +Z plane, this runs down from topZ by the full topZ–botZ depth.
                        ply.Thickness = -thickness
                        BTR.AppendEntity(ply)
                        Trans.AddNewlyCreatedDBObject(ply, True)

                        ' The polyline is reopened through its new ObjectId for write, so that the
                        ' transform acts on the database-resident object.
                        ply = Trans.GetObject(ply.ObjectId, OpenMode.ForWrite)

                        ' The profile is built in the solid's coordinates and is moved by mat only
                        ' after it has been appended.
                        ply.TransformBy(mat)
                        Features.Add(ply)
                        ' completed is set just before Commit. The caller finds the polyline in
                        ' Features once it returns.
                        completed = True
                        Trans.Commit()
                        Finally
                        Trans.Dispose()
                        End Try
                        End Using
                    End Using
                End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Same recognition as the 1BH9KR routine, but with the S9205247 footprint of 3.62 by 0.84 and
    ''' its own layer prefix. On success it appends one polyline to Features and sets completed
    ''' True.
    ''' </summary>
    Private Sub CreateS9205247Feature(ByRef Features As Collection, ByRef solt As Solid3d, ByVal topZ As Double _
                                       , ByVal botZ As Double, ByVal maxPt As Point3d, ByVal minPt As Point3d _
                                       , ByVal solextents As Extents3d, ByVal mat As Matrix3d, ByRef completed As Boolean)
        ' Starts as False, so a footprint mismatch, a failed face search or an edge-reading
        ' exception all return failure.
        completed = False

        Dim solidExtens As Extents3d = solt.GeometricExtents

        Dim LayerName As String = ""
        Dim ThisLayer As LayerTableRecord

        Dim DistZ As Double

        Dim AllValid As Boolean = False
        Dim Confirmed As Boolean = False


        Dim CabID As String = "S9205247"
        Dim HasCabinet As Boolean = False
        Dim HasHole As Boolean = False


        Const CabinetHoleDimHeight1 As Double = 3.62
        Const CabinetHoleWidth As Double = 0.84
        ' The tolerance here is also 10^-(Decs-1), and it stays 1 when Decs is 1 or less.
        Dim tolerance As Double = 1

        For j As Integer = 1 To Decs - 1
            tolerance = tolerance * 0.1
        Next

        Dim Xdim As Double = Math.Abs(solidExtens.MaxPoint.X - solidExtens.MinPoint.X)
        Dim Ydim As Double = Math.Abs(solidExtens.MaxPoint.Y - solidExtens.MinPoint.Y)


        ' Either orientation passes. For example, an Xdim of 0.84 with a Ydim of 3.62 takes the
        ' first branch, and the swapped sizes take the ElseIf branch.
        If Math.Abs(Ydim - CabinetHoleDimHeight1) < tolerance Then
            If Math.Abs(Xdim - CabinetHoleWidth) < tolerance Then
                HasHole = True
            End If
        ElseIf Math.Abs(Xdim - CabinetHoleDimHeight1) < tolerance Then
            If Math.Abs(Ydim - CabinetHoleWidth) < tolerance Then
                HasHole = True
            End If
        End If
        Dim HoleDim As Double = Math.Abs(topZ - botZ)

        If HasHole = True Then
            'determine visible Face  of the hole and get lower face
            Using solidBrep As New Brep(solt)
                Dim m As Integer = 0
                Dim DimMatch As Boolean = False
                Dim FaceHeightIndex As Integer = 0
                ' The face search only runs when the BRep has exactly eight faces.
                If solidBrep.Faces.Count = 8 Then
                    Dim pnt, pnt2 As Point3d
                    Dim Useslt As Boolean = False
                    Dim solidFace As BoundaryRepresentation.Face
                    Dim loop1 As BoundaryLoop
                    Dim surface As Geometry.NurbSurface = Nothing

                    For Each solidFace In solidBrep.Faces
                        Using solidFace
                            ' The candidate must be a single-loop planar face whose exterior loop
                            ' lies entirely at topZ, within tolerance.
                            If solidFace.Loops.Count = 1 Then
                                surface = solidFace.GetSurfaceAsNurb
                                Using surface
                                    If surface.DegreeInU = 1 And surface.DegreeInV = 1 Then
                                        loop1 = solidFace.Loops(0)
                                        Using loop1
                                            If loop1.LoopType = LoopType.LoopExterior Then
                                                GetMinMaxOfLoop(loop1, pnt, pnt2)
                                                If Math.Abs(pnt.Z - topZ) < tolerance And Math.Abs(pnt2.Z - topZ) < tolerance Then
                                                    'bottom face
                                                    If loop1.Edges.Count = 6 Then
                                                        Dim lineCount As Integer = 0
                                                        Dim ArcCount As Integer = 0
                                                        Dim previousCurve As SplineEntity3d = Nothing
                                                        Dim openClose As Boolean = False
                                                        Dim Edge As BoundaryRepresentation.Edge
                                                        Dim lineSplineEntity As Geometry.NurbCurve3d
                                                        Dim edgeType As Integer
                                                        ' Lines and circular arcs are counted by NURBS
                                                        ' degree. Lines that lie along a side of solextents
                                                        ' do not set openClose.
                                                        For Each Edge In loop1.Edges
                                                            Using Edge
                                                                lineSplineEntity = Edge.GetCurveAsNurb
                                                                Using lineSplineEntity
                                                                    edgeType = lineSplineEntity.Degree
                                                                    If edgeType = 1 Then ' count existing edges
                                                                        lineCount += 1
                                                                        ' This test needs both vertices on the same extents
                                                                        ' side. A line that only touches a side at one end
                                                                        ' is treated as interior and sets openClose.
                                                                        If Not (((Math.Abs(Edge.Vertex1.Point.Y - solextents.MinPoint.Y) < tolerance) And (Math.Abs(Edge.Vertex2.Point.Y - solextents.MinPoint.Y) < tolerance)) Or _
                                                                        ((Math.Abs(Edge.Vertex1.Point.X - solextents.MaxPoint.X) < tolerance) And (Math.Abs(Edge.Vertex2.Point.X - solextents.MaxPoint.X) < tolerance)) Or _
                                                                        ((Math.Abs(Edge.Vertex1.Point.Y - solextents.MaxPoint.Y) < tolerance) And (Math.Abs(Edge.Vertex2.Point.Y - solextents.MaxPoint.Y) < tolerance)) Or _
                                                                        ((Math.Abs(Edge.Vertex1.Point.X - solextents.MinPoint.X) < tolerance) And (Math.Abs(Edge.Vertex2.Point.X - solextents.MinPoint.X) < tolerance))) Then
                                                                            Continue For
                                                                        End If
                                                                        openClose = True
                                                                        Continue For
                                                                    End If
                                                                    If edgeType = 2 Then
                                                                        Using exData As Geometry.ExternalCurve3d = Edge.Curve
                                                                            If exData.IsCircularArc Then
                                                                                Using arc2 As Geometry.CircularArc3d = exData.NativeCurve
                                                                                    ArcCount += 1
                                                                                    Continue For
                                                                                End Using
                                                                            End If
                                                                        End Using
                                                                    End If
                                                                End Using ' assures spline entity always disposed
                                                            End Using 'assures loop always disposed
                                                        Next
                                                        ' The face qualifies with four lines, two arcs and
                                                        ' an interior line, and FaceHeightIndex records its
                                                        ' position.
                                                        If lineCount = 4 And ArcCount = 2 And openClose = True Then
                                                            DimMatch = True
                                                            FaceHeightIndex = m ' has match
                                                        End If
                                                        ' The search ends at the first six-edge face found
                                                        ' at topZ, even if that face failed the line and arc
                                                        ' counts.
                                                        Confirmed = True
                                                    End If

                                                End If
                                            End If
                                        End Using ' assures loop1 always disposed
                                    End If
                                End Using 'assures surface always disposed
                            End If
                        End Using
                        ' Because this check runs before m += 1, m still holds the current face's
                        ' index when the loop exits.
                        If Confirmed = True Then
                            Exit For
                        End If
                        m += 1
                    Next
                End If
                If DimMatch = True Then
                    Dim solidFace As BoundaryRepresentation.Face = solidBrep.Faces(FaceHeightIndex)
                    Using solidFace
                        Dim thickness As Double
                        Dim loop1 As BoundaryLoop = solidFace.Loops(0)
                        thickness = Math.Abs(topZ - botZ)
                        Dim centerPt As Point3d = Nothing
                        ' For each closed edge on the face, extract the loops
                        centerPt = New Point3d(centerPt.X, centerPt.Y, topZ)
                        Dim normal As Vector3d = New Vector3d(0, 0, 1)
                        Dim plane As New Geometry.Plane(centerPt, normal)
                        Dim edgeCurves As New Collection
                        Try
                            Dim edge As BoundaryRepresentation.Edge
                            ' Clones are kept because each original curve is disposed as its Using
                            ' block ends.
                            For Each edge In loop1.Edges
                                Using edge
                                    Using crv As Curve3d = edge.Curve
                                        If Not IsNothing(crv) Then
                                            If Not crv.IsDegenerate(crv) Then
                                                edgeCurves.Add(crv.Clone)
                                            End If
                                        End If
                                    End Using
                                End Using
                            Next
                        Catch ex As BoundaryRepresentation.Exception
                            ' Cleanup on a BRep exception mirrors the normal path, and the routine
                            ' then returns without creating anything.
                            plane.Dispose()
                            For Each c As Curve3d In edgeCurves
                                c.Dispose()
                            Next
                            Exit Sub
                        End Try
                        ' The joined entity is built before its source curves and plane are
                        ' released.
                        Dim LoopEnt As Entity = SupportFunctions.ConvertLoopToEntity(edgeCurves, plane, False)
                        plane.Dispose()
                        For Each c As Curve3d In edgeCurves
                            c.Dispose()
                        Next


                        DWG = AcApp.DocumentManager.MdiActiveDocument
                        ' The write lock is held for the whole transaction and released when the
                        ' Using block ends.
                        Using DWG.LockDocument(DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
                        DB = DWG.Database
                        Trans = DB.TransactionManager.StartTransaction
                        Try
                        LT = Trans.GetObject(DB.LayerTableId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead)
                        BT = Trans.GetObject(DB.BlockTableId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead)
                        BTR = BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)

                        ' The layer name is "HMI", then the cabinet ID, then the depth formatted
                        ' to Decs places. For example, a converted depth of 0.5 with Decs 2 gives
                        ' "HMIS9205247_0.50".
                        LayerName = "HMI" + CabID + "_" + FormatNumber(ConvertToMeasure(thickness), Decs)
                        If LT.Has(LayerName) = False Then
                            ThisLayer = New LayerTableRecord
                            ThisLayer.Name = LayerName
                            LT.UpgradeOpen()
                            LT.Add(ThisLayer)
                            Trans.AddNewlyCreatedDBObject(ThisLayer, True)
                        End If

                        ' The joined entity must be a Polyline, or this assignment fails.
                        Dim ply As Polyline = LoopEnt
                        Dim IsItSheared As Boolean

                        ply = ExtendCutOutUsingProfile(ply, 0.1, 0.1, IsItSheared)

                        ply.Layer = LayerName
                        ' The depth is applied as negative thickness, so the extrusion runs
                        ' opposite to the +Z normal of the profile plane.
                        ply.Thickness = -thickness
                        BTR.AppendEntity(ply)
                        Trans.AddNewlyCreatedDBObject(ply, True)

                        ply = Trans.GetObject(ply.ObjectId, OpenMode.ForWrite)

                        ' mat maps the profile from the solid's frame once it is in model space.
                        ply.TransformBy(mat)
                        Features.Add(ply)
                        completed = True
                        Trans.Commit()
                        Finally
                        ' Disposing here without a Commit rolls back the new layer and the
                        ' polyline.
                        Trans.Dispose()
                        End Try
                        End Using
                    End Using
                End If
            End Using
        End If
    End Sub

End Class
