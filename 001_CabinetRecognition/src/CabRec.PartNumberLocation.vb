' Picks a point inside a cabinet part's outline for placing its part number. The first feature in
' the collection is the outline. A circular outline returns the given centre point unchanged.
' Otherwise the outline and every other feature are moved into the frame given by the inverse of
' omat. A vertical ray through the outline's horizontal centre collects the Y values where that
' ray crosses material edges. The result is the midpoint of the longest solid span, in that same
' transformed frame.
#Region " Imports "

Imports drareDex
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.DatabaseServices.TransactionManager
Imports Autodesk.AutoCAD.EditorInput
Imports Microsoft.VisualBasic
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common

Imports rc2 = Autodesk.AutoCAD.DatabaseServices
Imports ap = Autodesk.AutoCAD.ApplicationServices.Core.Application
Imports ts = Autodesk.AutoCAD.DatabaseServices.TransactionManager

#End Region

Partial Public Class CabRec


    'return a point3d describing where to put the partnumber.
    Private Function CreatePartNumberLocation(ByRef Features As Collection, ByVal cenpt As Point3d, ByVal omat As Matrix3d) As Point3d
        Dim ObjectToProcess As Entity
        Dim TempPL As Polyline
        Dim CenterX As Double
        ' ylist begins with one element and pointcount with -1, so the first value collected
        ' overwrites slot 0. If nothing is collected, ylist stays a single zero and no gap is
        ' measured.
        Dim ylist(0) As Double
        Dim i As Integer
        Dim pointcount As Integer = -1
        Dim LocationPoint As Point3d
        Dim TempRay As Ray
        Dim TempPoint As Point3d
        Dim IntersectionPoints As New Point3dCollection
        Dim TempCircle As Circle
        Dim vectemp As Point3d = Nothing
        Dim MinPoint As Point3d
        Dim MaxPoint As Point3d
        Dim PointZ As Double
        Dim ydirection As Boolean
        Dim maxdelta As Double
        Dim bounds As Extents3d?

        ' Features.Item(1) is treated as the outline; Features is a one-based Collection.
        ObjectToProcess = Features.Item(1)

        If ObjectToProcess.GetType.Name.ToUpper = "CIRCLE" Then
            'just return the center point of the circle.
            CreatePartNumberLocation = cenpt
            Exit Function
        End If

        TempPL = ObjectToProcess.Clone

        ' The outline is flattened into the frame in which its plane lies parallel to XY, so Y
        ' comparisons along the ray are meaningful.
        TempPL.TransformBy(omat.Inverse)

        PointZ = TempPL.StartPoint.Z

        'Create a point at the horizontal center of the outline, 1 unit below it.
        'Create a vector that extends from that point upwards, parallel to the Y Axis.

        bounds = TempPL.Bounds
        MinPoint = bounds.Value.MinPoint
        MaxPoint = bounds.Value.MaxPoint
        CenterX = (MinPoint.X + MaxPoint.X) / 2
        ' Starting the ray 1 unit below the lowest point keeps its base outside the outline, so a
        ' closed shape yields crossings in entry/exit pairs.
        TempPoint = New Point3d(CenterX, MinPoint.Y - 1, PointZ)
        TempRay = New Autodesk.AutoCAD.DatabaseServices.Ray
        TempRay.BasePoint = TempPoint
        TempRay.UnitDir = New Vector3d(0, 1, 0)

        TempPL.Dispose()

        ' The loop also visits the outline itself, which supplies the outermost bottom and top Y
        ' values.
        For Each ObjectToProcess In Features
            If ObjectToProcess.GetType.Name.ToUpper = "CIRCLE" Then

                TempCircle = ObjectToProcess.Clone
                TempCircle.TransformBy(omat.Inverse)
                vectemp = TempCircle.Center

                ' Only circles lying in the outline's plane, facing along Z, and spanning CenterX
                ' contribute. Their lowest and highest Y are used as the ray's crossings.
                If Math.Abs(vectemp.Z - PointZ) < 0.001 And _
                    Math.Abs(Math.Abs(TempCircle.Normal.Z) - 1) < 0.001 _
                AndAlso _
                    (CenterX >= vectemp.X - TempCircle.Radius And _
                     CenterX <= vectemp.X + TempCircle.Radius) Then

                    pointcount += 1
                    ReDim Preserve ylist(pointcount)
                    ylist(pointcount) = vectemp.Y - TempCircle.Radius

                    pointcount += 1
                    ReDim Preserve ylist(pointcount)
                    ylist(pointcount) = vectemp.Y + TempCircle.Radius

                End If

                TempCircle.Dispose()

            ElseIf ObjectToProcess.GetType.Name.ToUpper = "POLYLINE" Then
                'we will simply use the bounding box of the petition.
                TempPL = ObjectToProcess.Clone
                TempPL.TransformBy(omat.Inverse)

                bounds = TempPL.Bounds
                MinPoint = bounds.Value.MinPoint
                MaxPoint = bounds.Value.MaxPoint
                vectemp = TempPL.StartPoint

                If Math.Abs(vectemp.Z - PointZ) < 0.001 And _
                    Math.Abs(Math.Abs(TempPL.Normal.Z) - 1) < 0.001 _
                AndAlso _
                    (CenterX >= MinPoint.X And _
                     CenterX <= MaxPoint.X) Then
                    'collect the points where the ray crosses the polyline.

                    IntersectionPoints = New Point3dCollection
                    ' Because OnBothOperands is used, only crossings on the actual segments count.
                    TempPL.IntersectWith(TempRay, Intersect.OnBothOperands, IntersectionPoints, Nothing, Nothing)

                    ' An odd count, such as a ray grazing a vertex, is discarded so the sorted
                    ' list stays in entry/exit pairs.
                    If IntersectionPoints.Count Mod 2 = 0 Then
                        For i = 0 To IntersectionPoints.Count - 1
                            LocationPoint = IntersectionPoints.Item(i)
                            pointcount += 1
                            ReDim Preserve ylist(pointcount)
                            ylist(pointcount) = LocationPoint.Y
                        Next
                    End If

                End If

                TempPL.Dispose()

            End If
        Next

        TempRay.Dispose()

        Array.Sort(ylist)

        ydirection = True
        maxdelta = 0
        ' Once sorted, pairs (0,1), (2,3)… are spans of material, and the skipped pairs are holes.
        ' For example, an outline from Y 0 to 10 with a radius-1 hole centred at Y 7 gives
        ' [0,6,8,10]. The spans are 6 and 2, so Y becomes 3.
        If UBound(ylist) >= 1 Then 'determine the largest gap between any 2 features.
            For i = 0 To UBound(ylist) - 1
                If ydirection Then
                    If Math.Abs(ylist(i) - ylist(i + 1)) > maxdelta Then
                        maxdelta = Math.Abs(ylist(i) - ylist(i + 1))
                        cenpt = New Point3d(CenterX, (ylist(i) + ylist(i + 1)) / 2, PointZ)
                    End If
                End If
                ' This flag makes only every other adjacent gap, the material spans, be measured.
                ydirection = Not ydirection
            Next
        End If

        ' If no span is longer than zero, the cenpt that was passed in is returned.
        CreatePartNumberLocation = cenpt

    End Function

End Class
