' Reads a symbol settings text file into Settings, then imports each symbol drawing from the
' application's Symbols folder as a block and measures its boundary polyline to build appearance
' records and matching materials. The loop helpers work on BoundaryLoop geometry. They find the
' longest edge, orient it toward the longer of its two neighbours, and turn it into either a unit
' vector or an angle against the configured X direction. Another helper tests a loop against an
' appearance's element count and a perpendicular edge of set length. ReadCurrentSymbolSettings
' fills Settings.AppearanceRec and Settings.CurrentSymbolSettings, and
' RetrieveSymbolsAndAppearances reads both, so the retrieval depends on the reader having run
' first.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports System.IO
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.PlottingServices
Imports Autodesk.AutoCAD.Publishing
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Settings = CabinetRecognition.Settings

Partial Public Class CabRec

#Region "CabinetRecognition Miscellaneous Variables"

#End Region

#Region "Properties"

#End Region


#Region "Main Functions"


#Region "Support Functions"

    ''' <summary>
    ''' Finds the longest edge of the loop and returns a unit vector along it, pointing toward the
    ''' corner it shares with the longer of its two neighbouring edges; the same vector is also
    ''' written to lngSideVector. Example: edge lengths 10, 40, 5, 40 select the first 40 (index 1).
    ''' The previous edge (10) is not shorter than the next (5), so the vector points toward the end
    ''' joined to the 10-long edge.
    ''' </summary>
    Private Function GetVectorFromXAxisSymbol(ByRef lp As BoundaryLoop,
                                              mat As Matrix3d, ByRef lngSideVector As Vector3d) As Vector3d

        ' Starts below any real length, so the first edge always becomes the initial candidate.
        Dim maxDistance As Double = -99999999
        Dim index As Integer = 0
        Dim ctr As Integer = 0
        Dim prevIndex, nextIndex As Integer

        Dim edg, edg1, edg0 As Edge
        Dim dist0, dist1 As Double
        Dim oldPnt As Point3d
        Dim newPnt As Point3d
        Dim tempDouble As Double

        ' The position counted during this walk from edge 0 is later used as an index into
        ' lp.Edges. Only a strictly longer edge moves it, so ties keep the earliest edge.
        For Each edg In lp.GetEdgesStartingFrom(lp.Edges(0))
            Using edg
                tempDouble = edg.Vertex1.Point.DistanceTo(edg.Vertex2.Point)
                If tempDouble > maxDistance Then
                    index = ctr
                    maxDistance = tempDouble
                End If
            End Using
            ctr += 1
        Next

        ' Neighbour indices wrap around the loop: the edge before index 0 is the last edge, and
        ' the edge after the last is edge 0.
        prevIndex = index - 1

        If prevIndex < 0 Then
            prevIndex = lp.Edges.Count - 1
        End If

        edg0 = lp.Edges(prevIndex)
        Using edg0
            dist0 = edg0.Vertex1.Point.DistanceTo(edg0.Vertex2.Point)
        End Using

        nextIndex = index + 1
        If nextIndex > lp.Edges.Count - 1 Then
            nextIndex = 0
        End If

        edg1 = lp.Edges(nextIndex)
        Using edg1
            dist1 = edg1.Vertex1.Point.DistanceTo(edg1.Vertex2.Point)
        End Using

        ' Picks the longer neighbour: the next edge when the previous one is shorter, otherwise
        ' the previous one, which also wins a tie.
        If dist0 < dist1 Then
            edg1 = lp.Edges(nextIndex)
            Using edg1
                edg = lp.Edges(index)
                Using edg
                    ' If the longest edge's first vertex lies within 0.001 * Units of either end
                    ' of the chosen neighbour, the vector runs from Vertex2 to Vertex1; otherwise
                    ' it runs from Vertex1 to Vertex2, so for adjacent loop edges it ends at their
                    ' shared corner.
                    If (edg.Vertex1.Point.DistanceTo(edg1.Vertex1.Point) < 0.001 * Units) Or
                       (edg.Vertex1.Point.DistanceTo(edg1.Vertex2.Point) < 0.001 * Units) Then
                        oldPnt = edg.Vertex2.Point
                        newPnt = edg.Vertex1.Point
                    Else
                        oldPnt = edg.Vertex1.Point
                        newPnt = edg.Vertex2.Point
                    End If
                End Using
            End Using
        Else
            edg0 = lp.Edges(prevIndex)
            Using edg0
                edg = lp.Edges(index)
                Using edg
                    If (edg.Vertex1.Point.DistanceTo(edg0.Vertex1.Point) < 0.001 * Units) Or
                       (edg.Vertex1.Point.DistanceTo(edg0.Vertex2.Point) < 0.001 * Units) Then
                        oldPnt = edg.Vertex2.Point
                        newPnt = edg.Vertex1.Point
                    Else
                        oldPnt = edg.Vertex1.Point
                        newPnt = edg.Vertex2.Point
                    End If
                End Using
            End Using
        End If

        Dim basePnt As Point3d = New Point3d(oldPnt.X, oldPnt.Y, oldPnt.Z)
        Dim targetPnt As Point3d = New Point3d(newPnt.X, newPnt.Y, newPnt.Z)
        Dim vec As New Vector2d(newPnt.X - oldPnt.X, newPnt.Y - oldPnt.Y)

        Dim vec3d As Vector3d

        vec3d = New Vector3d(newPnt.X - oldPnt.X, newPnt.Y - oldPnt.Y, newPnt.Z - oldPnt.Z)
        vec3d = vec3d.MultiplyBy(1 / vec3d.Length)

        ' The ByRef parameter and the return value carry the same normalized vector.
        lngSideVector = vec3d

        Return lngSideVector

    End Function

    ''' <summary>
    ''' Repeats the longest-edge and longer-neighbour selection of GetVectorFromXAxisSymbol to
    ''' orient that edge, moves the vector into the frame given by mat, and returns the X symbol
    ''' direction setting (passed through SupportFunctions.Radians) minus the edge's planar angle.
    ''' </summary>
    Private Function XAxisAngleOfLoop(ByRef lp As BoundaryLoop, mat As Matrix3d, lngSideVector As Vector3d) As Double

        Dim maxDistance As Double = -99999999
        Dim index As Integer = 0
        Dim ctr As Integer = 0
        Dim prevIndex, nextIndex As Integer

        Dim edg, edg1, edg0 As Edge
        Dim dist0, dist1 As Double
        Dim oldPnt As Point3d
        Dim newPnt As Point3d
        Dim tempDouble As Double

        For Each edg In lp.GetEdgesStartingFrom(lp.Edges(0))
            Using edg
                tempDouble = edg.Vertex1.Point.DistanceTo(edg.Vertex2.Point)
                If tempDouble > maxDistance Then
                    index = ctr
                    maxDistance = tempDouble
                End If
            End Using
            ctr += 1
        Next

        prevIndex = index - 1

        If prevIndex < 0 Then
            prevIndex = lp.Edges.Count - 1
        End If

        edg0 = lp.Edges(prevIndex)
        Using edg0
            dist0 = edg0.Vertex1.Point.DistanceTo(edg0.Vertex2.Point)
        End Using

        nextIndex = index + 1
        If nextIndex > lp.Edges.Count - 1 Then
            nextIndex = 0
        End If

        edg1 = lp.Edges(nextIndex)
        Using edg1
            dist1 = edg1.Vertex1.Point.DistanceTo(edg1.Vertex2.Point)
        End Using

        If dist0 < dist1 Then
            edg1 = lp.Edges(nextIndex)
            Using edg1
                edg = lp.Edges(index)
                Using edg
                    If (edg.Vertex1.Point.DistanceTo(edg1.Vertex1.Point) < 0.001 * Units) Or
                       (edg.Vertex1.Point.DistanceTo(edg1.Vertex2.Point) < 0.001 * Units) Then
                        oldPnt = edg.Vertex2.Point
                        newPnt = edg.Vertex1.Point
                    Else
                        oldPnt = edg.Vertex1.Point
                        newPnt = edg.Vertex2.Point
                    End If
                End Using
            End Using
        Else
            edg0 = lp.Edges(prevIndex)
            Using edg0
                edg = lp.Edges(index)
                Using edg
                    If (edg.Vertex1.Point.DistanceTo(edg0.Vertex1.Point) < 0.001 * Units) Or
                       (edg.Vertex1.Point.DistanceTo(edg0.Vertex2.Point) < 0.001 * Units) Then
                        oldPnt = edg.Vertex2.Point
                        newPnt = edg.Vertex1.Point
                    Else
                        oldPnt = edg.Vertex1.Point
                        newPnt = edg.Vertex2.Point
                    End If
                End Using
            End Using
        End If

        Dim basePnt As Point3d = New Point3d(oldPnt.X, oldPnt.Y, oldPnt.Z)
        Dim targetPnt As Point3d = New Point3d(newPnt.X, newPnt.Y, newPnt.Z)
        Dim vec As Vector2d
        Dim vec3d As Vector3d
        Dim ang1 As Double

        vec3d = New Vector3d(newPnt.X - oldPnt.X, newPnt.Y - oldPnt.Y, newPnt.Z - oldPnt.Z)

        '***Transform the vector into the block ref coord system***
        vec3d = vec3d.TransformBy(mat)

        ' Only X and Y are kept after the transform, so the angle is measured in the XY plane of
        ' mat's frame, counterclockwise from the positive X axis.
        vec = New Vector2d(vec3d.X, vec3d.Y)
        ang1 = vec.Angle

        'The "Y" vector must be the lngsidevector
        vec = New Vector2d(lngSideVector.X, lngSideVector.Y)
        Dim ang2 As Double = vec.Angle

        ' An angle within 0.001 of a full turn is snapped to 0, so a vector just below the X axis,
        ' such as 6.2828 rad (about 0.0004 short of 2π), counts as lying on it.
        If Math.Abs(2 * Math.PI - Math.Abs(ang1)) < 0.001 Then
            ang1 = 0
        End If

        Return SupportFunctions.Radians(Settings.XSymbolDirection) - ang1

    End Function

    ''' <summary>
    ''' Tells whether a loop matches a symbol. The loop must be interior, its edge count must equal
    ''' AppearanceStruc.SymElementCnt, and some edge meeting edge 0 at its first vertex must be
    ''' perpendicular with the length tested below. Return Nothing in a Boolean function yields
    ''' False. A caught boundary-representation exception also gives False, because the function
    ''' then ends without a Return.
    ''' </summary>
    Private Function IsLoopThisSymbol(ByRef lp As BoundaryLoop, AppearanceStruc As Settings.Appearance) As Boolean

        Try
            Dim a As Integer = 0

            If lp.LoopType <> LoopType.LoopInterior Then
                Return Nothing
            End If

            If lp.Edges.Count <> AppearanceStruc.SymElementCnt Then
                Return Nothing
            End If

            Dim ed0, ed1 As Edge
            Dim v As Vertex
            Dim b As Boolean

            b = False
            ' Only the first vertex of edge 0 is examined; the loop's other corners are not
            ' tested.
            ed0 = lp.Edges(0)

            Using ed0
                v = ed0.Vertex1
                ' Edge 0 itself is among the edges at this vertex, and the Equals test skips it.
                For Each ed1 In v.Edges

                    Using ed1
                        If Not ed0.Equals(ed1) Then
                            ' The angle reported by SupportFunctions.GetAngleBetweenEdges must be
                            ' within 0.001 of π/2.
                            If Math.Abs(SupportFunctions.GetAngleBetweenEdges(ed0, ed1) - Math.PI / 2) < 0.001 Then
                                ' Only a perpendicular edge at the first vertex is checked. Its
                                ' length must be 0.01 * Units within 0.002 * Units, or 0.05 *
                                ' Units when LorroriaSS is on. Example with Units = 1000: 8 to 12,
                                ' or 48 to 52. The > 0.001 test excludes zero-length edges.
                                If (ed1.Vertex1.Point.DistanceTo(ed1.Vertex2.Point) > 0.001 And
                                    Math.Abs(ed1.Vertex1.Point.DistanceTo(ed1.Vertex2.Point) - 0.01 * Units) < 0.002 * Units) Or
                                   (ed1.Vertex1.Point.DistanceTo(ed1.Vertex2.Point) > 0.001 And
                                    Math.Abs(ed1.Vertex1.Point.DistanceTo(ed1.Vertex2.Point) - 0.05 * Units) < 0.002 * Units And
                                    Settings.LorroriaSS) Then
                                    ' Once set, b stays True; later edges at the vertex cannot
                                    ' clear it.
                                    b = True
                                End If
                            End If
                        End If
                    End Using

                Next
                ' The vertex was taken from ed0 without a Using block, so it is disposed
                ' explicitly before ed0.
                v.Dispose()
            End Using


            If b = True Then
                Return True
            Else
                Return False
            End If
        Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
        End Try

    End Function

    ''' <summary>
    ''' Turns each symbol drawing into an appearance record. Every *.dwg directly in the Symbols
    ''' folder is inserted as a block named after its file and exploded at the origin. When the last
    ''' resulting entity is a lightweight polyline, its segment count and X and Y spans go into a
    ''' Settings.Appearance, and the remaining fields come from the settings entry keyed by its
    ''' layer. Records go to AppearanceCol and the dedicated appearance fields, and each cleaned
    ''' appearance string gets a material.
    ''' </summary>
    Private Sub RetrieveSymbolsAndAppearances()

        Dim col As New Collection
        Dim folderPath As String = Settings.AppFolder & "Symbols\"

        Dim fileName As String
        Dim symName As String
        Dim symDB As Database
        Dim symBTR As BlockTableRecord
        Dim br As BlockReference
        Dim en As Entity
        Dim pline As Polyline
        Dim ext As Extents3d
        Dim dPline As Polyline
        Dim cbAppear As CollectionBase
        Dim newApp As Settings.Appearance
        Dim defaultApp As Settings.Appearance

        Dim curApp As Settings.Appearance
        Dim layName As String
        Dim cnt As Integer
        Dim db1 As DBDictionary
        Dim newMaterial As Material

        Dim oldString As String
        Dim newString As String
        ' Space-separated list of characters to strip from appearance strings; splitting on the
        ' space yields each one, the last being a single double quote.
        Dim delimiterChars As String = "/ \ : * ? < > | , ' ; = """
        '----------------------------------

        _xAxisAppearance = New Settings.Appearance
        ' Only the X-axis, top and bottom fields are reset here; label, start point and
        ' extended-nest appearances keep earlier values unless a symbol file replaces them.
        _TopAppearance = New Settings.Appearance
        _BottomAppearance = New Settings.Appearance

        'Get files in CabRec directory
        If Settings.AppearanceRec = True Then
            Dim stArr() As String
            Dim ctr As Integer

            ' Only the folder's top level is searched; drawings in subfolders are ignored.
            For Each fileName In My.Computer.FileSystem.GetFiles(
                            folderPath, FileIO.SearchOption.SearchTopLevelOnly, "*.dwg")
                col.Add(fileName)
            Next

            ' With no symbol files, appearance recognition is switched off in Settings and nothing
            ' else here runs.
            If col.Count = 0 Then
                Settings.AppearanceRec = False
                Exit Sub
            End If


            Dim obj As Object

            For Each obj In col

                '*** Import Symbol Name into symbol drawing to be used later as material name ***

                symName = Path.GetFileNameWithoutExtension(obj)

                'Insert symbol database into current drawing
                symDB = New Database(False, True)
                Try
                    ' The file is read with shared read access and inserted into the current
                    ' drawing as a block definition named symName; the side database is disposed
                    ' even if the read or insert throws.
                    symDB.ReadDwgFile(obj, FileShare.Read, False, "")
                    DWG.Database.Insert(symName, symDB, False)
                Finally
                    symDB.Dispose()
                End Try

                symBTR = BT(symName).GetObject(OpenMode.ForRead)


                '*** Cross-check dwg entities of symbol with equiv settings ***

                'Insert symbol from current drawing for explosion to retrieve keep
                'clip or polyline for checking appearance (settings) and entities
                'of the symbol
                br = New BlockReference(New Point3d, BT(symName))
                ' The temporary reference sits at the origin, so the exploded entities keep the
                ' symbol's own coordinates.
                BTR.AppendEntity(br)
                Trans.AddNewlyCreatedDBObject(br, True)

                'Explode block reference for clip or boundary retrieval
                br.ExplodeToOwnerSpace()
                ' Only the reference is erased; the exploded entities stay in the owner space.
                br.Erase()

                'Select last entity, should be the keep clip or polyline
                PSR = ED.SelectLast()

                ' Continues only when the selection returned at least one entity; the first is
                ' opened for write so it can be erased below.
                If IsNothing(PSR.Value) = False AndAlso PSR.Value.Count > 0 Then
                    en = PSR.Value(0).ObjectId.GetObject(OpenMode.ForWrite)

                    ' The type-name test matches only the lightweight Polyline class, not
                    ' Polyline2d or Polyline3d, whose names differ.
                    If en.GetType.Name.ToUpper = "POLYLINE" Then
                        pline = CType(en, Polyline)
                        layName = pline.Layer.ToUpper
                        ' ReadCurrentSymbolSettings stores its keys uppercased, so the layer name
                        ' is uppercased before the lookup.
                        If Settings.CurrentSymbolSettings.Contains(layName) = True Then
                            ext = pline.Bounds.Value
                            newApp = New Settings.Appearance

                            ' The element count is the segment count: the vertex count for a
                            ' closed polyline, one less for an open one. Example: 4 vertices give
                            ' 4 closed or 3 open.
                            cnt = pline.NumberOfVertices
                            If pline.Closed = False Then
                                cnt = cnt - 1
                            End If

                            newApp.SymElementCnt = cnt
                            ' Length and width are the bounding box's X and Y spans; extents from
                            ' (0,0) to (40,10) give 40 and 10.
                            newApp.SymLength = Math.Abs(ext.MaxPoint.X - ext.MinPoint.X)
                            newApp.SymWidth = Math.Abs(ext.MaxPoint.Y - ext.MinPoint.Y)

                            curApp = Settings.CurrentSymbolSettings.Item(layName)
                            newApp.SymType = curApp.SymType

                            newString = curApp.SymAppearance
                            stArr = delimiterChars.Split(" "c)

                            ' Each listed character is removed from the configured appearance, so
                            ' A*B/C becomes ABC.
                            For ctr = 0 To UBound(stArr)
                                newString = newString.Replace(stArr(ctr), "")
                            Next


                            'Integrate * character if present.
                            If (curApp.SymType.ToUpper.Contains("BAND") Or
                                curApp.SymType.ToUpper.Contains("TOP")) And
                               curApp.SymAppearance.Contains("*") Then
                                ' For BAND or TOP types whose configured appearance held a star,
                                ' one star is appended after cleaning: Top*Left becomes TopLeft*.
                                newApp.SymAppearance = newString & "*"
                            Else
                                newApp.SymAppearance = newString
                            End If
                            newApp.SymDescription = curApp.SymDescription
                            newApp.SymOffset = curApp.SymOffset


                            ' X-AXIS, TOP and EXTENDEDNEST layers also fill dedicated fields;
                            ' every matched layer is added to AppearanceCol.
                            Select Case layName
                                Case "X-AXIS"
                                    _xAxisAppearance = newApp
                                Case "TOP"
                                    _TopAppearance = newApp
                                Case "EXTENDEDNEST"
                                    _ExtendedNestApperance = newApp
                            End Select


                            ' Collection.Add throws if the layer key already exists, so two symbol
                            ' files on the same layer stop the loop here.
                            AppearanceCol.Add(newApp, layName)

                            db1 = Trans.GetObject(DB.MaterialDictionaryId, OpenMode.ForWrite)

                            ' The material is named by the cleaned string without any appended
                            ' star, and is created only when that name is not yet in the drawing's
                            ' material dictionary.
                            If db1.Contains(newString) = False Then
                                newMaterial = New Material
                                db1.SetAt(newString, newMaterial)
                                Trans.AddNewlyCreatedDBObject(newMaterial, True)
                            End If
                        Else
                            ' LABEL, STARTPOINT and BOTTOM need no settings entry. They get fixed
                            ' appearance names and descriptions plus the measured count and spans,
                            ' and they are not added to AppearanceCol.
                            If layName = "LABEL" Then
                                ext = pline.Bounds.Value
                                newApp = New Settings.Appearance

                                cnt = pline.NumberOfVertices
                                If pline.Closed = False Then
                                    cnt = cnt - 1
                                End If

                                newApp.SymAppearance = "Label"
                                newApp.SymDescription = "Label Direction Feature"
                                newApp.SymElementCnt = cnt
                                newApp.SymLength = Math.Abs(ext.MaxPoint.X - ext.MinPoint.X)
                                newApp.SymWidth = Math.Abs(ext.MaxPoint.Y - ext.MinPoint.Y)
                                _LabelAppearance = newApp
                            End If

                            If layName = "STARTPOINT" Then
                                ext = pline.Bounds.Value
                                newApp = New Settings.Appearance

                                cnt = pline.NumberOfVertices
                                If pline.Closed = False Then
                                    cnt = cnt - 1
                                End If

                                newApp.SymAppearance = "StartPoint"
                                newApp.SymDescription = "Start Point Feature"
                                newApp.SymElementCnt = cnt
                                newApp.SymLength = Math.Abs(ext.MaxPoint.X - ext.MinPoint.X)
                                newApp.SymWidth = Math.Abs(ext.MaxPoint.Y - ext.MinPoint.Y)
                                _StartPointAppearance = newApp
                            End If

                            If layName = "BOTTOM" Then
                                ext = pline.Bounds.Value
                                newApp = New Settings.Appearance

                                cnt = pline.NumberOfVertices
                                If pline.Closed = False Then
                                    cnt = cnt - 1
                                End If

                                newApp.SymAppearance = "Bottom"
                                newApp.SymDescription = "Bottom Feature"
                                newApp.SymElementCnt = cnt
                                newApp.SymLength = Math.Abs(ext.MaxPoint.X - ext.MinPoint.X)
                                newApp.SymWidth = Math.Abs(ext.MaxPoint.Y - ext.MinPoint.Y)
                                _BottomAppearance = newApp
                            End If

                        End If
                        ' The polyline is erased whether or not its layer matched; a last entity
                        ' of another type stays in the drawing.
                        pline.Erase()
                    End If
                End If

            Next

            ' When no TOP symbol filled the field, a default appearance named Top and a Top
            ' material are created instead.
            If IsNothing(_TopAppearance.SymAppearance) = True Then
                db1 = Trans.GetObject(DB.MaterialDictionaryId, OpenMode.ForWrite)
                newString = "Top"

                If db1.Contains(newString) = False Then
                    newMaterial = New Material
                    db1.SetAt(newString, newMaterial)
                    Trans.AddNewlyCreatedDBObject(newMaterial, True)
                End If
                _TopAppearance = New Settings.Appearance
                _TopAppearance.SymAppearance = "Top"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Parses the symbol settings file. The first line turns appearance recognition on when it
    ''' contains YES in any case, and only then are the remaining lines read. A line starting with #
    ''' names a section, and a fixed number of lines after it are its values: one each for
    ''' TEXTUREOPTION, SIDEDETECTION and XDIRECTION, two for EXTENDEDNESTOPTION, and five for
    ''' DRAWINGOPTIONS. Any other name takes three lines and becomes a symbol entry. Lines outside a
    ''' section are skipped.
    ''' </summary>
    Private Sub ReadCurrentSymbolSettings()

        ' The flags are cleared first, so a missing file leaves all four off;
        ' CurrentSymbolSettings is then left as it was.
        Settings.AppearanceRec = False
        Settings.TextureOption = False
        Settings.ExtendedNestOption = False
        Settings.SideDetection = False
        If System.IO.File.Exists(SymbolQualifiedFileName) = False Then
            Exit Sub
        End If

        Dim sr As System.IO.StreamReader
        sr = New System.IO.StreamReader(SymbolQualifiedFileName)
        Try

        Dim s As String
        Dim st As String
        Dim newAppearance As Settings.Appearance
        Settings.CurrentSymbolSettings = New Collection

        ' On an empty file ReadLine returns Nothing and Trim throws; the Finally block still
        ' closes the reader.
        s = sr.ReadLine.Trim
        If s.ToUpper.Contains("YES") = True Then
            Settings.AppearanceRec = True
        Else
            Settings.AppearanceRec = False
        End If

        If Settings.AppearanceRec = True Then
            While sr.EndOfStream = False
                s = sr.ReadLine.Trim
                ' Section names are tested with Contains in this order, so a symbol header
                ' containing one of the option words is read as that option.
                If s.ToUpper.StartsWith("#") = True Then
                    st = s.Substring(1)
                    If st.ToUpper.Contains("TEXTUREOPTION") = True Then
                        s = sr.ReadLine.Trim
                        If s.ToUpper.Contains("YES") = True Then
                            Settings.TextureOption = True
                        Else
                            Settings.TextureOption = False
                        End If
                    ElseIf st.ToUpper.Contains("EXTENDEDNESTOPTION") = True Then
                        s = sr.ReadLine.Trim
                        If s.ToUpper.Contains("YES") = True Then
                            Settings.ExtendedNestOption = True
                        Else
                            Settings.ExtendedNestOption = False
                        End If

                        ' The line after the yes/no value is stored as the extended-nest layer
                        ' name.
                        s = sr.ReadLine.Trim
                        Settings.ExtendedNestLayer = s

                    ElseIf st.ToUpper.Contains("SIDEDETECTION") = True Then
                        s = sr.ReadLine.Trim
                        If s.ToUpper.Contains("YES") = True Then
                            Settings.SideDetection = True
                        Else
                            Settings.SideDetection = False
                        End If

                    ElseIf st.ToUpper.Contains("DRAWINGOPTIONS") = True Then
                        s = sr.ReadLine.Trim
                        If s.ToUpper.Contains("YES") = True Then
                            _CabRec_ExportDrawingOptions.IsOn = True
                        Else
                            _CabRec_ExportDrawingOptions.IsOn = False
                        End If

                        ' The next four lines are stored as text height, style, location and
                        ' alignment, in that order.
                        s = sr.ReadLine.Trim
                        _CabRec_ExportDrawingOptions.TextHeight = s

                        s = sr.ReadLine.Trim
                        _CabRec_ExportDrawingOptions.TextStyle = s

                        s = sr.ReadLine.Trim
                        _CabRec_ExportDrawingOptions.TextLocation = s

                        s = sr.ReadLine.Trim
                        _CabRec_ExportDrawingOptions.TextAlignment = s

                    ElseIf st.ToUpper.Contains("XDIRECTION") = True Then
                        s = sr.ReadLine.Trim
                        ' A non-numeric value leaves the previous X direction unchanged.
                        If IsNumeric(s) = True Then
                            Settings.XSymbolDirection = s
                        End If
                    Else
                        newAppearance = Nothing
                        newAppearance = New Settings.Appearance

                        ' For a symbol entry, the section name becomes the type and the next three
                        ' lines become the appearance, description and offset.
                        newAppearance.SymType = st
                        s = sr.ReadLine.Trim
                        newAppearance.SymAppearance = s
                        s = sr.ReadLine.Trim
                        newAppearance.SymDescription = s
                        s = sr.ReadLine.Trim
                        newAppearance.SymOffset = s

                        ' Keys are uppercased section names, later matched against uppercased
                        ' polyline layer names; a repeated name makes Collection.Add throw.
                        Settings.CurrentSymbolSettings.Add(newAppearance, st.ToUpper)
                    End If

                End If
            End While
        End If

        Finally
            ' Close and Dispose run even when parsing throws partway through the file.
            sr.Close()
            sr.Dispose()
            sr = Nothing
        End Try

    End Sub

#End Region

#End Region


End Class
