Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
''' <summary>
''' Wraps one open transaction. Every method reads and writes through Transaction, so
''' Database and Transaction must be set first, and nothing here commits.
''' </summary>
Public Class AutoCADContext
Public Property Features As Microsoft.VisualBasic.Collection
Public Property Document As Document
Public Property Database As Database
Public Property Editor As Editor
Public Property Transaction As Transaction
Public Property Units As Double
''' <summary>
''' Appends to model space without a layer or XData, and without recording the entity in
''' Features.
''' </summary>
Public Function AddToModelSpace(ent As Entity) As ObjectId
    Dim acBlkTbl As BlockTable = Transaction.GetObject(Database.BlockTableId, OpenMode.ForRead)
    Dim acBlkTblRec As BlockTableRecord = Transaction.GetObject(acBlkTbl(BlockTableRecord.ModelSpace),
                                                                    OpenMode.ForWrite)
    Dim id As ObjectId = acBlkTblRec.AppendEntity(ent)
    ' Registers the new entity with the transaction so it is committed or discarded along
    ' with it.
    Transaction.AddNewlyCreatedDBObject(ent, True)
    Return id
End Function
' Add layer to the layer table if it does not exist
Private Sub AddLayerToLayerTable(layername As String)
    Dim acLyrTbl As LayerTable = Transaction.GetObject(Database.LayerTableId, OpenMode.ForRead)
    If Not acLyrTbl.Has(layername) Then
        ' The table stays open for read unless a layer has to be created.
        acLyrTbl.UpgradeOpen() 'Upgrade the Open
        Dim acLyrTblRec As New LayerTableRecord()
        acLyrTblRec.Name = layername       ' Set the layer name
        acLyrTbl.Add(acLyrTblRec)   ' Add the new layer to the layer table
        Transaction.AddNewlyCreatedDBObject(acLyrTblRec, True)       ' Add to the transaction
    End If
End Sub
''' <summary>
''' A null or empty layerName leaves the entity's layer as it was. Only this method records
''' entities in Features, which must not be Nothing.
''' </summary>
Public Function AddEntity(ent As Entity, layerName As String, Optional PreDef As Boolean = False) As ObjectId

    ' The layer record is created before the assignment so the name refers to an existing
    ' layer.
    If Not String.IsNullOrEmpty(layerName) Then
        ' Check if the layer exists, if not, add it to the layer table
        AddLayerToLayerTable(layerName)
        ent.Layer = layerName
    End If
    If PreDef Then
        AddXDataToEntity(ent)
    End If
    Dim acBlkTbl As BlockTable = Transaction.GetObject(Database.BlockTableId, OpenMode.ForRead)
    Dim acBlkTblRec As BlockTableRecord = Transaction.GetObject(acBlkTbl(BlockTableRecord.ModelSpace),
                                                                    OpenMode.ForWrite)
    Dim id As ObjectId = acBlkTblRec.AppendEntity(ent)
    Transaction.AddNewlyCreatedDBObject(ent, True)
    Features.Add(ent)
    Return id
End Function
Public Function AddDebugEntity(ent As Entity, colorIndex As Integer) As ObjectId
    ' For an Integer, Nothing is 0, so passing 0 keeps the entity's current color.
    If colorIndex <> Nothing Then ent.ColorIndex = colorIndex
    Dim acBlkTbl As BlockTable = Transaction.GetObject(Database.BlockTableId, OpenMode.ForRead)
    Dim acBlkTblRec As BlockTableRecord = Transaction.GetObject(acBlkTbl(BlockTableRecord.ModelSpace),
                                                                    OpenMode.ForWrite)
    Dim id As ObjectId = acBlkTblRec.AppendEntity(ent)
    Transaction.AddNewlyCreatedDBObject(ent, True)
    Return id
End Function
''' <summary>
''' Registers the application name before attaching XData, because XData under an
''' unregistered name is rejected.
''' </summary>
Private Sub AddXDataToEntity(ent As Entity)

    Dim appName As String = "ZALRELIO_PREDEF"  ' Application name (must be registered)
    ' Group code 1001 opens the XData block and must carry the registered application
    ' name, ahead of the 1000 string.
    Dim xdataCode As Integer = 1001
    Dim xdataStringCode As Integer = 1000  ' Code for the actual value
    ' Get the RegApp Table
    Dim regAppTable As RegAppTable = Transaction.GetObject(Database.RegAppTableId, OpenMode.ForRead)
    ' Check if RegApp exists, otherwise add it
    If Not regAppTable.Has(appName) Then
        regAppTable.UpgradeOpen()
        Dim regAppRecord As New RegAppTableRecord()
        regAppRecord.Name = appName
        regAppTable.Add(regAppRecord)
        Transaction.AddNewlyCreatedDBObject(regAppRecord, True)
    End If

    ' Create and attach XData
    Dim xData As New ResultBuffer(New TypedValue(xdataCode, appName),
                                     New TypedValue(xdataStringCode, "PD"))

    ent.XData = xData  ' Attach the XData to the entity
    xData.Dispose()
End Sub

End Class
