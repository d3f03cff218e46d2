Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

Partial Public Class CabRec

#Region "Export"
#Region "Support Functions"
    ''' <summary>
    ''' Keeps only the part before the first underscore. A first part containing BOTTOM becomes BACK
    ''' plus the rest, so "BOTTOMPOCKET_5" gives "BACKPOCKET". REC and LINE are stripped unless the
    ''' user's layer has them. False means newlayer was left unchanged.
    ''' </summary>
    Private Function ConvertLayersforThermwood(ByRef newlayer As String, ByVal UserLayer As String) As Boolean
        'some layers can not contain the underscore symbol
        If Not newlayer.Contains("_") AndAlso Not newlayer.ToUpper.Contains("BOTTOM") Then Return False
        Dim s() As String = newlayer.Split("_")
        ' A name that starts with an underscore is rejected.
        If s(0) = "" Then Return False
        If s(0).ToUpper.Contains("BOTTOM") Then
            newlayer = "BACK" & Replace(s(0), "BOTTOM", "", 1, -1, CompareMethod.Text)
        Else
            newlayer = s(0)
        End If
        If Not UserLayer.Contains("REC") Then
            If newlayer.Contains("REC") Then
                newlayer = newlayer.Replace("REC", "")
            End If
        End If
        If Not UserLayer.Contains("LINE") Then
            If newlayer.Contains("LINE") Then
                newlayer = newlayer.Replace("LINE", "")
            End If
        End If
        Return True
    End Function
    Private Sub ConvertLayersforCutrite(ByRef ent As Entity)
        'Thru holes and cutouts must be  BLUE (layer should stat with 'PKTCUTOUT_  or Cutout_
        'through holes must show up on front and back layers

        'aperture (has a hole and no circles)
        'pocket ( single circle in layer)
        'appearture layer setup is tool_type depth tool_type and diameter (OR noo diameter is pocketbottom or pocketside)
        'thru appeture is PKTCutout_Toolnumber_depth("thru")_toolnumber_diameter (or no diameter for pockettop)
        'cutouts same thing but just cutout instead of PKTcutout (only tool number, no depth or diameter)
        Dim LayerName As String = ""
        LayerName = ent.Layer
        Dim s() As String = LayerName.Split("_")
        ' A name with a part count other than 2, 3 or 4 keeps its full layer name.
        Select Case s(0).ToUpper
            Case "PKTCUTOUT"
                Select Case s.Count
                    Case 4
                        'cutout_depth_tool4(diameter)
                        LayerName = s(0) & "_" & s(1)
                    Case 3
                        'check for aperture/thrupocket
                        Select Case s(1).ToUpper.Substring(0, 1)
                            Case "R" : LayerName = s(0) & "_" & s(1)
                            Case "W" : LayerName = s(0)
                            Case Else : LayerName = s(0) & "_" & s(1)
                        End Select

                    Case 2
                        'only tool number
                        LayerName = s(0)
                End Select
            Case "CUTOUT"
                Select Case s.Count
                    Case 4
                        'cutout_depth_tool4(diameter)
                        LayerName = s(0) & "_" & s(1)
                    Case 3
                        'check for aperture/thrupocket
                        Select Case s(1).ToUpper.Substring(0, 1)
                            Case "R" : LayerName = s(0) & "_" & s(1)
                            Case "W"
                                If ent.GetType.Name.ToUpper = "CIRCLE" Then
                                    ' A W depth on a circle is kept without its W, so
                                    ' "CUTOUT_W12_5" gives "CUTOUT_12".
                                    LayerName = s(0) & "_" & s(1).Substring(1)
                                Else
                                    LayerName = s(0)
                                End If
                            Case Else : LayerName = s(0) & "_" & s(1)
                        End Select
                    Case 2
                        'only tool number
                        LayerName = s(0)
                End Select
            Case "HOLE"
                If s.Count > 1 Then LayerName = s(0) & "_" & s(1)
            Case Else
                ' CABMATERIAL layers keep their full name.
                If Not LayerName.ToUpper.Contains("CABMATERIAL") Then LayerName = s(0)
        End Select

        'Does the layer exist
        If Not LT.Has(LayerName) Then
            'add the new layer name
            Dim NewLayer As New LayerTableRecord
            ' The shared field is reopened for write before Add. Later calls then use this
            ' write-open table.
            Me.LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForWrite)
            NewLayer.Name = LayerName
            LT.Add(NewLayer)
            Trans.AddNewlyCreatedDBObject(NewLayer, True)
        End If
        'assign the entity to the proper layer
        ent.Layer = LayerName
    End Sub
    ''' <summary>
    ''' Returns the absolute circle thickness as the bit depth, or -9999 when the layer was not
    ''' retagged with a depth.
    ''' </summary>
    Private Function ChangeHoleLayers(ByRef ent As Entity) As Double
        Dim LayerName As String = ""
        Dim CR As Circle
        Dim BitDepth As Double = -9999
        Select Case ent.GetType.Name.ToUpper
            Case "CIRCLE"
                If ent.Layer.ToUpper.Contains("_THRU") And Settings.HoleLayer <> 1 Then
                    CR = ent
                    Select Case Settings.HoleLayer
                        ' Mode 2 replaces the last name part with the depth. Mode 3 appends it.
                        ' Mode 1 leaves through holes alone.
                        Case 2
                            LayerName = ent.Layer.Substring(0, ent.Layer.LastIndexOf("_")) & "_" & FormatNumber(ConvertToMeasure(Math.Abs(CR.Thickness)), Settings.Decs)
                        Case 3
                            LayerName = ent.Layer & "_" & FormatNumber(ConvertToMeasure(Math.Abs(CR.Thickness)), Settings.Decs)
                        Case Else
                            LayerName = ent.Layer
                    End Select
                    BitDepth = Math.Abs(CR.Thickness)
                Else
                    LayerName = ent.Layer
                End If
        End Select

        'Does the layer exist
        If Not LT.Has(LayerName) Then
            'add the new layer name
            Dim NewLayer As New LayerTableRecord
            Me.LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForWrite)
            NewLayer.Name = LayerName
            LT.Add(NewLayer)
            Trans.AddNewlyCreatedDBObject(NewLayer, True)
        End If
        'assign the entity to the proper layer
        ent.Layer = LayerName
        Return BitDepth
    End Function
    Private Sub AddBendData(ByRef ent As Entity, ByRef BTR2 As BlockTableRecord, ByRef newDB As Database, ByRef newBTR As BlockTableRecord, ByRef newLT As LayerTable)
        'add bend data according to layer, if the entity is a line with bend information in extended data we need to set aside 
        Dim Line2D As Line
        Dim dir As Vector2d
        Dim dir3d As Vector3d
        Dim ext3d As Extents3d
        Dim LayerName As String = ""
        Dim newLayer As LayerTableRecord
        Dim Adesc As String = ""
        Dim BDesc As String = ""
        Dim pt As Point3d = New Point3d(0, 0, 0)
        Dim ln As New Polyline
        Dim closestPt As Point3d
        Dim rotAngle As Double
        ' 0.5 is used when the value name is missing under the key.
        Dim BDtextHeight As Double = CDbl(If(Microsoft.Win32.Registry.GetValue(
            "HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "BDTextHeight", 0.5), 0.5))
        Dim dbtext As New DBText
        Dim midPt As Point3d
        Select Case ent.GetType.Name.ToUpper
            Case "LINE"

                Line2D = ent
                If Line2D.XData IsNot Nothing Then
                For Each t As TypedValue In Line2D.XData
                    ' 12 and 11 are the lengths of the "BEND_RADIUS:" and "BEND_ANGLE:" prefixes,
                    ' so only the number is parsed.
                    If t.Value.Contains("BEND_RADIUS:") Then
                        BDesc = FormatNumber(CDbl(t.Value.ToString.Substring(12)), 3, TriState.[False], TriState.[False], TriState.[False])

                    ElseIf t.Value.Contains("BEND_ANGLE:") Then
                        ' The sign of the angle is dropped because direction comes from the layer
                        ' name. For an angle of -90 and a radius of 0.5 this gives "90" and
                        ' "0.500", and the text reads "U90R0.500" or "D90R0.500".
                        Adesc = FormatNumber(Math.Abs(CDbl(t.Value.ToString.Substring(11))), 0, TriState.[False], TriState.[False], TriState.[False])
                    End If

                Next
                End If

                ' A label is made only when both the radius and the angle were found.
                If BDesc <> "" And Adesc <> "" Then

                    Dim midX As Double = Line2D.StartPoint.X + (Line2D.EndPoint.X - Line2D.StartPoint.X) / 2
                    Dim midY As Double = Line2D.StartPoint.Y + (Line2D.EndPoint.Y - Line2D.StartPoint.Y) / 2
                    midPt = New Point3d(midX, midY, 0)

                    ' Reverse the line so it always runs away from the origin; the text direction
                    ' and its quadrant test below then depend only on the line's slope, not on how
                    ' it was drawn. This changes the source entity.
                    If pt.DistanceTo(Line2D.StartPoint) > pt.DistanceTo(Line2D.EndPoint) Then
                        Line2D.ReverseCurve()
                    End If

                    dir3d = Line2D.StartPoint.GetVectorTo(Line2D.EndPoint)


                    'if the bend data layer exists
                    '1-0 text object on proper level

                    LayerName = "Bend_Data"
                    If Not LT.Has(LayerName) Then
                        'add the new layer name
                        newLayer = New LayerTableRecord
                        newLayer.Name = LayerName
                        LT.Add(newLayer)
                        Trans.AddNewlyCreatedDBObject(newLayer, True)
                    End If

                    'create a text object
                    'size it
                    dbtext.SetDatabaseDefaults()
                    dbtext.Layer = LayerName

                    dbtext.Height = BDtextHeight
                    dbtext.TextString = ""
                    If ent.Layer.ToUpper.Contains("UP") Then
                        dbtext.TextString = "U" & Adesc & "R" & BDesc
                    ElseIf ent.Layer.ToUpper.Contains("DOWN") Then
                        dbtext.TextString = "D" & Adesc & "R" & BDesc
                        'else we dont care
                    End If
                    If dbtext.TextString <> "" Then
                        'rotate it
                        rotAngle = dir3d.AngleOnPlane(New Plane(midPt, New Vector3d(0, 0, 1)))
                        ' AngleOnPlane gives 0 to 2π. Leftward directions are turned by π so the
                        ' text reads left to right. The vector is negated to match. Exactly
                        ' horizontal or vertical lines keep the raw angle.
                        If dir3d.X > 0 And dir3d.Y > 0 Then
                            'nowhere
                        ElseIf dir3d.X < 0 And dir3d.Y > 0 Then
                            rotAngle = rotAngle + Math.PI
                            dir3d = dir3d.Negate
                        ElseIf dir3d.X < 0 And dir3d.Y < 0 Then
                            rotAngle = rotAngle - Math.PI
                            dir3d = dir3d.Negate
                        ElseIf dir3d.X > 0 And dir3d.Y < 0 Then
                            'nowhere
                        End If
                        dbtext.Rotation = rotAngle

                        dbtext.Visible = True
                        dbtext.HorizontalMode = TextHorizontalMode.TextCenter
                        dbtext.VerticalMode = TextVerticalMode.TextVerticalMid
                        dbtext.Position = New Point3d(0, 0, 0)
                        dbtext.Justify = AttachmentPoint.BaseLeft
                        ' The text is added to the drawing only for a moment, so that
                        ' GeometricExtents can be read; it is erased once it has been copied.
                        BTR.AppendEntity(dbtext)
                        Trans.AddNewlyCreatedDBObject(dbtext, True)

                        dbtext = Trans.GetObject(dbtext.Id, OpenMode.ForWrite)
                        'move it so that the center is at the midpoint of the line edge offset by 1/2 of the width of the text
                        ' if rotated, then offset distance is calculated for the new rotation
                        ext3d = dbtext.GeometricExtents
                        Dim minPt As Point3d = ext3d.MinPoint
                        Dim maxPt As Point3d = ext3d.MaxPoint
                        ' Scale to a unit vector, then to a 100-unit polyline from the origin,
                        ' which stands in for the bend line placed at the text's location.
                        dir = New Vector2d(dir3d.X, dir3d.Y)
                        dir = dir.MultiplyBy(1 / dir.Length)
                        dir = dir.MultiplyBy(100)
                        ln.AddVertexAt(0, New Point2d(0, 0), 0, 0, 0)
                        ln.AddVertexAt(1, New Point2d(dir.X, dir.Y), 0, 0, 0)
                        Dim textCenter As New Point3d((maxPt.X + minPt.X) / 2, (maxPt.Y + minPt.Y) / 2, 0)
                        closestPt = ln.GetClosestPointTo(textCenter, False)
                        ' The text was placed around the origin, so its center lies off a line
                        ' through the origin that is parallel to the bend. This takes half of that
                        ' offset.
                        Dim dist As Double = (closestPt.DistanceTo(textCenter)) / 2
                        dir3d = textCenter.GetVectorTo(closestPt)
                        dir3d = dir3d.MultiplyBy(dist / dir3d.Length)
                        ' This is the point halfway between the parallel line and the text center.
                        textCenter = New Point3d(closestPt.X + dir3d.X, closestPt.Y + dir3d.Y, 0)
                        ' Move the text so the point found above lands on the bend line's
                        ' midpoint, which leaves the text beside the line rather than on top of
                        ' it.
                        Dim mat As Matrix3d = Matrix3d.Displacement(New Point3d(midPt.X - textCenter.X, midPt.Y - textCenter.Y, 0) - Point3d.Origin)
                        dbtext.TransformBy(mat)

                        'add the layer to the door block (newDB)
                        If Not newLT.Has(LayerName) Then
                            Dim idmap2 As New IdMapping
                            Dim ids2 As New ObjectIdCollection
                            newLayer = LT(LayerName).GetObject(OpenMode.ForRead)
                            ids2.Add(newLayer.ObjectId)
                            newDB.WblockCloneObjects(ids2, newLT.ObjectId, idmap2,
                                DuplicateRecordCloning.Replace, False)
                        End If
                        'add the text object to the door block (newDB)
                        Dim idmap1 As New IdMapping
                        Dim ids1 As New ObjectIdCollection
                        ids1.Add(dbtext.ObjectId)
                        newDB.WblockCloneObjects(ids1, newBTR.ObjectId, idmap1,
                                DuplicateRecordCloning.Replace, False)

                        'erase the temp text object
                        dbtext.Erase()
                    End If
                End If
        End Select
        ln.Dispose()
        If dbtext.ObjectId.IsNull Then dbtext.Dispose()
    End Sub
#End Region
#End Region
End Class
