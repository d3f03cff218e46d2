' Lengthens an open polyline at each end that touches the current profile, which is either a
' polyline or a circle rebuilt as a closed polyline. An end touches when its Z-dropped point lies
' within 0.001 of the profile. A touching end is pushed outward along its end segment by the given
' distance. It is replaced by the new point only when that point, taken in pln2, lies outside the
' profile. The result reports whether either end touched, even if no vertex moved.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

Partial Public Class CabRec

  Private Function ExtendOpenGeometry(ByRef pline As Polyline, ByVal ExtensionDistance As Double, ByVal pln2 As Plane) As Boolean
    Dim plProfile As Polyline = Nothing
    ' A negative distance is used as its magnitude. Zero still detects touching ends but moves
    ' nothing.
    If ExtensionDistance < 0 Then
      ExtensionDistance = Math.Abs(ExtensionDistance)
    End If
    If _CurrentProfileEnt.GetType.Name.ToUpper = "CIRCLE" Then
      Dim Circ As Circle = _CurrentProfileEnt.Clone
      plProfile = New Polyline
      plProfile.SetDatabaseDefaults()
      plProfile.Normal = Circ.Normal
      Dim pln As New Plane(New Point3d(0, 0, 0), Circ.Normal)
      ' tan(22.5°) ≈ 0.4142 is the bulge of a 90° arc, so the four quarter-arc segments reproduce
      ' the circle exactly.
      Dim bulge As Double = Math.Tan(22.5 / 180 * Math.PI)
      Dim pt3d As New Point3d(Circ.Center.X + Circ.Radius, Circ.Center.Y, Circ.Center.Z)
      Dim pt2d As Point2d = pt3d.Convert2d(pln)
      plProfile.AddVertexAt(plProfile.NumberOfVertices, pt2d, bulge, 0, 0)
      pt3d = New Point3d(Circ.Center.X, Circ.Center.Y + Circ.Radius, Circ.Center.Z)
      pt2d = pt3d.Convert2d(pln)
      plProfile.AddVertexAt(plProfile.NumberOfVertices, pt2d, bulge, 0, 0)
      pt3d = New Point3d(Circ.Center.X - Circ.Radius, Circ.Center.Y, Circ.Center.Z)
      pt2d = pt3d.Convert2d(pln)
      plProfile.AddVertexAt(plProfile.NumberOfVertices, pt2d, bulge, 0, 0)
      pt3d = New Point3d(Circ.Center.X, Circ.Center.Y - Circ.Radius, Circ.Center.Z)
      pt2d = pt3d.Convert2d(pln)
      plProfile.AddVertexAt(plProfile.NumberOfVertices, pt2d, bulge, 0, 0)
      ' Elevation is the center's distance along the normal, which places the polyline in the
      ' circle's plane.
      plProfile.Elevation = Circ.Center.GetAsVector().DotProduct(Circ.Normal)
      plProfile.Thickness = Circ.Thickness
      plProfile.Closed = True
      Circ.Dispose()
    Else
      ' Any non-circle profile is used as is, without a copy, and the cast fails if it is not a
      ' Polyline.
      plProfile = CType(_CurrentProfileEnt, Polyline)
    End If
    Dim closestPt As Point3d
    Dim flattenedPt As Point3d
    Dim vec3d As Vector3d
    Dim vec2d As Vector2d
    Dim extendedPt As Point3d
    Dim extendedPt2d As Point2d
    Dim extendedPt2D_2 As Point2d
    Dim extendedPt3D_2 As Point3d
    Dim ISExtended As Boolean = False
    flattenedPt = New Point3d(pline.StartPoint.X, pline.StartPoint.Y, 0)
    closestPt = plProfile.GetClosestPointTo(flattenedPt, False)
    If closestPt.DistanceTo(flattenedPt) < 0.001 Then
      vec3d = pline.StartPoint.GetVectorTo(pline.GetPoint3dAt(1))
      vec2d = vec3d.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
      vec2d = vec2d.MultiplyBy(1 / vec2d.Length)
      ' Rotating by -π reverses the vector so it points away from the second vertex, past the
      ' start. For example, start (10,0) and next vertex (10,5) give (0,1), reversed to (0,-1).
      ' With distance 2 the new start is (10,-2).
      vec2d = vec2d.RotateBy(Math.PI * -1)
      If ExtensionDistance > 0 Then
        vec2d = vec2d.MultiplyBy(ExtensionDistance)
        extendedPt = New Point3d(pline.StartPoint.X + vec2d.X, pline.StartPoint.Y + vec2d.Y, pline.StartPoint.Z)
        extendedPt2D_2 = extendedPt.Convert2d(pln2)
        ' This keeps an extension from running back into the profile's interior.
        If Not SupportFunctions.IsPointInside(plProfile, New Point3d(extendedPt2D_2.X, extendedPt2D_2.Y, 0)) Then
          pline.RemoveVertexAt(0)
          pline.AddVertexAt(0, extendedPt2D_2, 0, 0, 0)
        End If
      End If
      ' This is set whenever the start touches, whether or not the vertex was replaced.
      ISExtended = True
    End If
    flattenedPt = New Point3d(pline.EndPoint.X, pline.EndPoint.Y, 0)
    closestPt = plProfile.GetClosestPointTo(pline.EndPoint, False)
    If closestPt.DistanceTo(flattenedPt) < 0.001 Then
      ' The direction runs from the end back toward the second-to-last vertex, so reversing it
      ' points outward.
      vec3d = pline.EndPoint.GetVectorTo(pline.GetPoint3dAt(pline.NumberOfVertices - 2))
      vec2d = vec3d.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
      vec2d = vec2d.MultiplyBy(1 / vec2d.Length)
      vec2d = vec2d.RotateBy(Math.PI * -1)
      If ExtensionDistance > 0 Then
        vec2d = vec2d.MultiplyBy(ExtensionDistance)
        extendedPt3D_2 = New Point3d(pline.EndPoint.X + vec2d.X, pline.EndPoint.Y + vec2d.Y, pline.EndPoint.Z)
        extendedPt2d = extendedPt3D_2.Convert2d(pln2)
        If Not SupportFunctions.IsPointInside(plProfile, New Point3d(extendedPt2d.X, extendedPt2d.Y, 0)) Then
          pline.RemoveVertexAt(pline.NumberOfVertices - 1)
          ' Once the last vertex is removed, the new last vertex's bulge is cleared so the
          ' appended segment is straight.
          pline.SetBulgeAt(pline.NumberOfVertices - 1, 0)
          pline.AddVertexAt(pline.NumberOfVertices, extendedPt2d, 0, 0, 0)
        End If
      End If
      ISExtended = True
    End If
    ' Only the temporary polyline built from the circle is disposed, and the shared profile entity
    ' stays alive.
    If plProfile IsNot _CurrentProfileEnt Then plProfile.Dispose()
    Return ISExtended
  End Function

End Class
