' Exports a recognized cabinet assembly from the active AutoCAD drawing to an XML project file
' that lists each part with its placement, bores and routed contours. MV_ExportToXML drives the
' whole run. It loads a tool table through MV_DefineToolTable and gathers one PartRow per assembly
' part, taking the name and stock from xdata and the material from xdata or the solid. It then
' flattens each part's solid and the entities of its group onto the ground plane, one part at a
' time. Holes go through MV_FacePlane, MV_DrillingOperation and MV_LineOfHoles, and other features
' through MV_FeatureFix, MV_PolylineToken and MV_ToolNumberAndOffset. MV_PartLocation turns the
' flattening matrix into origin and rotation strings, and the class fields for the database, open
' transaction and model space are shared by these helpers while MV_ExportToXML holds a transaction
' open.
Imports Autodesk.AutoCAD
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports System.IO
Imports System.Text
Imports Autodesk.AutoCAD.Geometry
Imports System.Reflection
Imports Microvellum.XMLPorter

''' <summary>
''' Holds the drawing handles, the loaded tool table and the stock-name lookup used by one export.
''' DB, DWG and CabRecognition must already refer to the drawing and the recognizer when
''' MV_ExportToXML starts, because it uses them before assigning any of them.
''' </summary>
Public Class MVTools

#Region "Properties"

    ''' <summary>
    ''' Database the export reads parts from; MV_ExportToXML reassigns it to the active document's
    ''' database before each per-part transaction.
    ''' </summary>
    Private DB As Autodesk.AutoCAD.DatabaseServices.Database
    Private DWG As Autodesk.AutoCAD.ApplicationServices.Document
    Private ED As Autodesk.AutoCAD.EditorInput.Editor
    ''' <summary>
    ''' The currently open transaction. MV_LineOfHoles and the medial-axis calls in
    ''' MV_ToolNumberAndOffset open entities through it, so they rely on MV_ExportToXML having
    ''' started it for the part being processed.
    ''' </summary>
    Private Trans As Autodesk.AutoCAD.DatabaseServices.Transaction
    Private BT As Autodesk.AutoCAD.DatabaseServices.BlockTable
    ''' <summary>
    ''' Model space, opened for read while rows are gathered and for write during the per-part pass,
    ''' where temporary flattened copies are appended to it and passed on to the medial-axis calls.
    ''' </summary>
    Private BTR As Autodesk.AutoCAD.DatabaseServices.BlockTableRecord
    Private PSR As Autodesk.AutoCAD.EditorInput.PromptSelectionResult
    Private PSO As Autodesk.AutoCAD.EditorInput.PromptSelectionOptions
    Private LT As Autodesk.AutoCAD.DatabaseServices.LayerTable
    Private PER As Autodesk.AutoCAD.EditorInput.PromptEntityResult
    Private PEO As Autodesk.AutoCAD.EditorInput.PromptEntityOptions
    Private IDS As Autodesk.AutoCAD.DatabaseServices.ObjectIdCollection
    ''' <summary>
    ''' Supplies FlattenCabPartAsSolid, which the per-part pass uses to lay a clone of each part's
    ''' solid flat on the ground.
    ''' </summary>
    Private CabRecognition As CabRec
    ''' <summary>
    ''' One-based list of MV_Tool values, rebuilt by MV_DefineToolTable on each export and scanned
    ''' by MV_ToolNumberAndOffset.
    ''' </summary>
    Private _MVToolTable As Collection
    Private _MVToolTableName As String = "MV_Tools"
    ''' <summary>
    ''' Folder of the executing assembly with a trailing backslash; the tool table is read from
    ''' MV_Tools.csv in that folder.
    ''' </summary>
    Private _MVToolTablePath As String
    ''' <summary>
    ''' Maps an uppercase part name (the key) to a stock name (the item); with an empty collection
    ''' every row's StockName stays blank.
    ''' </summary>
    Private _StockNames As New Collection
    Public Property StockNames() As Collection
        Get
            Return _StockNames
        End Get
        Set(ByVal value As Collection)
            _StockNames = value
        End Set
    End Property

#End Region

#Region "Structure: MV_Tool"

    ''' <summary>
    ''' One row of the tool table. ToolRadius is always half of ToolDiameter, because both are set,
    ''' and scaled, together.
    ''' </summary>
    Private Structure MV_Tool
        Dim ToolName As String
        Dim ToolNumber As Integer
        Dim ToolRadius As Double
        Dim ToolDiameter As Double
        Dim ToolType As Integer
    End Structure

#End Region

#Region "Structure: PartRow"

    ''' <summary>
    ''' Per-part data carried from the gathering pass to the XML pass of MV_ExportToXML. GroupName
    ''' is the key of the part's group in the drawing's group dictionary, and Name is made unique
    ''' across the export.
    ''' </summary>
    Public Structure PartRow
        Dim Index As Integer
        Dim Name As String
        Dim Description As String
        Dim Material As String
        Dim Quantity As Integer
        Dim HasBackSide As String
        Dim GroupName As String
        Dim Part As CabinetRecognition.CabPart
        Dim StockName As String
        Dim GroupNumber As Integer
        Dim DupIndices As Microsoft.VisualBasic.Collection
        Dim Label() As String
    End Structure

#End Region

#Region "MV_DefineToolTable()"

    ''' <summary>
    ''' Reads MV_Tools.csv from the assembly folder into _MVToolTable, then scales every tool so its
    ''' sizes match the drawing; units is 1 for inches and 25.4 for millimetres. Columns 0, 1, 2 and
    ''' 8 give the name, number, diameter and type. When the file is absent the table stays empty
    ''' and the conversion below has nothing to do, since n is 0.
    ''' </summary>
    Private Sub MV_DefineToolTable(ByVal units As Double)
        Dim Tool As CabinetRecognition.MVTools.MV_Tool
        Dim ConvertedTool As CabinetRecognition.MVTools.MV_Tool
        Dim Name As String
        Dim Number As Integer
        Dim Diameter As Double
        Dim Type As Integer
        Dim SwitchReadCsv As Boolean = False

        ' A fresh collection on each call, so a repeated export does not append to the previous
        ' table.
        _MVToolTable = New Collection
        ' CodeBase is a file URI; after GetDirectoryName the result starts with "file:\", which is
        ' stripped to leave a plain folder path.
        _MVToolTablePath = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().GetName().CodeBase)
        _MVToolTablePath = _MVToolTablePath.Replace("file:\", "")
        _MVToolTablePath = _MVToolTablePath & "\"

        If (System.IO.File.Exists(_MVToolTablePath & _MVToolTableName & ".csv") = True) Then
            Dim sr As New StreamReader(_MVToolTablePath & _MVToolTableName & ".csv")
            Try
            ' The first line holds the column headers and is read only to skip it.
            sr.ReadLine.Trim() 'Column headers
            While sr.EndOfStream = False
                'ToolName,Number,Diameter,DefOffset,RampAngle,PeckCWid,PeckCHgt,PeckDepth,ToolType,ID138,ID139,PeckSpeed1,PeckSpeed2,ExitSpeed,MinSpeed,MaxSpeed
                'JtSaw,1,3.2,0,0,1.17,1.17,0.12,1,39,1,4500,1000,400,40,10000
                Dim line As String = sr.ReadLine.Trim
                ' A plain comma split. A line with fewer than nine fields makes lineItems(8)
                ' throw, and the exception leaves the method after Finally has closed the reader.
                Dim lineItems As String() = line.Split(CChar(","))

                Tool = New MV_Tool
                Name = lineItems(0)
                Number = CInt(lineItems(1))
                Diameter = CDbl(lineItems(2))
                ' CInt and CDbl convert using the current culture, so the diameter must be written
                ' with that culture's decimal separator.
                Type = CInt(lineItems(8))

                Tool.ToolName = Name
                Tool.ToolNumber = Number
                Tool.ToolDiameter = Diameter
                Tool.ToolRadius = Diameter / 2
                Tool.ToolType = Type
                _MVToolTable.Add(Tool)

                ' A table is taken to be in inches when any tool diameter is below 1.0. When none
                ' is and the drawing is in inches, all sizes are divided by 25.4, so 6.35 becomes
                ' 0.25. When one is and the drawing is metric, all sizes are multiplied by 25.4.
                If Diameter < 1.0 Then SwitchReadCsv = True

            End While
            Finally
                sr.Close()
            End Try
        End If

        If (SwitchReadCsv = False And units = 1) Or (SwitchReadCsv = True And units <> 1) Then
            'This happens when the csv conatins metric values and units is inches, or inch values and units is mm
            Dim n As Integer = _MVToolTable.Count
            Dim Scale As Double = 1 / 25.4
            If SwitchReadCsv = True Then Scale = 25.4
            ' Converted copies are appended after the n originals so the original order is kept;
            ' with three tools the list briefly holds six.
            For t As Integer = 1 To n
                ConvertedTool = New MV_Tool
                Tool = CType(_MVToolTable(t), CabinetRecognition.MVTools.MV_Tool)
                ConvertedTool.ToolName = Tool.ToolName
                ConvertedTool.ToolNumber = Tool.ToolNumber
                ConvertedTool.ToolDiameter = Tool.ToolDiameter * Scale
                ConvertedTool.ToolRadius = Tool.ToolRadius * Scale
                ConvertedTool.ToolType = Tool.ToolType
                _MVToolTable.Add(ConvertedTool)
            Next
            ' Removing item 1 n times drops exactly the n originals, leaving only the converted
            ' copies at positions 1 to n.
            For t As Integer = 1 To n
                _MVToolTable.Remove(1)
            Next
        End If
    End Sub

#End Region

#Region "MV_ExportToXML"

    ''' <summary>
    ''' Writes JobName.xml in DirName for the parts of CabAsmbly. A first pass inside one
    ''' transaction builds a PartRow per part and grows the product's bounding box. A second pass
    ''' opens one transaction per row, flattens the part and its group features, and adds drilling
    ''' and polyline operations to the part. DirName is joined to the file name as given, so it must
    ''' end with a path separator.
    ''' </summary>
    Public Sub MV_ExportToXML(ByVal JobName As String, ByVal DirName As String, ByVal CabAsmbly As CabAssembly)
        Dim Part As CabinetRecognition.CabPart
        Dim PartRow As PartRow
        Dim PartRows As New Collection
        Dim Index As Integer
        Dim Handle As New Autodesk.AutoCAD.DatabaseServices.Handle
        Dim LongValue As Long
        Dim ObjID As Autodesk.AutoCAD.DatabaseServices.ObjectId
        Dim DBObj As Autodesk.AutoCAD.DatabaseServices.DBObject
        Dim Solid As Autodesk.AutoCAD.DatabaseServices.Solid3d
        Dim PartName As String
        Dim xDataRB As Autodesk.AutoCAD.DatabaseServices.ResultBuffer
        Dim xDataAppName As String = "CREC_NAME"
        Dim xDataAppMat As String = "CREC_MATERIAL"
        Dim appNameCode As Integer = 1001
        Dim stringCode As Integer = 1000
        Dim xDataValue As String
        Dim markX As Boolean
        Dim thisTypedValue As Autodesk.AutoCAD.DatabaseServices.TypedValue
        Dim sngProductHeight As Double = 0.0
        Dim sngProductWidth As Double = 0.0
        Dim sngProductDepth As Double = 0.0
        Dim extents As Autodesk.AutoCAD.DatabaseServices.Extents3d
        Dim Thickness As Double
        Dim JobNumberWithName As String
        Dim Jobname2 As String
        Dim poly As Autodesk.AutoCAD.DatabaseServices.Polyline
        Dim SwitchBevel As Boolean
        Dim Names As New Collection
        Dim Name As String
        Dim UnitsValue As Double = 1
        Dim UnitsIndex As Integer

        ' The MEASUREMENT system variable selects the unit factor passed to the tool table and the
        ' tool matcher: 1 for imperial and 25.4 for metric. Any other value keeps 1.
        UnitsIndex = CInt(Application.GetSystemVariable("MEASUREMENT"))
        If UnitsIndex = MeasureSetting.Imperial Then 'Inches
            UnitsValue = 1
        ElseIf UnitsIndex = MeasureSetting.Metric Then 'mm
            UnitsValue = 25.4
        End If

        ' The tool table must be loaded before the per-part pass, which calls
        ' MV_ToolNumberAndOffset for every routed feature.
        MV_DefineToolTable(UnitsValue)

        ' The job name is followed by a space and a fresh random number from MV_JobNumber, and
        ' this combined string names both the project and its job number.
        JobNumberWithName = JobName & " " & MV_JobNumber()
        Jobname2 = JobName

        ' First pass: a single transaction over the whole assembly gathers names, stock and
        ' material, and grows the product extents.
        Trans = DB.TransactionManager.StartTransaction()
        BT = CType(Trans.GetObject(DB.BlockTableId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead), Autodesk.AutoCAD.DatabaseServices.BlockTable)
        Me.BTR = CType(CType(Me.BT(Autodesk.AutoCAD.DatabaseServices.BlockTableRecord.ModelSpace), Autodesk.AutoCAD.DatabaseServices.ObjectId).GetObject(Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead), Autodesk.AutoCAD.DatabaseServices.BlockTableRecord)

        Index = 1
        ' Index counts parts from 1 in assembly order. Quantity is always 1, so repeated parts
        ' become separate rows.
        For Each Part In CabAsmbly
            PartRow = New CabinetRecognition.MVTools.PartRow
            PartRow.Part = Part
            PartRow.Index = Index
            PartRow.Quantity = 1
            ' The group name is built from the part's group number. The second pass looks it up in
            ' the group dictionary, and a part whose group is missing is left out of the XML.
            PartRow.GroupName = "CabRecPart" & CStr(Part.GroupNumber)
            'Get the Name and Material Name from CREC_NAME and CREC_MATERIAL xData

            LongValue = System.Convert.ToInt64(Part.HCabAsmSolid, 16)
            ' Handles are stored as hexadecimal text; for example "2A3" converts to 675, which the
            ' database resolves to the part's solid.
            Handle = New Autodesk.AutoCAD.DatabaseServices.Handle(LongValue)
            ObjID = DB.GetObjectId(False, Handle, 0)

            DBObj = Trans.GetObject(ObjID, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead)
            Solid = CType(DBObj, Autodesk.AutoCAD.DatabaseServices.Solid3d)

            extents = Solid.GeometricExtents
            ' Each part's world extents widen a box kept in class fields, so after the loop the
            ' three outputs hold the size of the whole assembly.
            Call MV_ProductDimensions(extents, sngProductWidth, sngProductDepth, sngProductHeight)

            PartName = ""
            ' The name is the first string value that follows the application-name record in the
            ' CREC_NAME xdata. A solid without that xdata keeps an empty name.
            xDataRB = Solid.GetXDataForApplication(xDataAppName)
            If IsNothing(xDataRB) = False Then
                markX = False
                For Each thisTypedValue In xDataRB
                    If (markX) AndAlso thisTypedValue.TypeCode = stringCode Then
                        PartName = CStr(thisTypedValue.Value)
                        markX = False
                    End If
                    If thisTypedValue.TypeCode = appNameCode Then
                        markX = True
                    End If
                Next
                xDataRB.Dispose()
            End If

            PartRow.Name = PartName

            ' The lookup uses the uppercased part name, so a name with no entry in StockNames gets
            ' an empty stock name.
            If StockNames.Count > 0 Then
                If StockNames.Contains(PartName.ToUpper) = True Then
                    PartRow.StockName = CStr(StockNames.Item(PartName.ToUpper))
                Else
                    PartRow.StockName = ""
                End If
            Else
                PartRow.StockName = ""
            End If

            LongValue = System.Convert.ToInt64(Part.HTopHatch, 16)
            Handle = New Autodesk.AutoCAD.DatabaseServices.Handle(LongValue)
            ObjID = DB.GetObjectId(False, Handle, 0)

            ' The material comes from CREC_MATERIAL xdata on the part's top hatch, read the same
            ' way as the name.
            DBObj = Trans.GetObject(ObjID, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite)
            Dim tHatch As Autodesk.AutoCAD.DatabaseServices.Hatch
            tHatch = CType(DBObj, Autodesk.AutoCAD.DatabaseServices.Hatch)

            xDataValue = ""
            xDataRB = tHatch.GetXDataForApplication(xDataAppMat)
            If IsNothing(xDataRB) = False Then
                markX = False
                For Each thisTypedValue In xDataRB
                    If (markX) AndAlso thisTypedValue.TypeCode = stringCode Then
                        xDataValue = CStr(thisTypedValue.Value)
                        markX = False
                    End If
                    If thisTypedValue.TypeCode = appNameCode Then
                        markX = True
                    End If
                Next
                xDataRB.Dispose()
            End If

            ' When the part has a non-null material id and the solid's material is not BYLAYER,
            ' BYBLOCK or GLOBAL in any letter case, the solid's own material replaces the hatch
            ' xdata value.
            ObjID = Part.MaterialID
            If ObjID.Handle.Value <> 0 Then
                If Solid.Material.ToUpper <> "BYLAYER" And Solid.Material.ToUpper <> "BYBLOCK" And Solid.Material.ToUpper <> "GLOBAL" Then
                    xDataValue = Solid.Material
                End If
            End If

            PartRow.Material = xDataValue

            ' Names are made unique. A second "Side" becomes "Side_2" and a third "Side_3", trying
            ' higher suffixes until a free key is found. Collection keys ignore case, so "SIDE"
            ' also counts as taken.
            If Names.Contains(PartRow.Name) = False Then
                Names.Add(PartRow.Name, PartRow.Name)
            Else
                Dim i As Integer = 2
                Name = PartRow.Name & "_" & CStr(i)
                While Names.Contains(Name) = True
                    i = i + 1
                    Name = PartRow.Name & "_" & CStr(i)
                End While
                PartRow.Name = Name
                Names.Add(PartRow.Name, PartRow.Name)
            End If

            PartRows.Add(PartRow)
            Index = Index + 1
        Next
        Names.Clear()
        Names = Nothing

        Trans.Commit()
        Trans.Dispose()

        Try
            Dim mBasePoint As String = ""
            Dim mXOrigin As String = ""
            Dim mYOrigin As String = ""
            Dim mZOrigin As String = ""
            Dim mXRotation As String = ""
            Dim mYRotation As String = ""
            Dim mZRotation As String = ""
            Dim ThisPart As objXMLPart = Nothing
            Dim OperationName As String = ""
            Dim BulgeList As String = ""
            Dim VectorLocations As String = ""
            Dim ToolNumber As String = ""
            Dim ToolOffset As String = ""

            ' The project, product and parts are built in memory and written in one call at the
            ' end, so an exception while processing any part leaves no file.
            Dim ThisProject As New objXMLProject("SylaNia 3D " & JobNumberWithName)
            ThisProject.JobNumber = JobNumberWithName

            ' The product size is the assembly bounding box from the first pass: width along X,
            ' depth along Y and height along Z.
            Dim ThisProduct As New objXMLProduct(Jobname2)
            ThisProduct.Quantity = 1
            ThisProduct.ItemNumber = "1.00"
            ThisProduct.Height = sngProductHeight
            ThisProduct.Width = sngProductWidth
            ThisProduct.Depth = sngProductDepth
            ThisProduct.Comment = "This is a SylaNia Import"

            ' Second pass: each row gets its own transaction, committed at the end of the
            ' iteration, so the temporary flattened copies are appended and erased within it.
            For Each aObj As Object In PartRows
                PartRow = CType(aObj, CabinetRecognition.MVTools.PartRow)

                DB = Application.DocumentManager.MdiActiveDocument.Database

                Trans = DB.TransactionManager.StartTransaction()
                BT = CType(Trans.GetObject(DB.BlockTableId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead), Autodesk.AutoCAD.DatabaseServices.BlockTable)
                Me.BTR = CType(CType(Me.BT(Autodesk.AutoCAD.DatabaseServices.BlockTableRecord.ModelSpace), Autodesk.AutoCAD.DatabaseServices.ObjectId).GetObject(Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite), Autodesk.AutoCAD.DatabaseServices.BlockTableRecord)
                Me.LT = CType(Me.DWG.Database.LayerTableId.GetObject(Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite), Autodesk.AutoCAD.DatabaseServices.LayerTable)

                ' Groups are looked up by GroupName, and the part is exported only when its group
                ' exists.
                Dim aDict As Autodesk.AutoCAD.DatabaseServices.DBDictionary = CType(Trans.GetObject(DB.GroupDictionaryId, OpenMode.ForRead), Autodesk.AutoCAD.DatabaseServices.DBDictionary)

                Dim sDictKey As String = PartRow.GroupName

                If (IsDBNull(aDict) = False) Then
                    If aDict.Contains(sDictKey) Then

                        Part = PartRow.Part

                        Dim FlatMatrix As Matrix3d = Matrix3d.Identity

                        ' The solid is opened for write but only cloned. The clone is flattened
                        ' and measured, then disposed without ever being added to the drawing.
                        LongValue = System.Convert.ToInt64(Part.HCabAsmSolid, 16)
                        Handle = New Autodesk.AutoCAD.DatabaseServices.Handle(LongValue)
                        ObjID = DB.GetObjectId(False, Handle, 0)
                        DBObj = Trans.GetObject(ObjID, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite)

                        Solid = CType(DBObj, Autodesk.AutoCAD.DatabaseServices.Solid3d)
                        Dim NewCombinedSolid As Autodesk.AutoCAD.DatabaseServices.Solid3d = CType(Solid.Clone, Autodesk.AutoCAD.DatabaseServices.Solid3d)
                        Call CabRecognition.FlattenCabPartAsSolid(NewCombinedSolid, Part, FlatMatrix) 'clone of part transformed to flat postion on ground
                        extents = NewCombinedSolid.GeometricExtents
                        NewCombinedSolid.Dispose()

                        ThisPart = New objXMLPart(PartRow.Name)
                        ThisPart.LinkIDProduct = ThisProduct.LinkID
                        ThisPart.Quantity = 1
                        ' Measured from the flattened clone: Length along X, Width along Y and
                        ' Depth (the thickness) along Z, each rounded to 8 places. For example, a
                        ' panel from (0,0,0) to (30,24,0.75) gives Length 30, Width 24 and Depth
                        ' 0.75.
                        ThisPart.Width = Math.Round(Math.Abs(extents.MaxPoint.Y - extents.MinPoint.Y), 8)
                        ThisPart.Length = Math.Round(Math.Abs(extents.MaxPoint.X - extents.MinPoint.X), 8)
                        ThisPart.Depth = Math.Round(Math.Abs(extents.MaxPoint.Z - extents.MinPoint.Z), 8)
                        Thickness = ThisPart.Depth
                        ThisPart.Comment = "Thickness = " & FormatNumber(ThisPart.Depth, 4)
                        ThisPart.Material = PartRow.Material
                        ThisPart.EdgeOne = ""
                        ThisPart.EdgeTwo = ""
                        ThisPart.EdgeThree = ""
                        ThisPart.EdgeFour = ""

                        ' Converts the same flattening matrix into base point, origin and rotation
                        ' strings for the part's placement.
                        Call MV_PartLocation(FlatMatrix, mBasePoint, mXOrigin, mYOrigin, mZOrigin, mXRotation, mYRotation, mZRotation)

                        ThisPart.BasePoint = mBasePoint
                        ' This machine point string agrees with the base point 2 that
                        ' MV_PartLocation always returns.
                        ThisPart.MachinePoint = "2M"
                        ThisPart.XOrigin = mXOrigin
                        ThisPart.YOrigin = mYOrigin
                        ThisPart.ZOrigin = mZOrigin
                        ThisPart.XRotation = mXRotation
                        ThisPart.YRotation = mYRotation
                        ThisPart.ZRotation = mZRotation

                        Dim objID2 As Autodesk.AutoCAD.DatabaseServices.ObjectId

                        objID2 = aDict.GetAt(sDictKey)

                        Dim idCollGroupIds() As Autodesk.AutoCAD.DatabaseServices.ObjectId = CType(Trans.GetObject(objID2, OpenMode.ForRead), Autodesk.AutoCAD.DatabaseServices.Group).GetAllEntityIds()
                        Dim ObjectIDU As Autodesk.AutoCAD.DatabaseServices.ObjectId
                        Dim entU As Autodesk.AutoCAD.DatabaseServices.Entity
                        Dim cEntU As Autodesk.AutoCAD.DatabaseServices.Entity
                        Dim circle As Autodesk.AutoCAD.DatabaseServices.Circle

                        Dim Normal As Vector3d
                        Dim NormalZ As Double

                        ' Area of the part's flat bounding rectangle, used below to recognise an
                        ' OUTSIDE outline that is just the plain rectangle.
                        Dim PartArea As Double = ThisPart.Width * ThisPart.Length
                        ' Object-id strings of entities already consumed, including whole lines of
                        ' holes claimed by MV_LineOfHoles, so no feature is exported twice.
                        Dim UsedObjIDs As New Collection
                        For Each ObjectIDU In idCollGroupIds
                            If UsedObjIDs.Contains(ObjectIDU.ToString) = False Then
                                DBObj = Trans.GetObject(ObjectIDU, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead)
                                ' Hatches and block references in the group are skipped. Every
                                ' other entity, including the part's own solid, is copied.
                                If DBObj.GetType.Name.ToUpper = "HATCH" Or DBObj.GetType.Name.ToUpper = "BLOCKREFERENCE" Then Continue For
                                entU = CType(DBObj, Autodesk.AutoCAD.DatabaseServices.Entity)

                                'Make a copy of the entity
                                cEntU = CType(entU.Clone, Autodesk.AutoCAD.DatabaseServices.Entity)
                                ' Each feature is processed on a copy appended to model space, so
                                ' the transform does not move the drawing's own entities. The copy
                                ' is erased at the end of the iteration.
                                BTR.AppendEntity(cEntU)
                                Trans.AddNewlyCreatedDBObject(cEntU, True)
                                'Open the copy from the database.
                                DBObj = Trans.GetObject(cEntU.Id, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite)
                                entU = CType(DBObj, Autodesk.AutoCAD.DatabaseServices.Entity)
                                'Flatten the copy into the ground flat plane
                                entU.TransformBy(FlatMatrix)
                                'For a Circle, "Facing" circles may have a negative normal, fix this
                                If entU.GetType.Name.ToUpper = "CIRCLE" Then
                                    circle = CType(entU, Autodesk.AutoCAD.DatabaseServices.Circle)
                                    Normal = circle.Normal
                                    ' After the transform, normals that should lie exactly along Z
                                    ' carry rounding noise. A normal whose Z is within 0.001 of ±1
                                    ' is snapped, so 0.99999997 becomes 1 and -0.9996 becomes -1,
                                    ' while an edge-face normal is left alone.
                                    If Math.Abs(Normal.Z) <> 1.0# Then
                                        If Math.Abs(Math.Abs(Normal.Z) - 1.0#) < 0.001 Then
                                            NormalZ = 1.0#
                                            If Normal.Z < 0 Then
                                                NormalZ = -1.0#
                                            End If
                                            circle.Normal = New Vector3d(0, 0, NormalZ)
                                            entU = circle
                                        End If
                                    End If
                                Else
                                    ' Polylines get the same normal snap as circles.
                                    If entU.GetType.Name.ToUpper = "POLYLINE" Then
                                        poly = CType(entU, Autodesk.AutoCAD.DatabaseServices.Polyline)
                                        Normal = poly.Normal
                                        If Math.Abs(Normal.Z) <> 1.0# Then
                                            If Math.Abs(Math.Abs(Normal.Z) - 1.0#) < 0.001 Then
                                                NormalZ = 1.0#
                                                If Normal.Z < 0 Then
                                                    NormalZ = -1.0#
                                                End If
                                                poly.Normal = New Vector3d(0, 0, NormalZ)
                                                entU = poly
                                            End If
                                        End If
                                    End If
                                End If
                                ' The part's own solid is skipped here. Every other copy is first
                                ' brought to a standard orientation by MV_FeatureFix, using the
                                ' part thickness.
                                If entU.GetType.Name.ToUpper <> "SOLID3D" Then
                                    Call MV_FeatureFix(entU, ThisPart.Depth)
                                    ' Layers whose names start with HOLE become drilling
                                    ' operations. Every other feature becomes a polyline token
                                    ' unless it is the plain outline.
                                    If entU.Layer.ToUpper.StartsWith("HOLE") = True Then
                                        Dim DrillingOperation As New objXMLDrillingOperation
                                        Dim CenterX As Double
                                        Dim CenterY As Double
                                        Dim CenterZ As Double
                                        Dim Diameter As Double
                                        Dim Depth As Double
                                        Dim EndX As Double
                                        Dim EndY As Double
                                        Dim DistanceBetweenHoles As Double
                                        ' MV_DrillingOperation may also claim a whole line of
                                        ' matching holes, recording them in UsedObjIDs so this
                                        ' loop skips them later.
                                        Call MV_DrillingOperation(entU, ObjectIDU, idCollGroupIds, Thickness, mBasePoint, OperationName, CenterX, CenterY, CenterZ, Diameter, Depth, EndX, EndY, DistanceBetweenHoles, UsedObjIDs, FlatMatrix, ThisPart.Depth)
                                        DrillingOperation.Name = OperationName
                                        DrillingOperation.Diameter = Diameter * 25.4
                                        DrillingOperation.AssocDia = Diameter * 25.4
                                        DrillingOperation.AssocDepth = Depth
                                        DrillingOperation.X = CenterX
                                        DrillingOperation.Y = CenterY
                                        DrillingOperation.Z = CenterZ
                                        DrillingOperation.EndX = EndX
                                        DrillingOperation.EndY = EndY
                                        DrillingOperation.DistanceBetweenHoles = DistanceBetweenHoles
                                        ThisPart.DrillingOperations.Add(DrillingOperation)
                                    Else
                                        'Add a new plineToken to ThisPart.PolylineTokens
                                        SwitchBevel = True
                                        ' An OUTSIDE polyline with at most five vertices, whose
                                        ' area is within 0.01 of the rectangle's area, is the
                                        ' plain part outline already given by Length and Width, so
                                        ' no token is written. For example, a 30 by 24 outline of
                                        ' area 720 is skipped.
                                        If entU.GetType.Name.ToUpper = "POLYLINE" And entU.Layer.ToUpper.StartsWith("OUTSIDE") Then
                                            poly = CType(entU.Clone, Autodesk.AutoCAD.DatabaseServices.Polyline)
                                            If Math.Abs(poly.Area - PartArea) < 0.01 And poly.NumberOfVertices <= 5 Then
                                                SwitchBevel = False
                                            End If
                                            poly.Dispose()
                                        End If
                                        If SwitchBevel = True Then
                                            Dim PlineToken As New objXMLPolylineToken
                                            Dim DepthOfCut As Double

                                            ' Produces the token's point and bulge strings and the
                                            ' cut depth. A polyline may be reversed in place here,
                                            ' so the tool match below sees the normalised
                                            ' direction.
                                            Call MV_PolylineToken(entU, Thickness, mBasePoint, UnitsValue, OperationName, BulgeList, VectorLocations, DepthOfCut)
                                            PlineToken.Name = OperationName
                                            PlineToken.BulgeList = BulgeList
                                            PlineToken.VectorLocations = VectorLocations
                                            ' Tool choice depends on the cut depth computed just
                                            ' above, so this call must follow MV_PolylineToken.
                                            Call MV_ToolNumberAndOffset(entU, Thickness, DepthOfCut, UnitsValue, ToolNumber, ToolOffset)

                                            PlineToken.Offset = ""
                                            PlineToken.ToolNumber = ToolNumber
                                            PlineToken.ToolOffset = ToolOffset

                                            ' OUTSIDE features and open polylines get all-zero
                                            ' options. Closed polylines and circles on other
                                            ' layers set the second field to 1.
                                            If entU.Layer.ToUpper.StartsWith("OUTSIDE") = True Then
                                                PlineToken.Options = "0;0;0;0;0"
                                            Else
                                                If entU.GetType.Name.ToUpper = "POLYLINE" Then
                                                    poly = CType(entU.Clone, Autodesk.AutoCAD.DatabaseServices.Polyline)
                                                    If poly.Closed = True Then
                                                        PlineToken.Options = "0;1;0;0;0"
                                                    Else
                                                        PlineToken.Options = "0;0;0;0;0"
                                                    End If
                                                    poly.Dispose()
                                                Else
                                                    If entU.GetType.Name.ToUpper = "CIRCLE" Then
                                                        PlineToken.Options = "0;1;0;0;0"
                                                    End If
                                                End If
                                            End If
                                            ThisPart.PolylineTokens.Add(PlineToken)
                                        End If
                                    End If
                                End If
                                ' The temporary copy is erased, so the drawing holds none of the
                                ' flattened features once the transaction commits.
                                entU.Erase()
                                entU.Dispose()
                            End If
                        Next
                        ' Parts are added only when their group was found; rows without a group
                        ' never reach the product.
                        ThisProduct.Parts.Add(ThisPart)
                    End If
                End If

                Trans.Commit()
                Trans.Dispose()

            Next

            ThisProject.Products.Add(ThisProduct)

            ThisProject.ToXMLFile(DirName & JobName & ".xml", False)

        Catch ex As Exception
            ' On failure the open per-part transaction is disposed without a commit, which
            ' discards its temporary copies, and the error is shown; no XML file is written.
            If Trans IsNot Nothing AndAlso Not Trans.IsDisposed Then Trans.Dispose()
            MsgBox("Exception. CabRec.MV_ExportToXML: " & ex.Message, MsgBoxStyle.Critical, "SylaNia 3D")
        End Try
    End Sub

#End Region

#Region "MV_FeatureFix()"

    ''' <summary>
    ''' Brings a flattened circle or polyline feature to one standard form: normal +Z, base at Z 0,
    ''' and a negative thickness extending into the part. Edge-face features (normal Z near 0),
    ''' BEVEL polylines and features already in that form are returned unchanged. Any entity that is
    ''' not a Polyline is cast to Circle, so only those two types may be passed.
    ''' </summary>
    Private Sub MV_FeatureFix(ByRef ent As Autodesk.AutoCAD.DatabaseServices.Entity, ByVal thickness As Double)
        Dim poly As Autodesk.AutoCAD.DatabaseServices.Polyline
        Dim circle As Autodesk.AutoCAD.DatabaseServices.Circle
        Dim vertex As Geometry.Point2d
        Dim Point As Autodesk.AutoCAD.Geometry.Point3d
        Dim Bulge As Double
        Dim i As Integer
        Dim BulgeCollection As New Microsoft.VisualBasic.Collection
        Dim VertexCollection As New Microsoft.VisualBasic.Collection

        If ent.GetType.Name.ToUpper = "POLYLINE" Then
            poly = CType(ent, Autodesk.AutoCAD.DatabaseServices.Polyline)
            ' A normal with Z near 0 marks a feature on an edge face, which is left as it is.
            If Math.Abs(poly.Normal.Z - 0.0) < 0.001 Then Exit Sub
            If poly.Layer.ToUpper.StartsWith("BEVEL") = True Then Exit Sub
            ' Already standard: the normal points up and the thickness is negative.
            If Math.Abs(poly.Normal.Z) - CDbl(0) > 0.001 And poly.Normal.Z > CDbl(0) And poly.Thickness < CDbl(0) Then Exit Sub
            ' Exits when the elevation lies within the part (|elevation| less than thickness +
            ' 0.01) and the feature is shallower than the part. With a 0.75 part, elevation 0.75
            ' and thickness 0.25 pass through unchanged.
            If Math.Abs(poly.Elevation) - thickness < 0.01 And Math.Abs(poly.Thickness) < thickness Then Exit Sub

            ' A through feature seen from below. The normal is flipped to +Z, each vertex is
            ' rewritten from its world X and Y so the outline stays in place, and the bulges are
            ' negated because the arcs are now viewed from the other side.
            If Math.Abs(Math.Abs(poly.Thickness) - thickness) < 0.001 And poly.Normal.Z < 0.0 Then
                ' Vertices are read in world coordinates before the normal changes, because
                ' changing the normal changes how the stored 2D points map to the world.
                For i = 0 To poly.NumberOfVertices - 1
                    Point = poly.GetPoint3dAt(i)
                    VertexCollection.Add(Point)
                    Bulge = poly.GetBulgeAt(i)
                    BulgeCollection.Add(Bulge)
                Next i
                poly.Normal = New Autodesk.AutoCAD.Geometry.Vector3d(0.0, 0.0, 1.0)
                For i = 0 To poly.NumberOfVertices - 1
                    Point = VertexCollection(i + 1)
                    vertex = New Autodesk.AutoCAD.Geometry.Point2d(Point.X, Point.Y)
                    poly.SetPointAt(i, vertex)
                    poly.SetBulgeAt(i, -BulgeCollection(i + 1))
                Next
            End If
            ' Whichever branch ran, the result extends downward from elevation 0; a thickness of
            ' 0.75 or -0.75 becomes -0.75.
            poly.Thickness = -Math.Abs(poly.Thickness)
            poly.Elevation = 0.0
            ent = poly
        Else
            circle = CType(ent, Autodesk.AutoCAD.DatabaseServices.Circle)
            ' As with polylines, a circle on an edge face is left alone.
            If Math.Abs(circle.Normal.Z - 0.0) < 0.001 Then Exit Sub

            Dim SwitchPoint As Boolean = False
            If Math.Abs(circle.Normal.Z) - CDbl(0) > 0.001 And circle.Normal.Z > CDbl(0) Then SwitchPoint = True
            ' Already standard: normal up, centre at Z 0 and a negative thickness.
            If SwitchPoint = True And Math.Abs(circle.Center.Z - 0.0) < 0.001 And circle.Thickness < 0.0 Then Exit Sub
            ' A through hole seen from below is turned over in place: normal +Z, centre dropped to
            ' Z 0 and thickness made negative. Other circles keep their current form.
            If Math.Abs(Math.Abs(circle.Thickness) - thickness) < 0.001 And circle.Normal.Z < 0.0 Then
                circle.Normal = New Autodesk.AutoCAD.Geometry.Vector3d(0.0, 0.0, 1.0)
                circle.Center = New Autodesk.AutoCAD.Geometry.Point3d(circle.Center.X, circle.Center.Y, 0.0)
                circle.Thickness = -Math.Abs(circle.Thickness)
                ent = circle
            End If
        End If
    End Sub

#End Region

#Region "MV_LineOfHoles()"

    ''' <summary>
    ''' Decides whether the reference circle Circ belongs to a straight, evenly spaced line of
    ''' identical holes that can go out as one drilling record. Candidates are the other unused
    ''' circles in ObjIDs, each cloned, flattened with OriginToFlatMat and normalised as the export
    ''' loop does. On success, isHoleArray is True, center2D and EndPt are the line's first and last
    ''' centres, DistanceBetweenHoles is the pitch, and every member is added to UsedObjIDs.
    ''' Otherwise only refObjID is added.
    ''' </summary>
    Private Sub MV_LineOfHoles(ByRef isHoleArray As Boolean, _
                            ByRef Circ As Autodesk.AutoCAD.DatabaseServices.Circle, _
                            ByVal DepthOfPart As Double, _
                            ByRef refObjID As Autodesk.AutoCAD.DatabaseServices.ObjectId, _
                            ByRef ObjIDs As Autodesk.AutoCAD.DatabaseServices.ObjectId(), _
                            ByRef center2D As Geometry.Point2d, _
                            ByRef EndPt As Geometry.Point2d, _
                            ByRef DistanceBetweenHoles As Double, _
                            ByRef UsedObjIDs As Collection, _
                            ByVal sBasePoint As String, _
                            ByVal OriginToFlatMat As Autodesk.AutoCAD.Geometry.Matrix3d, _
                            ByVal pln As Autodesk.AutoCAD.Geometry.Plane, _
                            ByVal thickness As Double)
        Dim ent As Autodesk.AutoCAD.DatabaseServices.Entity
        Dim ObjID As Autodesk.AutoCAD.DatabaseServices.ObjectId
        Dim aColl As New Collection
        Dim bColl As New Collection
        Dim center As Geometry.Point3d
        Dim aR1 As Double
        Dim aR2 As Double
        Dim aTh1 As Double
        Dim aTh2 As Double
        Dim FaceNumber1 As Integer
        Dim FaceNumber2 As Integer
        Dim a1 As Double
        Dim a2 As Double
        Dim Plane2 As Autodesk.AutoCAD.Geometry.Plane = Nothing
        Dim Center2D1 As Geometry.Point2d
        Dim Circle2 As Autodesk.AutoCAD.DatabaseServices.Circle
        Dim DiffX As Double
        Dim DiffY As Double
        Dim DistX As Double
        Dim DistY As Double

        isHoleArray = False

        Dim entTemp1 As Autodesk.AutoCAD.DatabaseServices.Entity = CType(Circ, Autodesk.AutoCAD.DatabaseServices.Entity)
        ' MV_FacePlane may rewrite the circle's centre Z and thickness in place, so the values
        ' compared below are read after it.
        Call MV_FacePlane(entTemp1, DepthOfPart, CInt(sBasePoint), FaceNumber1, pln)
        Circ = CType(entTemp1, Autodesk.AutoCAD.DatabaseServices.Circle)
        a1 = pln.PointOnPlane.Z
        ' Diameter and thickness are rounded to 8 places before they are compared with each
        ' candidate.
        aR1 = Math.Round(Math.Abs(Circ.Radius * 2), 8)
        aTh1 = Math.Round(Math.Abs(Circ.Thickness), 8)
        center = Circ.Center
        Center2D1 = center.Convert2d(pln)

        ' Collects candidates: circles in the group, other than the reference and not yet used,
        ' that lie on the same face plane and have the same diameter and thickness within 0.001.
        For Each ObjID In ObjIDs
            If ObjID.Equals(refObjID) = False Then
                If UsedObjIDs.Contains(ObjID.ToString) = False Then
                    ent = CType(Trans.GetObject(ObjID, OpenMode.ForRead), Autodesk.AutoCAD.DatabaseServices.Entity)
                    If ent.GetType.Name.ToUpper = "CIRCLE" Then
                        Circle2 = CType(ent.Clone, Autodesk.AutoCAD.DatabaseServices.Circle)
                        ' Each candidate is compared in the same flattened, normalised form as the
                        ' reference, on a clone that is never added to the drawing and is disposed
                        ' after the test.
                        Circle2.TransformBy(OriginToFlatMat)
                        entTemp1 = CType(Circle2, Autodesk.AutoCAD.DatabaseServices.Entity)
                        Call MV_FeatureFix(entTemp1, thickness)
                        Circle2 = CType(entTemp1, Autodesk.AutoCAD.DatabaseServices.Circle)
                        entTemp1 = CType(Circle2, Autodesk.AutoCAD.DatabaseServices.Entity)
                        Call MV_FacePlane(entTemp1, DepthOfPart, CInt(sBasePoint), FaceNumber2, Plane2)
                        Circle2 = CType(entTemp1, Autodesk.AutoCAD.DatabaseServices.Circle)
                        a2 = Plane2.PointOnPlane.Z
                        aR2 = Math.Round(Math.Abs(Circle2.Radius * 2), 8)
                        aTh2 = Math.Round(Math.Abs(Circle2.Thickness), 8)

                        If Math.Abs((pln.Normal.Z) - (Plane2.Normal.Z)) < 0.001 And Math.Abs(a1 - a2) < 0.001 And Math.Abs(aR1 - aR2) < 0.001 And Math.Abs(aTh1 - aTh2) < 0.001 Then
                            'The Normal and Z Elevation Values Match
                            'and the Radius and Thickness Values Match
                            'so it's a matching hole in the same face and same plane face,
                            'not a tenon normal to that face
                            aColl.Add(ObjID, ObjID.ToString)
                            ' aColl and bColl receive an entry under the same key at the same
                            ' time, so position i in one matches position i in the other. bColl
                            ' holds centres in the reference face's 2D plane.
                            bColl.Add(Circle2.Center.Convert2d(pln), ObjID.ToString)
                        End If
                        Circle2.Dispose()
                    End If
                End If
            End If
        Next ObjID

        'bColl is collection of 2D center Points of found holes with same normal and same Z Elevation
        If bColl.Count > 0 Then
            'Find the hole closest to the location of the refObjID hole

            Dim shortestDistance As Double = 99999999.0
            Dim num As Integer = 1
            ' The nearest candidate sets the pitch as absolute offsets. For example, a reference
            ' at (2,5) with candidates at (2,6.25) and (2,7.5) gives DiffX 0 and DiffY 1.25.
            For Each Point2d As Geometry.Point2d In bColl
                Dim DistanceTobColl As Double = Center2D1.GetDistanceTo(Point2d)
                If DistanceTobColl < shortestDistance Then
                    shortestDistance = DistanceTobColl
                    DiffX = Math.Abs(Point2d.X - Center2D1.X)
                    DiffY = Math.Abs(Point2d.Y - Center2D1.Y)
                End If
                num = num + 1
            Next

            'Find collection of collection items 1 2 3 ... representing a line of holes
            'having equal X or Y distances from the location of the refObjID hole, DiffX DiffY

            Dim cColl As New Collection

            ' Keeps the candidates that have another candidate exactly one pitch away on both
            ' axes. In the example both qualify, being 1.25 apart, and at least two are needed to
            ' continue.
            For i As Integer = 1 To bColl.Count
                Dim Point As Geometry.Point2d = CType(bColl(i), Autodesk.AutoCAD.Geometry.Point2d)
                aR1 = Point.X
                aR2 = Point.Y
                For j As Integer = 1 To bColl.Count
                    If j <> i Then
                        Dim Point2 As Geometry.Point2d = CType(bColl(j), Autodesk.AutoCAD.Geometry.Point2d)
                        aTh1 = Point2.X
                        aTh2 = Point2.Y
                        DistX = Math.Abs(aTh1 - aR1)
                        DistY = Math.Abs(aTh2 - aR2)
                        If Math.Abs(DiffX - DistX) < 0.001 And Math.Abs(DiffY - DistY) < 0.001 Then
                            If cColl.Contains(CStr(j)) = False Then
                                cColl.Add(j, CStr(j))
                            End If
                        End If
                    End If
                Next j
            Next i
            'end of search

            If cColl.Count > 1 Then
                Dim vec As Vector2d
                Dim vec1 As Geometry.Vector2d
                Dim Angle As Double
                Dim Angle1 As Double
                Dim Angle2 As Double
                Dim dColl As New Collection
                Dim ObjectID As Autodesk.AutoCAD.DatabaseServices.ObjectId

                ' vec has non-negative components, so its angle lies between 0 and 90 degrees. A
                ' candidate qualifies when the direction from the reference to it, or the opposite
                ' direction, has that angle, so holes on either side of the reference count.
                vec = New Vector2d(DiffX, DiffY)
                For Each aInteger As Integer In cColl
                    Dim Point2 As Geometry.Point2d = CType(bColl(aInteger), Autodesk.AutoCAD.Geometry.Point2d)
                    aTh1 = Point2.X
                    aTh2 = Point2.Y
                    DistX = aTh1 - Center2D1.X
                    DistY = aTh2 - Center2D1.Y

                    'vec - vector between the base hole and center
                    Angle = vec.Angle
                    ' Angles of pi and 2 pi are folded to 0, so horizontal directions to the left
                    ' and to the right compare equal.
                    If Math.Abs(Angle - Math.PI) < 0.001 Or Math.Abs(Angle - Math.PI * 2) < 0.001 Then Angle = CDbl(0)

                    'vec1 - vector between the other hole and center
                    vec1 = New Vector2d(DistX, DistY)
                    Angle1 = vec1.Angle
                    Angle2 = vec1.Negate.Angle
                    If Math.Abs(Angle1 - Math.PI) < 0.001 Or Math.Abs(Angle1 - Math.PI * 2) < 0.001 Then Angle1 = CDbl(0)
                    If Math.Abs(Angle2 - Math.PI) < 0.001 Or Math.Abs(Angle2 - Math.PI * 2) < 0.001 Then Angle2 = CDbl(0)
                    If Math.Abs(Angle - Angle1) < 0.001 Or Math.Abs(Angle - Angle2) < 0.001 Then
                        'Angles are parallel or anti-parallel
                        ObjectID = CType(aColl(aInteger), Autodesk.AutoCAD.DatabaseServices.ObjectId)
                        dColl.Add(aInteger, ObjectID.ToString)
                    End If
                Next aInteger

                ' At least two aligned candidates besides the reference are required. The line's
                ' ends are then the points that hold both the smallest X and Y, and both the
                ' largest X and Y.
                If dColl.Count > 1 Then
                    'Set Center2D and EndXY values
                    'Center2D at the minimum X,Y
                    'and EndXY at the maximum X,Y
                    Dim maxX As Double = -99999999.0
                    Dim maxY As Double = -99999999.0
                    Dim minX As Double = 99999999.0
                    Dim minY As Double = 99999999.0
                    aR1 = Center2D1.X
                    aR2 = Center2D1.Y
                    If aR1 < minX Then minX = aR1
                    If aR2 < minY Then minY = aR2
                    If aR1 > maxX Then maxX = aR1
                    If aR2 > maxY Then maxY = aR2
                    For Each anInteger As Integer In dColl
                        Dim Point2 As Geometry.Point2d = CType(bColl(anInteger), Autodesk.AutoCAD.Geometry.Point2d)
                        aR1 = Point2.X
                        aR2 = Point2.Y
                        If aR1 < minX Then minX = aR1
                        If aR2 < minY Then minY = aR2
                        If aR1 > maxX Then maxX = aR1
                        If aR2 > maxY Then maxY = aR2
                    Next anInteger

                    ' Index 0 stands for the reference hole itself and is kept when no candidate
                    ' sits at the combined minimum or maximum.
                    Dim MinXInteger As Integer = 0, MaxXInteger As Integer = 0
                    aR1 = Center2D1.X
                    aR2 = Center2D1.Y
                    If Math.Abs(minX - aR1) < 0.001 And Math.Abs(minY - aR2) < 0.001 Then
                        MinXInteger = 0
                    End If
                    If Math.Abs(maxX - aR1) < 0.001 And Math.Abs(maxY - aR2) < 0.001 Then
                        MaxXInteger = 0
                    End If
                    For Each anInteger As Integer In dColl
                        Dim Point2 As Geometry.Point2d = CType(bColl(anInteger), Autodesk.AutoCAD.Geometry.Point2d)
                        aR1 = Point2.X
                        aR2 = Point2.Y
                        If Math.Abs(minX - aR1) < 0.001 And Math.Abs(minY - aR2) < 0.001 Then
                            MinXInteger = CInt(anInteger)
                        End If
                        If Math.Abs(maxX - aR1) < 0.001 And Math.Abs(maxY - aR2) < 0.001 Then
                            MaxXInteger = CInt(anInteger)
                        End If
                    Next anInteger
                    If MinXInteger = 0 Then
                        center2D = Center2D1
                    Else
                        center2D = CType(bColl(MinXInteger), Autodesk.AutoCAD.Geometry.Point2d)
                    End If
                    If MaxXInteger = 0 Then
                        EndPt = Center2D1
                    Else
                        EndPt = CType(bColl(MaxXInteger), Autodesk.AutoCAD.Geometry.Point2d)
                    End If

                    ' A zero pitch would make the walk below never advance, so coincident holes
                    ' skip the walk and fail as a line.
                    Dim SwitchStartAt1 As Boolean = True
                    If Math.Abs(DiffX) < 0.001 And Math.Abs(DiffY) < 0.001 Then
                        SwitchStartAt1 = False
                    End If
                    ' The reference is appended to all three collections so the walk can find it;
                    ' it becomes the last item in bColl.
                    bColl.Add(Center2D1)
                    dColl.Add(bColl.Count, refObjID.ToString)
                    aColl.Add(refObjID, refObjID.ToString)

                    'test the collection to make sure that holes are not missing
                    Dim Point As Geometry.Point2d = center2D
                    'Point loop until Point = EndPt
                    While SwitchStartAt1 = True
                        ' The walk stops on reaching the end point. Each step must land on a
                        ' member within 0.001, otherwise the set has a gap and is rejected. In the
                        ' example the walk goes from (2,5) to (2,6.25) and then to (2,7.5).
                        If Point.GetDistanceTo(EndPt) <= 0.001 Then Exit While
                        Point = New Point2d(Point.X + DiffX, Point.Y + DiffY)

                        Dim Switch As Boolean = False
                        For Each anInteger As Integer In dColl
                            Dim Point2 As Geometry.Point2d = CType(bColl(anInteger), Autodesk.AutoCAD.Geometry.Point2d)
                            If Point.GetDistanceTo(Point2) < 0.001 Then
                                Switch = True
                                Exit For
                            End If
                        Next

                        If Switch = False Then
                            SwitchStartAt1 = False
                        End If
                    End While

                    If SwitchStartAt1 = True Then
                        'Ok, valid line of holes
                        DistanceBetweenHoles = Math.Sqrt(DiffX * DiffX + DiffY * DiffY)
                        ' Every member, the reference included, is marked used, so the export loop
                        ' will not emit them again as single bores. The pitch in the example is
                        ' 1.25.
                        isHoleArray = True
                        For Each anInteger As Integer In dColl
                            'Add all the valid objectIds to the UsedObjIDs
                            'to ensure they do not get used
                            'by mistake elsewhere
                            ObjID = CType(aColl(anInteger), Autodesk.AutoCAD.DatabaseServices.ObjectId)
                            UsedObjIDs.Add(ObjID, ObjID.ToString)
                        Next
                    Else
                        ' Any failure marks only the reference as used; the other candidates stay
                        ' available for later entities.
                        UsedObjIDs.Add(refObjID, refObjID.ToString)
                        Exit Sub
                    End If

                Else
                    UsedObjIDs.Add(refObjID, refObjID.ToString)
                    Exit Sub
                End If
            Else
                UsedObjIDs.Add(refObjID, refObjID.ToString)
                Exit Sub
            End If

        Else
            UsedObjIDs.Add(refObjID, refObjID.ToString)
        End If
    End Sub

#End Region

#Region "MV_ProductDimensions"

    Private _MV_ProductExtentsXmin As Double
    Private _MV_ProductExtentsXmax As Double
    Private _MV_ProductExtentsYmin As Double
    Private _MV_ProductExtentsYmax As Double
    Private _MV_ProductExtentsZmin As Double
    Private _MV_ProductExtentsZmax As Double

    ''' <summary>
    ''' Grows the min/max box held in the class fields by one part's extents and returns the box
    ''' size rounded to 8 places. The fields start at zero and are changed only here, so the box
    ''' always contains the world origin and keeps growing across calls on the same instance. For
    ''' example, a single part from (10,0,0) to (40,24,30) gives width 40, depth 24 and height 30.
    ''' </summary>
    Private Sub MV_ProductDimensions(ByVal PartExtents As Autodesk.AutoCAD.DatabaseServices.Extents3d, ByRef Width As Double, ByRef Depth As Double, ByRef Height As Double)
        Dim ExtMin As Autodesk.AutoCAD.Geometry.Point3d
        Dim ExtMax As Autodesk.AutoCAD.Geometry.Point3d

        ExtMin = PartExtents.MinPoint
        ExtMax = PartExtents.MaxPoint

        If ExtMin.X < _MV_ProductExtentsXmin Then _MV_ProductExtentsXmin = ExtMin.X
        If ExtMin.Y < _MV_ProductExtentsYmin Then _MV_ProductExtentsYmin = ExtMin.Y
        If ExtMin.Z < _MV_ProductExtentsZmin Then _MV_ProductExtentsZmin = ExtMin.Z

        If ExtMax.X > _MV_ProductExtentsXmax Then _MV_ProductExtentsXmax = ExtMax.X
        If ExtMax.Y > _MV_ProductExtentsYmax Then _MV_ProductExtentsYmax = ExtMax.Y
        If ExtMax.Z > _MV_ProductExtentsZmax Then _MV_ProductExtentsZmax = ExtMax.Z

        Width = Math.Round(Math.Abs(_MV_ProductExtentsXmax - _MV_ProductExtentsXmin), 8)
        Depth = Math.Round(Math.Abs(_MV_ProductExtentsYmax - _MV_ProductExtentsYmin), 8)
        Height = Math.Round(Math.Abs(_MV_ProductExtentsZmax - _MV_ProductExtentsZmin), 8)
    End Sub

#End Region

#Region "MV_PartLocation"

    ''' <summary>
    ''' Turns the flattening matrix into the part's placement strings. The matrix is inverted so it
    ''' maps the flat part back to its assembled position. The rotation is then read as X, Y and Z
    ''' angles in degrees, and the origin is taken from the translation. The base point returned is
    ''' always 2.
    ''' </summary>
    Private Sub MV_PartLocation(ByVal OriginToFlatMat As Autodesk.AutoCAD.Geometry.Matrix3d, _
                                ByRef sBasePoint As String, ByRef sXOrigin As String, ByRef sYOrigin As String, ByRef sZOrigin As String, ByRef sXRotation As String, ByRef sYRotation As String, ByRef sZRotation As String)

        Dim mReferenceMatrix As Autodesk.AutoCAD.Geometry.Matrix3d = Autodesk.AutoCAD.Geometry.Matrix3d.Identity
        Dim mFlatMatrix As Autodesk.AutoCAD.Geometry.Matrix3d = OriginToFlatMat.Inverse

        Dim referenceXAxis As Autodesk.AutoCAD.Geometry.Vector3d = mReferenceMatrix.CoordinateSystem3d.Xaxis
        Dim referenceYAxis As Autodesk.AutoCAD.Geometry.Vector3d = mReferenceMatrix.CoordinateSystem3d.Yaxis
        Dim referenceZAxis As Autodesk.AutoCAD.Geometry.Vector3d = mReferenceMatrix.CoordinateSystem3d.Zaxis

        Dim objectXAxis As Autodesk.AutoCAD.Geometry.Vector3d = mFlatMatrix.CoordinateSystem3d.Xaxis
        Dim objectYAxis As Autodesk.AutoCAD.Geometry.Vector3d = mFlatMatrix.CoordinateSystem3d.Yaxis
        Dim objectZAxis As Autodesk.AutoCAD.Geometry.Vector3d = mFlatMatrix.CoordinateSystem3d.Zaxis

        'Autodesk Rotation Matrix post-multiplied by Cabinet Recognition Flattening Matrix
        Dim AMX As Double = mFlatMatrix(0, 0)
        ' Matrix3d is indexed as (row, column): row 0 gives AMX to AMZ, row 1 gives BMX to BMZ,
        ' and row 2 gives CMX to CMZ.
        Dim AMY As Double = mFlatMatrix(0, 1)
        Dim AMZ As Double = mFlatMatrix(0, 2)
        Dim BMX As Double = mFlatMatrix(1, 0)
        Dim BMY As Double = mFlatMatrix(1, 1)
        Dim BMZ As Double = mFlatMatrix(1, 2)
        Dim CMX As Double = mFlatMatrix(2, 0)
        Dim CMY As Double = mFlatMatrix(2, 1)
        Dim CMZ As Double = mFlatMatrix(2, 2)
        ' Near-zero entries are cleared first and near-unit entries then set to exactly 1 or -1,
        ' so axis-aligned parts give exact angles such as 90 and the exact tests on CMX below can
        ' detect the ±90 degree case.
        If Math.Abs(AMX) < 0.00001 Then AMX = CDbl(0)
        If Math.Abs(AMY) < 0.00001 Then AMY = CDbl(0)
        If Math.Abs(AMZ) < 0.00001 Then AMZ = CDbl(0)
        If Math.Abs(BMX) < 0.00001 Then BMX = CDbl(0)
        If Math.Abs(BMY) < 0.00001 Then BMY = CDbl(0)
        If Math.Abs(BMZ) < 0.00001 Then BMZ = CDbl(0)
        If Math.Abs(CMX) < 0.00001 Then CMX = CDbl(0)
        If Math.Abs(CMY) < 0.00001 Then CMY = CDbl(0)
        If Math.Abs(CMZ) < 0.00001 Then CMZ = CDbl(0)
        If Math.Abs(AMX - 1) < 0.00001 Then AMX = CDbl(1)
        If Math.Abs(AMX - -1) < 0.00001 Then AMX = CDbl(-1)
        If Math.Abs(AMY - 1) < 0.00001 Then AMY = CDbl(1)
        If Math.Abs(AMY - -1) < 0.00001 Then AMY = CDbl(-1)
        If Math.Abs(AMZ - 1) < 0.00001 Then AMZ = CDbl(1)
        If Math.Abs(AMZ - -1) < 0.00001 Then AMZ = CDbl(-1)
        If Math.Abs(BMX - 1) < 0.00001 Then BMX = CDbl(1)
        If Math.Abs(BMX - -1) < 0.00001 Then BMX = CDbl(-1)
        If Math.Abs(BMY - 1) < 0.00001 Then BMY = CDbl(1)
        If Math.Abs(BMY - -1) < 0.00001 Then BMY = CDbl(-1)
        If Math.Abs(BMZ - 1) < 0.00001 Then BMZ = CDbl(1)
        If Math.Abs(BMZ - -1) < 0.00001 Then BMZ = CDbl(-1)
        If Math.Abs(CMX - 1) < 0.00001 Then CMX = CDbl(1)
        If Math.Abs(CMX - -1) < 0.00001 Then CMX = CDbl(-1)
        If Math.Abs(CMY - 1) < 0.00001 Then CMY = CDbl(1)
        If Math.Abs(CMY - -1) < 0.00001 Then CMY = CDbl(-1)
        If Math.Abs(CMZ - 1) < 0.00001 Then CMZ = CDbl(1)
        If Math.Abs(CMZ - -1) < 0.00001 Then CMZ = CDbl(-1)

        Dim Ay, Ax, Az As Double
        'A			AcadXRotation	    AcadYRotation           AcadZRotation
        'B	    	XRotation           YRotation           	ZRotation
        'C	    	ROT X	            ROT Y            	    ROT P   
        'AMX        AMY AMZ
        'BMX BMY    BMZ
        'CMX CMY CMZ
        AMX = Math.Round(AMX, 8) : AMY = Math.Round(AMY, 8) : AMZ = Math.Round(AMZ, 8)
        BMX = Math.Round(BMX, 8) : BMY = Math.Round(BMY, 8) : BMZ = Math.Round(BMZ, 8)
        CMX = Math.Round(CMX, 8) : CMY = Math.Round(CMY, 8) : CMZ = Math.Round(CMZ, 8)

        ' Decomposes R = Rz·Ry·Rx: CMX is -sin(Y), CMY and CMZ give X, and BMX and AMX give Z. A
        ' part turned 90 degrees about Z has AMX 0, BMX 1, CMX 0, CMY 0 and CMZ 1, giving Ay = 0,
        ' Ax = 0 and Az = atan2(1, 0) = 90 degrees.
        If CMX <> CDbl(1) And CMX <> CDbl(-1) Then
            Ay = Math.Asin(-CMX)
            Ax = Math.Atan2(CMY, CMZ)
            Az = Math.Atan2(BMX, AMX)
        Else
            ' When CMX is exactly ±1 the Y angle is ±90 degrees and the X and Z turns coincide.
            ' BMX and AMX are then both 0, so Az = atan2(0, 0) = 0 and the combined turn is
            ' reported as X, read from row 0.
            If CMX = CDbl(-1) Then
                Ay = (Math.PI / 2)
                Ax = Math.Atan2(AMY, AMZ)
                Az = Math.Atan2(BMX, AMX)
            Else
                Ay = (-Math.PI / 2)
                Ax = Math.Atan2(-AMY, -AMZ)
                Az = Math.Atan2(BMX, AMX)
            End If
        End If

        Ax = Ax * (180 / Math.PI)
        Ay = Ay * (180 / Math.PI)
        Az = Az * (180 / Math.PI)

        ' The inverse's origin is where the flat part's local origin lands in the drawing. It is
        ' written as the X, Y and Z origin, with a Z within 0.001 of 0 written as 0.
        Dim mOrigin As Autodesk.AutoCAD.Geometry.Point3d = mFlatMatrix.CoordinateSystem3d.Origin

        Dim mBasePoint As Integer

        Dim X As Double
        Dim Y As Double
        Dim Z As Double

        mBasePoint = 2 '2M
        X = Math.Round(mOrigin.X, 8)
        Y = Math.Round(mOrigin.Y, 8)
        Z = Math.Round(mOrigin.Z, 8)
        If Math.Abs(Z) < 0.001 Then
            Z = CDbl(0)
        End If
        Dim xRot As Double = Math.Round(Ax, 8)
        Dim yRot As Double = Math.Round(Ay, 8)
        Dim zRot As Double = Math.Round(Az, 8)
        ' TrimEnd with this single character strips trailing zeros from the formatted numbers.
        Dim NoSwitches(0) As Char
        NoSwitches(0) = "0"c

        sBasePoint = CStr(mBasePoint)
        ' FormatNumber uses the current culture; the origins are written without digit grouping.
        ' Trailing zeros and a bare decimal point are then removed, so "12.50000000" becomes
        ' "12.5" and "3.00000000" becomes "3".
        sXOrigin = FormatNumber(X, 8, , , TriState.False)
        sXOrigin = sXOrigin.TrimEnd(NoSwitches)
        If sXOrigin.EndsWith(".") Then
            sXOrigin = sXOrigin.Replace(".", "")
        End If
        sYOrigin = FormatNumber(Y, 8, , , TriState.False)
        sYOrigin = sYOrigin.TrimEnd(NoSwitches)
        If sYOrigin.EndsWith(".") Then
            sYOrigin = sYOrigin.Replace(".", "")
        End If
        sZOrigin = FormatNumber(Z, 8, , , TriState.False)
        sZOrigin = sZOrigin.TrimEnd(NoSwitches)
        If sZOrigin.EndsWith(".") Then
            sZOrigin = sZOrigin.Replace(".", "")
        End If
        ' Rotation strings use FormatNumber's default digit grouping. The angles stay within ±180
        ' degrees, so no group separator appears.
        sXRotation = FormatNumber(xRot, 8)
        sXRotation = sXRotation.TrimEnd(NoSwitches)
        If sXRotation.EndsWith(".") Then
            sXRotation = sXRotation.Replace(".", "")
        End If
        sYRotation = FormatNumber(yRot, 8)
        sYRotation = sYRotation.TrimEnd(NoSwitches)
        If sYRotation.EndsWith(".") Then
            sYRotation = sYRotation.Replace(".", "")
        End If
        sZRotation = FormatNumber(zRot, 8)
        sZRotation = sZRotation.TrimEnd(NoSwitches)
        If sZRotation.EndsWith(".") Then
            sZRotation = sZRotation.Replace(".", "")
        End If
    End Sub


#End Region

#Region "MV_JobNumber"

    ''' <summary>
    ''' Returns a pseudo-random job number from 0 to 9999 as plain digits. The seed is minute +
    ''' second + millisecond, between 0 and 1117. FormatNumber with no decimals may insert a group
    ''' separator, which is removed, so 4821 becomes "4,821" and then "4821".
    ''' </summary>
    Private Function MV_JobNumber() As String
        Dim seed As Integer
        Dim C1 As System.DateTime

        C1 = System.DateTime.Now
        seed = C1.Minute + C1.Second + C1.Millisecond
        Dim Rand As New Random(seed)
        Return FormatNumber(CDbl(Rand.Next(10000)), 0).Replace(",", "")
    End Function

#End Region

#Region "MV_FacePlane"

    ''' <summary>
    ''' Classifies a flattened circle or polyline by the part face it lies on. Returns the face
    ''' number and a plane through the world origin with an axis-aligned normal, which callers use
    ''' to project the feature into 2D. Faces are 5 for +Z, 6 for -Z, 1 and 2 for +Y and -Y, and 3
    ''' and 4 for -X and +X. A through feature below Z 0 is lifted to Z 0 in place on the caller's
    ''' entity.
    ''' </summary>
    Private Sub MV_FacePlane(ByRef ent As Autodesk.AutoCAD.DatabaseServices.Entity, _
                            ByVal DepthOfPart As Double, _
                            ByVal BasePoint As Integer, _
                            ByRef FaceNumber As Integer, _
                            ByRef FacePlane As Geometry.Plane)
        Dim Normal As Geometry.Vector3d
        Dim circ As Autodesk.AutoCAD.DatabaseServices.Circle
        Dim poly As Autodesk.AutoCAD.DatabaseServices.Polyline
        Dim Elevation As Double
        Dim Thickness As Double
        Dim SwitchFlip As Boolean = False
        Dim Pt As Geometry.Point3d

        FaceNumber = 5

        'Define Plane Normal and PointOnPlane Components at Face #5
        If ent.GetType.Name.ToUpper = "CIRCLE" Then
            circ = CType(ent, Autodesk.AutoCAD.DatabaseServices.Circle)
            Elevation = circ.Center.Z
            Normal = circ.Normal
            Thickness = Math.Abs(circ.Thickness)
        Else
            'Polyline
            poly = CType(ent, Autodesk.AutoCAD.DatabaseServices.Polyline)
            Elevation = poly.Elevation
            Normal = poly.Normal
            Thickness = Math.Abs(poly.Thickness)
        End If

        'Special Checks For Flipping
        If Elevation < CDbl(0) And Normal.Z > CDbl(0) And Math.Abs(DepthOfPart - Thickness) < 0.01 Then
            'Feature faces back and elevation is negative, correct the elevation value
            Elevation = -Elevation
            ' Elevation below 0 with an up normal and a through depth: the feature is lifted so
            ' its base is at Z 0, its thickness is made positive, and it is then classed as face
            ' 5.
            If ent.GetType.Name.ToUpper = "CIRCLE" Then
                circ = CType(ent, Autodesk.AutoCAD.DatabaseServices.Circle)
                circ.Center = New Autodesk.AutoCAD.Geometry.Point3d(circ.Center.X, circ.Center.Y, 0)
                circ.Thickness = Math.Abs(circ.Thickness)
                ent = circ
            Else
                'Polyline
                poly = CType(ent, Autodesk.AutoCAD.DatabaseServices.Polyline)
                poly.Elevation = 0
                poly.Thickness = Math.Abs(poly.Thickness)
                ent = poly
            End If
        ElseIf Math.Abs(Elevation) > CDbl(0) And Math.Abs(Math.Abs(Elevation) - (DepthOfPart)) < 0.01 And Thickness < DepthOfPart Then
            'Feature faces back and elevation is positive, correct the normal value
            Normal = New Geometry.Vector3d(0, 0, -1)
            ' A feature whose elevation equals the part depth within 0.01 and which is shallower
            ' than the part sits on the far face; for a 0.75 part, elevation 0.75 and thickness
            ' 0.25 give face 6. SwitchFlip keeps that face's plane normal at +Z, the same plane as
            ' face 5.
            SwitchFlip = True
        End If

        'PointOnPlane is the world origin
        Pt = New Autodesk.AutoCAD.Geometry.Point3d(0.0, 0.0, 0.0)

        'Set plane
        'Try to Normalize the default top, counterclockwise viewing direction relative to XPos

        If Math.Abs(Normal.Z) > 0.001 Then
            'Looking at a face
            If Normal.Z > CDbl(0) Then
                'Face#5
                'XPos.T.Face#5
                'YLeft.CC.Face#5
                FaceNumber = 5
                Normal = New Geometry.Vector3d(0, 0, 1)
            Else
                'Face#6
                'XPos.T.Face#6 = XPos.Facing.Face#5
                'YLeft.CC.Face#6 = YLeft.CW.Face#5
                FaceNumber = 6
                If SwitchFlip = True Then
                    Normal = New Geometry.Vector3d(0, 0, 1)
                Else
                    Normal = New Geometry.Vector3d(0, 0, -1)
                End If
            End If
        Else
            ' Normals with Z near 0 mark edge faces. Y is tested before X, so a slanted edge
            ' normal is classed by its Y component.
            If Math.Abs(Normal.Y) > 0.001 Then
                'Looking at a side
                'Looking at a front
                If Normal.Y > 0.001 Then
                    'Face#1
                    'XPos.Facing.Face#1 = Top.AC.Face#1

                    FaceNumber = 1
                    Normal = New Geometry.Vector3d(0, 1, 0)
                Else
                    'Face#2
                    'XPos.Facing.Face#2 = Top.CC.Face#2
                    FaceNumber = 2
                    Normal = New Geometry.Vector3d(0, -1, 0)
                End If
            Else
                ' Negative X normals give face 3 and positive ones give face 4.
                If Normal.X < 0.001 Then
                    'Face#3
                    'XNeg.Facing.Face#3 = Top.CW.Face #3
                    FaceNumber = 3
                    Normal = New Geometry.Vector3d(-1, 0, 0)
                Else
                    'Face#4
                    'XPos.Facing.Face#4 = Top.AC.Face#4
                    FaceNumber = 4
                    Normal = New Geometry.Vector3d(1, 0, 0)
                End If
            End If
        End If

        FacePlane = New Autodesk.AutoCAD.Geometry.Plane(Pt, Normal)
    End Sub

#End Region

#Region "MV_PolylineToken"

    ''' <summary>
    ''' Builds the point and bulge strings of a routing token, plus the cut depth, for a flattened
    ''' circle or polyline. A circle becomes a closed four-arc polyline. Closed outlines are turned
    ''' so that OUTSIDE ones and all others run in opposite directions, and open RABBETLINE paths
    ''' are offset by half their width. Points are projected onto the face plane, mirrored in X on
    ''' face 3, and written as "x;y;depth" joined by "|". Bulges are joined by ";", and the name is
    ''' PLINE plus the face number.
    ''' </summary>
    Private Sub MV_PolylineToken(ByVal ent As Autodesk.AutoCAD.DatabaseServices.Entity, ByVal DepthOfPart As Double, ByVal sBasePoint As String, ByVal units As Double, ByRef Name As String, ByRef BulgeList As String, ByRef VectorLocations As String, ByRef DepthOfCut As Double)
        Dim circ As Autodesk.AutoCAD.DatabaseServices.Circle
        Dim poly As Autodesk.AutoCAD.DatabaseServices.Polyline = Nothing
        Dim pln As Autodesk.AutoCAD.Geometry.Plane = Nothing
        Dim FaceNumber As Integer

        MV_FacePlane(ent, DepthOfPart, CInt(sBasePoint), FaceNumber, pln)
        Dim PointOnPlane As Autodesk.AutoCAD.Geometry.Point3d = pln.PointOnPlane
        Dim PlanePointZ As Double = PointOnPlane.Z
        If Math.Abs(PlanePointZ) < 0.0001 Then
            'Change negative zero to zero, negative zero value confuses Vcarve
            PlanePointZ = CDbl(0)
        End If
        Dim LayerName As String
        Dim bulge As Double
        Dim CirZ As Double
        Dim Thickness As Double
        Dim p As Geometry.Point3d
        Dim TwoDPt As Geometry.Point2d
        Dim SwitchClosed As Boolean
        Dim i As Integer
        Dim PointCollection As New Collection
        Dim BulgeCollection As New Collection
        Dim Pt1 As Geometry.Point2d
        Dim Pt2 As Geometry.Point2d
        Dim sx, sy, sd As String
        Dim NoSwitches(0) As Char

        VectorLocations = ""
        BulgeList = ""
        LayerName = ent.Layer
        Select Case ent.GetType.Name.ToUpper
            Case "CIRCLE"
                circ = CType(ent, Autodesk.AutoCAD.DatabaseServices.Circle)
                Thickness = circ.Thickness
                p = circ.Center
                CirZ = Math.Abs(p.Z)

                ' The temporary polyline is built on the plane normal. It is disposed at the end
                ' because it is not ent.
                poly = New Autodesk.AutoCAD.DatabaseServices.Polyline
                poly.SetDatabaseDefaults()
                poly.Layer = circ.Layer
                poly.Normal = pln.Normal
                ' tan(90° / 4) ≈ 0.4142 is the bulge of a quarter circle, so four such vertices at
                ' the circle's east, north, west and south points close into the full circle.
                bulge = Math.Tan((90.0# * Math.PI / 180) / 4.0#)

                p = New Geometry.Point3d(circ.Center.X + circ.Radius, circ.Center.Y, PlanePointZ)
                TwoDPt = p.Convert2d(pln)
                poly.AddVertexAt(poly.NumberOfVertices, TwoDPt, bulge, 0, 0)
                p = New Geometry.Point3d(circ.Center.X, circ.Center.Y + circ.Radius, PlanePointZ)
                TwoDPt = p.Convert2d(pln)
                poly.AddVertexAt(poly.NumberOfVertices, TwoDPt, bulge, 0, 0)
                p = New Geometry.Point3d(circ.Center.X - circ.Radius, circ.Center.Y, PlanePointZ)
                TwoDPt = p.Convert2d(pln)
                poly.AddVertexAt(poly.NumberOfVertices, TwoDPt, bulge, 0, 0)
                p = New Geometry.Point3d(circ.Center.X, circ.Center.Y - circ.Radius, PlanePointZ)
                TwoDPt = p.Convert2d(pln)
                poly.AddVertexAt(poly.NumberOfVertices, TwoDPt, bulge, 0, 0)
                ' The circle's centre height and thickness carry over, so the depth formula below
                ' treats both entity types alike.
                poly.Elevation = CirZ
                poly.Thickness = Thickness
                poly.Closed = True

            Case "POLYLINE"
                poly = CType(ent, Autodesk.AutoCAD.DatabaseServices.Polyline)
                CirZ = Math.Abs(poly.Elevation)
                Thickness = poly.Thickness

        End Select

        SwitchClosed = poly.Closed

        If SwitchClosed = True Then
            Dim Pt3dc As New Geometry.Point3dCollection
            Dim BulgeList2 As New Geometry.DoubleCollection
            For i = 0 To poly.NumberOfVertices - 1
                Pt3dc.Add(poly.GetPoint3dAt(i))
                BulgeList2.Add(poly.GetBulgeAt(i))
            Next i
            ' The first point is repeated with a zero bulge so PlineDirection also sees the
            ' closing segment.
            If poly.Closed = True Then
                Pt3dc.Add(poly.GetPoint3dAt(0))
                BulgeList2.Add(0.0)
            End If
            Dim Direction As Double = SupportFunctions.PlineDirection(Pt3dc, BulgeList2)
            ' OUTSIDE contours are reversed when PlineDirection is negative and all other closed
            ' contours when it is positive, so the two kinds always end up turning opposite ways.
            ' A caller's polyline is reversed in place.
            If LayerName.ToUpper.StartsWith("OUTSIDE") = True Then
                If Direction < 0 Then
                    poly.ReverseCurve()
                End If
            Else
                If Direction > 0 Then
                    poly.ReverseCurve()
                End If
            End If
        Else
            ' For an open RABBETLINE path the width is the second-to-last underscore field of the
            ' layer name; a name ending "_0.75_1" gives width 0.75, and the path is offset by
            ' 0.375. Only the first offset curve is kept, and the others are disposed.
            If LayerName.ToUpper.StartsWith("RABBETLINE") = True Then
                'offset the rabbetline back depth
                'This needs to be done to give maximum support to the workpiece
                Dim RabbetStrings() As String = LayerName.Split(CChar("_"))
                Dim aWidth As Double = CDbl(RabbetStrings(UBound(RabbetStrings) - 1))
                aWidth = aWidth / 2.0#
                Dim OffsetCurves As Autodesk.AutoCAD.DatabaseServices.DBObjectCollection = poly.GetOffsetCurves(aWidth)
                If OffsetCurves.Count > 0 Then
                    poly = CType(OffsetCurves.Item(0), Autodesk.AutoCAD.DatabaseServices.Polyline)
                End If
                For k As Integer = 1 To OffsetCurves.Count - 1
                    OffsetCurves.Item(k).Dispose()
                Next
                OffsetCurves.Clear()
            End If
        End If
        ' Each vertex is projected onto the face plane. On face 3 X is mirrored and the bulge
        ' keeps its original sign; on every other face the bulge is negated.
        For i = 0 To poly.NumberOfVertices - 1
            p = poly.GetPoint3dAt(i)
            TwoDPt = p.Convert2d(pln)
            If FaceNumber = 3 Then
                TwoDPt = New Geometry.Point2d(-(TwoDPt.X), (TwoDPt.Y))
            End If

            PointCollection.Add(TwoDPt)
            bulge = poly.GetBulgeAt(i)
            bulge = -bulge
            If FaceNumber = 3 Then
                bulge = -bulge
            End If
            BulgeCollection.Add(bulge)
        Next i

        ' A closed path whose last point differs from its first gets the first point appended with
        ' a zero bulge, so the point list ends where it began.
        If SwitchClosed = True Then
            Pt1 = CType(PointCollection.Item(1), Autodesk.AutoCAD.Geometry.Point2d)

            'Last point back to the first point
            Pt2 = CType(PointCollection.Item(PointCollection.Count), Autodesk.AutoCAD.Geometry.Point2d)

            If Pt1.GetDistanceTo(Pt2) > 0.001 Then
                'add the closing point and bulge
                PointCollection.Add(Pt1)
                BulgeCollection.Add(0.0#)
            End If
        End If
        NoSwitches(0) = "0"c

        ' Depth of cut is |elevation| + |thickness|, or the difference on face 6. Elevation 0 with
        ' thickness -0.5 gives 0.5; on face 6, elevation 0.75 with thickness 0.25 also gives 0.5.
        If FaceNumber = 6 Then
            DepthOfCut = Math.Round(Math.Abs(CirZ) - Math.Abs(Thickness), 12)
        Else
            DepthOfCut = Math.Round(Math.Abs(CirZ) + Math.Abs(Thickness), 12)
        End If
        ' The same depth string goes with every point. Formatting without grouping and then
        ' trimming turns "0.500000000000" into "0.5".
        sd = FormatNumber(DepthOfCut, 12, , , TriState.False)
        sd = sd.TrimEnd(NoSwitches)
        If sd.EndsWith(".") Then
            sd = sd.Replace(".", "")
        End If

        'Construct the VectorLocations string
        For Each TwoDPt In PointCollection
            ' Points are joined in order with "|", each written as x;y;depth, for example
            ' "0;0;0.5|24;0;0.5".
            If VectorLocations <> "" Then
                VectorLocations = VectorLocations & "|"
            End If
            sx = FormatNumber(Math.Round(TwoDPt.X, 12), 12, , , TriState.False)
            sx = sx.TrimEnd(NoSwitches)
            If sx.EndsWith(".") Then
                sx = sx.Replace(".", "")
            End If

            sy = FormatNumber(Math.Round(TwoDPt.Y, 12), 12, , , TriState.False)
            sy = sy.TrimEnd(NoSwitches)
            If sy.EndsWith(".") Then
                sy = sy.Replace(".", "")
            End If
            VectorLocations = VectorLocations & sx & ";" & sy & ";" & sd
        Next


        'Construct the BulgeList string
        BulgeCollection.Remove(BulgeCollection.Count)
        ' The last bulge was removed just before this loop, so the list has one entry fewer than
        ' the points: one per segment, taken from each segment's start vertex.
        For Each bulge In BulgeCollection
            If BulgeList <> "" Then
                BulgeList = BulgeList & ";"
            End If
            ' Bulges are written with 14 decimals and default grouping, with trailing zeros
            ' trimmed as for the points.
            Dim s As String = FormatNumber(Math.Round(bulge, 14), 14)
            s = s.TrimEnd(NoSwitches)
            If s.EndsWith(".") Then
                s = s.Replace(".", "")
            End If
            BulgeList = BulgeList & s
        Next
        ' Only a polyline created here, from a circle or a rabbet offset, is disposed; the
        ' caller's entity stays alive.
        If poly IsNot ent Then poly.Dispose()
        Name = "PLINE" & CStr(FaceNumber)
    End Sub

#End Region

#Region "MV_ToolNumberAndOffset"

    ''' <summary>
    ''' Chooses a tool number from the table's type 3 tools, and the offset side, for one feature.
    ''' The target diameter DiaValue comes from the layer name for open groove polylines, from the
    ''' radius for circles, and from medial-axis measurements for closed polylines. The tools are
    ''' sorted by radius and up to four passes pick a match. ToolOffset is "L" for circles and
    ''' closed polylines and blank for open paths. A polyline argument may be reversed in place.
    ''' </summary>
    Private Sub MV_ToolNumberAndOffset(ByVal ent As Autodesk.AutoCAD.DatabaseServices.Entity, _
                               ByVal DepthOfPart As Double, _
                               ByVal DepthOfCut As Double, _
                               ByVal units As Double, _
                               ByRef ToolNumber As String, ByRef ToolOffset As String)

        Dim Poly As Autodesk.AutoCAD.DatabaseServices.Polyline = Nothing
        Dim TempLayer As String
        Dim Ip As Double = CDbl(0)
        Dim DiaValue As Double = CDbl(0)
        Dim SwitchCircle As Boolean = False
        Dim SwitchClosed As Boolean = False
        Dim p As Geometry.Point3dCollection
        Dim bulge As Geometry.DoubleCollection
        Dim VertexCount As Integer
        Dim Dir As Double
        Dim IsType As String
        Dim s() As String
        Dim fw As String
        Dim SwitchLayerMatch As Boolean = False
        Dim Tool As MV_Tool
        Dim SuitableToolCollection As New Collection
        Dim SwitchMatch As Boolean = False
        Dim ToolX As MV_Tool
        Dim ZeroDiff As Double
        Dim NumberOfVertices As Integer
        Dim GrooveOperation As Boolean = False
        Dim NarrowOperation As Boolean = False
        Dim medialAxisTransform As New CabinetRecognition.MedialAxisTransform
        Dim CircleDia As Double = CDbl(0)
        Dim SegmentDia As Double = CDbl(0)
        Dim SegmentType As Integer = 1
        ' Tools with a radius below 1/16 inch (1.5875 mm when units is 25.4) or above 1/2 inch
        ' (12.7 mm) are never chosen in the first three passes.
        Dim MinimumCorner As Double = 0.0625 * units
        Dim MaxToolRadius As Double = 0.5 * units

        TempLayer = ent.Layer

        ' A cut whose depth is within 0.01 inch (scaled by units) of the part thickness counts as
        ' a through cut, for example 0.745 in a 0.75 part.
        If Math.Abs(Math.Abs(DepthOfPart) - Math.Abs(DepthOfCut)) < (0.01 * units) Then NarrowOperation = True

        If ent.GetType.Name.ToUpper = "POLYLINE" Then
            Poly = CType(ent, Autodesk.AutoCAD.DatabaseServices.Polyline)
            If Poly.Closed = False Then
                'must be a groove
                s = TempLayer.Split(CChar("_"))
                fw = s(0)
                fw = fw.ToUpper
                ' For open polylines the layer's first underscore field names the groove type and
                ' its second-to-last field gives the width; "DADO_0.75_1" gives DiaValue 0.75.
                If fw.StartsWith("DADO") = True _
            Or fw.StartsWith("RABBET") = True _
            Or fw.StartsWith("BEVEL") = True _
            Or fw.StartsWith("SLOT") = True _
            Or fw.StartsWith("DOVETAIL") = True Then
                    DiaValue = CDbl(s(UBound(s) - 1))
                    Ip = DiaValue / CDbl(2)
                    SwitchLayerMatch = True
                    GrooveOperation = True
                End If
            End If
        End If
        If SwitchLayerMatch = False Then
            'Layer does not indicate a standard groove
            'Maybe a Nailer or Hinge
            IsType = ent.GetType.Name.ToUpper
            Select Case IsType
                Case "CIRCLE"
                    SwitchCircle = True
                    Ip = (CType(ent, Autodesk.AutoCAD.DatabaseServices.Circle)).Radius
                    DiaValue = Ip * 2
                    If TempLayer.ToUpper.StartsWith("OUTSIDE") = True Then
                        ' An OUTSIDE circle gets the diameter 999.9, larger than any tool within
                        ' the radius limits, so pass 2 picks the largest allowed tool.
                        DiaValue = 999.9
                    End If
                    SwitchClosed = True

                Case "POLYLINE"
                    SwitchCircle = False
                    Poly = CType(ent, Autodesk.AutoCAD.DatabaseServices.Polyline)
                    SwitchClosed = Poly.Closed
            End Select

            If SwitchCircle = False Then
                p = New Geometry.Point3dCollection
                bulge = New Geometry.DoubleCollection
                With Poly
                    For VertexCount = 0 To Poly.NumberOfVertices - 1
                        p.Add(Poly.GetPoint3dAt(VertexCount))
                        bulge.Add(Poly.GetBulgeAt(VertexCount))
                    Next
                    If Poly.Closed = True Then
                        p.Add(Poly.GetPoint3dAt(0))
                        bulge.Add(0.0)
                    End If

                    ' The direction is normalised as in MV_PolylineToken, and Dir is negated along
                    ' with each reversal so its sign matches the new direction before it goes to
                    ' MinimallyRayCastCircle.
                    Dir = SupportFunctions.PlineDirection(p, bulge)
                    If TempLayer.ToUpper.StartsWith("OUTSIDE") = True Then
                        'Outside = Counterclockwise
                        If Dir < 0 Then
                            Poly.ReverseCurve()
                            Dir = -Dir
                        End If
                    Else
                        'Existing Groove, probably should be clockwise if closed
                        If Dir > 0 Then
                            Poly.ReverseCurve()
                            Dir = -Dir
                        End If
                    End If

                    If SwitchClosed = True Then
                        'Inscribed circle will resolve to POSITIVE diamter

                        SegmentDia = medialAxisTransform.MinimallyRayCastCircle(Poly, CInt(Dir), SegmentType, BTR, Trans)
                        ' The ray-cast value is raised to at least MinimumCorner, and DevelopMA
                        ' then receives twice that value.
                        If SegmentDia < MinimumCorner Then
                            SegmentDia = MinimumCorner
                        End If
                        medialAxisTransform.DevelopMA(Poly, SegmentDia * 2, BTR, Trans)

                        CircleDia = medialAxisTransform.MinimallyInscribedCircle(BTR, Trans, SegmentDia, units)
                        'kill any circles smaller than 1/100 of an inch, sometimes they get created at the trailing edges of interior cut-outs
                        If CircleDia < 0.01 Then
                            CircleDia = CDbl(0)
                        End If

                        ' When both measurements are positive the smaller is used; when CircleDia
                        ' was cleared, SegmentDia is used. DiaValue is twice the chosen value, so
                        ' an open non-groove polyline, which skips this block, ends with DiaValue
                        ' 0.
                        If SegmentDia > CDbl(0) Then
                            If CircleDia > CDbl(0) Then
                                If SegmentDia < CircleDia Then
                                    Ip = SegmentDia
                                Else
                                    Ip = CircleDia
                                End If
                            Else
                                'If CircleDia is zero, that means that other checks have determined
                                'that the CircleDia is too small, probably there is fouling with
                                'interior features. Take the approach of the smaller diameter tool
                                Ip = SegmentDia
                            End If
                        Else
                            'There is no SegmentDia, rely on the circle
                            If CircleDia > CDbl(0) Then
                                Ip = CircleDia
                            End If
                        End If
                    End If
                    DiaValue = Ip * CDbl(2)

                End With
            End If
            SwitchLayerMatch = True
        Else
            ' For groove layers only the shape flags are set here; DiaValue already came from the
            ' layer name.
            IsType = ent.GetType.Name.ToUpper
            Select Case IsType
                Case "CIRCLE"
                    SwitchCircle = True
                    SwitchClosed = True

                Case "POLYLINE"
                    SwitchCircle = False
                    Poly = CType(ent, Autodesk.AutoCAD.DatabaseServices.Polyline)
                    SwitchClosed = Poly.Closed
            End Select
        End If
        For Each Tool In _MVToolTable
            ' Only type 3 tools are candidates. Each is inserted before the first tool with a
            ' larger radius, so the list runs from small to large: radii arriving as 0.25, 0.125,
            ' 0.5 end as 0.125, 0.25, 0.5. Equal radii keep their table order.
            If Tool.ToolType = 3 Then
                If SuitableToolCollection.Count > 0 Then
                    'Sort ToolCollection by ToolRadius small to large
                    NumberOfVertices = 1
                    For Each ToolX In SuitableToolCollection
                        If Tool.ToolRadius < ToolX.ToolRadius Then
                            SuitableToolCollection.Add(Tool, , NumberOfVertices)
                            Exit For
                        End If
                        NumberOfVertices = NumberOfVertices + 1
                    Next
                    ' The counter passes the last item only when no larger tool was found, so the
                    ' tool goes at the end.
                    If NumberOfVertices > SuitableToolCollection.Count Then
                        SuitableToolCollection.Add(Tool)
                    End If
                Else
                    SuitableToolCollection.Add(Tool)
                End If
            End If
        Next

        Dim CircleCheckDouble As Double
        ' The matching tolerance comes from the settings for the drawing's units.
        If units = CDbl(1) Then
            CircleCheckDouble = Settings.DimIncrementInch
        Else
            CircleCheckDouble = Settings.DimIncrementMetric
        End If

        ' Pass 1, for OUTSIDE contours, grooves and through cuts only, takes the first tool, and
        ' so the smallest, whose diameter matches DiaValue within the tolerance. DiaValue 0.75
        ' with tools of 0.25, 0.5 and 0.75 picks 0.75.
        If TempLayer.ToUpper.StartsWith("OUTSIDE") = True _
            Or GrooveOperation = True _
            Or NarrowOperation = True Then
            'Pass #1
            For Each Tool In SuitableToolCollection
                If Math.Abs(Tool.ToolDiameter - DiaValue) < CircleCheckDouble _
                And Tool.ToolRadius >= MinimumCorner _
                And Tool.ToolRadius <= MaxToolRadius Then
                    ToolNumber = CStr(Tool.ToolNumber)
                    SwitchMatch = True
                    Exit For
                End If
            Next
        End If
        ' Pass 2 has no Exit For, so the last qualifying tool wins: the largest tool smaller than
        ' DiaValue by more than the tolerance. In the example a pocket, which skips pass 1, gets
        ' 0.5.
        If SwitchMatch = False Then
            'Pass #2
            For Each Tool In SuitableToolCollection
                If Math.Abs(Tool.ToolDiameter - DiaValue) > CircleCheckDouble _
                And Tool.ToolRadius >= MinimumCorner _
                And Tool.ToolRadius <= MaxToolRadius _
                And Tool.ToolDiameter < DiaValue Then
                    ToolNumber = CStr(Tool.ToolNumber)
                    SwitchMatch = True
                End If
            Next
        End If
        ' Pass 3 applies only to OUTSIDE contours and through cuts.
        If SwitchMatch = False Then
            'Pass #3
            If TempLayer.ToUpper.StartsWith("OUTSIDE") = True _
                Or NarrowOperation = True Then
                For Each Tool In SuitableToolCollection
                    If Math.Abs(Tool.ToolDiameter - DiaValue) > CircleCheckDouble _
                    And Tool.ToolRadius >= MinimumCorner _
                    And Tool.ToolRadius <= MaxToolRadius _
                    And DiaValue > Tool.ToolDiameter Then
                        ToolNumber = CStr(Tool.ToolNumber)
                        SwitchMatch = True
                    End If
                Next
            End If
        End If
        If SwitchMatch = False Then
            'Pass #4
            ZeroDiff = 99999.9
            ' Pass 4 runs when nothing else matched and takes the smallest tool by radius,
            ' ignoring the radius limits. With no type 3 tools, ToolNumber keeps its incoming
            ' value.
            For Each Tool In SuitableToolCollection
                If Tool.ToolRadius < ZeroDiff Then
                    ToolNumber = CStr(Tool.ToolNumber)
                    ZeroDiff = Tool.ToolRadius
                End If
            Next
        End If

        If SwitchCircle Or (Not SwitchCircle And SwitchClosed) Then
            'Bosses
            ToolOffset = "L"
        Else
            ToolOffset = ""
        End If
    End Sub

#End Region

#Region "MV_DrillingOperation"

    ''' <summary>
    ''' Fills a drilling record for a flattened circle or polyline on a HOLE layer: the face from
    ''' MV_FacePlane, the diameter, the depth and the position, with the name BORE plus the face
    ''' number. For a circle, MV_LineOfHoles decides whether the hole belongs to a line of equal
    ''' holes; if so, X and Y give the line's start, EndX and EndY its end, and the pitch is
    ''' returned as well. Z is always set to the depth.
    ''' </summary>
    Private Sub MV_DrillingOperation(ByVal ent As Autodesk.AutoCAD.DatabaseServices.Entity, _
                                    ByRef ObjID As Autodesk.AutoCAD.DatabaseServices.ObjectId, _
                                    ByRef ObjIDs As Autodesk.AutoCAD.DatabaseServices.ObjectId(), _
                                    ByVal DepthOfPart As Double, _
                                    ByVal sBasePoint As String, _
                                    ByRef Name As String, _
                                    ByRef X As Double, _
                                    ByRef Y As Double, _
                                    ByRef Z As Double, _
                                    ByRef Diameter As Double, _
                                    ByRef Depth As Double, _
                                    ByRef EndX As Double, _
                                    ByRef EndY As Double, _
                                    ByRef DistanceBetweenHoles As Double, _
                                    ByRef UsedObjIDs As Collection, _
                                    ByVal OriginToFlatMat As Autodesk.AutoCAD.Geometry.Matrix3d, _
                                    ByVal thickness As Double)

        Dim circ As Autodesk.AutoCAD.DatabaseServices.Circle = Nothing
        Dim center As Geometry.Point3d
        Dim pln As Autodesk.AutoCAD.Geometry.Plane = Nothing
        Dim FaceNumber As Integer

        MV_FacePlane(ent, DepthOfPart, CInt(sBasePoint), FaceNumber, pln)

        Dim PointOnPlane As Autodesk.AutoCAD.Geometry.Point3d = pln.PointOnPlane
        Z = PointOnPlane.Z
        If Math.Abs(Z) < 0.0001 Then
            'Change negative zero to zero, negative zero value confuses Vcarve
            Z = 0.0
        End If

        ' End point and pitch default to 0, so single holes carry no line data.
        EndX = 0.0
        EndY = 0.0
        DistanceBetweenHoles = 0.0

        Dim center2D As Geometry.Point2d
        Dim EndPt As Geometry.Point2d
        Dim Z1, Z2 As Double

        If ent.GetType.Name.ToUpper = "CIRCLE" Then
            circ = CType(ent, Autodesk.AutoCAD.DatabaseServices.Circle)
            center = circ.Center
            ' Depth uses the same rule as the polyline tokens: |centre Z| + |thickness|, or the
            ' difference on face 6. A centre Z of 0 with thickness -0.5 gives 0.5.
            Diameter = Math.Round(Math.Abs(circ.Radius * CDbl(2)), 8)
            Z2 = Math.Abs(circ.Thickness)
            Z1 = Math.Abs(center.Z)
            If FaceNumber = 6 Then
                'Face 6 - hole is facing backwards
                Depth = Math.Round(Math.Abs(Z1) - Math.Abs(Z2), 8)
            Else
                'Face 1-5 - hole is facing forward
                Depth = Math.Round(Math.Abs(Z1) + Math.Abs(Z2), 8)
            End If
        Else
            Dim poly As Autodesk.AutoCAD.DatabaseServices.Polyline
            poly = CType(ent, Autodesk.AutoCAD.DatabaseServices.Polyline)
            ' A polyline hole's centre is the middle of its bounding box and its diameter is the
            ' box's X extent, both in world X and Y without face-plane projection. Bounds from
            ' (1,1) to (1.5,1.5) give centre (1.25,1.25) and diameter 0.5.
            Dim extents As Autodesk.AutoCAD.DatabaseServices.Extents3d = poly.Bounds.Value
            Dim ptMin As Autodesk.AutoCAD.Geometry.Point3d = extents.MinPoint
            Dim ptMax As Autodesk.AutoCAD.Geometry.Point3d = extents.MaxPoint
            center = New Autodesk.AutoCAD.Geometry.Point3d((ptMax.X + ptMin.X) / 2, (ptMax.Y + ptMin.Y) / 2, ptMax.Z)
            Diameter = Math.Round(Math.Abs(ptMax.X - ptMin.X), 8)
            Z2 = Math.Abs(poly.Thickness)
            Z1 = Math.Abs(poly.Elevation)
            If FaceNumber = 6 Then
                'Face 6 - hole is facing backwards
                Depth = Math.Round(Math.Abs(Z1) - Math.Abs(Z2), 8)
            Else
                'Face 1-5 - hole is facing forward
                Depth = Math.Round(Math.Abs(Z1) + Math.Abs(Z2), 8)
            End If
            X = Math.Round(center.X, 8)
            Y = Math.Round(center.Y, 8)
            Z = Math.Round(Depth, 8)
        End If

        Dim SwitchIsHoleArray As Boolean = False

        ' Only circles are tested for lines of holes. MV_LineOfHoles marks the reference circle as
        ' used whatever the outcome.
        If ent.GetType.Name.ToUpper = "CIRCLE" Then
            'Check for equal, parallel holes here
            'SwitchIsHoleArray is true when LineOfHoles() Is true
            Call MV_LineOfHoles(SwitchIsHoleArray, circ, DepthOfPart, ObjID, ObjIDs, center2D, EndPt, DistanceBetweenHoles, UsedObjIDs, sBasePoint, OriginToFlatMat, pln, thickness)

            If SwitchIsHoleArray = True Then
                'Holes were found
                EndX = Math.Round(EndPt.X, 8)
                EndY = Math.Round(EndPt.Y, 8)
                DistanceBetweenHoles = Math.Round(DistanceBetweenHoles, 8)
            Else
                ' A single hole is placed at its own centre, projected onto the face plane.
                center2D = center.Convert2d(pln)
            End If
            ' Face 3 mirrors X, as in MV_PolylineToken. EndX is mirrored too, so it stays 0 for
            ' single holes.
            If FaceNumber = 3 Then
                center2D = New Geometry.Point2d(-center2D.X, center2D.Y)
                EndX = -EndX
            End If

            X = Math.Round(center2D.X, 8)
            Y = Math.Round(center2D.Y, 8)
            Z = Math.Round(Depth, 8)
        End If

        Name = "BORE" & CStr(FaceNumber)
    End Sub

#End Region

End Class
