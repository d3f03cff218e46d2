Imports scwUNDAlib
Imports System.Collections.ObjectModel
Imports CabinetRecognition.BOM
Imports CabinetRecognition.Ops

Partial Public Class CabRec

  ''' <summary>
  ''' Copies a given poly to the new database and layer
  ''' </summary>
  ''' <param name="pline">The polyline to eat</param>
  ''' <param name="newDB">The new database to copy to</param>
  ''' <param name="newBTR">The new blocktablerecord for the new database</param>
  ''' <param name="newLT">The new layertable for the new database</param>
  ''' <remarks></remarks>
  Private Sub OffsetPlineforExtendedShape(ByVal pline As Autodesk.AutoCAD.DatabaseServices.Polyline, ByVal newDB As Autodesk.AutoCAD.DatabaseServices.Database,
                                          ByVal newBTR As Autodesk.AutoCAD.DatabaseServices.BlockTableRecord, ByVal newLT As Autodesk.AutoCAD.DatabaseServices.LayerTable)
    Dim ptlist As New Autodesk.AutoCAD.Geometry.Point3dCollection
    Dim blglist As New Autodesk.AutoCAD.Geometry.DoubleCollection
    ' The bulges are kept with the points so that arc segments count toward the direction.
    For i As Integer = 0 To pline.NumberOfVertices - 1
      ptlist.Add(pline.GetPoint3dAt(i))
      blglist.Add(pline.GetBulgeAt(i))
    Next
    ' The offset side of GetOffsetCurves follows the curve direction, so the outline is reversed
    ' first to make the same ExtendedNestOffset always grow it the same way. This also changes the
    ' source polyline itself.
    If SupportFunctions.PlineDirection(ptlist, blglist) < 0.0 Then
      pline.ReverseCurve()
    End If
    Dim tempPline As Autodesk.AutoCAD.DatabaseServices.Polyline
    ' Only the first curve the offset returns is used.
    tempPline = pline.GetOffsetCurves(Settings.ExtendedNestOffset)(0)
    'make sure the Extended nest layer is in the new database
    If Not newLT.Has(Settings.ExtendedNestLayer) Then
      Dim idMap As New Autodesk.AutoCAD.DatabaseServices.IdMapping
      Dim idCol As New Autodesk.AutoCAD.DatabaseServices.ObjectIdCollection
      Dim layrec As Autodesk.AutoCAD.DatabaseServices.LayerTableRecord = LT.Item(Settings.ExtendedNestLayer).GetObject(Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead)
      idCol.Add(layrec.ObjectId)
      ' The layer record is cloned with Replace so the copied polyline keeps its layer in the new
      ' database. The layer must exist in the current drawing's layer table.
      newDB.WblockCloneObjects(idCol, newLT.ObjectId, idMap,
                               Autodesk.AutoCAD.DatabaseServices.DuplicateRecordCloning.Replace, False)
    End If
    tempPline.Layer = Settings.ExtendedNestLayer
    ' WblockCloneObjects needs a database-resident ObjectId, so the offset curve is added to the
    ' current drawing before cloning and erased again after the copy.
    BTR.AppendEntity(tempPline)
    Trans.AddNewlyCreatedDBObject(tempPline, True)
    Dim idMapping As New Autodesk.AutoCAD.DatabaseServices.IdMapping
    Dim idColl As New Autodesk.AutoCAD.DatabaseServices.ObjectIdCollection
    idColl.Add(tempPline.ObjectId)
    newDB.WblockCloneObjects(idColl, newBTR.ObjectId, idMapping, Autodesk.AutoCAD.DatabaseServices.DuplicateRecordCloning.Replace, False)
    tempPline.Erase() 'we are eating out Acad's memory!
  End Sub
  Private Sub MapUserLayerNamesAndColors(ByRef newDB As Autodesk.AutoCAD.DatabaseServices.Database, ByRef newTrans As Autodesk.AutoCAD.DatabaseServices.Transaction,
                                           ByRef newBTR As Autodesk.AutoCAD.DatabaseServices.BlockTableRecord, ByRef newLT As Autodesk.AutoCAD.DatabaseServices.LayerTable, ByVal ThruHoleDepth As Double)
    Dim newLayerRec As Autodesk.AutoCAD.DatabaseServices.LayerTableRecord
    Dim LayerNames As New Collection
    Dim entlayer As String
    Dim entcolor As Integer
    Dim LayerCode As Integer
    Dim breaker As Boolean
    Dim NameAndColorStruc As CabRecFuncs.LayerNameAndColorStruc
    Dim dL As Integer
    Dim LayerWOperText As String
    Dim newDBtransmgr As Autodesk.AutoCAD.DatabaseServices.TransactionManager = newDB.TransactionManager
    Dim newBtrobjEnum As Autodesk.AutoCAD.DatabaseServices.BlockTableRecordEnumerator
    Dim newLTobjEnum As Autodesk.AutoCAD.DatabaseServices.SymbolTableEnumerator
    newBtrobjEnum = newBTR.GetEnumerator
    newBtrobjEnum.Reset()
    newLTobjEnum = newLT.GetEnumerator
    Dim brc As Autodesk.AutoCAD.DatabaseServices.Entity
    Dim myNewlayers As New ObjectIdCollection
    Dim tempLayerCollection As New List(Of Autodesk.AutoCAD.DatabaseServices.LayerTableRecord)
    Do While newBtrobjEnum.MoveNext
      ' GetObject uses the top transaction of the new database, so one must be open there.
      brc = newBtrobjEnum.Current.GetObject(Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite)
      'set layer and color for this entity
      entlayer = brc.Layer
      entcolor = brc.ColorIndex
      ' The layer enumerator is reset so every entity is checked against all layers.
      newLTobjEnum.Reset()
      Do While newLTobjEnum.MoveNext
        newLayerRec = newLTobjEnum.Current.GetObject(Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite)
        ' The Collection is keyed by the upper-cased name, so each layer is added to myNewlayers
        ' only once, however many entities revisit it.
        If Not LayerNames.Contains(newLayerRec.Name.ToUpper) Then
          myNewlayers.Add(newLayerRec.ObjectId)
          LayerNames.Add(newLayerRec.Name, newLayerRec.Name.ToUpper)
        End If
        If entlayer.ToUpper = newLayerRec.Name.ToUpper Then
          'we have a match, so now change layer name if it it's parent is in the list of layers to change, and then change the color
          'parent layer name
          If Settings.LayerNamesAndColorsCol IsNot Nothing Then
            For dL = 1 To Settings.LayerNamesAndColorsCol.Count
              NameAndColorStruc = Settings.LayerNamesAndColorsCol.Item(dL)
              ' The match is on the name prefix, and the first matching entry wins, so the order
              ' of LayerNamesAndColorsCol matters. That collection is 1-based.
              If entlayer.ToUpper.StartsWith(NameAndColorStruc.SCIM_LayerName.ToUpper) Then
                'we have a match so make the change
                LayerWOperText = entlayer
                If Settings.ThermwoodLayers Then
                  Dim newlayer As Boolean = ConvertLayersforThermwood(LayerWOperText, NameAndColorStruc.USER_LayerName.ToUpper)
                  If newlayer Then
                    If Not newLT.Has(LayerWOperText) Then
                      newLayerRec.Name = LayerWOperText
                    Else
                      Try
                        ' A record cannot take a name that already exists in the table, so it is
                        ' queued here and erased after the scan instead of being renamed.
                        tempLayerCollection.Add(newLayerRec)
                      Catch ex As Autodesk.AutoCAD.Runtime.Exception
                        'ignore errors for now, to be honest we should never error...
                      End Try
                    End If
                  Else
                    'do not change layer name as the ThermwoodLayer helper encountered an error and told us as such.
                  End If
                Else
                  'just change the layer name to the new parent codes
                  newLayerRec.Name = LayerWOperText
                End If
                'entity layer now is on the extension side named correctly
                'change the extension part to user's name by cases.
                If Not LayerWOperText.ToUpper.StartsWith(NameAndColorStruc.USER_LayerName.ToUpper) Then
                  ' Replace works on the upper-cased name and swaps every occurrence, so only the
                  ' user part keeps its casing, e.g. "panel_top" with SCIM "PANEL" and user "Side"
                  ' gives "Side_TOP".
                  LayerWOperText = LayerWOperText.ToUpper.Replace(NameAndColorStruc.SCIM_LayerName.ToUpper, NameAndColorStruc.USER_LayerName)
                Else
                  'we may have a problem, but it may just be due to resubstituted layer codes in the parent layer during Thermwood Operation,
                  'if they are user's preferred names already we are ok we don't have anything to do
                  If LayerWOperText.ToUpper = NameAndColorStruc.USER_LayerName.ToUpper Then
                    LayerWOperText = NameAndColorStruc.USER_LayerName
                  Else
                    'we have a problem, this is not what the user wants, but we should be adding a new color and layer to this extended part...
                  End If
                End If
                newLayerRec.Name = LayerWOperText
                'change color if necessary
                'keep 7 as a signal for unassigned.
                If newLayerRec.Color.ColorIndex = 7 Then
                  ' Colour 7 marks a layer as unassigned, so only those layers get the user colour
                  ' and set colours are kept.
                  newLayerRec.Color = Autodesk.AutoCAD.Colors.Color.FromColorIndex(Autodesk.AutoCAD.Colors.ColorMethod.ByAci, CShort(NameAndColorStruc.USER_ColorIndex))
                End If
                'changing the layer name and color is done, so we can now set the color for this entity
                brc.Layer = LayerWOperText
                ' Index 256 is ByLayer, so the entity shows the colour of the renamed layer.
                If Not brc.Color.ColorMethod = Autodesk.AutoCAD.Colors.ColorMethod.ByLayer Then
                  brc.Color = Autodesk.AutoCAD.Colors.Color.FromColorIndex(Autodesk.AutoCAD.Colors.ColorMethod.ByLayer, 256)
                End If
                'done with this entity's layer and color
                breaker = True
                Exit For
              End If
            Next
          End If
        End If
        ' Stops the layer scan after the first match and resets the flag for the next entity.
        If breaker Then
          breaker = False
          Exit Do
        Else
          ' Entities with no mapped layer are still set to ByLayer.
          If Not brc.Color.ColorMethod = Autodesk.AutoCAD.Colors.ColorMethod.ByLayer Then
            brc.Color = Autodesk.AutoCAD.Colors.Color.FromColorIndex(Autodesk.AutoCAD.Colors.ColorMethod.ByLayer, 256)
          End If
        End If
      Loop
    Loop
    newLTobjEnum.Dispose()
    newBtrobjEnum.Dispose()
    'purge all unused layers
    newDB.Purge(myNewlayers)
    For Each purgeId As Autodesk.AutoCAD.DatabaseServices.ObjectId In myNewlayers
      purgeId.GetObject(Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite).Erase(True)
    Next

    If Settings.ThermwoodLayers Then
      ' Only the Thermwood branch fills tempLayerCollection, so the erase runs only then.
      Dim layerTrans = newDBtransmgr.StartTransaction
      For Each LayerItem As Autodesk.AutoCAD.DatabaseServices.LayerTableRecord In tempLayerCollection
        If Not LayerItem.IsErased Then LayerItem.Erase(True)
      Next
      layerTrans.Commit()
      layerTrans.Dispose()
    End If
  End Sub

  ''' <summary>Takes a Blocktable record of a new cabinet and a matrix3d used to move the block to 0,0.
  ''' Goes through every entity in the Blocktablerecord object and transforms the entity by <paramref name="ShiftToZeroMat"/></summary>
  ''' <param name="newDB"></param>
  ''' <param name="newTrans"></param>
  ''' <param name="newBTR"></param>
  ''' <param name="ShiftToZeroMat"></param>
  ''' <remarks></remarks>
  Private Sub ShiftNewDBObjects(ByRef newDB As Autodesk.AutoCAD.DatabaseServices.Database, ByRef newTrans As Autodesk.AutoCAD.DatabaseServices.Transaction,
                                ByRef newBTR As Autodesk.AutoCAD.DatabaseServices.BlockTableRecord,
                                ByVal ShiftToZeroMat As Autodesk.AutoCAD.Geometry.Matrix3d)
    Dim brc As Autodesk.AutoCAD.DatabaseServices.Entity
    Dim btrobjenum As Autodesk.AutoCAD.DatabaseServices.BlockTableRecordEnumerator = newBTR.GetEnumerator
    btrobjenum.Reset()
    Do While btrobjenum.MoveNext
      ' Every entity is moved by the same matrix, e.g. a displacement of (-100,-50,0) brings a
      ' corner at (100,50) to 0,0. A transaction must be open on newDB.
      brc = btrobjenum.Current.GetObject(Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite)
      brc.TransformBy(ShiftToZeroMat)

    Loop
    btrobjenum.Dispose()
  End Sub

End Class
