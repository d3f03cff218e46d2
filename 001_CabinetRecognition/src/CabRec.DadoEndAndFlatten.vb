' Partial-class members that inspect and reshape cabinet part solids in an AutoCAD drawing,
' reading and writing through the class's Trans and DB members. IsDadoEnd tests a
' boundary-representation edge: each of its two vertices must meet a flat edge along the chosen
' axis, both running the same way and of nearly equal length. GetNewGroupNumber scans the group
' dictionary for the first free "CabRecPart" number. FlattenCabPartAsSolid flattens a part solid
' and turns it so its long side or grain lies as required. It then moves the solid to the origin
' and folds every transform into the caller's OriginToFlatMat.
' ResolveMaterialNameWithPartthickness gives the solid a material whose name ends in the part
' thickness, cloning a base material when one is needed.
Imports System.IO
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports accoremgd = Autodesk.AutoCAD.DatabaseServices
Imports acgi = Autodesk.AutoCAD.GraphicsInterface
Imports acbr = Autodesk.AutoCAD.BoundaryRepresentation
Imports acadApp = Autodesk.AutoCAD.ApplicationServices.Application

Partial Public Class CabRec
    ''' <summary>
    ''' Returns True only when both ends of edg meet a flat edge along the chosen axis heading the
    ''' same way, and the two flat edges' lengths agree within 0.01. inx and cnt place edg in a
    ''' closed loop of cnt edges. An edge is rejected before any geometry is read if either
    ''' neighbour is already in usedEdgIndices.
    ''' </summary>
    Private Function IsDadoEnd(ByRef edg As acbr.Edge, OnXAxis As Boolean, inx As Integer, _
                                    usedEdgIndices As Collection, cnt As Integer, SingleDadoRabbet As Boolean) As Boolean
        Dim Result As Boolean = False
        Dim DadoRight As Boolean
        Dim DadoLeft As Boolean
        Dim DadoUp As Boolean
        Dim DadoDown As Boolean
        Dim dadowidth As Double
        Dim dadowidth2 As Double

        ' Neighbours wrap around the loop: with cnt 5, inx 4 has next neighbour 0 and inx 0 has
        ' previous neighbour 4. usedEdgIndices is a VB Collection, whose Contains looks up keys,
        ' so the indices must have been stored as keys.
        If inx + 1 > cnt - 1 Then
            If usedEdgIndices.Contains(0) Then Return False
        Else
            If usedEdgIndices.Contains(inx + 1) Then Return False

        End If
        If inx - 1 < 0 Then
            If usedEdgIndices.Contains(cnt - 1) Then Return False
        Else
            If usedEdgIndices.Contains(inx - 1) Then Return False

        End If
        Dim DadoVertex1 As Boolean = False
        Dim DadoVertex2 As Boolean = False
        Dim lv1 As Point3d
        Dim vtxPt As Point3d

        Dim Edg1 As acbr.Edge = Nothing
        Dim height As Double
        Dim FlatCrnrVtxFnd As Boolean
        Dim vrtx As acbr.Vertex = edg.Vertex1
        Using vrtx
            vtxPt = vrtx.Point
            height = vtxPt.Z
            FlatCrnrVtxFnd = False
            ' Takes the first edge at Vertex1 whose ends both lie within 0.001 of this vertex's Z
            ' and that runs along the axis, meaning equal Y for the X axis or equal X for the Y
            ' axis. Its length becomes dadowidth.
            For Each Edg1 In vrtx.Edges
                Using Edg1
                    If Math.Abs(Edg1.Vertex1.Point.Z - height) < 0.001 And Math.Abs(Edg1.Vertex2.Point.Z - height) < 0.001 Then
                        If OnXAxis Then
                            If Math.Abs(Edg1.Vertex1.Point.Y - Edg1.Vertex2.Point.Y) < 0.001 Then
                                lv1 = Edg1.Vertex1.Point
                                If vtxPt.DistanceTo(lv1) < 0.001 Then
                                    lv1 = Edg1.Vertex2.Point
                                End If
                                ' The far end of the flat edge sets the direction: with the vertex
                                ' at X 2.0 and the far end at X 2.75 the groove runs right and
                                ' dadowidth is 0.75.
                                If lv1.X > vtxPt.X Then
                                    'Selected vertex is lower in the plane zero on X-Axis. so to the right is higher and to left is lower
                                    DadoRight = True
                                    DadoLeft = False
                                Else
                                    'Selected vertex is higher in plane zero on X-Axis. So, to the right is lower and to left is higher
                                    DadoLeft = True
                                    DadoRight = False
                                End If

                                DadoVertex1 = True
                                FlatCrnrVtxFnd = True
                                dadowidth = Edg1.Vertex1.Point.DistanceTo(Edg1.Vertex2.Point)
                            End If
                        Else 'For Y Axis
                            If Math.Abs(Edg1.Vertex1.Point.X - Edg1.Vertex2.Point.X) < 0.001 Then
                                lv1 = Edg1.Vertex1.Point
                                If vtxPt.DistanceTo(lv1) < 0.001 Then
                                    lv1 = Edg1.Vertex2.Point
                                End If
                                If lv1.Y > vtxPt.Y Then
                                    'Selected vertex is lower in the plane zero on Y-Axis. so to the right is higher and to left is lower
                                    DadoUp = True
                                    DadoDown = False
                                Else
                                    'Selected vertex is higher in plane zero on Y-Axis. So, to the right is lower and to left is higher
                                    DadoDown = True
                                    DadoUp = False
                                End If

                                DadoVertex1 = True
                                FlatCrnrVtxFnd = True
                                dadowidth = Edg1.Vertex1.Point.DistanceTo(Edg1.Vertex2.Point)
                            End If
                        End If
                    End If

                End Using
                ' Only a flat axis-aligned edge ends the search; any other edge at the vertex is
                ' passed over.
                If FlatCrnrVtxFnd Then
                    Exit For
                End If
            Next
        End Using
        ' Vertex2 is examined only when Vertex1 produced a direction; otherwise the result stays
        ' False.
        If DadoVertex1 Then
            vrtx = edg.Vertex2
            Using vrtx
                vtxPt = vrtx.Point
                height = vtxPt.Z
                FlatCrnrVtxFnd = False
                ' Same search at Vertex2, measured against this vertex's own height.
                For Each Edg2 As acbr.Edge In vrtx.Edges
                    Using Edg2
                        If Math.Abs(Edg2.Vertex1.Point.Z - height) < 0.001 And Math.Abs(Edg2.Vertex2.Point.Z - height) < 0.001 Then
                            If OnXAxis Then

                                If Math.Abs(Edg2.Vertex1.Point.Y - Edg2.Vertex2.Point.Y) < 0.001 Then
                                    Dim r As Boolean
                                    Dim L As Boolean
                                    lv1 = Edg2.Vertex1.Point
                                    If vtxPt.DistanceTo(lv1) < 0.001 Then
                                        lv1 = Edg2.Vertex2.Point
                                    End If
                                    If lv1.X > vtxPt.X Then
                                        'Selected vertex is lower in the plane zero on X-Axis. so to the right is higher and to left is lower
                                        r = True
                                        L = False
                                    Else
                                        'Selected vertex is higher in plane zero on X-Axis. So, to the right is lower and to left is higher
                                        L = True
                                        r = False
                                    End If
                                    ' A match needs the same direction as at Vertex1. An
                                    ' opposite-running flat edge still ends the search but leaves
                                    ' DadoVertex2 False.
                                    If (DadoRight And r) Or (DadoLeft And L) Then
                                        DadoVertex2 = True
                                        dadowidth2 = Edg2.Vertex1.Point.DistanceTo(Edg2.Vertex2.Point)
                                    End If

                                    FlatCrnrVtxFnd = True
                                End If
                            Else
                                If Math.Abs(Edg2.Vertex1.Point.X - Edg2.Vertex2.Point.X) < 0.001 Then
                                    Dim u As Boolean
                                    Dim d As Boolean
                                    lv1 = Edg2.Vertex1.Point
                                    If vtxPt.DistanceTo(lv1) < 0.001 Then
                                        lv1 = Edg2.Vertex2.Point
                                    End If
                                    If lv1.Y > vtxPt.Y Then
                                        'Selected vertex is lower in the plane zero on Y-Axis. so to the right is higher and to left is lower
                                        u = True
                                        d = False
                                    Else
                                        'Selected vertex is higher in plane zero on Y-Axis. So, to the right is lower and to left is higher
                                        d = True
                                        u = False
                                    End If
                                    ' Y-axis counterpart: up must pair with up and down with down.
                                    If (DadoUp And u) Or (DadoDown And d) Then
                                        DadoVertex2 = True
                                        dadowidth2 = Edg2.Vertex1.Point.DistanceTo(Edg2.Vertex2.Point)
                                    End If

                                    FlatCrnrVtxFnd = True
                                End If
                            End If
                        End If

                    End Using
                    If FlatCrnrVtxFnd Then
                        Exit For
                    End If
                Next
            End Using
        End If
        If DadoVertex1 And DadoVertex2 Then
            ' Widths 0.75 and 0.755 differ by 0.005, inside the 0.01 tolerance, so the ends match;
            ' 0.75 and 0.80 do not.
            If (Math.Abs(dadowidth - dadowidth2) < 0.01) Then
                ' With SingleDadoRabbet set, an edge longer than the groove width is refused: an
                ' edge length of 0.8 with dadowidth 0.75 gives False, while an edge of 0.75
                ' passes.
                If (SingleDadoRabbet) And (edg.Vertex1.Point.DistanceTo(edg.Vertex2.Point) > dadowidth) Then
                    Result = False
                Else


                    Result = True
                End If
            Else
                Result = False

            End If
        End If
        IsDadoEnd = Result
    End Function
    ''' <summary>
    ''' Returns the lowest positive N with no group named "CabRecPart" &amp; N, so gaps are reused:
    ''' with CabRecPart1 and CabRecPart3 present it returns 2. The dictionary is only read; no group
    ''' is created here.
    ''' </summary>
    Private Function GetNewGroupNumber() As Integer
        Dim iCount As Integer = 1
        Dim Gr As DBDictionary
        Dim found As Boolean = False
        Gr = Trans.GetObject(DB.GroupDictionaryId, OpenMode.ForRead)
        If Not IsDBNull(Gr) Then
            While Not found
                If Gr.Contains("CabRecPart" & iCount) Then
                    iCount = iCount + 1
                Else
                    found = True


                End If
            End While
        End If

        GetNewGroupNumber = iCount

    End Function
    ''' <summary>
    ''' OriginToFlatMat is passed by reference, and each transform applied here is premultiplied
    ''' into it. Afterwards it maps the solid's incoming position to its final flat one. The part's
    ''' top hatch, opened for write, is handed to flattenSolid.
    ''' </summary>
    Public Sub FlattenCabPartAsSolid(ByRef sol As Solid3d, Part As CabPart, ByRef OriginToFlatMat As Matrix3d)


        Dim FlatCrnrPts As New Point3dCollection

        Dim Inertia As Solid3dMassProperties
        Dim rot As Double
        Dim mat As New Matrix3d
        Dim hand As accoremgd.Handle = Nothing
        Dim hInt As Long

        Dim obj As accoremgd.ObjectId
        Dim hat As accoremgd.Hatch
        Dim bnds As Extents3d
        Dim xlngth, ylngth As Double

        Dim CtrPt As Point3d
        Dim transfMat As Boolean
        Dim reversed As Boolean = False
        Dim symbolAdded As Boolean = False
        ' USERS1 acts as a text flag; only this exact phrase, ignoring case and surrounding
        ' spaces, turns on reversed mode.
        Dim GrainReversed As String = Autodesk.AutoCAD.ApplicationServices.Core.Application.GetSystemVariable("USERS1")

        If (GrainReversed.Trim.ToUpper = "ASSEMBLY IS LAYING DOWN") Then
            reversed = True
        End If

        ' HTopHatch holds the hatch handle as a hexadecimal string. It is parsed to a 64-bit value
        ' and resolved to an ObjectId, with createIfNotFound False.
        hInt = Convert.ToInt64(Part.HTopHatch, 16)
        hand = New Handle(hInt)
        obj = DB.GetObjectId(False, hand, 0)
        hat = Trans.GetObject(obj, OpenMode.ForWrite)

        If Not reversed Then
            'Flatten as Usual
            flattenSolid(sol, Part.LngSideVector, Part.RotFcePlane, OriginToFlatMat, hat, True, symbolAdded, Part.FlattenedWithXAxisSymbol)
        Else
            'This portion of the code will work only when resources file has [REVERSECUTSIDE] = True and the [REVERSESOLIDS] is included in ""[REVERSECAD2IM]"" and 
            'solid is included in list box
            If Settings.ReverseCutSide = True Then
                ' In reversed mode the solid is flattened only when reverse cutting is on and its
                ' handle string is listed in Settings.ReverseSolids. Otherwise it keeps its
                ' orientation and is only moved to the origin below.
                If Settings.ReverseSolids.Count > 0 Then
                    Dim solidhandle As String = sol.Handle.ToString
                    If Settings.ReverseSolids.Contains(solidhandle) Then
                        flattenSolid(sol, Part.LngSideVector, Part.RotFcePlane, OriginToFlatMat, hat, True, symbolAdded, Part.FlattenedWithXAxisSymbol)

                    End If
                End If
            End If

        End If

        ' The centroid is taken after flattening, so the rotations below pivot about the flattened
        ' solid's centre.
        CtrPt = sol.MassProperties.Centroid

        Inertia = sol.MassProperties


        bnds = sol.GeometricExtents
        xlngth = Math.Abs(bnds.MaxPoint.X - bnds.MinPoint.X)
        ylngth = Math.Abs(bnds.MaxPoint.Y - bnds.MinPoint.Y)
        transfMat = False

        If Not reversed Then
            ' The long-side rotation is skipped in three cases: appearance recognition with a
            ' nonzero grain, a zero grain with an X-axis symbol, or appearance recognition on a
            ' part with edge bands.
            If (Not (Settings.AppearanceRec And Math.Abs(Part.GrainDirection) > 0.0)) AndAlso (Not (Part.GrainDirection = 0 And Part.HasXAxisSymbol = True)) AndAlso (Not (Settings.AppearanceRec And Part.HasEdgeBands)) Then
                ' Extents of 10 by 24 give ylngth larger by 14, more than 0.001*Units, so the
                ' solid turns -90 degrees about Z through its centroid and its long side lies
                ' along X. A near-square part within the tolerance is left unturned.
                If ylngth > xlngth And Math.Abs(ylngth - xlngth) > 0.001 * Units Then
                    rot = Math.PI / 2.0
                    mat = Matrix3d.Rotation(-rot, Vector3d.ZAxis, CtrPt)
                    sol.TransformBy(mat)
                    Inertia = sol.MassProperties
                    bnds = sol.GeometricExtents
                    ' PreMultiplyBy puts mat after the transforms already held, so the accumulated
                    ' matrix applies them in the order they were applied to the solid.
                    OriginToFlatMat = OriginToFlatMat.PreMultiplyBy(mat)
                    transfMat = True
                End If
            End If

            ' Part.GrainDirection is in degrees and is converted to radians for a positive
            ' rotation about Z. The extents are refreshed so the final move uses the rotated box.
            If (Settings.AppearanceRec And Math.Abs(Part.GrainDirection) > 0.0) Then
                If Settings.TextureOption Or Part.HasXAxisSymbol Or Part.HasBottomSymbol Then
                    rot = SupportFunctions.Radians(Part.GrainDirection)

                    CtrPt = sol.MassProperties.Centroid
                    mat = Matrix3d.Rotation(rot, Vector3d.ZAxis, CtrPt)
                    sol.TransformBy(mat)
                    Inertia = sol.MassProperties
                    bnds = sol.GeometricExtents
                    OriginToFlatMat = OriginToFlatMat.PreMultiplyBy(mat)
                    transfMat = True
                End If

            End If
        End If

        ' Moves the corner made of min X, min Y and max Z to the origin, so the solid sits in the
        ' positive XY quadrant with its top at Z 0. Extents from (3,4,-0.75) to (13,28,0) give a
        ' displacement of (-3,-4,0). When nothing was turned and reversed mode is off, the solid
        ' stays where flattenSolid left it.
        If transfMat Or reversed Then
            mat = Matrix3d.Displacement(Point3d.Origin - New Point3d(bnds.MinPoint.X, bnds.MinPoint.Y, bnds.MaxPoint.Z))
            sol.TransformBy(mat)

            OriginToFlatMat = OriginToFlatMat.PreMultiplyBy(mat)
        End If
    End Sub
    ''' <summary>
    ''' Ensures sol carries a material named for Part.Thickness with Settings.Decs decimals and
    ''' returns that name. Thickness 0.75 with Decs 3 gives the suffix "_0.750" under a culture that
    ''' uses a dot.
    ''' </summary>
    Private Function ResolveMaterialNameWithPartthickness(materialName As String, oldmaterialName As String, ByRef Part As CabPart, ByRef sol As Solid3d) As String

        Dim newmaterialName As String = ""
        Dim _thickness As Double = Part.Thickness
        ' Three cases follow. If the thickness suffix is absent, a name is built. If it is present
        ' and an old name is given, the base names are compared. Otherwise the name is kept.
        If materialName.Contains("_" & FormatNumber(_thickness, Settings.Decs)) = False Then
            If (materialName.ToUpper = "GLOBAL") Then
                newmaterialName = "Material_" & FormatNumber(_thickness, Settings.Decs)
            Else
                ' A trailing segment is dropped only if it is numeric and contains a dot. At
                ' thickness 0.75, "Oak_0.500" becomes "Oak_0.750", while "Board_18" keeps its
                ' segment and becomes "Board_18_0.750". Because pos must exceed 0, an underscore
                ' in first place is never treated as a separator.
                Dim pos As Integer = materialName.LastIndexOf("_")
                If pos > 0 Then
                    Dim nums As String = materialName.Substring(pos + 1)
                    If IsNumeric(nums) And nums.Contains(".") Then
                        materialName = materialName.Substring(0, pos)
                    End If
                End If


                newmaterialName = materialName & "_" & FormatNumber(_thickness, Settings.Decs)
            End If

        ElseIf oldmaterialName <> "" Then
            ' Base names are compared case-insensitively with everything from the last underscore
            ' removed; a different base is rebuilt with the current thickness.
            Dim pos As Integer = materialName.LastIndexOf("_")
            Dim pos1 As Integer = oldmaterialName.LastIndexOf("_")
            Dim nam1 As String = materialName.Substring(0, pos)
            Dim nam2 As String = oldmaterialName.Substring(0, pos1)
            If nam1.ToUpper <> nam2.ToUpper Then
                newmaterialName = nam1 & "_" & FormatNumber(_thickness, Settings.Decs)
            Else
                newmaterialName = materialName
            End If
        Else
            newmaterialName = materialName

        End If
        Dim resmatid As ObjectId
        Dim rdct As DBDictionary
        rdct = Trans.GetObject(DB.MaterialDictionaryId, OpenMode.ForRead)
        Dim matexists As Boolean = rdct.Contains(newmaterialName)
        If matexists Then
            AssignMaterial(sol, newmaterialName)
        Else
            ' The clone source is materialName as changed above, so for "Oak_0.500" the base "Oak"
            ' must exist. When neither name exists the solid falls back to ByLayer, yet the new
            ' name is still returned.
            If rdct.Contains(materialName) Then
                ' The dictionary is reopened for write before SetAt. The clone is then registered
                ' with the transaction so it is committed with it.
                rdct = Trans.GetObject(DB.MaterialDictionaryId, OpenMode.ForWrite)
                Dim matid As ObjectId = rdct(materialName)
                Dim matb As Material
                matb = Trans.GetObject(matid, OpenMode.ForRead).Clone()
                matb.Name = newmaterialName
                Dim matid1 As ObjectId
                matid1 = rdct.SetAt(newmaterialName, matb)
                Trans.AddNewlyCreatedDBObject(matid1.GetObject(OpenMode.ForRead), True)
                rdct = Trans.GetObject(DB.MaterialDictionaryId, OpenMode.ForRead)
                AssignMaterial(sol, newmaterialName)

            Else
                AssignMaterial(sol, "ByLayer")

            End If
        End If
        resmatid = sol.MaterialId
        ' Part.MaterialID is updated only for a named material with a nonzero handle; ByLayer,
        ' ByBlock and Global leave its previous value in place.
        If sol.Material.ToUpper <> "BYLAYER" And sol.Material.ToUpper <> "BYBLOCK" And sol.Material.ToUpper <> "GLOBAL" And resmatid.Handle.Value <> 0 Then
            Part.MaterialID = sol.MaterialId


        End If
        ResolveMaterialNameWithPartthickness = newmaterialName
    End Function
End Class
