' Removes toe-kick and corner-notch polylines from a cabinet outline and stores the trimmed
' outline in the drawing, with two geometry helpers alongside. TrimToeKicksWithOutside reads the
' outline and notch polylines from Features and moves them into a local frame. It splits the
' outline where each notch touches it, then walks the pieces and notches into one polyline. It
' moves that polyline back, appends it to model space and puts it in place of the outline and
' notches in Features. GetAngleBetweenEdges measures the angle between two B-rep edges, and
' OrderEdges chains a closed loop of Curve3d objects end to end.
Imports System.Math
Imports rColorLib = ResourcesColorLibrary.ResourcesColorLib
Imports ResourcesColorLibrary
Imports rLib = ResourcesLibrary.ResourcesLib
Imports ResourcesLibrary
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.ApplicationServices.Application
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.LayerManager
'Need to reference acmgd.dll and acdbmgd.dll
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.CommonDialogs
Imports Autodesk.AutoCAD.Windows
Imports CabinetRecognition.SupportFunctions
Imports CabinetRecognition.FeatureFinding

Partial Module SupportFunctions

#Region "HMI Apps Specific"

    ''' <summary>
    ''' Features must hold the outline polyline at item 1; notch polylines are picked from the items
    ''' after it by layer prefix. All geometry is worked in the frame given by mat.Inverse, and the
    ''' result is moved back by mat before it is appended. HMICornerNotch is never read here.
    ''' </summary>
    Public Sub TrimToeKicksWithOutside(ByRef Features As Collection, ByVal mat As Matrix3d, ByVal HMIApp As Boolean, Optional ByVal HMICornerNotch As Boolean = False)
        Dim Outside As Polyline
        Dim ToeKicks As New Collection
        Dim Distances As New Collection
        Dim Points As New Point3dCollection
        Dim CutPoints As New Point3dCollection
        Dim CutLine As DBObjectCollection
        Dim CutStartPoint As Point3d
        Dim CutEndPoint As Point3d
        Dim PtinOutside As Point3d
        Dim bFoundNext As Boolean
        Dim bSomethingIsMissingLine As Boolean
        Dim k As Integer
        Dim vtsAngles As Point3dCollection = Nothing
        Dim dbbulges As DoubleCollection = Nothing


        Dim acDoc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument

        ' The lock covers the whole method because it opens entities for write and appends to
        ' model space.
        Using acDoc.LockDocument(DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)

        Dim acCurDb As Database = acDoc.Database
        ' Nothing is saved unless Commit is reached; each early Exit Sub goes through Finally,
        ' which disposes the transaction uncommitted and so undoes the transforms already applied.
        Dim acTrans As Transaction = acCurDb.TransactionManager.StartTransaction()

        Dim acLyrTbl As LayerTable
        acLyrTbl = DirectCast(acTrans.GetObject(acCurDb.LayerTableId, OpenMode.ForRead), LayerTable)

        Dim acBlkTblRec As BlockTableRecord
        acBlkTblRec = DirectCast(DirectCast(acTrans.GetObject(acCurDb.BlockTableId, OpenMode.ForRead), BlockTable)(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite), BlockTableRecord)

        Try

            ' The outline is reopened for write because TransformBy changes the database object
            ' itself.
            Outside = DirectCast(Features.Item(1), Polyline)
            Outside = DirectCast(acTrans.GetObject(Outside.Id, OpenMode.ForWrite), Polyline)
            Outside.TransformBy(mat.Inverse)

            Dim ToeKick As Polyline

            If HMIApp = True Then
                ' In HMI mode only the last feature is checked, so at most one notch is taken.
                Dim oToeKick As Entity = DirectCast(Features.Item(Features.Count), Entity)
                If oToeKick.Layer.ToUpper.StartsWith("HMITOEKICK") Or oToeKick.Layer.ToUpper.StartsWith("HMIFF50-15-DIVIDER") Or oToeKick.Layer.ToUpper.StartsWith("HMIL2CPTOEKICK") Then
                    ToeKick = DirectCast(oToeKick, Polyline)
                    ToeKick = DirectCast(acTrans.GetObject(ToeKick.Id, OpenMode.ForWrite), Polyline)
                    ToeKick.TransformBy(mat.Inverse)

                    vtsAngles = New Point3dCollection
                    dbbulges = New DoubleCollection

                    ' Vertices and bulges are copied out so PlineDirection can judge the winding
                    ' of the notch.
                    For i As Integer = 0 To ToeKick.NumberOfVertices - 1
                        Dim vPoint As Point3d = ToeKick.GetPoint3dAt(i)
                        vtsAngles.Add(New Point3d(vPoint.X, vPoint.Y, vPoint.Z))
                        dbbulges.Add(ToeKick.GetBulgeAt(i))
                    Next

                    Dim orientation As Double = PlineDirection(vtsAngles, dbbulges)
                    ' Notches with a positive PlineDirection result are reversed, so every
                    ' collected notch has the same winding before its ends are matched to outline
                    ' pieces.
                    If orientation > 0 Then ToeKick.ReverseCurve()

                    ToeKicks.Add(ToeKick)
                End If

            Else
                ' Starts at 2 so the outline at item 1 is skipped.
                For i As Integer = 2 To Features.Count

                    Dim oToeKick As Entity = DirectCast(Features.Item(i), Entity)
                    If oToeKick.Layer.ToUpper.StartsWith("TOEKICK") Or oToeKick.Layer.ToUpper.StartsWith("HMICORNERNOTCH") Then
                        ToeKick = DirectCast(oToeKick, Polyline)
                        ToeKick = DirectCast(acTrans.GetObject(ToeKick.Id, OpenMode.ForWrite), Polyline)
                        ToeKick.TransformBy(mat.Inverse)

                        vtsAngles = New Point3dCollection
                        dbbulges = New DoubleCollection

                        For j As Integer = 0 To ToeKick.NumberOfVertices - 1
                            Dim vPoint As Point3d = ToeKick.GetPoint3dAt(j)
                            vtsAngles.Add(New Point3d(vPoint.X, vPoint.Y, vPoint.Z))
                            dbbulges.Add(ToeKick.GetBulgeAt(j))
                        Next

                        Dim orientation = PlineDirection(vtsAngles, dbbulges)
                        If orientation > 0 Then ToeKick.ReverseCurve()

                        ToeKicks.Add(ToeKick)
                    End If
                Next
            End If

            ' Each notch adds two points and two parameters in the same order, so Points and
            ' Distances stay aligned by index.
            For Each ToeKick In ToeKicks
                'Get Point
                PtinOutside = Outside.GetClosestPointTo(ToeKick.StartPoint, False)
                Points.Add(PtinOutside)
                'Get Distance
                Dim Distance As Double = Outside.GetParameterAtPoint(PtinOutside)
                ' A closed outline gives parameter 0 at its start, which would sort first; after
                ' the first entry it is swapped for the end parameter. For example, with 4
                ' vertices a later point at 0 becomes 4 and sorts last.
                If Distances.Count > 0 AndAlso Abs(Distance) < 0.0001 Then
                    Distance = Outside.GetParameterAtDistance(Outside.Length)
                End If
                Distances.Add(Distance)


                PtinOutside = Outside.GetClosestPointTo(ToeKick.EndPoint, False)
                Points.Add(PtinOutside)
                'Get Distance
                Distance = Outside.GetParameterAtPoint(PtinOutside)
                If Distances.Count > 0 AndAlso Abs(Distance) < 0.0001 Then
                    Distance = Outside.GetParameterAtDistance(Outside.Length)
                End If
                Distances.Add(Distance)
            Next

            ' With no notch found there is nothing to cut.
            If Distances.Count < 2 Then Exit Sub

            'Sort It
            Dim KickPolyline As Polyline = Nothing
            ' The arrays are 0-based while Collection is 1-based, hence Distances(i + 1).
            Dim dists(Distances.Count - 1) As Double
            Dim Indxs(Distances.Count - 1) As Integer

            For i As Integer = 0 To Distances.Count - 1
                dists(i) = Distances(i + 1)
                Indxs(i) = i
            Next

            ' Array.Sort reorders Indxs along with the keys: dists {2.5, 1.0, 3.2, 0.4} with Indxs
            ' {0,1,2,3} gives Indxs {3,1,0,2}, the point order along the outline.
            Array.Sort(dists, Indxs)

            'Sort The points
            For i As Integer = 0 To Distances.Count - 1
                CutPoints.Add(Points(Indxs(i)))
            Next

            ' Splitting at points sorted by parameter gives pieces in order along the outline.
            CutLine = Outside.GetSplitCurves(CutPoints)

            ' A single piece means the points did not cut the outline, either giving it back whole
            ' or leaving only a zero-length piece; the method then stops without changes.
            If CutLine.Count = 1 Then
                ToeKick = CutLine(0)
                If Abs(Outside.Length - ToeKick.Length) < 0.001 Then
                    CutLine.RemoveAt(0)
                    ToeKick.Dispose()
                    CutLine.Dispose()

                    Exit Sub
                ElseIf ToeKick.Length < 0.001 Then
                    CutLine.RemoveAt(0)
                    ToeKick.Dispose()
                    CutLine.Dispose()

                    Exit Sub
                End If
            End If

            Dim MergeList As New Collection
            Dim bClose As Boolean = False
            Dim bPick As Boolean = False

            ' One notch with two pieces: the piece with more vertices is taken as the outline to
            ' keep, and the notch's inner vertices are added at its end.
            If CutLine.Count = 2 And ToeKicks.Count = 1 Then

                ToeKick = CutLine(0)
                Dim Addit As Polyline = CutLine(1)
                If ToeKick.NumberOfVertices > Addit.NumberOfVertices Then
                    KickPolyline = ToeKick
                Else
                    KickPolyline = Addit
                End If

                Dim NumVertices As Integer

                Dim midpoint As Polyline = ToeKicks(1)

                NumVertices = KickPolyline.NumberOfVertices
                ' The last bulge is set to 0 so the segment that leads into the notch is straight.
                KickPolyline.SetBulgeAt(NumVertices - 1, 0)
                ' Vertex 0 and the last vertex of the notch lie on the outline, so only the inner
                ' vertices are added.
                Dim midPtlast As Point3d = midpoint.GetPoint3dAt(1)
                midPtlast = midPtlast.TransformBy(KickPolyline.Ecs)

                ' Divider notches add every inner vertex, from 1 to NumberOfVertices - 2, each
                ' with its own bulge.
                If midpoint.Layer.ToUpper.StartsWith("HMIFF50-15-DIVIDER") Then
                    KickPolyline.AddVertexAt(NumVertices, New Point2d(midPtlast.X, midPtlast.Y), midpoint.GetBulgeAt(1), 0, 0)
                    For i As Integer = 2 To midpoint.NumberOfVertices - 2
                        midPtlast = midpoint.GetPoint3dAt(i)
                        midPtlast = midPtlast.TransformBy(KickPolyline.Ecs)
                        NumVertices += 1
                        KickPolyline.AddVertexAt(NumVertices, New Point2d(midPtlast.X, midPtlast.Y), midpoint.GetBulgeAt(i), 0, 0)
                    Next

                ElseIf midpoint.NumberOfVertices = 4 Then
                    KickPolyline.AddVertexAt(NumVertices, New Point2d(midPtlast.X, midPtlast.Y), midpoint.GetBulgeAt(1), 0, 0)
                    midPtlast = midpoint.GetPoint3dAt(2)
                    midPtlast = midPtlast.TransformBy(KickPolyline.Ecs)
                    KickPolyline.AddVertexAt(NumVertices + 1, New Point2d(midPtlast.X, midPtlast.Y), 0, 0, 0)

                Else
                    ' Any other notch adds only vertex 1, as a straight corner.
                    KickPolyline.AddVertexAt(NumVertices, New Point2d(midPtlast.X, midPtlast.Y), 0, 0, 0)
                End If


            Else

                ' Each pass joins one outline piece to KickPolyline and, if a notch touches the
                ' end of that piece, adds that notch's inner vertices.
                While bClose = False

                    ToeKick = Nothing
                    Dim bNotchAdded As Boolean = False


                    For k = 0 To CutLine.Count - 1
                        bSomethingIsMissingLine = False
                        ToeKick = CutLine(k)

                        ' On the first pass the walk starts at the first piece whose two ends do
                        ' not match both ends of a notch, in either direction.
                        If bPick = False Then
                            bFoundNext = False

                            For Each Addit As Polyline In ToeKicks

                                If (Addit.StartPoint.DistanceTo(ToeKick.StartPoint) < 0.0001 And Addit.EndPoint.DistanceTo(ToeKick.EndPoint) < 0.0001) Or (Addit.EndPoint.DistanceTo(ToeKick.StartPoint) < 0.0001 And Addit.StartPoint.DistanceTo(ToeKick.EndPoint) < 0.0001) Then
                                    bFoundNext = True
                                End If
                            Next

                        Else
                            ' On later passes the next piece is the one starting where the last
                            ' notch ended. If none matches, the loop runs out and the last piece
                            ' is used.
                            If CutStartPoint.DistanceTo(ToeKick.StartPoint) < 0.0001 Then
                                bSomethingIsMissingLine = True
                            End If
                        End If

                        If (bPick = False And bFoundNext = False) Or bSomethingIsMissingLine = True Then
                            Exit For
                        End If

                    Next

                    bPick = True

                    ' The first piece is cloned, and CutEndPoint records where the walk began so
                    ' the loop can tell when it has come round.
                    If IsNothing(KickPolyline) = True Then
                        CutEndPoint = ToeKick.GetPoint3dAt(0)
                        KickPolyline = DirectCast(ToeKick.Clone, Polyline)
                    Else
                        ' Later pieces are appended to the end of KickPolyline by PolylineJoin2D.
                        PolylineJoin2D(KickPolyline, ToeKick)
                    End If

                    For i As Integer = 1 To ToeKicks.Count
                        Dim Addit As Polyline = ToeKicks(i)
                        ' A notch counts if either of its ends meets the end of the current piece,
                        ' whichever way it runs.
                        If (Addit.StartPoint.DistanceTo(ToeKick.EndPoint) < 0.0001 Or Addit.EndPoint.DistanceTo(ToeKick.EndPoint) < 0.0001) Then

                            Dim NumVertices As Integer
                            NumVertices = KickPolyline.NumberOfVertices
                            KickPolyline.SetBulgeAt(NumVertices - 1, 0)
                            Dim midPtlast As Point3d = Addit.GetPoint3dAt(1)
                            midPtlast = midPtlast.TransformBy(KickPolyline.Ecs)

                            If Addit.NumberOfVertices = 4 Then
                                KickPolyline.AddVertexAt(NumVertices, New Point2d(midPtlast.X, midPtlast.Y), Addit.GetBulgeAt(1), 0, 0)
                                midPtlast = Addit.GetPoint3dAt(2)
                                midPtlast = midPtlast.TransformBy(KickPolyline.Ecs)
                                KickPolyline.AddVertexAt(NumVertices + 1, New Point2d(midPtlast.X, midPtlast.Y), 0, 0, 0)
                            Else
                                KickPolyline.AddVertexAt(NumVertices, New Point2d(midPtlast.X, midPtlast.Y), 0, 0, 0)
                            End If

                            ' CutStartPoint becomes the notch's far end, where the next piece must
                            ' start.
                            If Addit.StartPoint.DistanceTo(ToeKick.EndPoint) < 0.0001 Then
                                CutStartPoint = Addit.GetPoint3dAt(Addit.NumberOfVertices - 1)
                            Else
                                CutStartPoint = Addit.GetPoint3dAt(0)
                            End If

                            ' Removing the used notch and piece keeps either from being matched
                            ' again.
                            ToeKicks.Remove(i)
                            CutLine.RemoveAt(k)
                            bNotchAdded = True
                            Exit For
                        End If
                    Next

                    ' A piece with no notch at its end is the last one joined.
                    If bNotchAdded = False Then
                        CutLine.Remove(ToeKick)
                        bClose = True
                    End If

                    ' Each piece is disposed once it has been joined or cloned.
                    ToeKick.Dispose()


                    ' Stops once the last notch ends where the first piece began, or once a piece
                    ' meets no notch.
                    If CutEndPoint.DistanceTo(CutStartPoint) < 0.0001 Then bClose = True

                End While

            End If


            ' The result is closed only when the outline was closed.
            If Outside.Closed = True Then KickPolyline.Closed = True

            KickPolyline.TransformBy(mat)

            ' A clone is appended so that KickPolyline, which is not in the database, can be
            ' disposed below.
            ToeKick = DirectCast(KickPolyline.Clone, Polyline)
            acBlkTblRec.AppendEntity(ToeKick)
            acTrans.AddNewlyCreatedDBObject(ToeKick, True)


            ' The same layer test as when collecting notches picks which features to erase.
            If HMIApp = True Then
                Dim oToeKick As Entity = DirectCast(Features.Item(Features.Count), Entity)
                If oToeKick.Layer.ToUpper.StartsWith("HMITOEKICK") Or oToeKick.Layer.ToUpper.StartsWith("HMIFF50-15-DIVIDER") Or oToeKick.Layer.ToUpper.StartsWith("HMIL2CPTOEKICK") Then
                    oToeKick.Erase()
                    Features.Remove(Features.Count)
                End If

            Else
                ' Going from the end keeps the indexes not yet visited unchanged while items are
                ' removed.
                For i As Integer = Features.Count To 2 Step -1
                    Dim oToeKick As Entity = DirectCast(Features.Item(i), Entity)
                    If oToeKick.Layer.ToUpper.StartsWith("TOEKICK") Or oToeKick.Layer.ToUpper.StartsWith("HMICORNERNOTCH") Then
                        oToeKick.Erase()
                        Features.Remove(i)
                    End If
                Next
            End If

            Dim tempToeKicks As New Collection
            Dim oEnt As Entity

            ' The original outline is erased; the new polyline takes its place at item 1.
            oEnt = DirectCast(Features.Item(1), Entity)
            oEnt.Erase()


            ' The remaining features are copied out so Features can be rebuilt with the new
            ' outline first.
            For i As Integer = 2 To Features.Count
                tempToeKicks.Add(Features(i))
            Next

            Features.Clear()
            Features.Add(ToeKick)
            For Each obj As Entity In tempToeKicks
                Features.Add(obj)
            Next

            KickPolyline.Dispose()
            Outside.Dispose()

            ' Index 0 is always taken because each RemoveAt moves the next piece down.
            For i As Integer = 0 To CutLine.Count - 1
                Dim Addit As Polyline = CutLine(0)
                CutLine.RemoveAt(0)
                Addit.Dispose()
            Next
            CutLine.Dispose()

            ' Commit is reached only on the full path, after the new polyline is appended and the
            ' old entities are erased.
            acTrans.Commit()

        Catch ex As System.Exception
            ' Errors are reported in a message box and not rethrown, so callers see no exception
            ' and nothing is committed.
            MsgBox("Exception. CabRec.TrimToeKicksWithOutside: " & ex.Message, CType(MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, MsgBoxStyle), "SylaNia 3D")
        Finally
            acTrans.Dispose()
        End Try

        End Using


    End Sub



#End Region

#Region "Subroutines"
    ''' <summary>
    ''' Measures the angle between the two edge directions, each from Vertex1 to Vertex2. GetAngleTo
    ''' gives a value from 0 to pi, so reversing an edge turns a result a into pi - a.
    ''' </summary>
    Public Function GetAngleBetweenEdges(ByVal edg1 As Edge, ByVal edg2 As Edge) As Double

        Dim ve1, ve2 As Vector3d

        ve1 = edg1.Vertex1.Point.GetVectorTo(edg1.Vertex2.Point)
        ve2 = edg2.Vertex1.Point.GetVectorTo(edg2.Vertex2.Point)

        GetAngleBetweenEdges = ve1.GetAngleTo(ve2)

    End Function
    ''' <summary>
    ''' Reorders Curves into one chain and reverses curves so that each one starts where the
    ''' previous one ends. Curves is replaced only when every curve fits in the chain; otherwise it
    ''' is left as it was.
    ''' </summary>
    Public Sub OrderEdges(ByRef Curves As Collection)

        Dim Sorted As New Collection
        Dim ndx As New List(Of Integer)
        Dim ndir As New List(Of Integer)
        Dim keeping As New List(Of Integer)
        Dim remaining As New List(Of Integer)
        Dim [single] As New List(Of Integer)
        Dim mupos As New Collection
        Dim cE As Curve3d
        Dim cH As Curve3d
        Dim pos As Point3d
        Dim i As Integer
        Dim upos As New Dictionary(Of Integer, Integer)

        ' Counts the other curves that share an endpoint with curve i, using a tolerance of 0.001.
        ' The ElseIf chain counts each other curve at most once.
        For i = 1 To Curves.Count
            cE = DirectCast(Curves.Item(i), Curve3d)
            keeping = New List(Of Integer)
            For j As Integer = 1 To Curves.Count

                If i <> j Then
                    cH = DirectCast(Curves.Item(j), Curve3d)
                    If ArePointsSimilar(cE.StartPoint, cH.StartPoint, 0.001) Then
                        keeping.Add(j)
                    ElseIf ArePointsSimilar(cE.StartPoint, cH.EndPoint, 0.001) Then
                        keeping.Add(j)
                    ElseIf ArePointsSimilar(cE.EndPoint, cH.StartPoint, 0.001) Then
                        keeping.Add(j)
                    ElseIf ArePointsSimilar(cE.EndPoint, cH.EndPoint, 0.001) Then
                        keeping.Add(j)
                    End If
                End If
            Next

            ' A curve with exactly one neighbour marks an open end. Any such curve stops the
            ' chaining, so only loops are reordered.
            If keeping.Count = 2 Then
                remaining.Add(i)
            ElseIf keeping.Count = 1 Then
                [single].Add(i)
            End If
        Next

        If [single].Count = 0 Then


            ' The walk begins at the end of curve 1, which is kept in its own direction.
            pos = Curves.Item(1).StartPoint
            pos = Curves.Item(1).EndPoint
            ndx.Add(1)
            ndir.Add(1)
            upos.Add(1, 1)

            ' The outer loop allows one search per curve, and each search adds at most one curve.
            For i = 1 To Curves.Count
                ' The inner search scans every curve, so a curve with a lower index is found as
                ' well.
                For j As Integer = 1 To Curves.Count

                    ' upos serves as a set of curve indexes already placed in the chain.
                    If upos.ContainsKey(j) = False Then
                        cH = DirectCast(Curves.Item(j), Curve3d)

                        ' A match at the start keeps the direction; a match at the end marks the
                        ' curve for reversal, and pos moves to whichever end is free.
                        If ArePointsSimilar(pos, cH.StartPoint, 0.001) Then
                            pos = cH.EndPoint
                            ndx.Add(j)
                            ndir.Add(1)
                            upos.Add(j, j)
                            Exit For

                        ElseIf ArePointsSimilar(pos, cH.EndPoint, 0.001) Then
                            pos = cH.StartPoint
                            ndir.Add(-1)
                            ndx.Add(j)
                            upos.Add(j, j)
                            Exit For
                        End If
                    End If

                Next
            Next

            i = 0
            ' For a triangle with curve 1 from P0 to P1, curve 2 from P2 to P1 and curve 3 from P2
            ' to P0, ndx is {1,2,3} and ndir {1,-1,1}, so curve 2 is reversed to run from P1 to
            ' P2.
            For Each cc In ndx
                cE = DirectCast(Curves.Item(cc), Curve3d)

                If ndir.Item(i) = -1 Then
                    cE = cE.GetReverseParameterCurve()
                End If
                i += 1

                Sorted.Add(cE)

            Next

        End If

        ' If a curve could not be reached, Sorted is shorter and Curves is not changed.
        If Sorted.Count = Curves.Count Then Curves = Sorted

    End Sub
#End Region

End Module
