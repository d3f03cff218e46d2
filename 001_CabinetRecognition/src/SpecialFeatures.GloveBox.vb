' Decides whether a 3D solid is a glove box and, if it is, adds a closed outline of its top face
' to model space on a layer named after the matched bolt size. The solid's boundary representation
' is scanned once to gather its horizontal faces, sorted by elevation, with one face per level. A
' fixed face count, three levels, a thickness band and a clearance check must all pass. Then the
' top face's single exterior loop is measured against a size table to pick the bolt. Only after
' that is a second Brep of the same solid opened to turn the loop's edges into an entity. The
' entity is written through a transaction on the active document.
Imports System.Math
Imports AcMpg = Autodesk.AutoCAD.Geometry
Imports AcDb = Autodesk.AutoCAD.DatabaseServices
Imports AcBrx = Autodesk.AutoCAD.Runtime
Imports AcBr = Autodesk.AutoCAD.BoundaryRepresentation
Imports acGe = Autodesk.AutoCAD.Geometry
Imports acApp = Autodesk.AutoCAD.ApplicationServices
Imports System.Linq


Partial Public Class SpecialFeatures


#Region "Function to check if Solid 3D is glove box or not"
    ''' <summary>
    ''' Features receives the new outline entity, and Completed reports whether one was added. mat
    ''' is applied to the outline once it is in the database. minPt and maxPt are passed by value,
    ''' so reusing them below changes nothing for the caller.
    ''' </summary>
    Private Sub IsGloveBox(ByRef Features As Collection, _
                            ByRef solt As AcDb.Solid3d, _
                            topZ As Double, _
                            botZ As Double, _
                            maxPt As AcMpg.Point3d, _
                            minPt As AcMpg.Point3d, _
                            solExtents As AcDb.Extents3d, _
                            mat As AcMpg.Matrix3d, _
                            ByRef Completed As Boolean)
        'purpose is to determine if solid3D is a glove box or not.
        Dim solidThickness As Double
        Dim bndblock As Autodesk.AutoCAD.Geometry.BoundBlock3d
        ' Holds one FaceInxZ per distinct horizontal level, kept in descending Z order, so item 1
        ' is the topmost level and item 3 the lowest.
        Dim ifaceZ As New Collection
        Dim jFaceZ As New Collection
        Dim cnt As Integer
        Dim facei, facej As FaceInxZ
        Dim repeat, Found As Boolean
        Dim loopMinPt, loopMaxPt As AcMpg.Point3d

        Dim minr As Double
        Dim EdgeZ_Clearance, PinZ, PlateZ As Double
        ' HoleDiam and BoltSize are parallel arrays: a matching diameter at index i selects
        ' BoltSize(i).
        Dim HoleDiam() As Double = {5.8019, 6.5519, 7.3019}
        Dim BoltSize() As String = {"ZR12FHV", "ZR1275D", "ZR125JJ"}
        Dim CPBoltSize As String
        'consts
        EdgeZ_Clearance = 0.4
        ' The thickness must lie between PlateZ and PinZ, and EdgeZ_Clearance is the required gap
        ' between the middle level and the thickness.
        PlateZ = 0.7
        PinZ = 0.8
        ' Width that the top loop must show along one axis, to within 0.001, before the other axis
        ' is looked up in HoleDiam.
        minr = 2.802
        CPBoltSize = ""

        Dim polyLn As AcDb.Polyline
        Dim closedPlaneHole As AcDb.Entity = Nothing
        Dim plnHole As acGe.Plane = Nothing
        Dim centerPt As New acGe.Point3d()
        Dim normalVec As acGe.Vector3d
        Dim perimeterCurves As Collection
        Dim conPt As acGe.Point3d
        Dim lyrtxt As String = ""
        Dim newLyr As AcDb.LayerTableRecord
        Dim brp As AcBr.Brep
        Dim f1 As AcBr.Face
        Dim loops As AcBr.BoundaryLoop
        Dim edges As AcBr.Edge
        Dim area As Double
        Dim loopInx As Integer
        Dim l As Double
        Dim i As Integer = 0

        Dim zval As Double
        Dim doInsert As Boolean
        Dim s1 As Double
        Dim l1 As Double = 0.001
        Dim MaxX, maxY As Double
        ' Starts False so that every early exit or failed check reports no glove box.
        Completed = False ' made true once the glove box outline is added
        l = 0.001 * 1

        'below section is to get first non repeatable decimal format
        area = 1
        ' Builds a tolerance of 0.1^(Settings.Decs-1), for example 0.01 when Decs is 3. When Decs
        ' is 1 the loop does not run and the tolerance stays 1. Despite its name, area is used as
        ' this tolerance throughout.
        For loopInx = 1 To Settings.Decs - 1
            area = area * 0.1
        Next

        'depth of the solid from its top and bottom Z values.
        solidThickness = System.Math.Abs(topZ - botZ)
        ' This Brep is disposed at the end of the Using block, which is why a second one is
        ' created later for the top face.
        brp = New AcBr.Brep(solt)

        Using brp
            ' Only solids with exactly 30 faces are examined; any other count leaves ifaceZ empty,
            ' so the method ends with Completed False.
            If brp.Faces.Count = 30 Then

                'get the height of face, corresponding to which z has largest area.
                'if more than 1 faces exist with height, then get the largest face
                repeat = False

                i = 0
                For Each f1 In brp.Faces
                    Using facex As AcBr.Face = f1
                        Try
                            bndblock = facex.BoundBlock
                            ' A face counts as horizontal when its bounding block's Z extent is
                            ' below the tolerance.
                            If Abs(bndblock.GetMaximumPoint.Z - bndblock.GetMinimumPoint.Z) < area Then
                                ' And binds tighter than Or, so this skips a face whose area is
                                ' below tolerance or whose bounding block is tiny on all three
                                ' axes. Only the Else branch records a face.
                                If facex.GetArea(l1, l) < area Or Abs(bndblock.GetMaximumPoint.X - bndblock.GetMinimumPoint.X) < area And Abs(bndblock.GetMaximumPoint.Y - bndblock.GetMinimumPoint.Y) < area And Abs(bndblock.GetMaximumPoint.Z - bndblock.GetMinimumPoint.Z) < area Then

                                Else

                                    'z and area required
                                    doInsert = True
                                    Found = False

                                    ' The face's elevation is the top of its bounding block.
                                    s1 = bndblock.GetMaximumPoint.Z
                                    facei = New FaceInxZ
                                    With facei
                                        .FaceInx = i
                                        .FaceZ = s1
                                        .Area = facex.GetArea(l1, l)

                                        ' 23 oct 2017 #3 start
                                        For Each loops In facex.Loops
                                            ' Only the first exterior loop's extents are stored,
                                            ' and Exit For stops the scan of loops there.
                                            With loops
                                                Select Case .LoopType
                                                    Case AcBr.LoopType.LoopExterior
                                                        Call SupportFunctions.GetMinMaxOfLoop(loops, loopMinPt, loopMaxPt)
                                                        facei.minPt = loopMinPt
                                                        facei.maxPt = loopMaxPt
                                                        Exit For
                                                End Select
                                            End With
                                        Next
                                        ' Cloned so the stored box stays usable after the face is
                                        ' disposed at the end of its Using block.
                                        .BndBox = bndblock.Clone
                                        ' 23 oct 2017 #3 end

                                    End With
                                    If ifaceZ.Count = 0 Then
                                        ifaceZ.Add(facei)
                                    Else
                                        cnt = ifaceZ.Count
                                        For inx As Integer = 1 To cnt

                                            ' A face within 0.01*Units of an existing level is
                                            ' treated as the same level, and it replaces the entry
                                            ' only when its area is larger.
                                            facej = ifaceZ.Item(inx)
                                            zval = facej.FaceZ
                                            'max area face in top with  0.01/0.000 unit diffrence is taken as master face
                                            ' 23 oct 2017 #1 start

                                            If Abs(s1 - zval) < 0.01 * Units Then

                                                ' 23 oct 2017 #1 end
                                                'largest face will come first
                                                If facei.Area > facej.Area Then
                                                    ' Collection is 1-based. Adding before the index and
                                                    ' then removing the old entry, now one further on,
                                                    ' swaps in the larger face at the same place.
                                                    'face with lower index and largest area will come 1st
                                                    ifaceZ.Add(facei, , inx)
                                                    ifaceZ.Remove(inx + 1)
                                                End If
                                                ' Same-level faces never add a new entry, which
                                                ' keeps one entry per level.
                                                doInsert = False
                                                Exit For
                                            End If

                                        Next
                                        If doInsert Then
                                            '16:33 11may2018 added count of ifacez, becauseonce value was 1, loop maint carried only upto 1

                                            cnt = ifaceZ.Count
                                            ' The count is read again because ifaceZ may have
                                            ' grown. The face is inserted before the first entry
                                            ' lower than itself, which keeps the order descending.
                                            ' For example, Zs of 0.4, 0.8 and 0 end as 0.8, 0.4,
                                            ' 0.
                                            For inx As Integer = 1 To cnt
                                                facej = ifaceZ.Item(inx)
                                                zval = facej.FaceZ

                                                ' If 457 to 502 elevation is decremental
                                                If s1 > zval Then
                                                    'inx is for face index, otherwise elevation if 457 comes later and 502 comes frist,
                                                    'then 502 would come later even that is topmost and cliped
                                                    ifaceZ.Add(facei, , inx)
                                                    Found = True
                                                    Exit For
                                                End If
                                            Next
                                            If Not Found Then
                                                ' Lower than every existing level, so it goes to the
                                                ' end.
                                                ifaceZ.Add(facei)
                                            End If
                                        End If
                                    End If
                                End If
                            End If

                        Catch ex As AcBr.Exception
                            'if any loop contain downloop
                        End Try
                    End Using
                    If repeat Then
                        Exit For
                    End If
                    ' Incremented for every face, whether skipped, recorded or failed, so FaceInx
                    ' is the face's position in brp.Faces as used for the lookup below.
                    i += 1
                Next

            End If
        End Using

        ' The solid must have exactly three horizontal levels.
        If ifaceZ.Count = 3 Then
            ' The thickness must lie within [0.699, 0.801], that is, PlateZ and PinZ widened by
            ' l1.
            If PlateZ <= solidThickness + l1 And PinZ >= solidThickness - l1 Then
                facei = ifaceZ.Item(2)
                ' Checks the middle level against the clearance. For example, a thickness of 0.75
                ' with the middle level at 0.35 gives 0.75-0.35-0.4 = 0, which passes.
                If Abs(solidThickness - Abs(facei.FaceZ) - EdgeZ_Clearance) < 0.001 Then
                    brp = New AcBr.Brep(solt)
                    Using brp
                        facei = ifaceZ.Item(1)
                        ' This relies on the new Brep listing faces in the same order as the first
                        ' scan, because FaceInx came from that enumeration.
                        f1 = brp.Faces.ElementAtOrDefault(facei.FaceInx)
                        Using f1
                            Try
                                ' The top face must have one loop, with no inner holes, and that
                                ' loop must be exterior.
                                If f1.Loops.Count = 1 Then
                                    loops = f1.Loops.ElementAtOrDefault(0)
                                    With loops
                                        Select Case loops.LoopType
                                            Case AcBr.LoopType.LoopExterior
                                                minPt = .BoundBlock.GetMinimumPoint
                                                maxPt = .BoundBlock.GetMaximumPoint
                                                MaxX = Abs(maxPt.X - minPt.X)
                                                maxY = Abs(maxPt.Y - minPt.Y)
                                                ' One side of the loop must equal minr. The other
                                                ' side is then matched against HoleDiam. For
                                                ' example, X = 2.802 and Y = 6.5519 give index 1 and
                                                ' BoltSize(1).
                                                If Abs(MaxX - minr) < 0.001 Then

                                                    For i = 0 To HoleDiam.Count - 1
                                                        If Abs(maxY - HoleDiam(i)) < 0.001 Then
                                                            CPBoltSize = BoltSize(i)
                                                            Exit For
                                                        End If
                                                    Next

                                                ElseIf Abs(maxY - minr) < 0.001 Then

                                                    For i = 0 To HoleDiam.Count - 1
                                                        If Abs(MaxX - HoleDiam(i)) < 0.001 Then
                                                            CPBoltSize = BoltSize(i)
                                                            Exit For
                                                        End If
                                                    Next

                                                End If


                                                ' An empty string means neither axis matched, so
                                                ' nothing is drawn and Completed stays False.
                                                If CPBoltSize <> "" Then

                                                    ' centerPt is still the default origin, so the plane
                                                    ' is horizontal at height topZ.
                                                    centerPt = New acGe.Point3d(centerPt.X, centerPt.Y, topZ)
                                                    normalVec = New acGe.Vector3d(0, 0, 1)
                                                    plnHole = New acGe.Plane(centerPt, normalVec)
                                                    perimeterCurves = New Collection()
                                                    Try
                                                        For Each edges In loops.Edges
                                                            Using edges
                                                                Using cur As acGe.Curve3d = edges.Curve
                                                                    If Not IsNothing(cur) Then
                                                                        ' Degenerate edge curves are left out. Kept curves
                                                                        ' are cloned so they outlive the edge and curve
                                                                        ' disposed by the Using blocks.
                                                                        If cur.IsDegenerate(cur) = False Then
                                                                            perimeterCurves.Add(cur.Clone)
                                                                        End If
                                                                    End If
                                                                End Using
                                                            End Using
                                                        Next
                                                    Catch ex As AcBr.Exception
                                                        ' If the loop's edges cannot be read, the plane and
                                                        ' any curves cloned so far are released, and the
                                                        ' method returns with no outline added.
                                                        plnHole.Dispose()
                                                        For Each c As acGe.Curve3d In perimeterCurves
                                                            c.Dispose()
                                                        Next
                                                        Exit Sub
                                                    End Try


                                                    closedPlaneHole = SupportFunctions.ConvertLoopToEntity(perimeterCurves, plnHole, False)
                                                    plnHole.Dispose()

                                                    ' The clones are only needed to build the entity, so
                                                    ' they are released right after.
                                                    For Each c As acGe.Curve3d In perimeterCurves
                                                        c.Dispose()
                                                    Next

                                                    ' The CType cast throws unless the helper returned a
                                                    ' Polyline.
                                                    polyLn = CType(closedPlaneHole, AcDb.Polyline)
                                                    conPt = SupportFunctions.GetMidPointofLongestSegment(polyLn)
                                                    ' polyLn and closedPlaneHole are the same object, so
                                                    ' whatever NewStartPoint changes is carried into the
                                                    ' entity added below.
                                                    Call SupportFunctions.NewStartPoint(polyLn, conPt)


                                                    DWG = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
                                                    ' The document lock wraps the whole transaction.
                                                    ' DWG, DB, Trans, LT, BT and BTR are assigned here
                                                    ' rather than declared locally, so their values
                                                    ' remain after the call.
                                                    Using DWG.LockDocument(Autodesk.AutoCAD.ApplicationServices.DocumentLockMode.ProtectedAutoWrite, vbNullString, vbNullString, True)
                                                    DB = DWG.Database

                                                    Trans = DB.TransactionManager.StartTransaction
                                                    Try
                                                    LT = Trans.GetObject(DB.LayerTableId, AcDb.OpenMode.ForRead)

                                                    BT = CType(Trans.GetObject(DB.BlockTableId, AcDb.OpenMode.ForRead), AcDb.BlockTable)
                                                    ' Model space is opened for write so the outline can
                                                    ' be appended to it.
                                                    BTR = CType(BT(AcDb.BlockTableRecord.ModelSpace).GetObject(AcDb.OpenMode.ForWrite), AcDb.BlockTableRecord)
                                                    lyrtxt = "HMIGloveBox_" & CPBoltSize

                                                    ' One layer exists per bolt size and is created only
                                                    ' the first time it is needed.
                                                    If Not LT.Has(lyrtxt) Then
                                                        newLyr = New AcDb.LayerTableRecord()
                                                        newLyr.Name = lyrtxt
                                                        ' The layer table was opened for read and must be
                                                        ' upgraded before Add.
                                                        LT.UpgradeOpen()
                                                        LT.Add(newLyr)
                                                        ' Registering the new layer with the transaction
                                                        ' ties it to the commit.
                                                        Trans.AddNewlyCreatedDBObject(newLyr, True)
                                                    End If

                                                    ' The layer name is assigned before the append, and
                                                    ' by this point the layer exists in the table.
                                                    closedPlaneHole.Layer = lyrtxt
                                                    BTR.AppendEntity(closedPlaneHole)
                                                    Trans.AddNewlyCreatedDBObject(closedPlaneHole, True)
                                                    ' The entity is fetched again for write through its
                                                    ' new ObjectId before it is transformed.
                                                    closedPlaneHole = Trans.GetObject(closedPlaneHole.ObjectId, AcDb.OpenMode.ForWrite)

                                                    ' The transform is applied only once the outline is
                                                    ' in the database, so the stored geometry is the
                                                    ' loop mapped through mat.
                                                    closedPlaneHole.TransformBy(mat)

                                                    ' The caller's collection holds the
                                                    ' database-resident entity, not a copy.
                                                    Features.Add(closedPlaneHole)
                                                    Completed = True
                                                    Trans.Commit()
                                                    Finally
                                                    ' Disposing a transaction that was never committed
                                                    ' aborts it, so a failure before Commit leaves
                                                    ' neither the layer nor the outline in the drawing.
                                                    Trans.Dispose()
                                                    End Try
                                                    End Using
                                                    ' Returns at once after a successful insert, and the
                                                    ' Using blocks dispose the face and the Brep on the
                                                    ' way out.
                                                    Exit Sub
                                                End If


                                        End Select
                                    End With
                                End If
                            Catch ex As AcBr.Exception

                            End Try
                        End Using
                    End Using
                End If
            End If

        End If


    End Sub


#End Region


End Class
