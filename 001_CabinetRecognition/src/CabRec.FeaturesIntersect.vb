' Splits a two-vertex polyline where it crosses another polyline and returns the resulting pieces
' in a Collection. Both entities are cloned and flattened to zero thickness and elevation so the
' intersection runs in one plane. The crossing points are then mapped back onto the unflattened
' analyzing entity, and that entity is split.
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry

Imports CabinetRecognition.CRDatabase
Imports CabinetRecognition.CabinetRecog.CabRecog

Partial Public Class CabRec
    Private Function DoFeaturesIntersect(ByRef Analyzing_Ent As Entity, ByRef CrossCheck_Ent As Entity, mat As Autodesk.AutoCAD.Geometry.Matrix3d) As Collection
        Dim TrimmedGeometries As New Collection
        Dim Analyzing_PL As Polyline = Analyzing_Ent.Clone
        Dim analyzingELEV As Double = Analyzing_PL.Elevation
        Dim analyzingTHICK As Double = Analyzing_PL.Thickness
        Dim tempoint As New Point3dCollection
        Dim trimmings As DBObjectCollection
        Dim anaPLz As Double = Analyzing_PL.StartPoint.Z
        Dim n As New Vector3d(0, 0, -1)
        Dim checkPlane As New Plane(New Point3d(0, 0, -analyzingELEV), n)

        ' Flattening both clones keeps a difference in elevation from hiding a crossing in plan.
        Analyzing_PL.Thickness = 0
        Analyzing_PL.Elevation = 0

        Dim poly As Polyline = CrossCheck_Ent.Clone
        poly.Thickness = 0
        poly.Elevation = 0
        Dim TrimmingPOLY As Polyline

        If Analyzing_PL.NumberOfVertices = 2 Then
            Dim points As New Point3dCollection
            Dim a As IntPtr
            Dim b As IntPtr
            Analyzing_PL.IntersectWith(poly, Intersect.OnBothOperands, points, a, b)
            If points.Count > 0 Then
                ' Only an even, nonzero crossing count splits; one crossing falls through to an
                ' empty collection.
                If points.Count Mod 2 = 0 Then
                    TrimmingPOLY = Analyzing_Ent
                    For Each pt As Point3d In points
                        ' Each crossing takes the analyzing polyline's original start Z, then
                        ' snaps onto it, so the split points lie on that entity.
                        tempoint.Add(TrimmingPOLY.GetClosestPointTo(New Point3d(pt.X, pt.Y, anaPLz), False))
                    Next
                    ' Two distinct crossings on the single segment yield three pieces.
                    trimmings = TrimmingPOLY.GetSplitCurves(tempoint)
                    For i As Integer = 0 To trimmings.Count - 1
                        TrimmedGeometries.Add(trimmings.Item(i))
                    Next
                    Return TrimmedGeometries
                End If
            End If
        End If

        Return TrimmedGeometries

    End Function

End Class
