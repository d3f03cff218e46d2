' Turns an open polyline slicing entity into a surface extruded from topZ down to botZ and adds it
' to the drawing through the shared BTR and Trans objects.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

Imports Autodesk.AutoCAD.Runtime

Imports Autodesk 'Required!
Partial Public Class CabRec

#Region "Variables Declaration"
#End Region


#Region "Slicing Sub Functions"
    Private Sub CheckForMoreSolids(ByRef inx As Int32, ByRef BoolSolIDs() As ObjectId, ByRef BoolSolCnt As Int32, ByRef solt As Solid3d, topZ As Double, botZ As Double, ByRef solextents As Extents3d, ByRef SolidsProducedFromMiter As Dictionary(Of Int32, ObjectId), SlicingEntity As Entity)
        Dim esurf As New ExtrudedSurface
        Dim sopts As New SweepOptions
        Dim draworder1 As New Point2dCollection
        Dim draworder2 As New DoubleCollection
        Dim srftSlice As New Polyline
        ' The exact class-name test matches lightweight Polyline only, not Polyline2d or
        ' Polyline3d.
        If (SlicingEntity.GetType.Name.ToUpper = "POLYLINE") Then
            ' Works on a clone so raising the elevation leaves the original slicing entity
            ' unchanged.
            srftSlice = SlicingEntity.Clone
            If Not srftSlice.Closed Then  ' open polylines are extruded into a surface
                sopts.CheckSweepCurve(srftSlice, False)

                srftSlice.Elevation = topZ
                ' With topZ 30 and botZ 0 the vector is (0,0,-30), so the surface spans that
                ' height range.
                esurf.CreateExtrudedSurface(srftSlice, New Vector3d(0, 0, botZ - topZ), sopts)
                BTR.AppendEntity(esurf)
                Trans.AddNewlyCreatedDBObject(esurf, True)
            End If
            ' The clone never enters the database, so it is disposed here.
            srftSlice.Dispose()

        End If

    End Sub
#End Region

End Class
