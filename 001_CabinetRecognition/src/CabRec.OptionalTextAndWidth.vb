' Provides two CabRec helpers: one places a single-line text label centred on a point in a
' separate output database, and the other measures a circle or polyline for its narrowest width
' and smallest radius. CreateOptionalText works through the class's DB, BTR and Trans members. It
' picks the current text style from Settings.TextStyle and makes sure newTST holds that style. It
' then builds the text in this drawing, measures it, clones it into newBTR and erases the local
' copy. FindSmallestWidthAndRadius answers circles directly. It flattens and orients a polyline
' clone, then passes it to MedialAxisTransform, with tolerances scaled by Units.
Imports System.IO

Imports Microsoft.Win32
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Internal
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Windows
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.BoundaryRepresentation

Partial Public Class CabRec

    '****************************** Class Level variables to the CabRec Class *****************************
    '******************************************************************************************************

    Private Sub CreateOptionalText(ByVal desc As String, ByVal refpt2D As Point2d, ByVal ang As Double, _
                                   ByRef BTR2 As BlockTableRecord, ByRef newDB As Database, ByRef newBTR As BlockTableRecord, _
                                   ByRef newTST As TextStyleTable, ByVal Round As Boolean)
        ' The configured style name drives the branches below, which decide which style becomes
        ' current in DB and whether its font is pushed to the output's record.
        Dim LayoutTextStyle As String = Settings.TextStyle
        Dim TextStyleId As ObjectId = DB.Textstyle
        Dim TextStyleTr As TextStyleTableRecord = TextStyleId.GetObject(OpenMode.ForRead)
        Dim TextStyleName As String = TextStyleTr.Name
        TextStyleId = DB.TextStyleTableId
        Dim ST As TextStyleTable = TextStyleId.GetObject(OpenMode.ForRead)
        ' When both drawings have the style, this drawing's font is written onto the output's
        ' record of the same name, so the clone uses matching lettering.
        If ST.Has(LayoutTextStyle) And newTST.Has(LayoutTextStyle) Then
            'Copy TextStyle info from the newTST to this file
            TextStyleId = newTST(LayoutTextStyle)
            Dim newST As TextStyleTableRecord = TextStyleId.GetObject(OpenMode.ForWrite)

            'Set TextStyle as current TextStyle
            TextStyleId = ST(LayoutTextStyle)
            TextStyleTr = TextStyleId.GetObject(OpenMode.ForRead)
            newST.Font = TextStyleTr.Font

            'Make the TextStyle Current
            DB.Textstyle = TextStyleTr.ObjectId

        ElseIf ST.Has(LayoutTextStyle) = False Then
            ' When this drawing lacks the configured style, "Standard" is used if present;
            ' otherwise the first record the table enumerates becomes current.
            If ST.Has("Standard") Then
                TextStyleId = ST("Standard")
                TextStyleTr = TextStyleId.GetObject(OpenMode.ForRead)
                DB.Textstyle = TextStyleTr.ObjectId
            Else
                Dim myteststyle As SymbolTableEnumerator = ST.GetEnumerator
                myteststyle.MoveNext()
                TextStyleId = myteststyle.Current        'Grab the first TextStyleID
                TextStyleTr = TextStyleId.GetObject(OpenMode.ForRead)
                DB.Textstyle = TextStyleTr.ObjectId
                myteststyle.Dispose()
            End If
        ElseIf newTST.Has(LayoutTextStyle) Then
            'Copy TextStyle info from the newTST to this file
            TextStyleId = newTST(LayoutTextStyle)
            Dim newSt As TextStyleTableRecord = TextStyleId.GetObject(OpenMode.ForWrite)

            'Set TextStyle as current TextStyle
            TextStyleId = ST(LayoutTextStyle)
            TextStyleTr = TextStyleId.GetObject(OpenMode.ForRead)
            newSt.Font = TextStyleTr.Font

            'Make the TextStyle Current
            DB.Textstyle = TextStyleTr.ObjectId
        Else
            'Make the TextStyle Current
            TextStyleId = ST(LayoutTextStyle)
            ' Here the style exists only in this drawing; it is made current and the block below
            ' clones it into the output table.
            TextStyleTr = TextStyleId.GetObject(OpenMode.ForRead)
            DB.Textstyle = TextStyleTr.ObjectId
        End If
        ' The style is copied into the output's text style table only when it lacks it and this
        ' drawing has it. Replace overwrites any same-named record there.
        If Not newTST.Has(LayoutTextStyle) AndAlso ST.Has(LayoutTextStyle) Then
            Dim sourceDB As Database = DB
            Dim mapping As Autodesk.AutoCAD.DatabaseServices.IdMapping = New IdMapping
            Dim AddedIds As ObjectIdCollection = New ObjectIdCollection
            Dim NewTextStyle As TextStyleTableRecord = New TextStyleTableRecord
            NewTextStyle.Name = LayoutTextStyle
            TextStyleId = ST(LayoutTextStyle)
            TextStyleTr = TextStyleId.GetObject(OpenMode.ForRead)
            NewTextStyle.Font = TextStyleTr.Font
            'Copy TextStyle info from this file to NewTextStyleTable
            AddedIds.Add(TextStyleTr.ObjectId)
            ' Cloning with newTST.ObjectId as owner adds the style record to the output's text
            ' style table.
            newDB.WblockCloneObjects(AddedIds, newTST.ObjectId, mapping, _
                                  DuplicateRecordCloning.Replace, False)
        End If
        ' The text is first created in this drawing inside Trans so its extents can be measured
        ' before it is cloned out.
        Dim myDBText As New DBText
        myDBText.SetDatabaseDefaults()
        myDBText.TextString = desc
        BTR.AppendEntity(myDBText)
        Trans.AddNewlyCreatedDBObject(myDBText, True)
        myDBText = Trans.GetObject(myDBText.Id, OpenMode.ForWrite)
        Dim RefPoint As New Point3d(refpt2D.X, refpt2D.Y, 0.0)
        myDBText.Height = Settings.TextHeight
        ' The rotation follows Settings.TextLocation, compared without case: VERTICAL is a quarter
        ' turn (pi/2 radians), and any unrecognised value behaves like ALIGN and uses ang.
        Select Case Settings.TextLocation.ToUpper
            Case "ALIGN" : myDBText.Rotation = ang
            Case "HORIZONTAL" : myDBText.Rotation = 0.0
            Case "VERTICAL" : myDBText.Rotation = Math.PI / 2
            Case Else : myDBText.Rotation = ang
        End Select
        ' The text starts at the origin and is then shifted so the centre of its bounding box
        ' lands on refpt2D, whatever rotation was chosen.
        myDBText.Position = New Point3d(0, 0, 0)
        myDBText.HorizontalMode = TextHorizontalMode.TextCenter
        myDBText.VerticalMode = TextVerticalMode.TextBase
        myDBText.Annotative = AnnotativeStates.False
        myDBText.Justify = AttachmentPoint.MiddleCenter

        Dim myExt As Extents3d = myDBText.GeometricExtents
        Dim minPt As Point3d = myExt.MinPoint
        Dim maxPt As Point3d = myExt.MaxPoint
        ' For example, extents (-12,-1)-(8,3) give a midpoint of (-2,1); with refpt2D (50,30) the
        ' displacement is (52,29).
        Dim newpt As New Point3d((maxPt.X + minPt.X) / 2.0, (maxPt.Y + minPt.Y) / 2.0, 0.0)
        Dim mymat As Matrix3d = _
            Matrix3d.Displacement(New Point3d(RefPoint.X - newpt.X, _
                                              RefPoint.Y - newpt.Y, 0.0) - Point3d.Origin)
        myDBText.TransformBy(mymat)

        Dim sourceDB2 As Database = DB
        Dim mapping2 As Autodesk.AutoCAD.DatabaseServices.IdMapping = New IdMapping
        Dim AddedIds2 As ObjectIdCollection = New ObjectIdCollection
        AddedIds2.Add(myDBText.ObjectId)
        ' Replace means a same-named record already in the output is overwritten by the incoming
        ' one.
        newDB.WblockCloneObjects(AddedIds2, newBTR.ObjectId, mapping2, _
                              DuplicateRecordCloning.Replace, False)
        ' Erasing the local text leaves the label only in the output database.
        myDBText.Erase()
    End Sub

    ''' <summary>
    ''' Returns results through ByRef arguments. A circle gives its diameter as the width and zero
    ''' radius. A polyline is analysed on a clone, so ent itself is not modified. HasRadii is set to
    ''' True but never cleared here.
    ''' </summary>
    Private Sub FindSmallestWidthAndRadius(ByVal ent As Entity, _
                                           ByRef SmallestWidth As Double, _
                                           ByRef SmallestRadius As Double, _
                                           ByRef HasRadii As Boolean)
        Dim pline As Polyline = Nothing
        Dim closed As Boolean = False
        Dim Diameter As Double
        ' The type name is matched in upper case, so only Circle and the lightweight Polyline
        ' class are handled.
        Select Case ent.GetType.Name.ToUpper
            Case "CIRCLE"
                closed = True
                Diameter = CType(ent, Circle).Radius * 2
                HasRadii = True
            Case "POLYLINE"
                closed = False
                ' The clone is forced closed so the medial-axis steps see a bounded shape.
                pline = ent.Clone
                If Not pline.Closed Then pline.Closed = True
        End Select

        If closed Then
            SmallestRadius = 0
            SmallestWidth = Diameter
            Exit Sub
        End If

        'Check if the polyline lies on the XY plane
        Dim myNormal As Vector3d = pline.Normal
        ' A normal pointing down -Z is reset to +Z. Each vertex keeps its X,Y and each bulge is
        ' negated, because viewing from the other side flips each arc's turning direction.
        ' Collection is 1-based, hence the j + 1 reads.
        If myNormal.Z < 0.0 Then
            'Plane lies upside-down on the XY plane, need to fix it
            If myNormal.Z < 0.0 Then
                'Plane lies upside-down on the XY plane
                'For example: PointAtVertex is (0,0), elev = -2 and the Normal = (0,0,-1)
                'We want to obtain:
                ' PointAtVertex is (0,0), elev = 0 and the Normal = (0,0,1)
                Dim myPoints As New Collection
                Dim myBulges As New Collection
                Dim j, i As Integer
                Dim myPt As Point3d
                Dim myBulge As Double
                With pline
                    For i = 0 To pline.NumberOfVertices - 1
                        myPt = pline.GetPoint3dAt(i)
                        myPoints.Add(myPt)
                        myBulge = pline.GetBulgeAt(i)
                        myBulges.Add(myBulge)
                    Next
                    .Normal = New Vector3d(0, 0, 1)
                    For j = 0 To .NumberOfVertices - 1
                        myPt = myPoints(j + 1)
                        Dim Pt2D As Point2d = New Point2d(myPt.X, myPt.Y)
                        .SetPointAt(j, Pt2D)
                        'reverse bulges during mirroring
                        myBulge = myBulges(j + 1)
                        .SetBulgeAt(j, -myBulge)
                    Next
                End With
            End If
            ' After flipping, thickness is made negative and the elevation is dropped to zero so
            ' the shape lies on the XY plane.
            pline.Thickness = -Math.Abs(pline.Thickness)
            pline.Elevation = 0.0
        Else
            pline.Elevation = 0.0
        End If

        'Establish polyline's pts and vertices for MA processing
        Dim pts As New Point3dCollection
        Dim bulges As New DoubleCollection
        ' Any nonzero bulge marks the shape as having arcs. For a closed shape, the first point is
        ' repeated with bulge 0 so PlineDirection sees the closing segment.
        For j As Integer = 0 To pline.NumberOfVertices - 1
            pts.Add(pline.GetPoint3dAt(j))
            bulges.Add(pline.GetBulgeAt(j))
            If Math.Abs(pline.GetBulgeAt(j)) > 0.0 Then HasRadii = True
        Next
        If pline.Closed Then pts.Add(pline.GetPoint3dAt(0)) : bulges.Add(0.0)
        Dim pldir As Double = PlineDirection(pts, bulges)
        ' A positive direction value reverses the curve and negates pldir, so every polyline
        ' reaches the medial-axis code with the same orientation.
        If pldir > 0.0 Then pline.ReverseCurve() : pldir = -pldir
        ' A last vertex within 0.001*Units of the first duplicates the closure and is removed.
        If pline.Closed And _
                pline.GetPoint3dAt(0).DistanceTo(pline.GetPoint3dAt(pline.NumberOfVertices - 1)) < 0.001 * Units Then
            pline.RemoveVertexAt(pline.NumberOfVertices - 1) 'remove dup ending pt
        End If
        Dim MA As New MedialAxisTransform
        Dim radius1, radius2 As Double
        Dim MAResolution As Integer = 4

        ' radius1 comes from the ray-cast circle. DevelopMA is given twice that value, and radius2
        ' comes from the inscribed-circle search seeded with radius1.
        radius1 = MA.MinimallyRayCastCircle(pline, pldir, MAResolution, BTR, Trans)

        MA.DevelopMA(pline, radius1 * 2.0, BTR, Trans)
        radius2 = MA.MinimallyInscribedCircle(BTR, Trans, radius1, Units)

        ' For example, with Units=1, radius1=0.005 and radius2=1.5, radius1 drops to 0 and the
        ' width is 3.0. For a shape without arcs, radius1=2 and radius2=3 zero radius2, so the
        ' width becomes 4 and the radius 0.
        If Not HasRadii And radius1 < radius2 Then radius2 = 0.0
        If radius1 < 0.01 * Units Then radius1 = 0.0
        If radius2 < 0.01 * Units Then radius2 = 0.0
        radius2 *= 2.0
        If radius1 > 0.0 And radius2 = 0.0 Then
            radius2 = radius1 * 2.0
            radius1 = 0.0
        End If
        SmallestRadius = radius1
        SmallestWidth = radius2 'diameter of PMC

    End Sub

End Class
