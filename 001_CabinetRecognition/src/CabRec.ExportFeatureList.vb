' Exports a text report for each part of the current cabinet assembly, and separately collects
' edge-band face data from a solid. BuildFeatureListForExport prompts for a directory and a job
' name. For each CabPart it resolves the solid from a stored hex handle and reads an order label
' from the solid's CREC_NAME extended data. It then turns the circles and polylines in the part's
' named group into ReportingData, sorts them with OrderFeatures, and writes a layer quantity table
' plus per-entity geometry to a uniquely named .txt file. Both methods work through the
' class-level DWG, DB, ED and Trans fields, and DefineEdgeBandColWithGrainDirection matches each
' face's material against the band entries in AppearanceCol.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports acadApp = Autodesk.AutoCAD.ApplicationServices.Core.Application

Partial Public Class CabRec

    ''' <summary>
    ''' Runs under a document lock with one transaction held in the shared Trans field. Finally
    ''' disposes that transaction whether the part loop commits or a prompt leaves early, so leaving
    ''' through Exit Sub discards the transaction without committing it.
    ''' </summary>
    Public Sub BuildFeatureListForExport()
        Dim FeatList As Collection = New Collection
        Dim PartList As Collection = New Collection
        ' TmpLayerList and TmpCntList are parallel arrays of distinct layer names and their
        ' occurrence counts, grown with ReDim Preserve and later sorted together.
        Dim TmpLayerList As String() = New String(0) {}
        Dim TmpCntList As Integer() = New Integer(0) {}
        Dim IdxPart As String
        Dim IdxPart2 As String
        ' TmpPartList stores, as keys, the 1-based PartList positions that have already been
        ' tallied, so each repeated layer is counted only once.
        Dim TmpPartList As New Collection

        Dim Ctr As Integer
        Dim i As Integer

        Dim OrderValue As String
        Dim XDInt As String

        Dim PartCnt As Integer
        Dim x As Integer
        Dim PartCtr As Integer
        Dim NewVal As Integer

        Dim TotalFeatures As Integer = 0

        ' These are the XData lookup constants: 1001 is the group code carrying the registered
        ' application name and 1000 is a string value, and the string that follows the app name is
        ' read as the part's order label.
        Dim AppName As String = "CREC_NAME"
        Dim TypeCD As Integer = 1001
        Dim DataCD As Integer = 1000
        Dim App_Found As Boolean
        Dim rb As ResultBuffer
        Dim NewHex As Handle = New Handle
        Dim EntHex As Long
        Dim EntObjID As ObjectId

        Dim DirName As String
        Dim JobName As String
        Dim FName As String

        Dim FeatInfo As New ReportingData

        DWG = acadApp.DocumentManager.MdiActiveDocument
        Using DocLock As DocumentLock = DWG.LockDocument(DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
        DB = DWG.Database
        ED = DWG.Editor
        Trans = DB.TransactionManager.StartTransaction()
        Try

        ' An empty reply falls back to JOBDirectory. Spaces are not allowed, so pressing space
        ' ends the entry as Enter does.
        Dim PLO As PromptStringOptions = New PromptStringOptions("Enter Directory Name<" + JOBDirectory + ">[X to Exit]: ")
        PLO.AllowSpaces = False
        Dim PR As PromptResult = ED.GetString(PLO)
        ' Cancelling, or typing X in either case, leaves the command, and the Finally block still
        ' disposes the transaction.
        If PR.Status <> PromptStatus.OK OrElse PR.StringResult.ToUpper = "X" Then Exit Sub
        DirName = PR.StringResult
        If DirName = "" Then
            DirName = JOBDirectory
        End If

        ' Adds a trailing separator of whichever kind the user typed, so C:\Jobs becomes C:\Jobs\.
        ' A name with no separator at all is left as a bare prefix and joined directly to the file
        ' name.
        If DirName.EndsWith("\") = False And DirName.Contains("\") Then
            DirName = DirName + "\"
        ElseIf DirName.EndsWith("/") = False And DirName.Contains("/") Then
            DirName = DirName + "/"
        End If

        PLO = New PromptStringOptions("Enter Job Name<" + CabAsmbly.AssemblyName + ">[X to Exit]: ")
        PLO.AllowSpaces = False
        PR = ED.GetString(PLO)
        If PR.Status <> PromptStatus.OK OrElse PR.StringResult.ToUpper = "X" Then Exit Sub
        JobName = PR.StringResult
        If JobName = "" Then
            JobName = CabAsmbly.AssemblyName
        End If

        'Loop through parts making up the assembly
        For Each p As CabPart In CabAsmbly
            'Open the Block table for read
            BT = Trans.GetObject(DB.BlockTableId,
                                    OpenMode.ForRead)
            'Open Model Space record for write
            BTR = BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)

            'Define new collection for features
            Dim TmpEntList As Collection = New Collection

            ' HCabAsmSolid holds the solid's handle as hexadecimal text. Parsing it in base 16 and
            ' rebuilding a Handle lets GetObjectId find the object, and the DirectCast throws if
            ' the handle names something other than a Solid3d.
            EntHex = Convert.ToInt64(p.HCabAsmSolid, 16)
            NewHex = New Handle(EntHex)
            EntObjID = DB.GetObjectId(False, NewHex, 0)
            Dim PartDBObj As DBObject = Trans.GetObject(EntObjID, OpenMode.ForRead)
            Dim PartObj As Solid3d = DirectCast(PartDBObj, Solid3d)

            ' OrderValue is cleared for each part, so a part without CREC_NAME data gets an empty
            ' label and its file falls back to the job name.
            OrderValue = ""
            'Valid only if Layer order is set for Part Assembly
            rb = PartObj.GetXDataForApplication(AppName)
            If IsNothing(rb) = False Then
                App_Found = False
                ' App_Found is set by the 1001 app-name entry and takes only the next 1000 string
                ' after it. If the buffer holds several app-name entries, the last one read wins.
                For Each tmpTV As TypedValue In rb
                    If App_Found = True Then
                        If tmpTV.TypeCode = DataCD Then
                            OrderValue = tmpTV.Value
                            App_Found = False
                        End If
                    End If
                    If tmpTV.TypeCode = TypeCD Then
                        App_Found = True
                    End If
                Next
                rb.Dispose()
            End If

            ' Builds the report title from the order label, the X extent, the Y extent and the
            ' thickness, each formatted to Decs places. For example, label A1 with extents 0..600
            ' by 0..720 and thickness 18 gives "A1 - 600.00 X 720.00 X 18.00" when Decs is 2.
            FName = OrderValue + " - " + FormatNumber(Math.Abs(p.Extents.MaxPoint.X - p.Extents.MinPoint.X), Decs) +
                                                        " X " + FormatNumber(Math.Abs(p.Extents.MaxPoint.Y - p.Extents.MinPoint.Y), Decs) +
                                                        " X " + FormatNumber(p.Thickness, Decs)

            Dim GPDICT As DBDictionary = Trans.GetObject(DB.GroupDictionaryId, OpenMode.ForRead)

            FeatList = New Collection
            'Retrieve entities in feature from nested group dictionary
            If IsDBNull(GPDICT) = False Then
                ' Features come from a group named CabRecPart plus the part's GroupNumber, such as
                ' CabRecPart7. A part without that group keeps an empty list and gets the "No
                ' Features" report.
                If GPDICT.Contains("CabRecPart" & p.GroupNumber) Then
                    FeatList = New Collection

                    'Get objectID
                    Dim TmpGrpID As ObjectId = GPDICT.GetAt("CabRecPart" & p.GroupNumber)
                    'Get group
                    Dim Grp As Group = Trans.GetObject(TmpGrpID, OpenMode.ForRead)
                    'Loop through objects in group
                    For Each grpObjId As ObjectId In Grp.GetAllEntityIds
                        Dim GrpEnt As DBObject = Trans.GetObject(grpObjId, OpenMode.ForRead)

                        'We only want to retrieve cabinet pieces, so skip solids, hatches and blockrefs
                        If GrpEnt.GetType.Name.ToUpper <> "SOLID3D" And GrpEnt.GetType.Name.ToUpper <> "HATCH" And GrpEnt.GetType.Name.ToUpper <> "BLOCKREFERENCE" Then
                            ' Anything that is not a solid, hatch or block reference is kept, so a
                            ' line or arc also lands here even though only circles and polylines
                            ' get a detailed section.
                            Dim TmpEnt As Entity = GrpEnt
                            FeatList.Add(TmpEnt)
                        End If
                    Next
                End If
            End If

            'Create new file to list features
            Dim FeatFile As String
            Dim newFeatFile As String
            ' Reports are named after the order label, or after the job name when the label is
            ' empty, inside DirName.
            If OrderValue = "" Then
                FeatFile = DirName + JobName
            Else
                FeatFile = DirName + OrderValue
            End If

            PartCnt = 0

            'Cycle through file name to find unique name
            If IO.File.Exists(FeatFile + ".txt") = True Then
                ' If Job.txt exists, the loop tries Job_1.txt, Job_2.txt and so on until a free
                ' name is found, so an existing report is not overwritten.
                newFeatFile = FeatFile
                Do While IO.File.Exists(newFeatFile + ".txt") = True
                    PartCnt = PartCnt + 1
                    newFeatFile = FeatFile + "_" + PartCnt.ToString
                Loop
                FeatFile = newFeatFile
            End If

            ' The writer is opened even when no features were found, so each part produces a file.
            Using objHeightStreamWriter As IO.StreamWriter = New IO.StreamWriter(FeatFile + ".txt", False)

                'Make sure there are features to list
                If FeatList.Count > 0 Then
                    'Cycle through feature list to retrieve layers and generate order
                    TotalFeatures = 0
                    ' Each kept entity adds its layer to PartList for the quantity table and
                    ' becomes one ReportingData in TmpEntList. Types other than CIRCLE and
                    ' POLYLINE get no Type set here, so they count in the quantity table and in
                    ' the total but print nothing in the entity section.
                    For Each p2 As Entity In FeatList
                        FeatInfo = New ReportingData
                        PartList.Add(p2.Layer, Nothing, Nothing, Nothing)
                        Select Case p2.GetType.Name.ToUpper
                            Case = "CIRCLE"
                                Dim TmpCircle As Circle = p2
                                FeatInfo.Type = "CIRCLE"
                                FeatInfo.Layer = TmpCircle.Layer
                                FeatInfo.Area = FormatNumber(TmpCircle.Area, Decs)
                                FeatInfo.CircleInfo.Diameter = FormatNumber(TmpCircle.Diameter, Decs)
                                FeatInfo.CircleInfo.CenterPoint = TmpCircle.Center
                                FeatInfo.CircleInfo.Extents = TmpCircle.GeometricExtents
                                'Define the distance from origin for use in sorting
                                FeatInfo.Distance = TmpCircle.Center.DistanceTo(New Point3d(0, 0, 0))
                                TmpCircle.Dispose()
                            ' GetType.Name is Polyline only for lightweight polylines. 2D and 3D
                            ' polyline classes have other type names and fall through this Select.
                            Case = "POLYLINE"
                                Dim TmpPline As Polyline = p2
                                FeatInfo.Type = "POLYLINE"
                                FeatInfo.Layer = TmpPline.Layer
                                FeatInfo.Area = FormatNumber(TmpPline.Area, Decs)
                                FeatInfo.PolylineInfo.Closed = TmpPline.Closed
                                FeatInfo.PolylineInfo.NumberOfVertices = TmpPline.NumberOfVertices
                                'Define the distance from origin for use in sorting
                                FeatInfo.Distance = TmpPline.GetClosestPointTo(New Point3d(0, 0, 0), False).DistanceTo(New Point3d(0, 0, 0))
                                Dim PtColl As New Point3dCollection
                                Dim BgeColl As New DoubleCollection
                                'If the polyline is closed and the first and last point are duplicates, ignore the last point
                                If TmpPline.Closed = True And TmpPline.GetPoint3dAt(0).DistanceTo(TmpPline.GetPoint3dAt(TmpPline.NumberOfVertices - 1)) < 0.0001 Then
                                    NewVal = 2
                                Else
                                    NewVal = 1
                                End If
                                For i = 0 To TmpPline.NumberOfVertices - NewVal
                                    PtColl.Add(TmpPline.GetPoint3dAt(i))
                                    BgeColl.Add(TmpPline.GetBulgeAt(i))
                                Next
                                ' Closed shapes are re-closed by appending the first point with a
                                ' zero bulge. For example, a closed square with 4 distinct
                                ' vertices gives NewVal 1, points 0..3 with their bulges (bulge 3
                                ' covers the closing segment), plus point 0 again, for 5 points
                                ' and 5 bulges.
                                If TmpPline.Closed = True Then
                                    PtColl.Add(TmpPline.GetPoint3dAt(0))
                                    BgeColl.Add(0)
                                End If

                                FeatInfo.PolylineInfo.Points = PtColl
                                FeatInfo.PolylineInfo.Bulges = BgeColl
                                TmpPline.Dispose()
                        End Select
                        TmpEntList.Add(FeatInfo, Nothing, Nothing, Nothing)
                        p2.Dispose()
                    Next
                    'Sort Extract based on
                    OrderFeatures(TmpEntList)

                    'Loop through features
                    i = 1
                    ' i is the 1-based position of IdxPart in PartList and PartCtr is that of
                    ' IdxPart2, while Ctr is the next free slot in the parallel arrays.
                    Ctr = 0
                    'Loop through parts to uniquify
                    For Each IdxPart In PartList
                        ' In this tally pass an unmarked layer counts itself plus every other
                        ' unmarked entry with the same name, and marks those entries so the outer
                        ' loop skips them. For example, layers A, B, A give A with 2 (marking
                        ' position 3) and B with 1, position 3 is then skipped, and TotalFeatures
                        ' becomes 3.
                        If TmpPartList.Contains(i) = False Then
                            OrderValue = IdxPart
                            PartCnt = 1
                            PartCtr = 1
                            For Each IdxPart2 In PartList
                                If i <> PartCtr Then
                                    If TmpPartList.Contains(PartCtr) = False Then
                                        XDInt = IdxPart2
                                        'Does the name exist in the TempLayerList array
                                        If OrderValue = XDInt Then
                                            PartCnt = PartCnt + 1
                                            'Mark item as read
                                            If TmpPartList.Contains(PartCtr) = False Then TmpPartList.Add(PartCtr, PartCtr)
                                        End If
                                    End If
                                End If
                                PartCtr = PartCtr + 1
                            Next

                            'Mark item as read
                            If TmpPartList.Contains(i) = False Then TmpPartList.Add(i, i)
                            'Extend array
                            ReDim Preserve TmpLayerList(Ctr)
                            ReDim Preserve TmpCntList(Ctr)

                            'Add Item to list
                            TmpLayerList(Ctr) = IdxPart
                            'Add Count values
                            TmpCntList(Ctr) = PartCnt
                            ' TotalFeatures sums the tallies, which equals the number of PartList
                            ' entries that were counted.
                            TotalFeatures = TotalFeatures + PartCnt
                            Ctr = Ctr + 1
                        End If
                        'Increment value index
                        i = i + 1
                    Next
                    'Sort Extract based on
                    Array.Sort(TmpLayerList, TmpCntList)

                    ' The two-array Array.Sort overload above orders the layer names
                    ' alphabetically and moves each count with its name. Each WriteLine(vbCrLf)
                    ' writes the break plus its own line terminator, which produces blank lines.
                    objHeightStreamWriter.WriteLine(vbCrLf)
                    objHeightStreamWriter.WriteLine(vbCrLf + "  Feature List for Part " + FName + ":")
                    objHeightStreamWriter.WriteLine(vbCrLf)
                    objHeightStreamWriter.WriteLine(vbCrLf + "    Qty.            Name")

                    'Loop through results and display
                    For i = 0 To UBound(TmpLayerList)
                        ' Builds the quantity column by left-padding the count to four characters
                        ' and then adding ten spaces, so 12 becomes "  12" followed by ten spaces
                        ' before the layer name.
                        OrderValue = TmpCntList(i)
                        While OrderValue.Length < 4
                            OrderValue = " " + OrderValue
                        End While

                        For x = 1 To 10
                            OrderValue = OrderValue + " "
                        Next
                        objHeightStreamWriter.WriteLine(vbCrLf + "  " + OrderValue + TmpLayerList(i))

                    Next

                    objHeightStreamWriter.WriteLine(vbCrLf + "  Entity Information for Part " + FName + ":")

                    'Loop through features in order
                    For Each p2 As Object In TmpEntList
                        ' Entities are written in the order OrderFeatures left in TmpEntList, and
                        ' only CIRCLE and POLYLINE records produce output.
                        FeatInfo = CType(p2, ReportingData)
                        Select Case FeatInfo.Type
                            Case = "CIRCLE"
                                objHeightStreamWriter.WriteLine("Feature Type: " & FeatInfo.Type)
                                objHeightStreamWriter.WriteLine("Feature Area: " & FeatInfo.Area)
                                objHeightStreamWriter.WriteLine("Feature Layer: " & FeatInfo.Layer)
                                objHeightStreamWriter.WriteLine("CenterPoint: " & FormatNumber(FeatInfo.CircleInfo.CenterPoint.X, Decs) & "," & FormatNumber(FeatInfo.CircleInfo.CenterPoint.Y, Decs) & "," & FormatNumber(FeatInfo.CircleInfo.CenterPoint.Z, Decs))
                                objHeightStreamWriter.WriteLine("Diameter: " & FeatInfo.CircleInfo.Diameter)
                                objHeightStreamWriter.WriteLine("Extents MinPoint: " & FormatNumber(FeatInfo.CircleInfo.Extents.MinPoint.X, Decs) & "," & FormatNumber(FeatInfo.CircleInfo.Extents.MinPoint.Y, Decs) & "," & FormatNumber(FeatInfo.CircleInfo.Extents.MinPoint.Z, Decs))
                                objHeightStreamWriter.WriteLine("Extents MaxPoint: " & FormatNumber(FeatInfo.CircleInfo.Extents.MaxPoint.X, Decs) & "," & FormatNumber(FeatInfo.CircleInfo.Extents.MaxPoint.Y, Decs) & "," & FormatNumber(FeatInfo.CircleInfo.Extents.MaxPoint.Z, Decs))
                                objHeightStreamWriter.WriteLine(vbCrLf)
                            Case = "POLYLINE"
                                objHeightStreamWriter.WriteLine("Feature Type: " & FeatInfo.Type)
                                objHeightStreamWriter.WriteLine("Feature Area: " & FeatInfo.Area)
                                objHeightStreamWriter.WriteLine("Feature Layer: " & FeatInfo.Layer)
                                objHeightStreamWriter.WriteLine("Number of Verticies: " & FeatInfo.PolylineInfo.NumberOfVertices)
                                objHeightStreamWriter.WriteLine("Is Feature Closed: " & FeatInfo.PolylineInfo.Closed)
                                ' Reuses i, which is free again once the quantity table is
                                ' written. Points and bulges share indices, so bulge n belongs to
                                ' the segment that starts at point n.
                                For i = 0 To FeatInfo.PolylineInfo.Points.Count - 1
                                    objHeightStreamWriter.WriteLine("Point " & i & ": " & FormatNumber(FeatInfo.PolylineInfo.Points.Item(i).X, Decs) & "," & FormatNumber(FeatInfo.PolylineInfo.Points.Item(i).Y, Decs) & "," & FormatNumber(FeatInfo.PolylineInfo.Points.Item(i).Z, Decs))
                                Next
                                For i = 0 To FeatInfo.PolylineInfo.Bulges.Count - 1
                                    objHeightStreamWriter.WriteLine("Bulge " & i & ": " & FormatNumber(FeatInfo.PolylineInfo.Bulges.Item(i), Decs))
                                Next
                                objHeightStreamWriter.WriteLine(vbCrLf)
                        End Select
                    Next

                    objHeightStreamWriter.WriteLine(vbCrLf)
                    ' The total repeats the quantity table's sum, including entities that had no
                    ' detailed section.
                    objHeightStreamWriter.WriteLine(vbCrLf + "  Total Features:  " & TotalFeatures)
                    objHeightStreamWriter.WriteLine(vbCrLf)
                    objHeightStreamWriter.WriteLine(vbCrLf)

                Else
                    ' For an empty feature list the report has only the header and a fixed
                    ' message, with no quantity table or total.
                    objHeightStreamWriter.WriteLine(vbCrLf)
                    objHeightStreamWriter.WriteLine(vbCrLf + "  Feature List for Part " + FName + ":")
                    objHeightStreamWriter.WriteLine(vbCrLf)
                    objHeightStreamWriter.WriteLine(vbCrLf + "  No Features available for selected part.")
                    objHeightStreamWriter.WriteLine(vbCrLf)
                    objHeightStreamWriter.WriteLine(vbCrLf)
                End If

                objHeightStreamWriter.Close()
            End Using

        Next

        'Commit transaction
        Trans.Commit()
        Finally
        Trans.Dispose()
        End Try
        End Using
    End Sub

    ''' <summary>
    ''' Returns one CabRec_EdgeBand for each matching pair of solid face and band appearance entry
    ''' in AppearanceCol, so a face that matches several entries appears several times. It relies on
    ''' DB and an open Trans set by the caller, because it reads the material dictionary and the
    ''' materials through them. An empty collection means no face matched.
    ''' </summary>
    Private Function DefineEdgeBandColWithGrainDirection(ByRef sol As Solid3d, mat As Matrix3d) As Collection
        Dim EBColl As New Collection
        Dim EBInfo As CabRec_EdgeBand
        Dim TmpMatID As ObjectId
        ' AppearDictID holds the material dictionary object itself and is used for the exact-name
        ' lookups below.
        Dim AppearDictID As DBDictionary = Trans.GetObject(DB.MaterialDictionaryId, OpenMode.ForRead)
        Dim MatDefinition As Material
        Dim MatName As String
        Dim Pass As Boolean
        Dim IsMatch As Boolean
        Dim Face As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim AppInfo As Appearance
        'Get Material for Face
        Dim objIds() As ObjectId = {sol.ObjectId}
        Dim br As Brep

        'Loop through faces in Solid
        Dim path As FullSubentityPath = New FullSubentityPath(objIds, New SubentityId(SubentityType.Null, New IntPtr(0)))
        br = New Autodesk.AutoCAD.BoundaryRepresentation.Brep(path)

        Using objBrep As Brep = br
            For Each Face In br.Faces
                Using NewFace As Autodesk.AutoCAD.BoundaryRepresentation.Face = Face
                    'Get face material
                    Try
                        ' Reading a face's material can throw. Either exception kind marks that
                        ' face as skipped instead of ending the scan.
                        TmpMatID = sol.GetSubentityMaterial(NewFace.SubentityPath.SubentId)
                        Pass = True
                    Catch ex As Autodesk.AutoCAD.Runtime.Exception
                        Pass = False
                    Catch ex As Exception
                        Pass = False
                    End Try

                    If Pass = True Then
                        For Each AppInfo In AppearanceCol
                            ' Only appearance entries whose SymType contains BAND, in any case,
                            ' are considered.
                            If AppInfo.SymType.ToUpper.Contains("BAND") Then
                                'Retrieve material definition
                                MatDefinition = Trans.GetObject(TmpMatID, OpenMode.ForRead)
                                'Check appearance name
                                If AppInfo.SymAppearance.ToUpper.Contains("*") Then
                                    ' A SymAppearance with asterisks is treated as a prefix: all
                                    ' asterisks are removed and the material name must start with
                                    ' the rest, ignoring case, so OAK* matches OAK_EDGE. The
                                    ' asterisk's position is not checked, so *OAK also becomes a
                                    ' prefix match on OAK.
                                    MatName = AppInfo.SymAppearance
                                    MatName = MatName.Replace("*", "")
                                    IsMatch = MatDefinition.Name.ToUpper.StartsWith(MatName.ToUpper)
                                Else
                                    MatName = AppInfo.SymAppearance
                                    ' Without a wildcard the name must exist in the material
                                    ' dictionary and resolve to the face's own material id.
                                    IsMatch = AppearDictID.Contains(MatName) AndAlso TmpMatID = AppearDictID.GetAt(MatName)
                                End If
                                If IsMatch Then
                                    EBInfo = New CabRec_EdgeBand
                                    Dim EBSurf As Autodesk.AutoCAD.Geometry.Surface = Face.Surface
                                    Using surf As Autodesk.AutoCAD.Geometry.Surface = EBSurf
                                        Dim surfDomains As Interval() = EBSurf.GetEnvelope()
                                        'Get the minimum parameter for each dimension on the surface
                                        Dim uMin As Double = surfDomains(0).LowerBound

                                        Dim vMin As Double = surfDomains(1).LowerBound
                                        'Find the middle
                                        Dim uMid As Double = uMin + (surfDomains(0).Length / 2)
                                        Dim vMid As Double = vMin + (surfDomains(1).Length / 2)
                                        'Define a point in the middle of the edge band
                                        Dim pt As Point2d = New Point2d(uMid, vMid)
                                        'Get the actual location of this point
                                        EBInfo.RefPt3D = (New PointOnSurface(surf, pt)).GetPoint()
                                    End Using
                                    'Add Element to collection
                                    EBInfo.Type = AppInfo.SymType
                                    ' For wildcard entries, Appearance stores the pattern with its
                                    ' asterisks removed, not the matched material's name.
                                    EBInfo.Appearance = MatName
                                    EBInfo.Offset = AppInfo.SymOffset
                                    EBInfo.Description = AppInfo.SymDescription
                                    EBColl.Add(EBInfo, Nothing, Nothing, Nothing)
                                End If
                            End If
                        Next
                    End If
                End Using
            Next
        End Using

        Return EBColl
    End Function

End Class
