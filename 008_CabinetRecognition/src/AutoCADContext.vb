' Wraps the open drawing, its database, its editor and one active transaction, so geometry code
' can put new entities into model space with a single call. Each Add method opens model space for
' write through Transaction, appends the entity and registers it with that transaction. The caller
' must therefore start Transaction first and commit it for the entities to persist. AddEntity and
' AddDebugEntity also create the target layer the first time it is needed.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Colors
Imports System.Drawing.Color
Imports Autodesk.AutoCAD.EditorInput
Public Class AutoCADContext
    Public Property Features As Collection
    Public Property Document As Autodesk.AutoCAD.ApplicationServices.Document
    Public Property Database As Autodesk.AutoCAD.DatabaseServices.Database
    Public Property Editor As Autodesk.AutoCAD.EditorInput.Editor
    ''' <summary>
    ''' Must be a transaction already started on Database; none of the Add methods starts, commits
    ''' or disposes it.
    ''' </summary>
    Public Property Transaction As Autodesk.AutoCAD.DatabaseServices.Transaction
    Public Property Units As Double

    Public Function AddToModelSpace(ByVal ent As Entity) As ObjectId

        Dim ms As BlockTableRecord

        Dim RetVal As ObjectId

        ' The entity keeps whatever layer and properties it already has, because no database
        ' defaults are applied here, unlike the other two methods.
        ms = Me.Transaction.GetObject(SymbolUtilityServices.GetBlockModelSpaceId(Me.Database), OpenMode.ForWrite)

        RetVal = ms.AppendEntity(ent)

        Me.Transaction.AddNewlyCreatedDBObject(ent, True)

        AddToModelSpace = RetVal


    End Function
    Public Function AddEntity(ByVal ent As Entity, ByVal layerName As String, Optional ByVal PreDef As Boolean = False) As ObjectId

        Dim ms As BlockTableRecord
        Dim lyr As LayerTable
        Dim RetVal As ObjectId

        ms = Me.Transaction.GetObject(SymbolUtilityServices.GetBlockModelSpaceId(Me.Database), OpenMode.ForWrite)
        ' With PreDef True the layer lookup is skipped, so layerName must already exist in the
        ' layer table.
        If Not PreDef Then
            lyr = Me.Transaction.GetObject(Me.Database.LayerTableId, OpenMode.ForWrite)
            If Not lyr.Has(layerName) Then
                lyr.UpgradeOpen()
                Dim ltr As LayerTableRecord
                ltr = New LayerTableRecord
                ltr.Name = layerName
                lyr.Add(ltr)
                Me.Transaction.AddNewlyCreatedDBObject(ltr, True)
            End If
        End If

        ' Defaults must come first, because SetDatabaseDefaults resets the layer to the current
        ' one; assigning Layer afterwards overrides that.
        ent.SetDatabaseDefaults(Me.Database)
        ent.Layer = layerName

        RetVal = ms.AppendEntity(ent)

        Me.Transaction.AddNewlyCreatedDBObject(ent, True)

        AddEntity = RetVal


    End Function
    Public Function AddDebugEntity(ByVal ent As Entity, ByVal colorIndex As Integer) As ObjectId

        Dim ms As BlockTableRecord
        Dim lyr As LayerTable
        Dim RetVal As ObjectId
        Dim layerName As String

        ms = Me.Transaction.GetObject(SymbolUtilityServices.GetBlockModelSpaceId(Me.Database), OpenMode.ForWrite)
        ' The layer name comes from the color index, e.g. colorIndex 3 gives "$DA-3"; each index
        ' gets one layer, which is colored once at creation and reused afterwards.
        layerName = String.Format("$DA-{0}", colorIndex)
        lyr = Me.Transaction.GetObject(Me.Database.LayerTableId, OpenMode.ForWrite)
        If Not lyr.Has(layerName) Then
            lyr.UpgradeOpen()
            Dim ltr As LayerTableRecord
            ltr = New LayerTableRecord
            ltr.Name = layerName
            ' CShort throws OverflowException for an index outside the Short range.
            ltr.Color = Autodesk.AutoCAD.Colors.Color.FromColorIndex(ColorMethod.ByAci, CShort(colorIndex))
            lyr.Add(ltr)
            Me.Transaction.AddNewlyCreatedDBObject(ltr, True)
        End If


        ent.SetDatabaseDefaults(Me.Database)
        ent.Layer = layerName

        RetVal = ms.AppendEntity(ent)

        Me.Transaction.AddNewlyCreatedDBObject(ent, True)

        AddDebugEntity = RetVal


    End Function

End Class
