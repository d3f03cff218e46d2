' Tests whether a point lies inside a text entity or a circle, and converts a circle into a closed
' eight-vertex polyline. For DBText, IsPointInside projects the point to XY and checks it with
' WindingNumber against the outline from GetTextEncloseArray. For circles it uses a distance
' check, then a clsContainsPointLib polygon test. Any other entity type falls through and returns
' False.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

Partial Public Class FindLocation

    Public Function IsPointInside(ByVal ent As Entity, ByVal point As Point3d) As Boolean

        Dim pnt2d As Point2d = New Point2d(point.X, point.Y)

        If TypeOf (ent) Is DBText Then
            Dim txt As DBText = ent

            Dim encloseArr As Point3dCollection = GetTextEncloseArray(txt)

            Return WindingNumber(pnt2d, encloseArr)

        End If

        If TypeOf (ent) Is Circle Then

            Dim circ As Circle = ent
            Dim Point1 As Point3d = circ.Center.PolarPoint(0, circ.Radius)
            Dim Point2 As Point3d = circ.Center.PolarPoint(Math.PI / 2, circ.Radius)
            Dim Point3 As Point3d = circ.Center.PolarPoint(Math.PI, circ.Radius)
            Dim Point4 As Point3d = circ.Center.PolarPoint(3 * (Math.PI / 2), circ.Radius)

            Dim RadiusPoint As Point3d = circ.Center.PolarPoint(0, circ.Radius)
            Dim SpecialPoint As Point3d = RadiusPoint

            ' This vector's length is the 3D distance from the point to the centre. With centre
            ' (0,0,0), radius 2 and point (1,1,0) it is about 1.41, so the point is inside. A
            ' point exactly on the circle, such as (2,0,0), is not below the radius and falls
            ' through to the polygon test.
            Dim Circle_Vector As Vector3d = Point3d.Subtract(circ.Center, point)
            If Circle_Vector.IsZeroLength Then Return True
            If Circle_Vector.Length < circ.Radius Then Return True

            ' The quadrant points at angles 0, π/2, π and 3π/2 form a diamond inscribed in the
            ' circle, and that diamond goes to PointLocation; only a result of 1 counts as inside.
            Dim encloseArrV2Values As New Point3dCollection

            encloseArrV2Values.Add(Point1)
            encloseArrV2Values.Add(Point2)
            encloseArrV2Values.Add(Point3)
            encloseArrV2Values.Add(Point4)

            Dim clsContainsPointLibObject As New clsContainsPointLib(0)
            Dim EnclosureArray2 As Object = clsContainsPointLibObject.ConvertPoint3dCollectionToArray2d(encloseArrV2Values)
            Dim PointLocationResults As Integer = clsContainsPointLibObject.PointLocation(EnclosureArray2, point)

            If PointLocationResults = 1 Then Return True

            Return False

        End If

    End Function

    ''' <summary>
    ''' Vertices are added at consecutive indices 0 to 7 with zero bulge and width, so every edge is
    ''' straight. Radius 2 at (0,0) gives (-2,0), (-1.5,1.5), (0,2), (1.5,1.5), (2,0), (1.5,-1.5),
    ''' (0,-2), (-1.5,-1.5).
    ''' </summary>
    Public Function ConvertCircleToPline(ByVal circ As Circle) As Polyline

        ' The argument reserves room for vertices; the eight vertices below are placed by explicit
        ' index.
        Dim base_pl As Polyline = New Polyline(7)

        Dim radius = circ.Radius
        Dim cx As Double = circ.Center.X
        Dim cy As Double = circ.Center.Y

        base_pl.AddVertexAt(0, New Point2d(cx - radius, cy), 0, 0, 0)
        base_pl.AddVertexAt(1, New Point2d(cx - 0.75 * radius, cy + 0.75 * radius), 0, 0, 0)
        base_pl.AddVertexAt(2, New Point2d(cx, cy + radius), 0, 0, 0)
        base_pl.AddVertexAt(3, New Point2d(cx + 0.75 * radius, cy + 0.75 * radius), 0, 0, 0)
        base_pl.AddVertexAt(4, New Point2d(cx + radius, cy), 0, 0, 0)
        base_pl.AddVertexAt(5, New Point2d(cx + 0.75 * radius, cy - 0.75 * radius), 0, 0, 0)
        base_pl.AddVertexAt(6, New Point2d(cx, cy - radius), 0, 0, 0)
        base_pl.AddVertexAt(7, New Point2d(cx - 0.75 * radius, cy - 0.75 * radius), 0, 0, 0)

        ' Closing adds the edge from vertex 7 back to vertex 0. Diagonal vertices sit at 0.75·r on
        ' each axis, about 1.06·r from the centre, so they lie just outside the circle.
        base_pl.Closed = True
        Return base_pl

    End Function

    Function FindTextBlockLocation(ByVal OutsideEntity As Entity, ByVal FeatureIDs() As ObjectId,
                               ByVal LabelSize_X As Double, ByVal LabelSize_Y As Double, ByRef LocationPoint As Point2d, ByRef Rotation As Double) As Boolean

        Return False

    End Function

End Class
