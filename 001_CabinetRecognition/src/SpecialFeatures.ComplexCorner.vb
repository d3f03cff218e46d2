' Recognizes one of two fixed corner patterns on a panel solid and marks it with a short polyline
' in model space. The solid's plan size and B-rep face count are compared with each hard-coded
' pattern. On a match, the planar single-loop faces are scanned for two partners: a top face whose
' line and arc counts equal the pattern's and which touches a side of the solid, and a side face
' holding one arc among its line edges. The top face decides which corner of the outer extents the
' feature sits at, and the side face supplies a rotation axis and an anchor point. When both are
' found, a polyline is built and transformed, put on a layer named after the pattern (or, for one
' pattern, on a second layer chosen by corner and direction), appended inside a locked document
' and one transaction, and added to Features.
Imports System.Windows.Forms
Imports System.Math

Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.Windows

Partial Public Class SpecialFeatures


#Region "Create Complex Corner Feature"
    ''' <summary>
    ''' Top-face edges are tested against the sides of solextents, while the corner label comes from
    ''' the four XY corners of oextents. topZ identifies the top face and mat is applied to the
    ''' marker last; maxPt, minPt and botZ are not read here.
    ''' </summary>
    Private Sub CreateComplexCornerFeature(ByRef Features As Collection, ByRef solt As Solid3d, ByVal topZ As Double, ByVal botZ As Double, ByVal maxPt As Point3d, ByVal minPt As Point3d, ByVal solextents As Extents3d, ByVal mat As Matrix3d, ByVal oextents As Extents3d, ByRef completed As Boolean)
        'Purpose: Recognize Complex Corners Features
        'Parameters: ByRef Features as Collection: Contains the features to be set in the body model, ByRef solt as Solid3d: Solid being processed, 
        'ByVal topZ as double: Highest Z coordinate of the body model, ByVal botZ as double: Lowest Z coordinate of the body model, ByVal maxPt as Point3d: Highest X and lowest Y coordinate of the body model,
        'ByVal minPt as Point3d: Lowest X and highest Y coordinate of the body model, ByVal solextents as Extents3d: Solid's extents, ByVal mat as Matrix3d: 'ByVal oextents as Extents3d: Outer extents of the solid,
        'ByRef completed as Boolean: Boolean flag 

        Dim n As Double = 1
        ' Builds the match tolerance n = 0.1^(Settings.Decs - 1); with Decs = 3 the loop runs
        ' twice and n = 0.01. If Decs is 1 or less the loop does not run and n stays 1.
        For n1 As Integer = 1 To Settings.Decs - 1
            n = n * 0.1
        Next

        ' Reset first so the caller sees False on every path that does not reach the end of the
        ' insertion.
        completed = False
        ' Holds the last corner label chosen (LL, LR, UR or UL); it stays empty unless a line of a
        ' candidate top face lies on a side of the solid.
        Dim corner As String = ""

        'Declare variables
        Dim tolop As Boolean
        Dim IsoLoopCt, n4 As Integer
        Dim P1 As Point3d
        Dim vect, candVect As Vector3d
        Dim midX, midY As Double
        Dim planePt As Point3d = New Point3d()
        Dim CCFeatures As New Collection
        Dim FaceList As New Dictionary(Of Integer, Integer)
        Dim solext As Extents3d

        ' Size comes from the solid's own geometric extents, not from the passed-in extents; w
        ' spans X and l spans Y, while h is computed but never compared.
        solext = solt.GeometricExtents
        Dim w, l, h As Double

        w = Abs(solext.MaxPoint.X - solext.MinPoint.X)
        l = Abs(solext.MaxPoint.Y - solext.MinPoint.Y)
        h = Abs(solext.MaxPoint.Z - solext.MinPoint.Z)

        Dim feat As New CCFeat

        'Corner 1
        feat = New CCFeat
        ' Each pattern gives the panel's two plan dimensions, the B-rep face count, and the top
        ' face's edge count split into lines and arcs (10 = 7 + 3 here, 6 = 5 + 1 below); Depth
        ' and Holes are set but not read by this routine.
        feat.Name = "1B29ZB"
        feat.Length = 3.525
        feat.Width = 0.97
        feat.Depth = 1.6
        feat.FaceCount = 24
        feat.TopEdgeCount = 10
        feat.LineCount = 7
        feat.ArcCount = 3
        feat.Holes = {0.156, 0.156}
        CCFeatures.Add(feat)

        'Corner 2
        feat = New CCFeat
        feat.Name = "SB6F93"
        feat.Length = 3.25
        feat.Width = 0.97
        feat.Depth = 1.6
        feat.FaceCount = 22
        feat.TopEdgeCount = 6
        feat.LineCount = 5
        feat.ArcCount = 1
        feat.Holes = {0.156, 0.156}
        CCFeatures.Add(feat)

        ' The Using block spans the insertion too, because the side face is read from this B-rep
        ' again by index when the marker is built.
        Dim brp As Brep = New Brep(solt)

        Using brp
            Dim foundit As Boolean = False

            Dim insert As Boolean = False

            Dim ieindex1, ieindex2 As Integer

            ' Compared with FaceCount so that a panel of the right size but a different topology
            ' is rejected before any face is scanned.
            Dim numfaces = brp.Faces.Count

            For Each feat In CCFeatures
                ' The panel must match the pattern's size with its length along Y and width along
                ' X, or the other way round. The face count is tested in both cases.
                If (Abs(l - feat.Length) < n And Abs(w - feat.Width) < n And numfaces = feat.FaceCount) Or (Abs(w - feat.Length) < n And Abs(l - feat.Width) < n And numfaces = feat.FaceCount) Then
                    ' Per-pattern state: tolop ends the pattern loop, n4 is the current face's
                    ' index in brp.Faces, and -1 means the side face (ieindex1) or the top face
                    ' (ieindex2) has not been found yet.
                    tolop = False

                    n4 = 0
                    ieindex1 = -1
                    ieindex2 = -1

                    For Each brFace In brp.Faces
                        Using brFace
                            ' Only faces bounded by a single loop whose surface is degree 1 in
                            ' both directions (planar) are examined; curved faces and faces with
                            ' inner loops are skipped but still counted in n4.
                            If brFace.Loops.Count = 1 Then
                                Dim nurb = brFace.GetSurfaceAsNurb

                                Using nurb
                                    If nurb.DegreeInU = 1 And nurb.DegreeInV = 1 Then
                                        Dim loopR = brFace.Loops(0)

                                        Using loopR
                                            If loopR.LoopType = LoopType.LoopExterior Then
                                                Dim loopMin, loopMax As Point3d
                                                SupportFunctions.GetMinMaxOfLoop(loopR, loopMin, loopMax)

                                                ' Both ends of the loop's Z range within n of topZ
                                                ' means the whole face lies at the top of the body,
                                                ' making it a candidate top face.
                                                If Abs(loopMin.Z - topZ) < n And Abs(loopMax.Z - topZ) < n Then
                                                    ' A top face with a different edge count is simply
                                                    ' ignored; it does not fall through to the side-face
                                                    ' test below.
                                                    If loopR.Edges.Count = feat.TopEdgeCount Then
                                                        Dim ln, ar As Integer

                                                        ln = 0
                                                        ar = 0
                                                        IsoLoopCt = 0
                                                        insert = False
                                                        ' Saved so that a top face failing the line and arc
                                                        ' check does not leave behind a corner label taken
                                                        ' from its edges.
                                                        Dim prevCorner As String = corner


                                                        For Each loopEdge In loopR.Edges
                                                            Using loopEdge
                                                                Dim nurb2 = loopEdge.GetCurveAsNurb

                                                                Using nurb2
                                                                    Dim degree = nurb2.Degree

                                                                    If degree = 1 Then
                                                                        Dim pt3 As Point3d
                                                                        ln += 1

                                                                        ' A line counts as an outer edge when both its
                                                                        ' vertices lie within n of the same side of
                                                                        ' solextents: min Y, max X, max Y or min X. Each
                                                                        ' later outer edge overwrites the label, so the last
                                                                        ' one in the loop decides it.
                                                                        If (Abs(loopEdge.Vertex1.Point.Y - solextents.MinPoint.Y) < n And Abs(loopEdge.Vertex2.Point.Y - solextents.MinPoint.Y) < n) Or (Abs(loopEdge.Vertex1.Point.X - solextents.MaxPoint.X) < n And Abs(loopEdge.Vertex2.Point.X - solextents.MaxPoint.X) < n) Or (Abs(loopEdge.Vertex1.Point.Y - solextents.MaxPoint.Y) < n And Abs(loopEdge.Vertex2.Point.Y - solextents.MaxPoint.Y) < n) Or (Abs(loopEdge.Vertex1.Point.X - solextents.MinPoint.X) < n And Abs(loopEdge.Vertex2.Point.X - solextents.MinPoint.X) < n) Then
                                                                            insert = True
                                                                            ' The corner nearest to Vertex1 wins. The candidates
                                                                            ' have Z = 0, so every distance carries the same Z
                                                                            ' offset and the ranking is still by XY distance.
                                                                            ' Example: outer extents (0,0)-(10,20) and Vertex1
                                                                            ' at (9,1) give about 9.06 to LL, 1.41 to LR, 19.0
                                                                            ' to UR and 21.0 to UL, so LR is kept.
                                                                            pt3 = New Point3d(oextents.MinPoint.X, oextents.MinPoint.Y, 0)

                                                                            Dim d1, d2 As Double

                                                                            d1 = loopEdge.Vertex1.Point.DistanceTo(pt3)
                                                                            corner = "LL"

                                                                            pt3 = New Point3d(oextents.MaxPoint.X, oextents.MinPoint.Y, 0)
                                                                            d2 = loopEdge.Vertex1.Point.DistanceTo(pt3)

                                                                            If d2 < d1 Then
                                                                                d1 = d2
                                                                                corner = "LR"
                                                                            End If

                                                                            pt3 = New Point3d(oextents.MaxPoint.X, oextents.MaxPoint.Y, 0)
                                                                            d2 = loopEdge.Vertex1.Point.DistanceTo(pt3)
                                                                            If d2 < d1 Then
                                                                                d1 = d2
                                                                                corner = "UR"
                                                                            End If

                                                                            pt3 = New Point3d(oextents.MinPoint.X, oextents.MaxPoint.Y, 0)
                                                                            d2 = loopEdge.Vertex1.Point.DistanceTo(pt3)
                                                                            If d2 < d1 Then
                                                                                d1 = d2
                                                                                corner = "UL"
                                                                            End If

                                                                        End If
                                                                    ElseIf degree = 2 Then
                                                                        Dim cci As ExternalCurve3d
                                                                        cci = loopEdge.Curve

                                                                        Using cci
                                                                            If cci.IsCircularArc Then
                                                                                Dim cir As CircularArc3d
                                                                                cir = cci.NativeCurve
                                                                                ' Edges that are neither lines nor circular arcs add
                                                                                ' to neither count, so a face with such an edge
                                                                                ' cannot reach both LineCount and ArcCount, which
                                                                                ' together equal TopEdgeCount.
                                                                                ar += 1
                                                                            End If

                                                                        End Using
                                                                    End If
                                                                End Using
                                                            End Using

                                                            IsoLoopCt += 1
                                                        Next

                                                        ' The top face is accepted only if both counts match
                                                        ' the pattern and at least one of its lines lies on
                                                        ' a side of the solid.
                                                        If ln = feat.LineCount And ar = feat.ArcCount And insert Then

                                                            ieindex2 = n4

                                                            ' If the side face was found at an earlier index,
                                                            ' both partners are known: the flags end the pattern
                                                            ' loop, and Exit For leaves the face loop because
                                                            ' the edge loop has already closed. Otherwise the
                                                            ' scan goes on and the side-face branch sets
                                                            ' foundit.
                                                            If ieindex1 <> -1 Then
                                                                foundit = True
                                                                tolop = True

                                                                Exit For
                                                            End If

                                                        Else
                                                            corner = prevCorner
                                                        End If
                                                    End If
                                                ElseIf loopR.Edges.Count = 4 Or loopR.Edges.Count = 6 Then
                                                    Dim ln, ar As Integer
                                                    ln = 0
                                                    ar = 0

                                                    For Each loopEdge In loopR.Edges
                                                        Using loopEdge
                                                            Dim nurb2 = loopEdge.GetCurveAsNurb

                                                            Using nurb2

                                                                Dim degree = nurb2.Degree

                                                                If degree = 1 Then
                                                                    ln += 1

                                                                    'Get vector
                                                                    If Abs(loopEdge.Vertex1.Point.Z - loopEdge.Vertex2.Point.Z) < 0.001 Then
                                                                        ' Midpoint and direction are taken only from lines
                                                                        ' whose ends share Z within 0.001; with several such
                                                                        ' lines the last one in the loop wins. The direction
                                                                        ' runs from Vertex1 to Vertex2.
                                                                        midX = loopEdge.Vertex2.Point.X + (loopEdge.Vertex1.Point.X - loopEdge.Vertex2.Point.X) / 2
                                                                        midY = loopEdge.Vertex2.Point.Y + (loopEdge.Vertex1.Point.Y - loopEdge.Vertex2.Point.Y) / 2
                                                                        candVect = loopEdge.Vertex1.Point.GetVectorTo(loopEdge.Vertex2.Point)
                                                                    End If

                                                                ElseIf degree = 2 Then
                                                                    Dim cci As ExternalCurve3d
                                                                    cci = loopEdge.Curve
                                                                    Using cci
                                                                        If cci.IsCircularArc Then
                                                                            ar += 1
                                                                        End If
                                                                    End Using
                                                                End If
                                                            End Using
                                                        End Using
                                                    Next

                                                    ' And binds tighter than Or, so this reads as four
                                                    ' edges with three lines and one arc, or six edges
                                                    ' with five lines and one arc.
                                                    If loopR.Edges.Count = 4 And ln = 3 And ar = 1 Or loopR.Edges.Count = 6 And ln = 5 And ar = 1 Then
                                                        ieindex1 = n4
                                                        vect = candVect

                                                        ' The anchor is placed at Z = 0; it is both the
                                                        ' centre of the rotation built later and the end
                                                        ' point of the marker polyline.
                                                        P1 = New Point3d(midX, midY, 0)

                                                        ' Until the top face is found, each later matching
                                                        ' side face overwrites ieindex1, vect and P1.
                                                        If ieindex2 <> -1 Then
                                                            foundit = True
                                                            tolop = True
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End Using
                                    End If
                                End Using
                            End If
                        End Using

                        ' Tested after the Using block, so the face is disposed before the loop is
                        ' left.
                        If foundit = True Then Exit For

                        ' n4 advances for every face, matched or not, so it stays equal to the
                        ' face's position in brp.Faces; face11 is fetched with it later.
                        n4 = n4 + 1
                    Next
                End If

                ' tolop is set only when both faces were found for this pattern, so the first
                ' matching pattern ends the search and feat is left holding it.
                If tolop = True Then Exit For
            Next
            ' Nothing is drawn and completed stays False unless both the side face and the top
            ' face were found.
            If foundit = True Then

                'Insert polyline
                'Create the transaction manager
                DWG = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
                ' The document is locked for exclusive writing before the transaction starts; the
                ' lock is released when this Using ends, after the transaction is disposed.
                Using DWG.LockDocument(DocumentLockMode.ExclusiveWrite, Nothing, Nothing, True)

                DB = DWG.Database

                ' Start the transaction
                Trans = DB.TransactionManager.StartTransaction
                ' The Finally disposes the transaction on every path; disposing it before Commit
                ' aborts it, so the layers and polyline are not kept if an exception occurs.
                Try
                LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForRead)
                BT = Trans.GetObject(DB.BlockTableId, OpenMode.ForRead)
                BTR = BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)

                ' The default layer for the marker is the prefix HMI followed by the pattern name,
                ' created on first use.
                Dim lname As String = "HMI" & feat.Name

                If LT.Has(lname) = False Then
                    ' Create a new Layer table record

                    Dim ltr As LayerTableRecord = New LayerTableRecord

                    ' Assign the layer name

                    ltr.Name = lname

                    ' Upgrade the Layer table for write

                    LT.UpgradeOpen()

                    ' Append the new layer table record

                    LT.Add(ltr)

                    ' The new layer record is registered with the transaction so it is committed
                    ' or rolled back together with the polyline.
                    Trans.AddNewlyCreatedDBObject(ltr, True)

                End If

                'Insert the first point:

                Dim trans1 As Matrix3d

                ' A quarter turn (-PI/2) about the side face's horizontal line direction, through
                ' P1; the arc is moved into this frame, and the inverse is applied to the marker
                ' afterwards.
                trans1 = Matrix3d.Rotation(-System.Math.PI / 2, vect, P1)

                Dim curvcol As New Collection

                Dim loo1 As BoundaryLoop
                Dim face11 As Autodesk.AutoCAD.BoundaryRepresentation.Face

                ' ieindex1 was counted over the same brp.Faces enumeration, so this returns the
                ' side face chosen during the scan.
                face11 = brp.Faces(ieindex1)

                Using face11
                    loo1 = face11.Loops(0)

                    Using loo1
                        For Each Ed1 In loo1.Edges
                            Using Ed1
                                Dim nurb1 As NurbCurve3d
                                nurb1 = Ed1.GetCurveAsNurb

                                Using nurb1
                                    Dim degree = nurb1.Degree

                                    If degree = 2 Then
                                        Dim cci As ExternalCurve3d
                                        cci = Ed1.Curve
                                        Using cci
                                            If cci.IsCircularArc Then
                                                Dim cic As Curve3d

                                                ' A clone is transformed so the B-rep's own curve is
                                                ' left as it was; Exit For ensures only the first
                                                ' circular arc of the side face is collected.
                                                cic = Ed1.Curve.Clone

                                                cic.TransformBy(trans1)

                                                curvcol.Add(cic)

                                                Exit For

                                            End If
                                        End Using
                                    End If
                                End Using
                            End Using
                        Next
                    End Using
                End Using

                planePt = New Point3d(planePt.X, planePt.Y, planePt.Z)
                Dim zax2 As New Vector3d(0, 0, 1)
                ' planePt is still the default origin here, so the curve is converted on the XY
                ' plane through (0,0,0).
                Dim plan1 As New Plane(planePt, zax2)
                ' The converted entity is treated as a Polyline below; the curve clones are
                ' disposed right after, since only the entity is needed.
                Dim polyg As Entity = SupportFunctions.ConvertLoopToEntity(curvcol, plan1, False)

                plan1.Dispose()

                For Each ci As Object In curvcol
                    ci.Dispose()
                Next

                Dim PL As Polyline = polyg
                PL.Elevation = 0
                PL.Closed = False

                ' The point at half the length is the midpoint along the converted arc; it and P1
                ' become the two vertices of a new marker polyline that replaces the converted
                ' one.
                Dim pt As Point3d = PL.GetPointAtDist(PL.Length / 2)
                PL.Dispose()

                PL = New Polyline
                PL.AddVertexAt(0, New Point2d(pt.X, pt.Y), 0, 0, 0)
                PL.AddVertexAt(1, New Point2d(P1.X, P1.Y), 0, 0, 0)

                ' For this pattern the layer depends on the corner and on whether the marker is
                ' vertical (equal X) or horizontal (equal Y) within 0.001. LL and UR send vertical
                ' markers to HMISBPRZ4 and horizontal ones to the default layer; LR and UL do the
                ' reverse. A slanted marker keeps the default.
                If feat.Name = "1B29ZB" Then
                    Select Case corner
                        Case "LL"
                            If Abs(PL.GetPoint2dAt(0).X - PL.GetPoint2dAt(1).X) < 0.001 Then
                                lname = "HMISBPRZ4"
                            ElseIf Abs(PL.GetPoint2dAt(0).Y - PL.GetPoint2dAt(1).Y) < 0.001 Then
                                lname = "HMI" & feat.Name
                            End If
                        Case "LR"
                            If Abs(PL.GetPoint2dAt(0).X - PL.GetPoint2dAt(1).X) < 0.001 Then
                                lname = "HMI" & feat.Name
                            ElseIf Abs(PL.GetPoint2dAt(0).Y - PL.GetPoint2dAt(1).Y) < 0.001 Then
                                lname = "HMISBPRZ4"
                            End If
                        Case "UR"
                            If Abs(PL.GetPoint2dAt(0).X - PL.GetPoint2dAt(1).X) < 0.001 Then
                                lname = "HMISBPRZ4"
                            ElseIf Abs(PL.GetPoint2dAt(0).Y - PL.GetPoint2dAt(1).Y) < 0.001 Then
                                lname = "HMI" & feat.Name
                            End If
                        Case "UL"
                            If Abs(PL.GetPoint2dAt(0).X - PL.GetPoint2dAt(1).X) < 0.001 Then
                                lname = "HMI" & feat.Name
                            ElseIf Abs(PL.GetPoint2dAt(0).Y - PL.GetPoint2dAt(1).Y) < 0.001 Then
                                lname = "HMISBPRZ4"
                            End If
                    End Select

                    ' The IsWriteEnabled check is needed because the layer table may already have
                    ' been upgraded when the default layer was created above.
                    If LT.Has(lname) = False Then
                        ' Create a new Layer table record

                        Dim ltr As LayerTableRecord = New LayerTableRecord

                        ' Assign the layer name

                        ltr.Name = lname

                        ' Upgrade the Layer table for write

                        If Not LT.IsWriteEnabled Then LT.UpgradeOpen()

                        ' Append the new layer table record

                        LT.Add(ltr)

                        Trans.AddNewlyCreatedDBObject(ltr, True)

                    End If
                End If


                ' The inverse rotation brings the marker back from the rotated frame, then mat is
                ' applied to place it.
                PL.TransformBy(trans1.Inverse)
                PL.TransformBy(mat)

                ' Colour index 7 is set on the entity itself rather than taken from the layer.
                PL.ColorIndex = 7
                PL.Layer = lname
                BTR.AppendEntity(PL)
                Trans.AddNewlyCreatedDBObject(PL, True)
                ' The entity is opened again for write through the transaction, and that object is
                ' the one added to Features.
                PL = Trans.GetObject(PL.ObjectId, OpenMode.ForWrite)

                'Add the feature
                Features.Add(PL)

                ' Set only on this path, after the marker has been appended and registered with
                ' the transaction.
                completed = True
                Trans.Commit()
                Finally
                Trans.Dispose()
                End Try
                End Using
            End If
        End Using

    End Sub
#End Region
End Class
