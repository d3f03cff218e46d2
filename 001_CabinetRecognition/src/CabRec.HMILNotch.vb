' Turns a drawn notch polyline into machining geometry for the HMI output. InsertToolPathBlock
' loads a predefined tool-path drawing from the settings Blocks folder and places it at the
' polyline. It then explodes it, tags each piece with ZALRELIO_PREDEF XData, and copies the pieces
' into newDB under newBTR before erasing them from the working drawing. CreateHMILNotchPaths
' instead computes the paths: it tags the source polyline, then passes a copy of it, a
' back-and-forth fill built from offsets, and a four-vertex path at each end to AddHMIToolPath.
' Both methods rely on the shared Trans transaction and on the working DB, BT, BTR and LT already
' being open. Both also orient the polyline by PlineDirection before measuring it.
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports System.Runtime.InteropServices

Imports Autodesk.AutoCAD.Colors

Imports System.Xml.XPath
Imports System.Data.OleDb

Imports System.ServiceModel


Partial Public Class CabRec


    ''' <summary>
    ''' Returns False, having changed nothing, when &lt;settings&gt;\Blocks\&lt;blkName&gt;.dwg does
    ''' not exist, and True once the exploded pieces are in newDB. ent must be a Polyline, since it
    ''' is cast without a check. Its Thickness decides which scaled variant of the block is used.
    ''' </summary>
    Private Function InsertToolPathBlock(ByVal blkName As String, ByRef ent As Entity, ByRef BTR2 As BlockTableRecord, ByRef newDB As Database, _
                                         ByRef newBTR As BlockTableRecord, ByRef newLT As LayerTable, _
                                         Optional ByVal InsertAtMidPoint As Boolean = False) As Boolean

        Dim path As String = Settings.AppSettingsFolder & "Blocks\" & blkName & ".dwg"

        If System.IO.File.Exists(path) Then
            Dim BlkDB As Database

            Dim BR As BlockReference

            Dim xDataApp As String = "ZALRELIO_PREDEF"
            Dim xDataCode As Integer = 1001
            Dim xDataValue As Integer = 1000

            ' The application name must be registered in the working database before any entity
            ' can carry XData under it. The table is opened for write only when the name is
            ' missing, so repeated calls add no duplicate record.
            Dim regTable1 As RegAppTable = Trans.GetObject(DB.RegAppTableId, OpenMode.ForRead)
            If Not regTable1.Has(xDataApp) Then
                regTable1.UpgradeOpen()
                Dim RegAppTblRec As New RegAppTableRecord
                RegAppTblRec.Name = xDataApp
                regTable1.Add(RegAppTblRec)
                Trans.AddNewlyCreatedDBObject(RegAppTblRec, True)
            End If

            Dim PointsCol As New Point3dCollection
            Dim BulgeCol As New DoubleCollection

            ' pl and ent are the same object, so reversing pl below changes the source entity
            ' itself.
            Dim pl As Polyline = CType(ent, Polyline)

            For i As Integer = 0 To pl.NumberOfVertices - 1
                PointsCol.Add(pl.GetPoint3dAt(i))
                BulgeCol.Add(pl.GetBulgeAt(i))
            Next

            ' The vertices are reversed when PlineDirection reports a negative orientation, but
            ' only for three or more vertices; a two-point line keeps its drawn direction. The
            ' lists are then rebuilt, because the insertion point and rotation are read from them.
            If PlineDirection(PointsCol, BulgeCol) < 0 And PointsCol.Count > 2 Then
                pl.ReverseCurve()

                'recalculate the points
                PointsCol = New Point3dCollection
                BulgeCol = New DoubleCollection

                pl = CType(ent, Polyline)

                For i As Integer = 0 To pl.NumberOfVertices - 1
                    PointsCol.Add(pl.GetPoint3dAt(i))
                    BulgeCol.Add(pl.GetBulgeAt(i))
                Next
            End If

            Dim bkInsPt As Point3d = PointsCol(0)

            ' With InsertAtMidPoint the block is centred on the bounding box of the entity, with Z
            ' forced to 0; otherwise it goes at the first vertex after orientation.
            If InsertAtMidPoint Then
                'get the insertion point as the center of the drawn rectangle
                Dim minPt As Point3d = ent.GeometricExtents.MinPoint
                Dim maxPt As Point3d = ent.GeometricExtents.MaxPoint
                Dim width As Double = maxPt.X - minPt.X
                Dim height As Double = maxPt.Y - minPt.Y
                bkInsPt = New Point3d(minPt.X + width / 2, minPt.Y + height / 2, 0)
            End If

            Dim bkRotatePt1 As Point2d
            Dim bkRotatePt2 As Point2d
            Dim bkRot As Double

            'get the rotation angle
            bkRotatePt1 = New Point2d(PointsCol(0).X, PointsCol(0).Y)
            bkRotatePt2 = New Point2d(PointsCol(PointsCol.Count - 1).X, PointsCol(PointsCol.Count - 1).Y)

            ' The angle is that of the vector from the last vertex back to the first. For example,
            ' first (0,0) and last (10,0) give (-10,0), so the block is rotated by π.
            bkRot = bkRotatePt2.GetVectorTo(bkRotatePt1).Angle

            'insert the file in a xref database ...any block within the file will be added to the working DB
            blkName = System.IO.Path.GetFileNameWithoutExtension(path)
            ' The side database is built without a default drawing and read with shared read
            ' access. It is disposed once the block definition has been taken into the working
            ' drawing.
            BlkDB = New Database(False, True)
            BlkDB.ReadDwgFile(path, System.IO.FileShare.Read, False, "")

            Dim tr As Transaction
            tr = BlkDB.TransactionManager.StartTransaction()
            Dim bt2 As BlockTable
            bt2 = tr.GetObject(BlkDB.BlockTableId, OpenMode.ForRead)
            Dim blkRec As BlockTableRecord
            blkRec = bt2(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForRead)

            'check if a scaled block exists
            'if it does use that
            'if not insert a copy of the block and take care of the scaling
            Dim colID As New ObjectIdCollection
            ' The variant name appends the converted absolute thickness, formatted with
            ' Settings.Decs decimals. A block file can therefore hold pre-scaled definitions per
            ' depth, and these are preferred over the plain drawing.
            Dim scaledBlkName As String = blkName & "_" & FormatNumber(ConvertToMeasure(Math.Abs(pl.Thickness)), Settings.Decs)

            ' When the variant exists, its record is cloned with DuplicateRecordCloning.Ignore, so
            ' a definition already in the working drawing under that name is kept unchanged.
            ' blkName then switches to the variant so the lookup below finds it.
            If bt2.Has(scaledBlkName) Then
                colID.Add(bt2(scaledBlkName))
                Dim sourceDb As Database = DWG.Database
                Dim xlateAp As New IdMapping
                sourceDb.WblockCloneObjects(colID, sourceDb.BlockTableId, xlateAp, DuplicateRecordCloning.Ignore, False)
                xlateAp.Dispose()
                blkName = scaledBlkName

            Else
                ' Otherwise the whole side drawing is inserted as a block definition named
                ' blkName.
                Dim sourceDb As Database = DWG.Database
                'insert the block in the working document
                sourceDb.Insert(blkName, BlkDB, False)
            End If

            tr.Commit()
            tr.Dispose()
            BlkDB.Dispose()

            'insert a blockreference to see what the block extents are
            blkRec = BT(blkName).GetObject(OpenMode.ForRead)

            ' BT(blkName) throws if neither branch left a definition of that name in the working
            ' block table.
            BR = New BlockReference(bkInsPt, BT(blkName)) With {.Rotation = bkRot}

            BTR.AppendEntity(BR)
            Trans.AddNewlyCreatedDBObject(BR, True)

            'explode the block reference and add all objects of the block to the main modelspace
            'assign an Xdata so the post build can find them and kick the block reference

            Dim eColl As New DBObjectCollection

            ' Explode returns new unsaved entities rather than modifying the reference. Each one
            ' must be appended and registered with the transaction before it has an ObjectId
            ' usable for cloning.
            BR.Explode(eColl)

            ' BTR is reassigned to the space that owns the reference, opened for write for the
            ' appends.
            BTR = Trans.GetObject(BR.OwnerId, OpenMode.ForWrite)

            For Each tObject As DBObject In eColl

                BTR.AppendEntity(tObject)
                Trans.AddNewlyCreatedDBObject(tObject, True)

                'add the Xdata
                Dim xDataRB As New ResultBuffer(New TypedValue(xDataCode, xDataApp), New TypedValue(xDataValue, "PD"))
                tObject.XData = xDataRB
                xDataRB.Dispose()

                'copy entity to new database
                Dim idmap As New IdMapping
                Dim objIds As New ObjectIdCollection()
                objIds.Add(tObject.ObjectId)
                ' Each piece is cloned on its own into newBTR with DuplicateRecordCloning.Replace,
                ' so records it references replace same-named ones in newDB. The working-drawing
                ' copy is erased right after, leaving only the clone.
                newDB.WblockCloneObjects(objIds, newBTR.ObjectId, idmap, DuplicateRecordCloning.Replace, False)

                'remove original
                tObject.Erase()


            Next

            'erase the block reference
            BR.Erase()

        Else
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Expects ent to be a Polyline whose Z extent gives the cutting depth. The polyline itself is
    ''' tagged and moved to the 501_450 layer, and four paths go out through AddHMIToolPath: a
    ''' contour copy, a fill, and one short path at each end.
    ''' </summary>
    Private Sub CreateHMILNotchPaths(ByRef ent As Entity, ByRef BTR2 As BlockTableRecord, ByRef newDB As Database, _
                                    ByRef newBTR As BlockTableRecord, ByRef newLT As LayerTable)

        Dim pl1 As New Polyline
        Dim pl2 As New Polyline

        Dim pl As Polyline
        Dim plmp As Polyline
        Dim layerName As String = ""
        Dim i As Integer

        ' LayerColor is both the number put into the layer names and the cap on fill passes. With
        ' 7, the contour layers end in _7, the fill layer ends in _6, and there are at most six
        ' offsets.
        Dim LayerColor As Integer = 7

        ' offset1 is 0.3 scaled by Units. It sets both the feed point distance along the contour
        ' and the length of the outer legs of each end path.
        Dim offset1 As Double = 0.3 * Units

        Dim xDataApp As String = "ZALRELIO_PREDEF"
        Dim xDataCode As Integer = 1001
        Dim xDataValue As Integer = 1000

        Dim regTable1 As RegAppTable = Trans.GetObject(DB.RegAppTableId, OpenMode.ForRead)
        If Not regTable1.Has(xDataApp) Then
            regTable1.UpgradeOpen()
            Dim RegAppTblRec As New RegAppTableRecord
            RegAppTblRec.Name = xDataApp
            regTable1.Add(RegAppTblRec)
            Trans.AddNewlyCreatedDBObject(RegAppTblRec, True)
        End If

        'get the side width
        Dim PointsCol As New Point3dCollection
        Dim BulgeCol As New DoubleCollection

        pl = CType(ent, Polyline)

        For i = 0 To pl.NumberOfVertices - 1
            PointsCol.Add(pl.GetPoint3dAt(i))
            BulgeCol.Add(pl.GetBulgeAt(i))
        Next

        ' Unlike InsertToolPathBlock, the reversal here has no vertex-count condition.
        If PlineDirection(PointsCol, BulgeCol) < 0 Then
            'reverse the polyline.
            pl.ReverseCurve()
        End If

        Dim pLineExtent As Extents3d = pl.GeometricExtents()
        ' The depth is the Z span of the extents, stored as a negative thickness that every
        ' emitted path copies.
        Dim thickness As Double = Math.Abs(pLineExtent.MaxPoint.Z - pLineExtent.MinPoint.Z)

        pl.Thickness = -thickness


        layerName = "501_450_TLTL_" & CStr(LayerColor) & _HMIFeatureSuffix

        ' The layer is created with only a name, so it takes default layer properties.
        If Not LT.Has(layerName) Then
            Dim LayActRec As New LayerTableRecord
            With LayActRec
                .Name = layerName
            End With
            LT.Add(LayActRec)
            Trans.AddNewlyCreatedDBObject(LayActRec, True)
        End If

        ent.Layer = layerName

        'assign the Xdata to the tooling to have post regenerate it as a block
        Dim xDataRB As New ResultBuffer(New TypedValue(xDataCode, xDataApp), New TypedValue(xDataValue, "PD"))
        ent.XData = xDataRB
        xDataRB.Dispose()

        'offset the main layer to the new tool path
        plmp = CType(pl.Clone, Polyline)
        layerName = "503_450_TLTL_" & CStr(LayerColor) & _HMIFeatureSuffix

        Call AddHMIToolPath(plmp, layerName, BTR2, newDB, newBTR, newLT)

        'generate offset of 20mm between consecutive paths, filling the auger profile
        Dim SingleSideWidth As Double = pl.StartPoint.DistanceTo(pl.EndPoint) / 2

        ' The number of fill passes is half the start-to-end distance divided by 0.2·Units,
        ' truncated and capped at LayerColor - 1. For example, ends 1.0·Units apart give 0.5/0.2 =
        ' 2.5, so 2 passes at offsets -0.2 and -0.4 Units. Ends 4·Units apart would give 10,
        ' capped to 6.
        Dim PathsNum As Integer = CInt(Math.Truncate(SingleSideWidth / (0.2 * Units)))
        Dim fillLayerName As String


        If PathsNum > LayerColor - 1 Then PathsNum = LayerColor - 1

        Dim offsetmp As Double
        Dim colPl As DBObjectCollection
        Dim reverse As Boolean = False

        Dim pts As New Point2dCollection

        For x = 1 To PathsNum ' -> PathsNum è il numero di offset propnuto.
            ' fillLayerName is set only inside the loop. When PathsNum is 0, pts stays empty and no fill path
            ' is added.
            fillLayerName = "501_450_TLTL_" & CStr(LayerColor - 1) & _HMIFeatureSuffix
            offsetmp = -0.2 * x * Units
            colPl = pl.GetOffsetCurves(offsetmp)
            ' Only the first offset curve is used, and an offset that yields nothing is skipped
            ' without ending the loop.
            If colPl.Count > 0 Then
                plmp = CType(colPl(0), Polyline)
                ' Every second offset is reversed, so consecutive passes run in alternating
                ' directions. Their vertices, appended in sequence, form one back-and-forth path.
                If reverse Then
                    plmp.ReverseCurve()
                    reverse = False
                Else
                    reverse = True
                End If
                For i = 0 To plmp.NumberOfVertices - 1
                    pts.Add(plmp.GetPoint2dAt(i))
                Next
            End If
        Next x

        If pts.Count > 0 Then
            ' Vertices are added in reverse collection order with zero bulge, so arcs in the
            ' offsets become straight segments between their vertices.
            For x = pts.Count - 1 To 0 Step -1
                pl1.AddVertexAt(pl1.NumberOfVertices, pts(x), 0, 0, 0)
            Next
            pl1.Thickness = -thickness
            Call AddHMIToolPath(pl1, fillLayerName, BTR2, newDB, newBTR, newLT)
        End If

        ' ptCenterArc lies 0.125 along the contour from its start and ptFeed lies offset1 along
        ' it. Splitting at ptCenterArc leaves plmp starting at the contour start.
        Dim ptCenterArc As Point3d = pl.GetPointAtDist(0.125)
        Dim ptFeed As Point3d = pl.GetPointAtDist(offset1)
        Dim ptPivot As Point2d
        Dim PtsColl As New Point3dCollection

        PtsColl.Add(ptCenterArc)
        plmp = CType(pl.GetSplitCurves(PtsColl)(0), Polyline)
        SingleSideWidth = pl.StartPoint.DistanceTo(pl.EndPoint) / 2

        Dim baseVector As Vector3d = plmp.StartPoint.GetVectorTo(ptFeed)
        Dim baseVector2d As Vector2d = baseVector.Convert2d(New Plane(New Point3d(0, 0, 0), Vector3d.ZAxis))
        baseVector2d = baseVector2d.MultiplyBy(1 / baseVector2d.Length)

        ' Rotating by -π reverses the start-to-feed direction. The first vertex therefore sits
        ' offset1 from ptCenterArc on the side away from the feed point, and the second vertex is
        ' ptCenterArc itself.
        baseVector2d = baseVector2d.RotateBy(-Math.PI)
        baseVector2d = baseVector2d.MultiplyBy(offset1)
        ptPivot = New Point2d(ptCenterArc.X + baseVector2d.X, ptCenterArc.Y + baseVector2d.Y)

        pl2.AddVertexAt(pl2.NumberOfVertices, ptPivot, 0, 0, 0)
        pl2.AddVertexAt(pl2.NumberOfVertices, New Point2d(ptCenterArc.X, ptCenterArc.Y), 0, 0, 0)


        baseVector = plmp.StartPoint.GetVectorTo(ptCenterArc)
        baseVector2d = baseVector.Convert2d(New Plane(New Point3d(0, 0, 0), Vector3d.ZAxis))
        baseVector2d = baseVector2d.MultiplyBy(1 / baseVector2d.Length)

        ' The third vertex lies SingleSideWidth from ptCenterArc, 90° counterclockwise from the
        ' start-to-ptCenterArc direction.
        baseVector2d = baseVector2d.RotateBy(Math.PI / 2)
        baseVector2d = baseVector2d.MultiplyBy(SingleSideWidth)
        ptPivot = New Point2d(ptCenterArc.X + baseVector2d.X, ptCenterArc.Y + baseVector2d.Y)

        pl2.AddVertexAt(pl2.NumberOfVertices, ptPivot, 0, 0, 0)

        baseVector = ptCenterArc.GetVectorTo(plmp.StartPoint)
        baseVector2d = baseVector.Convert2d(New Plane(New Point3d(0, 0, 0), Vector3d.ZAxis))
        baseVector2d = baseVector2d.MultiplyBy(1 / baseVector2d.Length)

        ' The fourth vertex continues from the third by offset1 in the ptCenterArc-to-start
        ' direction.
        baseVector2d = baseVector2d.MultiplyBy(offset1)
        ptPivot = New Point2d(ptPivot.X + baseVector2d.X, ptPivot.Y + baseVector2d.Y)

        pl2.AddVertexAt(pl2.NumberOfVertices, ptPivot, 0, 0, 0)
        ' Reversing makes the emitted path run from the fourth vertex back to the first.
        pl2.ReverseCurve()

        layerName = "503_730_TLNL" & _HMIFeatureSuffix
        pl2.Thickness = -thickness
        Call AddHMIToolPath(pl2, layerName, BTR2, newDB, newBTR, newLT)
        ' A fresh polyline is started, because the previous one was handed to AddHMIToolPath.
        pl2 = New Polyline

        'other side
        Dim pl0 As Polyline
        ' The other end repeats the construction on a reversed clone, so it starts from the
        ' contour end point. The side leg rotates by -90° instead of +90°, mirroring the first
        ' end.
        pl0 = CType(pl.Clone, Polyline)
        pl0.ReverseCurve()

        ptCenterArc = pl0.GetPointAtDist(0.125)
        ptFeed = pl0.GetPointAtDist(offset1)

        PtsColl.Clear()
        PtsColl.Add(ptCenterArc)
        plmp = CType(pl0.GetSplitCurves(PtsColl)(0), Polyline)

        baseVector = plmp.StartPoint.GetVectorTo(ptFeed)
        baseVector2d = baseVector.Convert2d(New Plane(New Point3d(0, 0, 0), Vector3d.ZAxis))
        baseVector2d = baseVector2d.MultiplyBy(1 / baseVector2d.Length)

        baseVector2d = baseVector2d.RotateBy(-Math.PI)
        baseVector2d = baseVector2d.MultiplyBy(offset1)
        ptPivot = New Point2d(ptCenterArc.X + baseVector2d.X, ptCenterArc.Y + baseVector2d.Y)

        pl2.AddVertexAt(pl2.NumberOfVertices, ptPivot, 0, 0, 0)
        pl2.AddVertexAt(pl2.NumberOfVertices, New Point2d(ptCenterArc.X, ptCenterArc.Y), 0, 0, 0)


        baseVector = plmp.StartPoint.GetVectorTo(ptCenterArc)
        baseVector2d = baseVector.Convert2d(New Plane(New Point3d(0, 0, 0), Vector3d.ZAxis))
        baseVector2d = baseVector2d.MultiplyBy(1 / baseVector2d.Length)

        baseVector2d = baseVector2d.RotateBy(-Math.PI / 2)
        baseVector2d = baseVector2d.MultiplyBy(SingleSideWidth)
        ptPivot = New Point2d(ptCenterArc.X + baseVector2d.X, ptCenterArc.Y + baseVector2d.Y)

        pl2.AddVertexAt(pl2.NumberOfVertices, ptPivot, 0, 0, 0)

        baseVector = ptCenterArc.GetVectorTo(plmp.StartPoint)
        baseVector2d = baseVector.Convert2d(New Plane(New Point3d(0, 0, 0), Vector3d.ZAxis))
        baseVector2d = baseVector2d.MultiplyBy(1 / baseVector2d.Length)

        baseVector2d = baseVector2d.MultiplyBy(offset1)
        ptPivot = New Point2d(ptPivot.X + baseVector2d.X, ptPivot.Y + baseVector2d.Y)

        pl2.AddVertexAt(pl2.NumberOfVertices, ptPivot, 0, 0, 0)
        pl2.ReverseCurve()

        layerName = "501_730_TLNL" & _HMIFeatureSuffix
        pl2.Thickness = -thickness
        Call AddHMIToolPath(pl2, layerName, BTR2, newDB, newBTR, newLT)


        ' This reversal is unconditional. A polyline reversed at the top ends in its drawn
        ' direction, and one not reversed ends opposite to it.
        pl.ReverseCurve()

    End Sub


End Class
