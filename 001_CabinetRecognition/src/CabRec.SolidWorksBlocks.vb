Imports System.IO
Imports rcNetLock.cNetLock
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports System.Security.Cryptography
Imports System.Reflection

Imports System.ServiceModel

Partial Public Class CabRec

#Region "Class Declarations"


#Region "Properties"

#End Region


#End Region


#Region "Methods"
#Region "Private Methods"


#Region "SolidWorks Procedures"

    'DESCRIPTION: Explodes the blocks of a SolidWorks assembly file and tags each resulting solid with the name of its source block
    'ARGUMENTS:   None
    'RETURNS:     True if the units of a block were converted
    Public Function SolidWorksExplodeBlocks() As Boolean

        Dim i As Integer

        Dim id As ObjectId
        Dim ent As Entity
        Dim blkref As BlockReference
        Dim boid As ObjectId
        Dim explodedItems As DBObjectCollection
        Dim loopTrans As Transaction
        Dim blocktr As BlockTableRecord
        Dim sol As Autodesk.AutoCAD.DatabaseServices.Solid3d
        Dim name As String
        Dim it As New Integer
        Dim ln As String

        Dim stillwork As Boolean = True

        Dim UnitsConverted As Boolean = False

        ' The database, document and editor are cached on the first call. Later calls keep using
        ' them even if another drawing becomes active.
        If DB Is Nothing Then
            DB = HostApplicationServices.WorkingDatabase
            DWG = Core.Application.DocumentManager.GetDocument(DB)
            ED = DWG.Editor
        End If

        Dim acTypValAr(1) As Autodesk.AutoCAD.DatabaseServices.TypedValue
        acTypValAr.SetValue(New Autodesk.AutoCAD.DatabaseServices.TypedValue(DxfCode.Start, "INSERT"), 0)
        ' Group code 67 set to 0 limits the selection to model space entities, so block references
        ' in paper space layouts are never exploded.
        acTypValAr.SetValue(New Autodesk.AutoCAD.DatabaseServices.TypedValue(67, 0), 1)

        Dim acSelFtr As Autodesk.AutoCAD.EditorInput.SelectionFilter = New Autodesk.AutoCAD.EditorInput.SelectionFilter(acTypValAr)

        'First, add the RegApp to the document database
        Dim regAppTbl As RegAppTable
        Dim regAppTblRcd As RegAppTableRecord

        Dim acRegAppName As String = "CREC_NAME"

        ' XData can only be attached under a registered application name. The name is therefore
        ' committed before any solid is tagged.
        Trans = DB.TransactionManager.StartTransaction()

        regAppTbl = Trans.GetObject(DB.RegAppTableId, OpenMode.ForRead)
        If Not regAppTbl.Has(acRegAppName) Then
            regAppTbl.UpgradeOpen()
            regAppTblRcd = New RegAppTableRecord()
            regAppTblRcd.Name = acRegAppName
            regAppTbl.Add(regAppTblRcd)
            Trans.AddNewlyCreatedDBObject(regAppTblRcd, True)
        End If
        Trans.Commit()
        Trans.Dispose()

        'Now create new XData using the previously added RegApp and modify the selected
        ' entities by adding the XData

        Dim xdata As ResultBuffer

        Dim explodedItem As DBObject

        ' 1001 is the XData group code for the application name and 1000 is the code for a string
        ' value.
        Dim appNameCode As Integer = 1001
        Dim stringCode As Integer = 1000

        'select all the objects on the screen
        PSR = ED.SelectAll(acSelFtr)

        ' Exploding a block can expose nested block references, so the drawing is selected again
        ' after each pass. The loop ends on the first pass that explodes nothing. Skipped blocks
        ' (locked layer, xref, "*" name) never set stillwork, so reselecting them cannot loop
        ' forever.
        Do While Not IsNothing(PSR.Value) And stillwork = True

            'test to see if we need to cycle through one more
            stillwork = False

            Dim obIDs() As ObjectId = PSR.Value.GetObjectIds()

            For i = 0 To UBound(obIDs)

                loopTrans = DB.TransactionManager.StartTransaction

                Using acTrans As Transaction = loopTrans

                    'Pick the next thing on the screen
                    id = obIDs(i)
                    ent = loopTrans.GetObject(id, OpenMode.ForRead)

                    'Test layer to see if it is locked, if locked find next thing
                    ln = ent.Layer
                    LT = loopTrans.GetObject(DB.LayerTableId, OpenMode.ForRead)
                    Dim ltr As LayerTableRecord = LT(ln).GetObject(OpenMode.ForRead)

                    If Not ltr.IsLocked = True Then

                        ' The entity is reopened for write because TransformBy and Erase need it
                        ' writable.
                        ent = loopTrans.GetObject(id, OpenMode.ForWrite)

                        'what is the type of thing
                        Select Case ent.GetType().Name.ToUpper

                            Case "BLOCKREFERENCE"

                                'Create a variable Block reference and test to see if it is from an external reference
                                blkref = ent
                                boid = blkref.BlockTableRecord
                                blocktr = loopTrans.GetObject(boid, OpenMode.ForRead)

                                'test the units on all blocks until the units of one of the blocks in meters has been converted
                                If blocktr.Units = UnitsValue.Meters And UnitsConverted = False Then

                                    'now scale them to the units of the drawing

                                    Dim vFactor As Integer = Core.Application.GetSystemVariable("INSUNITS")

                                    If vFactor = 1 Then
                                        ' Scaling is about the origin, so the insertion point
                                        ' moves too. For example, a block at (1,0,0) with a 2 m
                                        ' edge ends up at (39.3701,0,0) with an edge of 78.7402.
                                        blkref.TransformBy(Matrix3d.Scaling(39.3701, New Point3d(0, 0, 0)))
                                    ElseIf vFactor = 4 Then
                                        blkref.TransformBy(Matrix3d.Scaling(1000, New Point3d(0, 0, 0)))
                                    End If

                                    'the work of changing the units of the block is done

                                    UnitsConverted = True

                                End If

                                'try to erase blocks if they are not an external reference or explicitly named with the asterix *
                                If blocktr.IsFromExternalReference = False Then

                                    name = blkref.Name

                                    ' Names starting with "*" are anonymous blocks. They stay in
                                    ' the drawing and are not exploded.
                                    If name.StartsWith("*") = False Then

                                        'try to explode the block into items
                                        Try
                                            'collect items from explode
                                            explodedItems = New DBObjectCollection()
                                            ' Explode returns new entities that are not in the
                                            ' database. They must be appended to a space below, or
                                            ' the block's contents are lost when it is erased.
                                            ent.Explode(explodedItems)

                                            ' A successful explode forces another pass so that any
                                            ' block references inside are processed.
                                            stillwork = True
                                            'erase the block
                                            ent.Erase()

                                            'reopen modelspace
                                            blocktr = loopTrans.GetObject(blkref.OwnerId, OpenMode.ForWrite)

                                            'for each item in block append to model space
                                            it = 0

                                            'remember whether there were multiple solidworks blocks being processed to be used for a process to determine if the solidworks file has a single part in an assembly
                                            For Each explodedItem In explodedItems

                                                ent = explodedItem
                                                blocktr.AppendEntity(ent)
                                                loopTrans.AddNewlyCreatedDBObject(ent, True)

                                                'If we are dealing with a solid3d object then 
                                                'add a part name to this object in xdata.
                                                If ent.GetType().Name.ToUpper = "SOLID3D" Then

                                                    'To remember the part name from the solidworks unit block now that the unit block has been discarded,
                                                    '  append the part name to the object using xdata

                                                    'Treat the entity as a Solid3d
                                                    ent.UpgradeOpen()
                                                    sol = ent

                                                    'append xdata to the solid holding the name of the original block
                                                    xdata = New ResultBuffer(New Autodesk.AutoCAD.DatabaseServices.TypedValue(appNameCode, acRegAppName),
                                                                             New Autodesk.AutoCAD.DatabaseServices.TypedValue(stringCode, name))

                                                    sol.XData = xdata

                                                    xdata.Dispose()

                                                    'find the number of solid objects processed in this loop
                                                    it = it + 1

                                                End If

                                            Next

                                            'if more than one solid object found then there are more than one sub assemblies in the part.
                                            If it > 1 Then
                                                ProcessingMultipleSolidWorksBlocks = True
                                            End If


                                        Catch ex As Exception

                                            'erase the block because it could not be exploded, most likely a text att block
                                            If Not blkref.IsErased Then blkref.Erase()

                                        End Try 'to erase all other stuff

                                    End If 'Not a block with an asterix
                                End If 'is not from external reference

                        End Select 'type of entity

                    End If 'layer not locked

                    loopTrans.Commit()

                End Using 'transaction

            Next

            PSR = ED.SelectAll(acSelFtr)

        Loop

        If Not IsNothing(PSR.Value) Then

            PSR.Value.Dispose()

        End If

        Return UnitsConverted

    End Function

    'DESCRIPTION: Collects the ids of all objects in the drawing that are not block references and stores them as sketch data
    'ARGUMENTS:   None
    'RETURNS:     The list of collected object ids
    Public Function GetSketchData() As List(Of ObjectId)

        Dim id As ObjectId
        Dim ent As Entity
        Dim loopTrans As Transaction
        Dim ln As String

        Dim ListObjectId As New List(Of ObjectId)

        ' PartSketchDictionary must already exist. Clearing it first lets the "SKETCHDATA" key be
        ' added again without a duplicate-key error.
        PartSketchDictionary.Clear()

        'fetch the database and current document
        If DB Is Nothing Then
            DB = HostApplicationServices.WorkingDatabase
            DWG = Core.Application.DocumentManager.GetDocument(DB)
            ED = DWG.Editor
        End If

        Dim acTypValAr(2) As Autodesk.AutoCAD.DatabaseServices.TypedValue
        'dxfcode.operator is special, this says that the string to follow is a special type
        acTypValAr.SetValue(New Autodesk.AutoCAD.DatabaseServices.TypedValue(DxfCode.Operator, "<NOT"), 0)
        acTypValAr.SetValue(New Autodesk.AutoCAD.DatabaseServices.TypedValue(DxfCode.Start, "INSERT"), 1)
        acTypValAr.SetValue(New Autodesk.AutoCAD.DatabaseServices.TypedValue(DxfCode.Operator, "NOT>"), 2)

        Dim acSelFtr As Autodesk.AutoCAD.EditorInput.SelectionFilter = New Autodesk.AutoCAD.EditorInput.SelectionFilter(acTypValAr)

        'select all the objects on the screen
        PSR = ED.SelectAll(acSelFtr)
        ' If nothing is selected, the dictionary stays empty and an empty list is returned.
        If Not IsNothing(PSR.Value) Then

            'does not enter this loop unless objects are selected
            Dim obIDs() As ObjectId = PSR.Value.GetObjectIds()
            Dim I As Integer
            ListObjectId = New List(Of ObjectId)

            For I = 0 To UBound(obIDs)

                loopTrans = DB.TransactionManager.StartTransaction

                Using acTrans As Transaction = loopTrans

                    'Pick the next thing on the screen
                    id = obIDs(I)
                    ent = loopTrans.GetObject(id, OpenMode.ForRead)

                    'Open the layer of the object
                    ln = ent.Layer
                    LT = loopTrans.GetObject(DB.LayerTableId, OpenMode.ForRead)
                    Dim ltr As LayerTableRecord = LT(ln).GetObject(OpenMode.ForRead)

                    ' Objects on locked layers are collected too, unlike in
                    ' SolidWorksExplodeBlocks.
                    ListObjectId.Add(ent.ObjectId)

                    loopTrans.Commit()

                End Using 'transaction

            Next

            PartSketchDictionary.Add("SKETCHDATA", ListObjectId)

        End If

        If Not IsNothing(PSR.Value) Then
            PSR.Value.Dispose()
        End If

        Return ListObjectId

    End Function

#End Region 'SolidWorks Procedures

#End Region 'Private Methods
#End Region 'Methods

End Class
