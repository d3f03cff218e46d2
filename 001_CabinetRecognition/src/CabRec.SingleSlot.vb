Imports System.Drawing
Imports System.Windows.Forms
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.BoundaryRepresentation

Partial Public Class CabRec


    ''' <summary>
    ''' Recognises one solid as a slot or cut-out and adds a polyline tagged by its layer name to
    ''' Features. A six-face solid is tried first and a four-face solid second. completed and
    ''' SlotDone report the result, and LT, BTR and Trans must be open for write.
    ''' </summary>
    Private Sub CreateSingleSlot(ByRef Features As Collection, ByRef solt As Solid3d, ByVal topZ As Double, ByVal botZ As Double, ByVal maxPt As Autodesk.AutoCAD.Geometry.Point3d, ByVal minPt As Autodesk.AutoCAD.Geometry.Point3d, ByVal solextents As Extents3d, ByVal length As Double, ByVal width As Double, ByVal mat As Matrix3d, ByRef completed As Boolean, ByRef SlotDone As Boolean, ByVal FeatInFeat As Boolean, ByVal Info As FeatureInfo)
        ' maxFace holds the position in obr.Faces of the cap chosen during a face scan. Later code
        ' fetches that face again by this index. It starts at 0, so a scan that finds no cap
        ' leaves it pointing at the first face.
        Dim maxFace As Integer
        ' arcLength holds the length of the first half arc met in a face scan. Later arcs are
        ' matched against it. In the one-arc branches it also picks out which curved edge is the
        ' rounded end.
        Dim arcLength As Double
        ' d3Pt and d4Pt first hold edge end points during the depth scan. They are then
        ' overwritten with the two points the polyline runs between.
        Dim d3Pt As Point3d
        Dim d4Pt As Point3d
        ' slotDepth becomes the polyline Thickness and appears in every layer name built here.
        Dim slotDepth As Double
        ' This is set to 0 before each end-point scan and stays 0 if that scan meets no curved
        ' edge. It feeds the width comparisons against Settings.SlotMaxWidth.
        Dim dCircleRadius As Double
        ' slotDir is set to the Z axis in every branch that draws, and becomes the polyline Normal
        ' before mat is applied.
        Dim slotDir As Vector3d
        Dim strtLn As Boolean 'gets tps start line if there is one
        ' tpssurf counts the non-cap faces whose NURBS form has degree 2 in U or V. It is used
        ' only in the four-face pass when strtLn is False.
        Dim tpssurf As Integer
        ' fc is shared by the For Each scans and by the later direct fetches of
        ' obr.Faces(maxFace). Each use disposes it through its own Using block.
        Dim fc As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim planeDepth As Double
        ' Only one BoundBlock is kept at a time. Each reassignment first disposes the previous
        ' box, and a final Dispose runs after both passes.
        Dim BoundBlock As BoundBlock3d = Nothing
        Dim minpoint As Point3d
        Dim maxpoint As Point3d
        ' index counts faces in obr.Faces order, so that maxFace can be set to a position that
        ' obr.Faces(maxFace) later resolves.
        Dim index As Integer
        Dim edgeLen As Double

        Dim strLayer As String = ""
        Dim lay As LayerTableRecord
        Dim polyslot As Polyline
        Dim ptCorner As Point2d
        Dim sngElev As Double
        ' BottomSlot is decided whenever a cap qualifies. It chooses whether Elevation starts at
        ' minPt.Z with positive Thickness or at maxPt.Z with negative Thickness.
        Dim BottomSlot As Boolean = False
        ' In the four-face pass this flag first stops the face scan at the first four-edge cap. It
        ' is then reused to stop the surface-degree check on the first failing face.
        Dim bFaceFound As Boolean = False
        ' slotfound becomes True only when both ends of the slot have been located on the chosen
        ' cap. It gates every drawing step.
        Dim slotfound As Boolean = False

        ' fSnglMinDistance keeps the shortest straight or other non-half-arc edge met on the
        ' scanned faces. In the four-face one-arc case the flat end is the edge whose length
        ' matches it.
        Dim fSnglMinDistance As Double
        ' CircCenter holds the current cap vertex during each depth scan, and the vertical runs
        ' are measured from it.
        Dim CircCenter As Point3d
        CircCenter = New Point3d
        ' CarveSlot ends True only when the six-face pass has appended a polyline. When it is
        ' False, the code after LINE0 runs the four-face pass.
        Dim CarveSlot As Boolean = False
        ' SLOT_CIRDONE marks that the one-rounded-end pattern was matched in the six-face pass. It
        ' triggers the width check, the coincidence check and the flat-end extension.
        Dim SLOT_CIRDONE As Boolean = False

        ' This is the full panel thickness between the two cut planes. It decides between a pocket
        ' and a through cut-out.
        planeDepth = Math.Abs(topZ - botZ)

        ' lineTotal counts straight edges, and countLines counts half-arc edges. In the six-face
        ' pass both are summed over every qualifying face, not per face.
        Dim lineTotal As Integer = 0
        Dim countLines As Integer = 0

        ' The Brep is only read. Faces, loops, edges and curves taken from it are disposed by
        ' their own Using blocks, and the Brep goes when this Using ends.
        Dim obr As New Autodesk.AutoCAD.BoundaryRepresentation.Brep(solt)
        Using obr
            ' A straight slot with two rounded ends has six faces: top, bottom, two flat sides and
            ' two half-cylinder ends. One rounded end and one flat end also gives six faces.
            If obr.Faces.Count = 6 Then
                index = 0
                ' This large starting value lets the first measured edge replace it.
                fSnglMinDistance = 999999999

                For Each fc In obr.Faces

                    ' A Brep exception on a face is swallowed. The counters keep whatever that
                    ' face had added before the failure, and the scan goes on with the next face.
                    Try
                        Using fc
                            ' The box from the previous face is released before this face's box is
                            ' read.
                            If Not IsNothing(BoundBlock) Then BoundBlock.Dispose()
                            BoundBlock = fc.BoundBlock
                            ' Only the Z values of the two box corners are used in the tests that
                            ' follow.
                            minpoint = BoundBlock.GetMinimumPoint
                            maxpoint = BoundBlock.GetMaximumPoint

                            ' VB gives And higher precedence than Or, so this reads as both box Z
                            ' values at maxPt.Z, or both at minPt.Z, each within 0.001. For a
                            ' solid from Z 10 to 18, a face boxed 18 to 18 passes, and a side face
                            ' boxed 10 to 18 does not.
                            If Math.Abs(maxpoint.Z - maxPt.Z) < 0.001 And Math.Abs(minpoint.Z - maxPt.Z) < 0.001 Or Math.Abs(minpoint.Z - minPt.Z) < 0.001 And Math.Abs(maxpoint.Z - minPt.Z) < 0.001 Then

                                If fc.Loops.Count = 1 Then
                                    ' The cap must have exactly one loop of exactly four edges,
                                    ' which is what either slot outline has. A cap with an inner
                                    ' loop or another edge count adds nothing to the counters.
                                    If fc.Loops(0).Edges.Count = 4 Then

                                        ' Every face that passed the outer test also passes this
                                        ' one. maxFace therefore ends as the last qualifying cap
                                        ' in face order.
                                        If Math.Abs(maxpoint.Z - maxPt.Z) < 0.001 And Math.Abs(minpoint.Z - maxPt.Z) < 0.001 Or Math.Abs(maxpoint.Z - minPt.Z) < 0.001 And Math.Abs(minpoint.Z - minPt.Z) < 0.001 Then
                                            maxFace = index
                                            ' This picks the surface the slot is cut from. With
                                            ' topZ 18, botZ 0 and a solid from 10 to 18, the top
                                            ' distance is 0 against 10, so it is a top slot. On a
                                            ' through cut both distances are 0 and BottomSlot
                                            ' becomes True.
                                            If Math.Abs(maxPt.Z - topZ) < Math.Abs(minPt.Z - botZ) Then
                                                BottomSlot = False

                                            Else
                                                BottomSlot = True
                                            End If
                                        End If

                                        Using b As BoundaryLoop = fc.Loops(0)
                                            For Each ed As Edge In b.Edges
                                                Using ed
                                                    Using crv As ExternalCurve3d = ed.Curve
                                                        ' A straight edge adds 1 to lineTotal and lowers
                                                        ' fSnglMinDistance when it is shorter. Both inner
                                                        ' branches do these same two things in a different
                                                        ' order, so the first line is treated like the rest.
                                                        If crv.IsLine Or crv.IsLineSegment Then
                                                            If lineTotal > 0 Then
                                                                edgeLen = crv.GetLength(crv.GetParameterOf(crv.StartPoint), crv.GetParameterOf(crv.EndPoint), 1.0E-04)
                                                                If edgeLen < fSnglMinDistance Then
                                                                    fSnglMinDistance = edgeLen
                                                                End If
                                                                lineTotal = lineTotal + 1
                                                            Else
                                                                lineTotal = lineTotal + 1
                                                                edgeLen = crv.GetLength(crv.GetParameterOf(crv.StartPoint), crv.GetParameterOf(crv.EndPoint), 1.0E-04)
                                                                If edgeLen < fSnglMinDistance Then
                                                                    fSnglMinDistance = edgeLen
                                                                End If
                                                            End If
                                                        ElseIf Math.Abs(Math.Abs(crv.GetParameterOf(crv.StartPoint) - crv.GetParameterOf(crv.EndPoint)) - (Math.PI)) < 0.001 Then
                                                            ' This branch is reached when the curve's parameter
                                                            ' span is π within 0.001. For a circular arc
                                                            ' parameterised by angle that means a half circle,
                                                            ' for example parameters 0 to 3.1416.
                                                            If countLines > 0 Then
                                                                edgeLen = crv.GetLength(crv.GetParameterOf(crv.StartPoint), crv.GetParameterOf(crv.EndPoint), 1.0E-04)
                                                                ' The first half arc sets arcLength. Later arcs
                                                                ' count only if they are within 0.1 of it, so both
                                                                ' ends must be the same size.
                                                                If Math.Abs(arcLength - edgeLen) < 0.1 Then
                                                                    countLines = countLines + 1
                                                                End If
                                                            Else
                                                                ' The first half arc met on any cap, top or bottom,
                                                                ' fixes arcLength for every later comparison in this
                                                                ' pass.
                                                                countLines = countLines + 1
                                                                arcLength = crv.GetLength(crv.GetParameterOf(crv.StartPoint), crv.GetParameterOf(crv.EndPoint), 1.0E-04)

                                                            End If
                                                        Else
                                                            ' A non-line, non-half-arc curve still updates
                                                            ' fSnglMinDistance before the counters are set out
                                                            ' of range.
                                                            edgeLen = crv.GetLength(crv.GetParameterOf(crv.StartPoint), crv.GetParameterOf(crv.EndPoint), 1.0E-04)
                                                            If edgeLen < fSnglMinDistance Then
                                                                fSnglMinDistance = edgeLen
                                                            End If
                                                            ' Any other curve on a cap disqualifies the solid.
                                                            ' After this countLines can never equal 2 or 4, so
                                                            ' neither slot branch below can be taken.
                                                            lineTotal = 100
                                                            countLines = 100
                                                        End If
                                                    End Using
                                                End Using
                                            Next
                                        End Using

                                    End If

                                End If

                            ElseIf Math.Abs(minpoint.Z - maxpoint.Z) < 0.001 Then
                                ' This handles a flat face that lies in neither the top nor the
                                ' bottom plane, such as a step partway down the solid. Every
                                ' four-edge loop on it is counted, not only the first, and its
                                ' counts add to the cap totals.
                                For Each b As BoundaryLoop In fc.Loops
                                    Using b
                                        If b.Edges.Count = 4 Then
                                            For Each ed As Edge In b.Edges
                                                Using ed
                                                    Using crv As ExternalCurve3d = ed.Curve
                                                        If crv.IsLine Or crv.IsLineSegment Then
                                                            If lineTotal > 0 Then
                                                                edgeLen = crv.GetLength(crv.GetParameterOf(crv.StartPoint), crv.GetParameterOf(crv.EndPoint), 1.0E-04)
                                                                If edgeLen < fSnglMinDistance Then
                                                                    fSnglMinDistance = edgeLen
                                                                End If
                                                                lineTotal = lineTotal + 1
                                                            Else
                                                                lineTotal = lineTotal + 1
                                                                edgeLen = crv.GetLength(crv.GetParameterOf(crv.StartPoint), crv.GetParameterOf(crv.EndPoint), 1.0E-04)
                                                                If edgeLen < fSnglMinDistance Then
                                                                    fSnglMinDistance = edgeLen
                                                                End If
                                                            End If
                                                        ElseIf Math.Abs(Math.Abs(crv.GetParameterOf(crv.StartPoint) - crv.GetParameterOf(crv.EndPoint)) - (Math.PI)) < 0.1 Then
                                                            ' For these intermediate faces the half-arc test on
                                                            ' the parameter span allows 0.1, which is wider than
                                                            ' the 0.001 used for caps.
                                                            If countLines > 0 Then
                                                                edgeLen = crv.GetLength(crv.GetParameterOf(crv.StartPoint), crv.GetParameterOf(crv.EndPoint), 1.0E-04)
                                                                If Math.Abs(arcLength - edgeLen) < 0.1 Then
                                                                    countLines = countLines + 1
                                                                End If
                                                            Else
                                                                countLines = countLines + 1
                                                                arcLength = crv.GetLength(crv.GetParameterOf(crv.StartPoint), crv.GetParameterOf(crv.EndPoint), 1.0E-04)
                                                            End If
                                                        Else
                                                            edgeLen = crv.GetLength(crv.GetParameterOf(crv.StartPoint), crv.GetParameterOf(crv.EndPoint), 1.0E-04)
                                                            If edgeLen < fSnglMinDistance Then
                                                                fSnglMinDistance = edgeLen
                                                            End If
                                                            ' Unlike on a cap, an unrecognised curve here adds 1
                                                            ' to lineTotal instead of setting both counters to
                                                            ' 100.
                                                            lineTotal = lineTotal + 1
                                                        End If
                                                    End Using
                                                End Using

                                            Next

                                        End If
                                    End Using

                                Next
                            End If
                        End Using


                    Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception

                    End Try
                    ' index advances even when the Try fails, so maxFace keeps matching the
                    ' positions in obr.Faces.
                    index = index + 1
                Next

                ' Both top and bottom caps must have two straight sides and two matching half
                ' arcs. Each cap adds 2 to each counter, so the targets are 4 and 4.
                If lineTotal = 4 And countLines = 4 Then
                    ' slotfound is cleared so that only the end-point scan below can set it.
                    slotfound = False
                    dCircleRadius = 0
                    ' The cap chosen in the scan is fetched again by its position. The Using below
                    ' disposes it.
                    fc = obr.Faces(maxFace)

                    If Not IsNothing(BoundBlock) Then BoundBlock.Dispose()
                    BoundBlock = fc.BoundBlock
                    minpoint = BoundBlock.GetMinimumPoint
                    maxpoint = BoundBlock.GetMaximumPoint

                    ' The depth starts as the solid's full extents height and is only ever reduced
                    ' by the vertex scan.
                    slotDepth = Math.Abs(maxPt.Z - minPt.Z)

                    slotDir = New Vector3d(0, 0, 1)

                    Using fc
                        Dim rectangleSlotBoundaryLoop As BoundaryLoop = fc.Loops(0)

                        Using rectangleSlotBoundaryLoop
                            ' Each cap vertex is visited together with every edge meeting it. For
                            ' a cap at Z 18 whose side edges drop to Z 10, each vertical edge
                            ' gives a run of 8, so slotDepth becomes 8.
                            For Each vertexInLoop As Autodesk.AutoCAD.BoundaryRepresentation.Vertex In rectangleSlotBoundaryLoop.Vertices
                                Using vertexInLoop
                                    CircCenter = vertexInLoop.Point
                                    For Each edgeInLoop As Edge In vertexInLoop.Edges
                                        Using edgeInLoop
                                            ' These two points are only used for the depth test.
                                            ' They are replaced by the end centres in the edge
                                            ' scan below.
                                            d3Pt = edgeInLoop.Vertex1.Point
                                            d4Pt = edgeInLoop.Vertex2.Point

                                            ' Each edge meeting a cap vertex is checked at the end
                                            ' that is off the cap plane. The smallest vertical run
                                            ' found becomes slotDepth, and it never exceeds the
                                            ' extents height set above.
                                            If Math.Abs(CircCenter.Z - d3Pt.Z) > 0.001 Then
                                                If Math.Abs(CircCenter.Z - d3Pt.Z) < slotDepth Then
                                                    slotDepth = Math.Abs(CircCenter.Z - d3Pt.Z)
                                                End If
                                            Else
                                                If Math.Abs(CircCenter.Z - d4Pt.Z) > 0.001 Then
                                                    If Math.Abs(CircCenter.Z - d4Pt.Z) < slotDepth Then
                                                        slotDepth = Math.Abs(CircCenter.Z - d4Pt.Z)
                                                    End If
                                                End If
                                            End If
                                        End Using
                                    Next
                                End Using
                            Next

                            ' StraightLine3 stays False until the first curved edge is met. That
                            ' edge gives d3Pt and the second gives d4Pt. If only one curved edge
                            ' is seen, slotfound stays False.
                            Dim StraightLine3 As Boolean = False

                            ' Edges are read in loop order. For a loop of line, arc, line, arc,
                            ' the first arc gives d3Pt and the second gives d4Pt.
                            For Each edgeInLoop As Edge In rectangleSlotBoundaryLoop.Edges
                                Using edgeInLoop
                                    Using crv As ExternalCurve3d = edgeInLoop.Curve

                                        If Not crv.IsLine And Not crv.IsLineSegment Then

                                            ' This is the chord of a half arc, which equals the
                                            ' arc's diameter and so the full slot width. For
                                            ' example, an end of radius 4 gives 8. Every width
                                            ' test and layer name below uses this value.
                                            dCircleRadius = crv.StartPoint.DistanceTo(crv.EndPoint)

                                            If StraightLine3 = True Then
                                                ' The midpoint of a half circle's chord is its
                                                ' centre. d3Pt and d4Pt become the two end centres,
                                                ' and the open polyline later runs between them.
                                                d4Pt = New Point3d((crv.StartPoint.X + crv.EndPoint.X) / 2, (crv.StartPoint.Y + crv.EndPoint.Y) / 2, crv.StartPoint.Z)

                                                slotfound = True
                                            Else
                                                ' The first curved edge in loop order supplies d3Pt,
                                                ' and StraightLine3 records that one end has been
                                                ' found.
                                                d3Pt = New Point3d((crv.StartPoint.X + crv.EndPoint.X) / 2, (crv.StartPoint.Y + crv.EndPoint.Y) / 2, crv.StartPoint.Z)
                                                StraightLine3 = True
                                            End If
                                        End If
                                    End Using
                                End Using

                            Next


                        End Using
                    End Using

                End If

                ' This is the one-rounded-end case. Two caps that each have three lines and one
                ' half arc give lineTotal 6 and countLines 2.
                If lineTotal >= 4 And countLines = 2 Then
                    slotfound = False
                    ' This flag is set as soon as the counts fit the pattern, before any end point
                    ' is located. The width and coincidence checks after this block depend on it
                    ' alone.
                    SLOT_CIRDONE = True
                    dCircleRadius = 0
                    fc = obr.Faces(maxFace)

                    If Not IsNothing(BoundBlock) Then BoundBlock.Dispose()
                    BoundBlock = fc.BoundBlock
                    minpoint = BoundBlock.GetMinimumPoint
                    maxpoint = BoundBlock.GetMaximumPoint

                    ' As in the two-arc branch, the depth starts at the full extents height and
                    ' the vertex scan below can only lower it.
                    slotDepth = Math.Abs(maxPt.Z - minPt.Z)

                    slotDir = New Vector3d(0, 0, 1)

                    Using fc
                        Dim rectangleSlotBoundaryLoop As BoundaryLoop = fc.Loops(0)

                        Using rectangleSlotBoundaryLoop
                            For Each vertexInLoop As Autodesk.AutoCAD.BoundaryRepresentation.Vertex In rectangleSlotBoundaryLoop.Vertices
                                Using vertexInLoop
                                    CircCenter = vertexInLoop.Point
                                    For Each edgeInLoop As Edge In vertexInLoop.Edges
                                        Using edgeInLoop
                                            d3Pt = edgeInLoop.Vertex1.Point
                                            d4Pt = edgeInLoop.Vertex2.Point

                                            If Math.Abs(CircCenter.Z - d3Pt.Z) > 0.001 Then
                                                If Math.Abs(CircCenter.Z - d3Pt.Z) < slotDepth Then
                                                    slotDepth = Math.Abs(CircCenter.Z - d3Pt.Z)
                                                End If
                                            Else
                                                If Math.Abs(CircCenter.Z - d4Pt.Z) > 0.001 Then
                                                    If Math.Abs(CircCenter.Z - d4Pt.Z) < slotDepth Then
                                                        slotDepth = Math.Abs(CircCenter.Z - d4Pt.Z)
                                                    End If
                                                End If
                                            End If
                                        End Using
                                    Next
                                End Using
                            Next

                            ' facein tracks the current edge's position so that its neighbours can
                            ' be fetched by index from the same loop.
                            Dim facein As Integer = 0
                            Dim StraightLine3 As Boolean = False


                            For Each edgeInLoop As Edge In rectangleSlotBoundaryLoop.Edges


                                Dim edgeInLoopPrey As Edge
                                Dim edgeInLoopNext As Edge
                                ' The previous and next edges wrap around the loop. With 4 edges,
                                ' edge 0 has neighbours 3 and 1, and edge 3 has neighbours 2 and
                                ' 0.
                                If facein = 0 Then
                                    edgeInLoopPrey = rectangleSlotBoundaryLoop.Edges(rectangleSlotBoundaryLoop.Edges.Count - 1)
                                Else
                                    edgeInLoopPrey = rectangleSlotBoundaryLoop.Edges(facein - 1)
                                End If

                                ' isPreyLine and isNextLine record whether the neighbours are
                                ' straight. The neighbour Edge objects are disposed before the
                                ' current edge is examined.
                                Dim isPreyLine As Boolean
                                Using edgeInLoopPrey
                                    Using crv As ExternalCurve3d = edgeInLoopPrey.Curve
                                        If crv.IsLine Or crv.IsLineSegment Then
                                            isPreyLine = True
                                        Else
                                            isPreyLine = False
                                        End If
                                    End Using
                                End Using
                                ' The last edge wraps to the first as its next neighbour.
                                If facein = rectangleSlotBoundaryLoop.Edges.Count - 1 Then
                                    edgeInLoopNext = rectangleSlotBoundaryLoop.Edges(0)
                                Else
                                    edgeInLoopNext = rectangleSlotBoundaryLoop.Edges(facein + 1)
                                End If


                                Dim isNextLine As Boolean
                                Using edgeInLoopNext
                                    Using crv As ExternalCurve3d = edgeInLoopNext.Curve
                                        If crv.IsLine Or crv.IsLineSegment Then
                                            isNextLine = True
                                        Else
                                            isNextLine = False
                                        End If
                                    End Using
                                End Using

                                Using edgeInLoop

                                    Using crv As ExternalCurve3d = edgeInLoop.Curve
                                        ' A curved edge counts as the rounded end only if its
                                        ' length is within 0.001 of arcLength, the first half arc
                                        ' met in the scan.
                                        If Not crv.IsLine And Not crv.IsLineSegment And Math.Abs(crv.GetLength(crv.GetParameterOf(crv.StartPoint), crv.GetParameterOf(crv.EndPoint), 1.0E-04) - arcLength) < 0.001 Then
                                            dCircleRadius = crv.StartPoint.DistanceTo(crv.EndPoint)

                                            ' Both branches set d4Pt, so with a single matching
                                            ' arc d4Pt is that arc's centre. slotfound needs a
                                            ' second match, the flat end below, before it turns
                                            ' True.
                                            If StraightLine3 = True Then
                                                d4Pt = New Point3d((crv.StartPoint.X + crv.EndPoint.X) / 2, (crv.StartPoint.Y + crv.EndPoint.Y) / 2, crv.StartPoint.Z)

                                                slotfound = True
                                            Else
                                                d4Pt = New Point3d((crv.StartPoint.X + crv.EndPoint.X) / 2, (crv.StartPoint.Y + crv.EndPoint.Y) / 2, crv.StartPoint.Z)

                                                StraightLine3 = True
                                            End If

                                        ElseIf isPreyLine And isNextLine Then
                                            ' This edge is straight and has straight edges on both
                                            ' sides. In a cap of three lines and one arc, that is
                                            ' the flat end opposite the arc. The two side lines
                                            ' each touch the arc, so they fail this test.
                                            If StraightLine3 = True Then
                                                d3Pt = New Point3d((crv.StartPoint.X + crv.EndPoint.X) / 2, (crv.StartPoint.Y + crv.EndPoint.Y) / 2, crv.StartPoint.Z)

                                                slotfound = True
                                            Else
                                                ' The flat end's midpoint becomes d3Pt. If it comes
                                                ' before the arc in loop order, StraightLine3 is set
                                                ' here and the arc's match later turns slotfound
                                                ' True.
                                                d3Pt = New Point3d((crv.StartPoint.X + crv.EndPoint.X) / 2, (crv.StartPoint.Y + crv.EndPoint.Y) / 2, crv.StartPoint.Z)

                                                StraightLine3 = True
                                            End If
                                        End If
                                    End Using
                                End Using
                                facein = facein + 1
                            Next

                        End Using
                    End Using

                End If

                ' A one-ended slot wider than SlotMaxWidth, beyond 0.001 * Units, is not drawn
                ' here. slotfound stays False and completed stays False.
                If SLOT_CIRDONE = True And Math.Abs(dCircleRadius - Settings.SlotMaxWidth) > 0.001 * Units And dCircleRadius > Settings.SlotMaxWidth Then
                    ' slotfound is cleared here and completed is reported False. At Line11 this
                    ' makes CarveSlot end False.
                    slotfound = False
                    CarveSlot = True
                    completed = False

                ElseIf SLOT_CIRDONE = True Then

                    ' The cap is fetched again because the earlier fetch was disposed when its
                    ' Using ended.
                    fc = obr.Faces(maxFace)

                    Using fc

                        Using rectangleSlotBoundaryLoop As BoundaryLoop = fc.Loops(0)
                            ' Entities collects cloned copies of the cap's edge curves, in loop
                            ' order, for ConvertLoopToEntity.
                            Dim Entities As New Collection

                            ' If a BRep exception occurs while reading edges, Entities keeps the
                            ' curves collected up to that point.
                            Try
                                For Each LinEdge As Edge In rectangleSlotBoundaryLoop.Edges
                                    Using LinEdge
                                        Using cv As Curve3d = LinEdge.Curve
                                            If Not IsNothing(cv) Then
                                                ' Curves that are degenerate by their own test, such
                                                ' as zero-length ones, are left out of the outline.
                                                If Not cv.IsDegenerate(cv) Then
                                                    ' Clone makes a copy that outlives the Using which
                                                    ' disposes cv at the end of each pass.
                                                    Entities.Add(cv.Clone)
                                                End If
                                            End If
                                        End Using
                                    End Using
                                Next
                            Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception

                            End Try


                            Dim pl As New Autodesk.AutoCAD.Geometry.Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1))
                            ' The outline is rebuilt from the cloned curves on the XY plane
                            ' through the origin. IsCoincident below compares it with
                            ' _CurrentProfileEnt.
                            Dim rectangleSlotBoundaryLoop2 As Entity = ConvertLoopToEntity(Entities, pl, False)


                            ' The clones are disposed only after ConvertLoopToEntity has used
                            ' them.
                            For Each en As Object In Entities
                                ' Each element is disposed through late binding on Object. The
                                ' collection is then emptied.
                                en.Dispose()
                            Next
                            Entities.Clear()

                            ' The type name is compared in upper case. A circle profile cannot
                            ' match a one-ended slot, and the GoTo skips the coincidence test.
                            If _CurrentProfileEnt.GetType.Name.ToUpper = "CIRCLE" Then
                                slotfound = False
                                CarveSlot = True
                                completed = False

                                ' Line11 is the slotfound test. With slotfound False it sets
                                ' CarveSlot back to False, so nothing is drawn.
                                GoTo Line11
                            End If

                            ' The rebuilt cap outline must coincide with the current profile.
                            ' Otherwise the solid is rejected.
                            If IsCoincident(_CurrentProfileEnt, rectangleSlotBoundaryLoop2) = False Then
                                ' After this rejection CarveSlot ends False. The code after LINE0
                                ' then builds a second Brep, which fails the four-face test
                                ' because this solid has six faces, so nothing is drawn.
                                slotfound = False
                                CarveSlot = True
                                completed = False
                            End If
                        End Using
                    End Using
                End If
Line11:
                ' slotfound can be True here only from the two-arc branch, or from a one-arc slot
                ' that passed both the width test and the coincidence test.
                If slotfound = True Then


                    ' This is reached with a width over SlotMaxWidth only from the two-arc case,
                    ' because the one-arc case has already cleared slotfound.
                    If Math.Abs(dCircleRadius - Settings.SlotMaxWidth) > 0.001 * Units And dCircleRadius > Settings.SlotMaxWidth Then
                        ' A cut that stops short of the full plane depth is a pocket. For example,
                        ' planeDepth 18 and slotDepth 8 give a PktCutOut layer name.
                        If slotDepth < planeDepth And Math.Abs(slotDepth - planeDepth) > 0.001 Then
                            strLayer = "PktCutOut" & CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(slotDepth), Settings.Decs)
                        ElseIf FeatInFeat = True And (Info.TouchesTop = False Or Info.TouchesBottom = False) Then
                            strLayer = "PktCutOut" & CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(slotDepth), Settings.Decs)
                        Else
                            ' This case covers a through cut, where slotDepth is not more than
                            ' 0.001 below planeDepth.
                            strLayer = "CutOut" & CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(slotDepth), Settings.Decs)
                        End If
                        ' A layer is added only when missing, so repeated slots of the same size
                        ' share one layer. LT must be open for write inside Trans.
                        If LT.Has(strLayer) = False Then
                            lay = New LayerTableRecord
                            lay.Name = strLayer
                            LT.Add(lay)
                            Trans.AddNewlyCreatedDBObject(lay, True)
                        End If
                    Else
                        ' The name carries width and depth, each formatted to Settings.Decs
                        ' decimals. If ConvertToMeasure gives 8 and 12 and Decs is 1, the name
                        ' ends in _8.0_12.0.
                        strLayer = "Slot_End" & CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(dCircleRadius), Settings.Decs) & "_" & FormatNumber(ConvertToMeasure(slotDepth), Settings.Decs)
                        If LT.Has(strLayer) = False Then
                            lay = New LayerTableRecord
                            lay.Name = strLayer
                            LT.Add(lay)
                            Trans.AddNewlyCreatedDBObject(lay, True)
                        End If
                    End If

                    ' The polyline is built in the same frame as the solid's extents. It is moved
                    ' into place by mat only after it is in the database.
                    polyslot = New Polyline
                    polyslot.SetDatabaseDefaults()
                    polyslot.Normal = slotDir
                    polyslot.Layer = strLayer

                    ' Only the flat end d3Pt is moved, by extendpt3D, toward or away from d4Pt.
                    ' The rounded end stays at its arc centre.
                    If SLOT_CIRDONE = True And Settings.SlotExtension > 0 And dCircleRadius <= Settings.SlotMaxWidth Then
                        d3Pt = extendpt3D(d3Pt, d4Pt, Settings.SlotExtension)
                    End If

                    ' A cut-out gets a full contour from PtsToContour. A slot is drawn as an open
                    ' two-point centreline whose width is carried in the layer name.
                    If Math.Abs(dCircleRadius - Settings.SlotMaxWidth) > 0.001 * Units And dCircleRadius > Settings.SlotMaxWidth Then
                        ' The two end centres and the full width are passed, and PtsToContour
                        ' fills polyslot from them.
                        PtsToContour(polyslot, d3Pt, d4Pt, dCircleRadius, "SLOT")
                    Else
                        ' Vertices are appended at the end with zero bulge and zero start and end
                        ' widths, so the centreline from d3Pt to d4Pt is straight. Z is dropped
                        ' and comes from Elevation instead.
                        ptCorner = New Point2d(d3Pt.X, d3Pt.Y)
                        polyslot.AddVertexAt(polyslot.NumberOfVertices, ptCorner, 0, 0, 0)
                        ptCorner = New Point2d(d4Pt.X, d4Pt.Y)
                        polyslot.AddVertexAt(polyslot.NumberOfVertices, ptCorner, 0, 0, 0)
                        polyslot.Closed = False
                    End If

                    ' Thickness extrudes along the Z normal. A bottom slot rises from minPt.Z by
                    ' slotDepth. A top slot starts at maxPt.Z and runs down, so maxPt.Z 18 with
                    ' depth 8 spans 18 to 10.
                    If BottomSlot Then
                        sngElev = minPt.Z
                        polyslot.Thickness = slotDepth
                        polyslot.Elevation = sngElev
                    Else
                        sngElev = maxPt.Z
                        polyslot.Thickness = -slotDepth
                        polyslot.Elevation = sngElev
                    End If
                    ' The polyline is appended and registered with Trans before being reopened and
                    ' transformed by mat. All of its coordinates were built in the same frame as
                    ' minPt and maxPt.
                    BTR.AppendEntity(polyslot)
                    Trans.AddNewlyCreatedDBObject(polyslot, True)
                    polyslot = Trans.GetObject(polyslot.ObjectId, OpenMode.ForWrite)
                    polyslot.TransformBy(mat)
                    ' Features receives the database-resident polyline after the transform, so it
                    ' holds its final position.
                    Features.Add(polyslot)

                    ' CarveSlot True is how a drawn slot is passed to the completed test below and
                    ' to the pass after LINE0.
                    CarveSlot = True
                Else
                    CarveSlot = False
                End If


                ' Marking the solid completed skips the four-face pass. The GoTo also leaves the
                ' Using block, which disposes obr.
                If CarveSlot = True And obr.Faces.Count = 6 Then
                    ' completed True goes back to the caller. CarveSlot is also True, so the
                    ' four-face pass after LINE0 is skipped.
                    completed = True
                    GoTo LINE0
                ElseIf CarveSlot = True And obr.Faces.Count > 6 Then
                    SlotDone = True
                End If
            End If
        End Using

' This point is reached by GoTo after a six-face slot is drawn, or by falling out of the first
' Using for every other solid, including those that are not six-faced.
LINE0:
        ' The second pass runs only when the six-face pass drew nothing.
        If CarveSlot = False Then
            ' This is a fresh Brep, because the first one was disposed when its Using block ended.
            obr = New Autodesk.AutoCAD.BoundaryRepresentation.Brep(solt)
            ' The counters and flags are cleared because the six-face pass may have left values in
            ' them that would otherwise add to this pass's counts.
            lineTotal = 0
            countLines = 0
            bFaceFound = False
            slotfound = False
            Using obr
                ' This pass counts a single cap instead of summing over every qualifying face.
                If obr.Faces.Count = 4 Then
                    index = 0
                    ' The minimum edge length is measured again from the faces scanned in this
                    ' pass, before the scan stops.
                    fSnglMinDistance = 999999999
                    For Each fc In obr.Faces
                        Using fc

                            Try
                                ' As in the first pass, the previous box is released before this
                                ' face's box is read.
                                If Not IsNothing(BoundBlock) Then BoundBlock.Dispose()
                                BoundBlock = fc.BoundBlock
                                minpoint = BoundBlock.GetMinimumPoint
                                maxpoint = BoundBlock.GetMaximumPoint

                                ' Here the arc-length match is held to 0.001, and other curves
                                ' count as lines instead of disqualifying the solid.
                                If Math.Abs(maxpoint.Z - maxPt.Z) < 0.001 And Math.Abs(minpoint.Z - maxPt.Z) < 0.001 Or Math.Abs(minpoint.Z - minPt.Z) < 0.001 And Math.Abs(maxpoint.Z - minPt.Z) < 0.001 Then
                                    'in some cases the bottom of a slot not a face, it can be an open edge ???
                                    If fc.Loops.Count = 1 Then
                                        If fc.Loops(0).Edges.Count = 4 Then

                                            If Math.Abs(maxpoint.Z - maxPt.Z) < 0.001 And Math.Abs(minpoint.Z - maxPt.Z) < 0.001 Or Math.Abs(maxpoint.Z - minPt.Z) < 0.001 And Math.Abs(minpoint.Z - minPt.Z) < 0.001 Then
                                                ' index here is this face's position, because index
                                                ' stops advancing once the scan exits.
                                                maxFace = index
                                                If Math.Abs(maxPt.Z - topZ) < Math.Abs(minPt.Z - botZ) Then
                                                    BottomSlot = False

                                                Else
                                                    BottomSlot = True
                                                End If
                                            End If

                                            Using b As BoundaryLoop = fc.Loops(0)
                                                For Each ed As Edge In b.Edges
                                                    Using ed
                                                        Using crv As ExternalCurve3d = ed.Curve
                                                            If crv.IsLine Or crv.IsLineSegment Then
                                                                If lineTotal > 0 Then
                                                                    edgeLen = crv.GetLength(crv.GetParameterOf(crv.StartPoint), crv.GetParameterOf(crv.EndPoint), 1.0E-04)
                                                                    If edgeLen < fSnglMinDistance Then
                                                                        fSnglMinDistance = edgeLen
                                                                    End If
                                                                    lineTotal = lineTotal + 1
                                                                Else
                                                                    lineTotal = lineTotal + 1
                                                                    edgeLen = crv.GetLength(crv.GetParameterOf(crv.StartPoint), crv.GetParameterOf(crv.EndPoint), 1.0E-04)
                                                                    If edgeLen < fSnglMinDistance Then
                                                                        fSnglMinDistance = edgeLen
                                                                    End If
                                                                End If
                                                            ElseIf Math.Abs(Math.Abs(crv.GetParameterOf(crv.StartPoint) - crv.GetParameterOf(crv.EndPoint)) - (Math.PI)) < 0.001 Then
                                                                ' A half arc is a curve whose parameter span is
                                                                ' within 0.001 of π. The first one sets arcLength,
                                                                ' and a second counts only if its length is within
                                                                ' 0.001 of it.
                                                                If countLines > 0 Then
                                                                    edgeLen = crv.GetLength(crv.GetParameterOf(crv.StartPoint), crv.GetParameterOf(crv.EndPoint), 1.0E-04)
                                                                    If Math.Abs(arcLength - edgeLen) < 0.001 Then
                                                                        countLines = countLines + 1
                                                                    End If
                                                                Else
                                                                    countLines = countLines + 1
                                                                    arcLength = crv.GetLength(crv.GetParameterOf(crv.StartPoint), crv.GetParameterOf(crv.EndPoint), 1.0E-04)
                                                                End If

                                                            Else
                                                                edgeLen = crv.GetLength(crv.GetParameterOf(crv.StartPoint), crv.GetParameterOf(crv.EndPoint), 1.0E-04)
                                                                If edgeLen < fSnglMinDistance Then
                                                                    fSnglMinDistance = edgeLen
                                                                End If
                                                                lineTotal = lineTotal + 1
                                                            End If
                                                        End Using
                                                    End Using
                                                Next

                                            End Using

                                            ' Only one cap is counted in this pass, so the targets
                                            ' are halved. Two lines and two arcs give strtLn True;
                                            ' two or more lines and one arc give False.
                                            If lineTotal = 2 And countLines = 2 Then
                                                strtLn = True
                                                slotfound = True
                                            ElseIf lineTotal >= 2 And countLines = 1 Then
                                                strtLn = False
                                                slotfound = True
                                            End If
                                            bFaceFound = True
                                        End If
                                    End If
                                End If
                            Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception

                            End Try
                        End Using
                        ' The scan stops at the first cap that has a four-edge loop, even if its
                        ' counts match neither pattern.
                        If bFaceFound = True Then Exit For
                        ' index advances only while the scan continues, so after Exit For it still
                        ' equals the position of the cap just read.
                        index = index + 1
                    Next

                    If slotfound = True Then
                        ' bFaceFound is reset and reused here as the flag that stops the
                        ' surface-degree loop.
                        bFaceFound = False
                        index = 0
                        ' tpssurf is counted only for faces that are not the chosen cap.
                        tpssurf = 0

                        For Each fc In obr.Faces
                            ' Only the chosen cap is skipped by index. Every other face, including
                            ' the opposite cap, goes through the degree test.
                            If index <> maxFace Then

                                Try
                                    Using fc
                                        ' The face surface is taken in NURBS form so that its U
                                        ' and V degrees can be read. A Brep exception here skips
                                        ' the face.
                                        Using cNurb As Autodesk.AutoCAD.Geometry.NurbSurface = fc.GetSurfaceAsNurb

                                            ' When strtLn is True, every non-cap face must have
                                            ' degree 2 in U or V. The first face that fails
                                            ' rejects the solid and jumps to pl2.
                                            If strtLn = True Then
                                                ' A face of degree 2 in either direction passes, and
                                                ' the loop moves on to the next face.
                                                If cNurb.DegreeInU = 2 Or cNurb.DegreeInV = 2 Then

                                                Else
                                                    slotfound = False
                                                    bFaceFound = True
                                                End If


                                            Else
                                                'here if we have a nurbSurface Degree = 2
                                                If cNurb.DegreeInU = 2 Or cNurb.DegreeInV = 2 Then
                                                    ' Only the count matters in this branch, and the
                                                    ' test after pl2 needs it to be exactly 2.
                                                    tpssurf = tpssurf + 1
                                                End If

                                            End If


                                        End Using
                                    End Using

                                    ' The jump comes after the Using blocks have ended, so fc is
                                    ' already disposed.
                                    If bFaceFound = True Then GoTo pl2
                                Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception

                                End Try

                            End If
                            ' index advances for every face, including the skipped cap, so it
                            ' keeps matching maxFace.
                            index = index + 1
                        Next
                    End If
' pl2 is reached by GoTo when a face fails the degree test with strtLn True, after the surface
' loop ends, or directly when slotfound was already False.
pl2:
                    ' A one-rounded-end solid is rejected unless exactly two non-cap faces have
                    ' degree 2. For example, a tpssurf of 1 or 3 clears slotfound.
                    If slotfound = True And strtLn = False And tpssurf <> 2 Then
                        slotfound = False
                    End If

                    If slotfound = True And strtLn = True Then
                        ' slotfound is cleared so that only the end-point scan below can set it
                        ' again.
                        slotfound = False

                        dCircleRadius = 0
                        ' The Using below disposes this fetched cap.
                        fc = obr.Faces(maxFace)

                        If Not IsNothing(BoundBlock) Then BoundBlock.Dispose()
                        BoundBlock = fc.BoundBlock
                        minpoint = BoundBlock.GetMinimumPoint
                        maxpoint = BoundBlock.GetMaximumPoint

                        ' In this pass the depth is the full extents height, with no vertex scan.
                        slotDepth = Math.Abs(maxPt.Z - minPt.Z)

                        slotDir = New Vector3d(0, 0, 1)

                        Using fc
                            Using b As BoundaryLoop = fc.Loops(0)

                                ' StraightLine3 stays False until the first curved edge. The first
                                ' gives d3Pt, and a second gives d4Pt and sets slotfound.
                                Dim StraightLine3 As Boolean = False
                                For Each ed As Edge In b.Edges
                                    Using ed
                                        Using crv As ExternalCurve3d = ed.Curve
                                            ' Any curved edge counts here, and its length is not
                                            ' compared with arcLength.
                                            If Not crv.IsLine And Not crv.IsLineSegment Then

                                                dCircleRadius = crv.StartPoint.DistanceTo(crv.EndPoint)

                                                If StraightLine3 = True Then
                                                    d4Pt = New Point3d((crv.StartPoint.X + crv.EndPoint.X) / 2, (crv.StartPoint.Y + crv.EndPoint.Y) / 2, crv.StartPoint.Z)

                                                    slotfound = True
                                                Else
                                                    d3Pt = New Point3d((crv.StartPoint.X + crv.EndPoint.X) / 2, (crv.StartPoint.Y + crv.EndPoint.Y) / 2, crv.StartPoint.Z)

                                                    StraightLine3 = True
                                                End If


                                            End If
                                        End Using
                                    End Using
                                Next


                            End Using
                        End Using
                    End If

                    If slotfound = True And strtLn = False Then
                        ' slotfound is cleared so that it ends True only if both the rounded end
                        ' and the flat end are found on the cap.
                        slotfound = False

                        dCircleRadius = 0

                        fc = obr.Faces(maxFace)

                        If Not IsNothing(BoundBlock) Then BoundBlock.Dispose()
                        BoundBlock = fc.BoundBlock
                        minpoint = BoundBlock.GetMinimumPoint
                        maxpoint = BoundBlock.GetMaximumPoint

                        ' As in the two-arc branch of this pass, the depth is the full extents
                        ' height.
                        slotDepth = Math.Abs(maxPt.Z - minPt.Z)

                        slotDir = New Vector3d(0, 0, 1)

                        Using fc

                            Using b As BoundaryLoop = fc.Loops(0)
                                ' StraightLine3 becomes True after the first of the two ends is
                                ' found, in whichever order they appear in the loop.
                                Dim StraightLine3 As Boolean = False
                                For Each ed As Edge In b.Edges
                                    Using ed
                                        Using crv As ExternalCurve3d = ed.Curve
                                            ' A rounded end must match arcLength within 0.001.
                                            ' Both branches write d4Pt, so it holds that arc's
                                            ' centre.
                                            If Not crv.IsLine And Not crv.IsLineSegment And Math.Abs(crv.GetLength(crv.GetParameterOf(crv.StartPoint), crv.GetParameterOf(crv.EndPoint), 1.0E-04) - arcLength) < 0.001 Then
                                                dCircleRadius = crv.StartPoint.DistanceTo(crv.EndPoint)

                                                If StraightLine3 = True Then
                                                    d4Pt = New Point3d((crv.StartPoint.X + crv.EndPoint.X) / 2, (crv.StartPoint.Y + crv.EndPoint.Y) / 2, crv.StartPoint.Z)

                                                    slotfound = True
                                                Else
                                                    d4Pt = New Point3d((crv.StartPoint.X + crv.EndPoint.X) / 2, (crv.StartPoint.Y + crv.EndPoint.Y) / 2, crv.StartPoint.Z)

                                                    StraightLine3 = True
                                                End If
                                            ElseIf Math.Abs(crv.GetLength(crv.GetParameterOf(crv.StartPoint), crv.GetParameterOf(crv.EndPoint), 1.0E-04) - fSnglMinDistance) < 0.001 Then
                                                ' The flat end is taken as the edge whose length is
                                                ' within 0.001 of fSnglMinDistance. For sides of 30
                                                ' and an end of 8 the minimum is 8, so that edge
                                                ' supplies d3Pt. If a second edge ties, it matches
                                                ' too and d3Pt takes the later one.
                                                If StraightLine3 = True Then
                                                    d3Pt = New Point3d((crv.StartPoint.X + crv.EndPoint.X) / 2, (crv.StartPoint.Y + crv.EndPoint.Y) / 2, crv.StartPoint.Z)

                                                    slotfound = True
                                                Else
                                                    d3Pt = New Point3d((crv.StartPoint.X + crv.EndPoint.X) / 2, (crv.StartPoint.Y + crv.EndPoint.Y) / 2, crv.StartPoint.Z)

                                                    StraightLine3 = True
                                                End If
                                            End If
                                        End Using
                                    End Using
                                Next

                            End Using
                        End Using
                    End If


                    If slotfound = True Then

                        ' This pass has no pocket variant: a wide cut always goes on a CutOut
                        ' layer.
                        If Math.Abs(dCircleRadius - Settings.SlotMaxWidth) > 0.001 * Units And dCircleRadius > Settings.SlotMaxWidth Then

                            ' The name carries only the depth, formatted to Settings.Decs
                            ' decimals.
                            strLayer = "CutOut" & CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(slotDepth), Settings.Decs)
                            If LT.Has(strLayer) = False Then
                                lay = New LayerTableRecord
                                lay.Name = strLayer
                                LT.Add(lay)
                                Trans.AddNewlyCreatedDBObject(lay, True)
                            End If
                        Else
                            ' Narrow slots go on a Slot_Ball layer that carries width and depth,
                            ' built the same way as the Slot_End name in the six-face pass.
                            strLayer = "Slot_Ball" & CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(dCircleRadius), Settings.Decs) & "_" & FormatNumber(ConvertToMeasure(slotDepth), Settings.Decs)
                            If LT.Has(strLayer) = False Then
                                lay = New LayerTableRecord
                                lay.Name = strLayer
                                LT.Add(lay)
                                Trans.AddNewlyCreatedDBObject(lay, True)
                            End If
                        End If

                        ' As in the six-face pass, the polyline is built in the solid's frame and
                        ' moved by mat after it is appended.
                        polyslot = New Polyline
                        polyslot.SetDatabaseDefaults()
                        polyslot.Normal = slotDir
                        polyslot.Layer = strLayer
                        ' Unlike the six-face pass, the extension here is applied whatever the
                        ' width.
                        If strtLn = False And Settings.SlotExtension > 0 Then
                            d3Pt = extendpt3D(d3Pt, d4Pt, Settings.SlotExtension)

                        End If

                        If Math.Abs(dCircleRadius - Settings.SlotMaxWidth) > 0.001 * Units And dCircleRadius > Settings.SlotMaxWidth Then
                            ' A wide cut gets a full contour from the two end centres and the
                            ' width.
                            PtsToContour(polyslot, d3Pt, d4Pt, dCircleRadius, "SLOT")
                        Else
                            ' A narrow slot gets a straight open centreline of two vertices, with
                            ' zero bulge and zero width.
                            ptCorner = New Point2d(d3Pt.X, d3Pt.Y)
                            polyslot.AddVertexAt(polyslot.NumberOfVertices, ptCorner, 0, 0, 0)
                            ptCorner = New Point2d(d4Pt.X, d4Pt.Y)
                            polyslot.AddVertexAt(polyslot.NumberOfVertices, ptCorner, 0, 0, 0)
                            polyslot.Closed = False
                        End If

                        ' BottomSlot was set on the chosen cap in the face scan, by the same top
                        ' and bottom distance comparison as the six-face pass.
                        If BottomSlot Then
                            sngElev = minPt.Z
                            polyslot.Thickness = slotDepth
                            polyslot.Elevation = sngElev
                        Else
                            sngElev = maxPt.Z
                            polyslot.Thickness = -slotDepth
                            polyslot.Elevation = sngElev
                        End If
                        ' The polyline goes into BTR and Trans first, and is then reopened for
                        ' write and transformed by mat.
                        BTR.AppendEntity(polyslot)
                        Trans.AddNewlyCreatedDBObject(polyslot, True)
                        polyslot = Trans.GetObject(polyslot.ObjectId, OpenMode.ForWrite)
                        polyslot.TransformBy(mat)
                        Features.Add(polyslot)

                        ' On success both flags are set. The six-face pass sets only completed.
                        SlotDone = True
                        ' completed True tells the caller this solid was handled by the four-face
                        ' pass.
                        completed = True
                    End If
                End If
            End Using
        End If

        ' BoundBlock holds the box read last, from whichever pass ran. It is disposed once both
        ' passes are done.
        If Not IsNothing(BoundBlock) Then
            ' This releases the last box read. Each earlier box was released when the next one was
            ' read.
            BoundBlock.Dispose()
        End If

    End Sub


End Class
