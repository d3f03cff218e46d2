' Turns a recognized solid and its top and bottom face hatches into a CabPart record. The record
' is filled from the CabFeatures analysis, optional merge steps and appearance symbols. The method
' builds a space-separated recognition code from dimensions, thickness, volume, loop and feature
' counts, outline perimeter and area, edge bands and grain direction, and that code keys the
' shared PartRecDictionary so that matching parts are collected together. It also resolves or
' creates an entry in the shared CabMats list, moves the solid onto a matching material layer and
' tags both hatches with material and side XData. For newly recognized parts it builds a drawing
' group of the solid, the hatches and the feature entities. All database work goes through the
' class-level Trans transaction and Db database.
Imports System.Collections.Generic
Imports System.Linq
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.ApplicationServices.Core
Imports Autodesk.AutoCAD.Runtime
Imports Exception = System.Exception


Partial Public Class CabRec
    ''' <summary>
    ''' Returns the populated CabPart, or Nothing if any step throws. When Exists is True the solid
    ''' was recognized before: PartGrpNum is reused, and the merge steps, flip detection and group
    ''' creation are skipped. If HasBottomSymbol or TogglePanelization is True after the appearance
    ''' pass, both hatches are erased and a partly filled CabPart is returned with no code,
    ''' material, layer or XData. Features holds the entities that describe the part's outline and
    ''' its cutouts.
    ''' </summary>
    Private Function CreateCabPart(ByRef sol As Solid3d, CabFeats As CabFeatures, TopFceHatch As Hatch, BotFceHatch As Hatch, Exists As Boolean, PartGrpNum As Integer, _
                                   Features As Collection, ByRef HasBottomSymbol As Boolean, ByRef TogglePanelization As Boolean, HasBiscuitFeature As Boolean) As CabPart
        Dim ResultBuf As ResultBuffer
        Dim BaseNumCol As Point3dCollection
        Dim Bulges As DoubleCollection
        Dim TempBaseNumCol As Point3dCollection
        Dim TempBulges As DoubleCollection
        Dim OutsidePline As Autodesk.AutoCAD.DatabaseServices.Polyline
        Dim area, Length As Double
        Dim Extents As Autodesk.AutoCAD.DatabaseServices.Extents3d
        Dim center, mincorner, maxcorner As Point3d
        Dim DBPV As Point3d
        Dim dist As Double

        Dim GroupNum As Integer

        Dim FlippedAboutXAxis As Boolean
        Dim bFlipped As Boolean = False
        Dim bHasBottomAideDraw As Boolean = False
        Dim ExistingPartName As Boolean
        Dim CabPart As CabPart = Nothing
        Dim CMat As CabMaterial = Nothing
        Dim bAlreadyHasCabMaterial As Boolean = False
        Dim I As Integer = 1
        Dim MatIdx As Integer
        Dim ThickCabMatIndex As Integer
        Dim ThickCabMat As CabMaterial
        Dim dThickCabMat As Double
        Dim MaterialName As String
        Dim sCode As String
        Dim Ent As Entity
        'Material for Solid
        Dim sMaterialName As String
        Dim CABMatLayerName As String = ""

        'Define Xdata reg. app for cabinet recognition part name
        Dim regAppName As String = "CREC_NAME"
        Dim regAppName2 As String = "CREC_MATERIAL"
        Dim regAppName3 As String = "CREC_TOPSIDE"
        ' Group codes used in every ResultBuffer here: 1001 introduces an application name and
        ' 1000 carries a string value for it.
        Dim DxfWriteName As Integer = 1001
        Dim DxfValue As Integer = 1000
        Dim sCabPartName As String
        Try


            'Check if the part has already been recognized before
            If Not Exists Then
                ' New parts take the next group number, which also names the drawing group created
                ' further down ("CabRecPart" followed by this number).
                GroupNum = GetNewGroupNumber()
            Else
                GroupNum = PartGrpNum

            End If
            'Group number is 1 thru n increasing as parts are recognized

            CabPart = New CabPart

            'Specify the handle of the solid3d that this cabpart object has to be connected with
            CabPart.HCabAsmSolid = sol.Id.Handle.ToString

            'Set the centroid of the part that is obtained from its solid3d object (describes where is it located in 3D)
            'Calculation of centroid is originally done in the recognition (CabFeats object passed to the routine)
            CabPart.GroupNumber = GroupNum
            CabPart.Name = ""
            CabPart.StockName = ""
            CabPart.Centroid = CabFeats.Centroid
            CabPart.Volume = CabFeats.Volume

            'Set the extent of the part using the extent value calculated within CabFeats object (Coordinate system in which the extent is obtained is the Origin).
            CabPart.Extents = CabFeats.Extents
            'Save the moments of inertia for the future internal usage (ex. sorting purposes).
            CabPart.MomentsOfInertia = CabFeats.MomentsOfInertia
            'Set the calculated thickness into the CabPart (metric or other units based upon the setting)
            CabPart.Thickness = SupportFunctions.ConvertToMeasure(Math.Round(CabFeats.thickness, Decs))
            CabPart.LngSideVector = CabFeats.lngSideVector
            CabPart.InventorPart = False
            ' With Decs 1 and a thickness of 18 this gives "Material_18.0". The last FormatNumber
            ' argument turns digit grouping off, so larger values never carry a thousands
            ' separator.
            MaterialName = "Material_" & FormatNumber(Math.Round(CabPart.Thickness, Decs), Decs, TriState.UseDefault,
                                                       TriState.UseDefault, TriState.False)
            'If no material is resolved later, the material is named after the thickness
            CabPart.SideFeatureCount = CabFeats.SideFeatCnt
            CabPart.FeatureCenters = New Collection
            CabPart.RotFcePlane = CabFeats.RotFcePlane
            CabPart.FlattenedWithXAxisSymbol = CabFeats.FlattenedWithXAxisSymbol

            'see if the part already exists in the part list, material is NOT set at this time
            FlippedAboutXAxis = False
            ' Both merge steps run only for newly recognized parts. The first needs inventor data;
            ' the second needs SCIM connection or stock names. FlippedAboutXAxis is reset to False
            ' before the second call.
            If Not Exists Then
                If Not IsNothing(InventorDataCol) Then
                    If InventorDataCol.Count > 0 Then
                        InventorMerge(CabPart, CabFeats, FlippedAboutXAxis, bFlipped, TopFceHatch, BotFceHatch, MaterialName)
                    End If
                End If
            End If
            If Not Exists Then
                If IsInScimConnect Or StockNames.Count > 0 Then
                    FlippedAboutXAxis = False
                    InventorSCIMConnect(CabPart, sol, CabFeats, FlippedAboutXAxis, bFlipped)
                End If
            End If
            'If the part has been recognized already, overwrite the name based on the xdata of the solid
            If CabPart.Name = "" Then
                ' Only runs when no merge step supplied a name, so a name stored on the solid by
                ' an earlier recognition is reused.
                ResultBuf = sol.GetXDataForApplication(regAppName)
                If Not IsNothing(ResultBuf) Then
                    sCabPartName = ""
                    Dim bNameType As Boolean = False
                    ' The flag is tested before the type code, so a 1000 value is captured only
                    ' when it comes after a 1001 record. If several such pairs follow, the last
                    ' one wins.
                    For Each x As TypedValue In ResultBuf
                        If bNameType Then
                            If x.TypeCode = DxfValue Then
                                sCabPartName = CStr(x.Value)
                                bNameType = False
                            End If
                        End If
                        If Not x.TypeCode = DxfWriteName Then
                            Continue For
                        Else
                            bNameType = True
                        End If
                    Next
                    ResultBuf.Dispose()
                    ' Writing the buffer back replaces the solid's CREC_NAME XData with just this
                    ' name pair. ExistingPartName later decides whether a differing duplicate gets
                    ' a numbered suffix.
                    If Not sCabPartName = "" Then
                        'save cabpartname to this solid
                        ResultBuf = New ResultBuffer(
                            New TypedValue(DxfWriteName, regAppName),
                            New TypedValue(DxfValue, sCabPartName))
                        sol.XData = ResultBuf
                        ResultBuf.Dispose()
                        ExistingPartName = True
                        CabPart.Name = sCabPartName

                    End If
                End If
            End If

            'Resolve the material name from the material of the solid or of its layer
            If Not sol.MaterialId.Handle.Value = 0 Then
                Dim solmatId As ObjectId = sol.MaterialId
                Dim Solmat As Material = Trans.GetObject(solmatId, OpenMode.ForRead)
                If Not Solmat.Name.ToUpper = "BYLAYER" And Not Solmat.Name.ToUpper = "BYBLOCK" And Not Solmat.Name.ToUpper = "GLOBAL" Then
                    MaterialName = ResolveMaterialNameWithPartthickness(Solmat.Name, "", CabPart, sol)
                Else
                    If Solmat.Name.ToUpper = "BYLAYER" Then
                        Dim LtR As LayerTableRecord = Trans.GetObject(sol.LayerId, OpenMode.ForRead)
                        If Not LtR.MaterialId.Handle.Value = 0 Then
                            Solmat = Trans.GetObject(LtR.MaterialId, OpenMode.ForRead)
                            MaterialName = ResolveMaterialNameWithPartthickness(Solmat.Name, "", CabPart, sol)
                        End If
                    End If
                End If
            End If

            If Not Exists Then
                If Not globalfoundByAppearanceRec Then
                    If Not FlippedAboutXAxis Then
                        ' Flip detection only applies to new parts with no top or bottom features,
                        ' where face content cannot reveal which side is up. Both face normals
                        ' must be parallel to Z within 0.00001: |0.999995| gives a difference of
                        ' 0.000005 and passes.
                        If CabFeats.BotFeatCnt = 0 And CabFeats.TopFeatCnt = 0 Then
                            ' Code to accomadate for a part recognized with XAxis symbol, turned upside down and thus recognized as a part w/ 0 CutOuts
                            If Math.Abs(Math.Abs(CabFeats.TopFcePlane.Normal.Z) - 1) < 0.00001 _
                                        And Math.Abs(Math.Abs(CabFeats.BotFcePlane.Normal.Z) - 1) < 0.00001 Then
                                Dim TopFcePlanePt As Point3d = CabFeats.TopFcePlane.PointOnPlane.TransformBy(CabFeats.OriginToFlatMat)
                                Dim BotFcePlanePt As Point3d = CabFeats.BotFcePlane.PointOnPlane.TransformBy(CabFeats.OriginToFlatMat)
                                ' Both face points are taken into the flat coordinate system; a
                                ' bottom face above the top face means the part lies upside down.
                                ' Because And binds tighter than Or, the Not CabFeats.Flipped test
                                ' applies only to the reverse-cut-side clause.
                                If BotFcePlanePt.Z > TopFcePlanePt.Z Or (ReverseCutSide And ReverseSolids.Contains(CabPart.HCabAsmSolid)) _
                                    And Not CabFeats.Flipped Then
                                    bFlipped = True
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            'Set the grain direction if any appearance symbols on the faces
            'the define app symbol routine should be after setting the layer for the part, otherwise we have to programaticaly set the part entity for axis angle

            Dim XAxisSymbolUsed As Boolean = False
            Dim IsExtended As Integer = 0

            'Define grain direction and append the part if any edge band exists
            Dim dXAxisAngle As Double = 0.0
            Dim HasEdgeBands As Boolean = False
            Dim EdgeBandCol As New Collection

            ' The appearance pass reports its results through the variables passed in, including
            ' grain angle, edge bands, X-axis and bottom symbols and the extended-nest position.
            ' These variables are copied onto CabFeats and CabPart below.
            If AppearanceRec Then
                DefineAppearancesForSymbols(sol, CabFeats.TopFceIndex, CabFeats.BotfceIndex, dXAxisAngle,
                                                         HasEdgeBands, bFlipped,
                                                         CabFeats.OriginToFlatMat, EdgeBandCol,
                                                         CabFeats.lngSideVector, XAxisSymbolUsed, HasBottomSymbol, bHasBottomAideDraw, IsExtended)
            End If

            ' A part with a bottom symbol, or with panelization toggled, keeps no hatches. The
            ' function stops here, before the code, material and layer steps, and the caller
            ' receives the flags through the ByRef parameters.
            If HasBottomSymbol Or TogglePanelization Then
                'Erase the temporary top and bottom hatch also belonging to the part
                BotFceHatch.UpgradeOpen()
                BotFceHatch.Erase()
                TopFceHatch.UpgradeOpen()
                TopFceHatch.Erase()
                Return CabPart
            End If

            CabFeats.XAxisAngle = dXAxisAngle
            CabFeats.HasEdgeBands = HasEdgeBands
            CabFeats.EdgeBandCol = EdgeBandCol
            CabPart.HasEdgeBands = CabFeats.HasEdgeBands
            CabPart.EdgeBandCol = CabFeats.EdgeBandCol
            CabPart.HasXAxisSymbol = XAxisSymbolUsed
            CabPart.HasBottomSymbol = HasBottomSymbol
            ' 1 marks an extended nest symbol on a side and 2 marks one on the top. Any other
            ' value leaves both flags at their defaults.
            If IsExtended = 1 Then
                CabPart.HasExtendedNestSymbolOnSide = True
                CabPart.HasExtendedNestSymbolOnTop = False
            ElseIf IsExtended = 2 Then
                CabPart.HasExtendedNestSymbolOnSide = False
                CabPart.HasExtendedNestSymbolOnTop = True
            End If
            CabPart.HasBiscuitFeature = HasBiscuitFeature
            If bHasBottomAideDraw Then
                CabPart.HasBottomSymbol = True
            End If
            ' When flipped, every top and bottom property is taken from the opposite side of
            ' CabFeats, so the part is described as if turned over. The same test later decides
            ' which hatch is visible.
            If bFlipped And Not ReverseCutSideBottom Then

                'Set the temporary top and bottom hatches so that you relate the any peripheral data that might be attached to the solid3d to this tree level
                If Exists Then
                    CabPart.HTopHatch = TopFceHatch.Id.Handle.ToString
                    CabPart.HBottomHatch = BotFceHatch.Id.Handle.ToString
                Else
                    CabPart.HTopHatch = BotFceHatch.Id.Handle.ToString
                    CabPart.HBottomHatch = TopFceHatch.Id.Handle.ToString
                End If
                'Set the face index, the unique index number that is or to be obtained from the face loop number of the outer loop on the face
                CabPart.TopFceIndex = CabFeats.BotfceIndex
                CabPart.BotFceIndex = CabFeats.TopFceIndex
                'Set the account analysis properties of the cabpart 
                CabPart.TopPerimeter = CabFeats.BotPerimeter
                CabPart.TopLoopCount = CabFeats.BotLoopCnt
                CabPart.BotPerimeter = CabFeats.TopPerimeter
                CabPart.BotLoopCount = CabFeats.TopLoopCnt
                CabPart.TopArea = CabFeats.BotArea
                CabPart.BotArea = CabFeats.TopArea
                CabPart.TopFeatureCount = CabFeats.BotFeatCnt
                CabPart.BotFeatureCount = CabFeats.TopFeatCnt
                CabPart.ThruFeatureCount = CabFeats.ThruFeatCnt
                ' The code starts with "0". The next character records whether the part is an
                ' inventor part.
                CabPart.Code = "0"
            Else
                CabPart.HTopHatch = TopFceHatch.Id.Handle.ToString
                CabPart.HBottomHatch = BotFceHatch.Id.Handle.ToString
                CabPart.TopFceIndex = CabFeats.TopFceIndex
                CabPart.BotFceIndex = CabFeats.BotfceIndex
                'Set the account analysis properties of the cabpart 
                CabPart.TopPerimeter = CabFeats.TopPerimeter
                CabPart.TopLoopCount = CabFeats.TopLoopCnt
                CabPart.BotPerimeter = CabFeats.BotPerimeter
                CabPart.BotLoopCount = CabFeats.BotLoopCnt
                CabPart.TopArea = CabFeats.TopArea
                CabPart.BotArea = CabFeats.BotArea
                CabPart.TopFeatureCount = CabFeats.TopFeatCnt
                CabPart.BotFeatureCount = CabFeats.BotFeatCnt
                CabPart.ThruFeatureCount = CabFeats.ThruFeatCnt
                CabPart.Code = "0"
            End If


            If AppearanceRec Then
                If Not CabFeats.XAxisAngle = 0 Then
                    ' Radians become degrees: an X-axis angle of π/2 gives a grain direction of
                    ' 90.
                    CabPart.GrainDirection = CabFeats.XAxisAngle * (180 / Math.PI)
                    If Math.Abs(CabPart.GrainDirection) > 0 Then
                        'Need to get the new extents and update the code string to reflect rotation change with the part
                        ' get a copy and flatten it
                        Dim Sol3dClone As Solid3d
                        Dim partrottrans As Matrix3d
                        partrottrans = New Matrix3d
                        ' A clone is flattened and then rotated about its own centroid by the
                        ' grain angle. Its extents replace CabPart.Extents, so the dimensions in
                        ' the code follow the grain-aligned footprint. The solid itself is not
                        ' moved.
                        Sol3dClone = sol.Clone

                        Sol3dClone.TransformBy(CabFeats.OriginToFlatMat)
                        Dim Radians As Double = SupportFunctions.Radians(CabPart.GrainDirection)

                        ' then rot
                        Dim ptCenter As Point3d = Sol3dClone.MassProperties.Centroid
                        partrottrans = Matrix3d.Rotation(Radians, Vector3d.ZAxis, ptCenter)

                        Sol3dClone.TransformBy(partrottrans)
                        ' new extents
                        CabPart.Extents = Sol3dClone.GeometricExtents
                        Sol3dClone.Dispose()
                    End If
                End If
            End If

            'Determine the primary recogntion code using the on-board and off-board recogntion results
            If CabPart.InventorPart Then
                ' After this step the code is "01" for inventor parts and "00" otherwise.
                CabPart.Code = CabPart.Code & "1"
            Else
                CabPart.Code = CabPart.Code & "0"
            End If

            'If the back side has any features then the cabinet part has a back side
            CabPart.HasBackSide = False
            ' Any bottom-face feature marks the part as having a back side.
            If CabPart.BotFeatureCount > 0 Then CabPart.HasBackSide = True

            'Modify the accounting code if requested
            If SuppressPartRec Then
                'produce a unique code for each entity
                sCode = Math.Floor(1000000 * Rnd() + 1)
                CabPart.Code = CabPart.Code & sCode
                If CabPart.Name = "" Then
                    ExistingPartName = False
                    CabPart.InventorPart = False
                Else
                    ExistingPartName = True
                    CabPart.InventorPart = True
                End If
            Else
                ' sCode holds the X, Y and Z extent sizes joined by commas, with a trailing space.
                ' If ConvertToMeasure returns 600, 400 and 18 and Decs is 1, sCode is
                ' "600.0,400.0,18.0 ".
                sCode = FormatNumber(SupportFunctions.ConvertToMeasure(CabPart.Extents.MaxPoint.X - CabPart.Extents.MinPoint.X), Decs, TriState.UseDefault, TriState.UseDefault, TriState.False) & "," & _
                    FormatNumber(SupportFunctions.ConvertToMeasure(CabPart.Extents.MaxPoint.Y - CabPart.Extents.MinPoint.Y), Decs, TriState.UseDefault, TriState.UseDefault, TriState.False) & "," & _
                    FormatNumber((SupportFunctions.ConvertToMeasure(Math.Round(CabPart.Extents.MaxPoint.Z - CabPart.Extents.MinPoint.Z, Decs))), Decs, TriState.UseDefault, TriState.UseDefault, TriState.False) & " "
                ' Continuing that example with thickness 18 gives "00 18.0 600.0,400.0,18.0 ". The
                ' volume is then always written with 3 decimals.
                CabPart.Code = CabPart.Code & " " & FormatNumber(Math.Round(CabPart.Thickness, Decs), Decs, TriState.UseDefault, TriState.UseDefault, TriState.False) & " " & sCode

                CabPart.Code = CabPart.Code & FormatNumber(Math.Round(CabPart.Volume, 3), 3, TriState.UseDefault, TriState.UseDefault, TriState.False) & " "
                ' Top and bottom loop counts are appended, for example "1 1 " for a plain panel.
                CabPart.Code = CabPart.Code & CabPart.TopLoopCount & " " & CabPart.BotLoopCount & " "
                If CabPart.Name = "" Then
                    ExistingPartName = False
                ElseIf Not Exists Then
                    ' A newly recognized part that already has a name gets two zero-valued fields
                    ' and its upper-case name between asterisks, e.g. "*SIDE* ", and is marked as
                    ' an inventor part. A part recognized before only gets the name field.
                    CabPart.Code = CabPart.Code & _
                    FormatNumber(SupportFunctions.ConvertToMeasure(0), Decs, TriState.UseDefault, TriState.UseDefault, TriState.False) & " " & _
                    FormatNumber(SupportFunctions.ConvertToMeasure(0), Decs, TriState.UseDefault, TriState.UseDefault, TriState.False) & " "
                    ExistingPartName = True
                    CabPart.InventorPart = True

                    'this part is obviously an InventorPart
                    CabPart.Code = CabPart.Code & "*" & CabPart.Name.ToUpper & "* "
                Else
                    If Exists Then
                        ExistingPartName = True
                        CabPart.Code = CabPart.Code & "*" & CabPart.Name.ToUpper & "* "
                    End If

                End If

                ' The through and side feature counts are concatenated with no space between them,
                ' so 2 through and 1 side feature appear as "21".
                CabPart.Code = CabPart.Code & CabPart.TopFeatureCount & " " & CabPart.BotFeatureCount & " " & CabPart.ThruFeatureCount & CabPart.SideFeatureCount & " "

                If AppearanceRec Then
                    If CabPart.HasEdgeBands Then
                        CabPart.Code = CabPart.Code & "Y "
                    End If
                    ' Each edge band contributes its offset, description and appearance. Different
                    ' edge banding therefore produces a different code.
                    If CabFeats.EdgeBandCol.Count > 0 Then
                        For Each edge As CabRec_EdgeBand In CabFeats.EdgeBandCol
                            CabPart.Code = CabPart.Code & FormatNumber(edge.Offset, Decs, TriState.UseDefault, TriState.UseDefault, TriState.False) & " "
                            CabPart.Code = CabPart.Code & edge.Description
                            CabPart.Code = CabPart.Code & edge.Appearance
                        Next
                    End If
                    ' A full turn is treated as no rotation, so 359.995 or -360 becomes 0 and
                    ' codes the same as an unrotated part.
                    If Math.Abs(Math.Abs(CabPart.GrainDirection) - 360) < 0.01 Then
                        CabPart.GrainDirection = 0.0
                    End If

                    ' The grain direction is written with no decimals, so 89.6 and 90.4 both code
                    ' as 90.
                    CabPart.Code = CabPart.Code & FormatNumber(CabPart.GrainDirection, 0, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault) & " "
                End If
            End If

            'Check for material and add this material to the global database
            If Not IsNothing(CabMats) Then
                For Each ThickCabMat In CabMats
                    dThickCabMat = ThickCabMat.Thickness
                    If ((ThickCabMat.Name.ToUpper = MaterialName.ToUpper.Trim Or
                        ThickCabMat.Name.ToUpper = MaterialName.Trim.ToUpper & "_" & FormatNumber(CabPart.Thickness, Decs, TriState.UseDefault, TriState.UseDefault, TriState.False))) And
                        Math.Abs(dThickCabMat - CabPart.Thickness) <= 0.01 Then

                        bAlreadyHasCabMaterial = True
                        CMat = ThickCabMat
                        ThickCabMatIndex = I
                        Exit For
                    Else
                        I = I + 1
                    End If
                Next
            End If

            If bAlreadyHasCabMaterial Then
                'found
                CabPart.MaterialIndex = ThickCabMatIndex
                sMaterialName = CMat.Name.Trim
                CABMatLayerName = "_CabMaterial_" & sMaterialName
            Else
                Dim AEAlreadyHasCabMaterial As Boolean = False
                sMaterialName = MaterialName.Trim

                If Not IsNothing(CabMats) Then
                    ' Second pass, used only when the first found nothing. The first material with
                    ' the same name is compared by thickness. If the thicknesses differ by more
                    ' than 0.0001, a thickness-suffixed name is used instead: MaterialName "Oak"
                    ' at thickness 19.0, with an existing 18.0 "Oak", gives "Oak_19.0" (Decs 1).
                    ' Otherwise the existing material is reused.
                    For MatIdx = 0 To CabMats.Count - 1
                        ThickCabMat = CabMats(MatIdx)
                        If ThickCabMat.Name.ToUpper = sMaterialName.ToUpper Then
                            If Not ThickCabMat.Name.ToUpper = sMaterialName.ToUpper & "_" & FormatNumber(CabPart.Thickness, Decs, TriState.UseDefault, TriState.UseDefault, TriState.False) Then
                                If Not Math.Abs(ThickCabMat.Thickness - CabPart.Thickness) <= 0.0001 Then
                                    sMaterialName = sMaterialName & "_" & FormatNumber(CabPart.Thickness, Decs, TriState.UseDefault, TriState.UseDefault, TriState.False)
                                    Exit For
                                Else
                                    AEAlreadyHasCabMaterial = True
                                    Exit For
                                End If
                            Else
                                AEAlreadyHasCabMaterial = True
                                Exit For
                            End If
                        End If
                    Next
                End If

                CABMatLayerName = "_CabMaterial_" & sMaterialName

                ' The new material is created with the part's thickness, and the list is created
                ' on first use.
                If Not AEAlreadyHasCabMaterial Then
                    Dim NewCMat As CabMaterial = New CabMaterial
                    NewCMat.Name = sMaterialName
                    NewCMat.Thickness = CabPart.Thickness
                    If IsNothing(CabMats) Then
                        CabMats = New CabMaterials
                    End If
                    CabMats.Add(NewCMat)
                End If
                ' After an append, Count equals the 1-based position of the new material, the same
                ' numbering the first search uses.
                CabPart.MaterialIndex = CabMats.Count
            End If

            'Define layer name as the name of material in the cabinet
            'Check if the layer table includes this layer name, if not add this layer
            LT = Trans.GetObject(Db.LayerTableId, OpenMode.ForRead)
            ' Each material gets its own layer, named "_CabMaterial_" followed by the material
            ' name. A missing layer is created turned on with colour index 7.
            If Not LT.Has(CABMatLayerName) Then
                'if it doesnt exist make a new layer with this name
                Dim ltr As LayerTableRecord = New LayerTableRecord
                'open the Layer Table for write
                LT = Trans.GetObject(Db.LayerTableId, OpenMode.ForWrite)
                ltr.Name = CABMatLayerName
                ltr.Color = Autodesk.AutoCAD.Colors.Color.FromColorIndex(Autodesk.AutoCAD.Colors.ColorMethod.ByAci, 7)
                ltr.IsOff = False
                LT.Add(ltr)
                ' add it to the Layer Table
                Trans.AddNewlyCreatedDBObject(ltr, True)
            End If

            'Set the layer of the Solid3d according to the material layer
            sol.Layer = CABMatLayerName

            'Set the layer of the top and bottom face hatches
            TopFceHatch.Layer = "_CabzzHatch"
            BotFceHatch.Layer = "_CabzzHatch"

            CabPart.OriginToFlatMat = CabFeats.OriginToFlatMat
            ' Only one face hatch stays visible: the bottom one for a flipped part, otherwise the
            ' top one, in line with the swap made earlier.
            If bFlipped And Not ReverseCutSideBottom Then
                BotFceHatch.Visible = True
                TopFceHatch.Visible = False
            Else
                TopFceHatch.Visible = True
                BotFceHatch.Visible = False
            End If

            'Register the xdata applications
            Dim RAppT As RegAppTable = Trans.GetObject(Db.RegAppTableId, OpenMode.ForRead)
            If Not RAppT.Has(regAppName) Then
                RAppT.UpgradeOpen()
                Dim RAppTR As New RegAppTableRecord
                RAppTR.Name = regAppName
                RAppT.Add(RAppTR)
                Trans.AddNewlyCreatedDBObject(RAppTR, True)
            End If
            If Not RAppT.Has(regAppName2) Then
                RAppT.UpgradeOpen()
                Dim RAppTR As New RegAppTableRecord
                RAppTR.Name = regAppName2
                RAppT.Add(RAppTR)
                Trans.AddNewlyCreatedDBObject(RAppTR, True)
            End If
            If Not RAppT.Has(regAppName3) Then
                RAppT.UpgradeOpen()
                Dim RAppTR As New RegAppTableRecord
                RAppTR.Name = regAppName3
                RAppT.Add(RAppTR)
                Trans.AddNewlyCreatedDBObject(RAppTR, True)
            End If

            'Attribute set for the top and bottom hatch related with the solid
            ResultBuf = New ResultBuffer(
                New TypedValue(DxfWriteName, regAppName2),
                New TypedValue(DxfValue, sMaterialName))

            'Xdata for topOrBot
            ResultBuf.Add(New TypedValue(DxfWriteName, regAppName3))
            ResultBuf.Add(New TypedValue(DxfValue, "BOTTOM"))

            ' Each hatch receives CREC_MATERIAL with the resolved material name and CREC_TOPSIDE
            ' with BOTTOM or TOP. This ties the hatch back to its material and side.
            BotFceHatch.XData = ResultBuf
            ResultBuf.Dispose()
            ResultBuf = New ResultBuffer(
                New TypedValue(DxfWriteName, regAppName2),
                New TypedValue(DxfValue, sMaterialName))

            'Xdata for topOrBot
            ResultBuf.Add(New TypedValue(DxfWriteName, regAppName3))
            ResultBuf.Add(New TypedValue(DxfValue, "TOP"))
            TopFceHatch.XData = ResultBuf
            ResultBuf.Dispose()
            ' dDist is the running minimum for the vertex nearest the origin. If no vertex lies
            ' within 9999.999, DBPV keeps its default value.
            Dim dDist As Double = 9999.999

            If Not Exists Then

                'Group the solid and the face loops (top bottom annd front faces)
                Dim Gr As New Group("Cab Recognition Part", True)
                ' The group is stored under "CabRecPart" followed by the group number; SetAt
                ' replaces any existing entry with that key. Members are inserted after the
                ' feature loop.
                Dim GrpDict As DBDictionary = Trans.GetObject(Db.GroupDictionaryId, OpenMode.ForWrite)
                GrpDict.SetAt("CabRecPart" & GroupNum, Gr)
                Trans.AddNewlyCreatedDBObject(Gr, True)
                Dim GrObjs As New ObjectIdCollection
                GrObjs.Add(sol.ObjectId)
                GrObjs.Add(TopFceHatch.ObjectId)
                GrObjs.Add(BotFceHatch.ObjectId)
                For Each Ent In Features
                    If bFlipped Then
                        ' Features of a flipped part are reversed through the thickness so they
                        ' sit on the side that is now up. The returned entity is used from here
                        ' on.
                        Ent = ReverseFeatureSideUp(Ent, CabPart.Thickness)
                    End If
                    'calculating area and perimeter of the outside loop

                    If Not SuppressPartRec Then
                        ' Only features on a layer starting with OUTSIDE describe the part
                        ' outline. Among other features, circles and polylines are treated as
                        ' cutouts.
                        If Ent.Layer.ToUpper.StartsWith("OUTSIDE") Then

                            If Ent.GetType.Name.ToUpper = "POLYLINE" Then
                                OutsidePline = Ent.Clone
                                Length = OutsidePline.Length
                                area = OutsidePline.Area
                                ' Math.Round uses banker's rounding, so the small nudge pushes
                                ' exact halves upward: 12.25 becomes 12.25001 and rounds to 12.3
                                ' instead of 12.2.
                                Length = Math.Round(Length + 0.00001, 1)
                                area = Math.Round(area + 0.00001, 1)
                                CabPart.Code = CabPart.Code & FormatNumber(Length, 1, TriState.UseDefault, TriState.UseDefault, TriState.False) & " " & FormatNumber(area, 1, TriState.UseDefault, TriState.UseDefault, TriState.False) & " "
                                ' Perimeter and area were taken before this transform; the outline
                                ' points are stored in flat coordinates.
                                OutsidePline.TransformBy(CabPart.OriginToFlatMat)
                                ' The vertex nearest the flat origin is found so that every
                                ' outline starts from a repeatable corner.
                                For I = 0 To OutsidePline.NumberOfVertices - 1
                                    dist = OutsidePline.GetPoint3dAt(I).DistanceTo(New Point3d(0, 0, 0))
                                    If dist < dDist Then
                                        dDist = dist
                                        DBPV = OutsidePline.GetPoint3dAt(I)
                                    End If
                                Next
                                ' The polyline is restarted at that nearest vertex before its
                                ' points and bulges are collected.
                                NewStartPoint(OutsidePline, DBPV)

                                BaseNumCol = New Point3dCollection
                                Bulges = New DoubleCollection
                                For I = 0 To OutsidePline.NumberOfVertices - 1
                                    BaseNumCol.Add(OutsidePline.GetPoint3dAt(I))
                                    Bulges.Add(OutsidePline.GetBulgeAt(I))
                                Next
                                ' A negative direction reverses the order while keeping the first
                                ' vertex, so A, B, C, D becomes A, D, C, B. The bulges take the
                                ' same reordering.
                                If SupportFunctions.PlineDirection(BaseNumCol, Bulges) < 0 Then
                                    TempBaseNumCol = New Point3dCollection
                                    TempBulges = New DoubleCollection

                                    TempBaseNumCol.Add(BaseNumCol(0))
                                    TempBulges.Add(Bulges(0))
                                    For I = BaseNumCol.Count - 1 To 1 Step -1
                                        TempBaseNumCol.Add(BaseNumCol(I))
                                        TempBulges.Add(Bulges(I))
                                    Next
                                    BaseNumCol = TempBaseNumCol
                                    Bulges = TempBulges
                                End If

                                CabPart.OutsidePointsCol = BaseNumCol
                                CabPart.OutsideBulgeCol = Bulges
                                OutsidePline.Dispose()
                            End If
                        ElseIf Ent.GetType.Name.ToUpper = "CIRCLE" Or
                        Ent.GetType.Name.ToUpper = "POLYLINE" Then
                            'Calculate and store centers of the features to the CabPart feature centers
                            Dim FeatureClone As Autodesk.AutoCAD.DatabaseServices.Entity = Ent.Clone
                            FeatureClone.TransformBy(CabFeats.OriginToFlatMat)

                            ' The feature center is the middle of the flattened clone's bounding
                            ' box; a circle therefore yields its own center.
                            Extents = FeatureClone.Bounds.Value
                            mincorner = Extents.MinPoint
                            maxcorner = Extents.MaxPoint
                            center = New Point3d(((mincorner.X + maxcorner.X) / 2), ((mincorner.Y + maxcorner.Y) / 2), ((mincorner.Z + maxcorner.Z) / 2))
                            CabPart.FeatureCenters.Add(center)

                            FeatureClone.Dispose()
                        End If
                    End If

                    ' Entities already disposed during processing are left out of the group.
                    If Not Ent.IsDisposed Then GrObjs.Add(Ent.ObjectId)

                Next
                ' The solid, both hatches and the remaining features become members of the group.
                Gr.InsertAt(0, GrObjs)
            Else
                ' Parts recognized before get no group and no side reversal. Their outline points
                ' are taken in current coordinates, without the flattening transform or
                ' start-point change used for new parts.
                For Each Ent In Features
                    'calculating area and perimeter of the outside loop

                    If Not SuppressPartRec Then
                        If Ent.Layer.ToUpper.StartsWith("OUTSIDE") Then
                            If Ent.GetType.Name.ToUpper = "POLYLINE" Then
                                OutsidePline = Ent.Clone
                                Length = OutsidePline.Length
                                area = OutsidePline.Area
                                Length = Math.Round(Length + 0.00001, 1)
                                area = Math.Round(area + 0.00001, 1)

                                CabPart.Code = CabPart.Code & FormatNumber(Length, 1, TriState.UseDefault, TriState.UseDefault, TriState.False) & " " & FormatNumber(area, 1, TriState.UseDefault, TriState.UseDefault, TriState.False) & " "
                                BaseNumCol = New Point3dCollection
                                For I = 0 To OutsidePline.NumberOfVertices - 1
                                    dist = OutsidePline.GetPoint3dAt(I).DistanceTo(New Point3d(0, 0, 0))
                                    If dist < dDist Then
                                        dDist = dist
                                        DBPV = OutsidePline.GetPoint3dAt(I)
                                    End If
                                Next


                                BaseNumCol = New Point3dCollection
                                Bulges = New DoubleCollection
                                For I = 0 To OutsidePline.NumberOfVertices - 1
                                    BaseNumCol.Add(OutsidePline.GetPoint3dAt(I))
                                    Bulges.Add(OutsidePline.GetBulgeAt(I))
                                Next
                                OutsidePline.Dispose()

                                If SupportFunctions.PlineDirection(BaseNumCol, Bulges) < 0 Then
                                    TempBaseNumCol = New Point3dCollection
                                    TempBulges = New DoubleCollection

                                    TempBaseNumCol.Add(BaseNumCol(0))
                                    TempBulges.Add(Bulges(0))
                                    For I = BaseNumCol.Count - 1 To 1 Step -1
                                        TempBaseNumCol.Add(BaseNumCol(I))
                                        TempBulges.Add(Bulges(I))
                                    Next
                                    BaseNumCol = TempBaseNumCol
                                    Bulges = TempBulges
                                End If

                                CabPart.OutsidePointsCol = BaseNumCol
                                CabPart.OutsideBulgeCol = Bulges
                            End If

                        ElseIf Ent.GetType.Name.ToUpper = "CIRCLE" Or
                        Ent.GetType.Name.ToUpper = "POLYLINE" Then

                            Dim FeatureClone As Autodesk.AutoCAD.DatabaseServices.Entity = Ent.Clone
                            FeatureClone.TransformBy(CabFeats.OriginToFlatMat)

                            Extents = FeatureClone.Bounds.Value
                            mincorner = Extents.MinPoint
                            maxcorner = Extents.MaxPoint
                            center = New Point3d(((mincorner.X + maxcorner.X) / 2), ((mincorner.Y + maxcorner.Y) / 2), ((mincorner.Z + maxcorner.Z) / 2))
                            CabPart.FeatureCenters.Add(center)
                            FeatureClone.Dispose()
                        End If
                    End If

                Next
            End If

            ' Every code ends with a fixed "0".
            CabPart.Code = CabPart.Code & "0"

            ' Grouping is done only for new parts and only when part recognition is on and reverse
            ' cut side is off. PartRecDictionary maps a code to a list of variants, and each
            ' variant list holds parts whose centroids check out as matching.
            If Not SuppressPartRec And Not Exists And Not ReverseCutSide Then
                If PartRecDictionary.Count > 0 Then
                    If PartRecDictionary.ContainsKey(CabPart.Code) Then
                        'One part exists with the same recognition code but maybe with different centroid. check that
                        'so that we don't process repetetives all over again
                        Dim bSame As Boolean = False
                        Dim col As List(Of List(Of CabPart)) = PartRecDictionary.Item(CabPart.Code)
                        For I = 0 To col.Count - 1
                            Dim x As CabPart = col(I)(0)
                            ' The first part of each variant stands for the variant; a centroid
                            ' match adds this part to that variant and stops the search.
                            If ChkCentroids(x, CabPart) Then
                                Dim l As List(Of CabPart) = col(I)
                                l.Add(CabPart)
                                col(I) = l
                                PartRecDictionary.Item(CabPart.Code) = col
                                bSame = True
                                Exit For
                            End If
                        Next
                        If Not bSame Then
                            'Apparently this is a part with different face shape. code length, code core everything is
                            'the same but we have different face layout. so treat it as a new part and enumerate it
                            If ExistingPartName Then
                                'Update the part name according to count
                                CabPart.Name = CabPart.Name & "-" & col.Count
                                ' col.Count is read before the new variant is added. The second
                                ' variant of a code therefore gets the suffix -1, so "SIDE"
                                ' becomes "SIDE-1", and this renamed value replaces the solid's
                                ' CREC_NAME XData.
                                ResultBuf = New ResultBuffer(
                                    New TypedValue(DxfWriteName, regAppName),
                                    New TypedValue(DxfValue, CabPart.Name))
                                sol.XData = ResultBuf
                                ResultBuf.Dispose()
                            End If
                            Dim l As New List(Of CabPart)
                            l.Add(CabPart)
                            col.Add(l)
                            PartRecDictionary.Item(CabPart.Code) = col
                        End If

                    Else
                        ' An unseen code starts a new entry holding one variant with this part.
                        Dim col As New List(Of List(Of CabPart))
                        Dim l As New List(Of CabPart)
                        l.Add(CabPart)
                        col.Add(l)
                        PartRecDictionary.Add(CabPart.Code, col)
                    End If
                Else
                    Dim col As New List(Of List(Of CabPart))
                    Dim l As New List(Of CabPart)
                    l.Add(CabPart)
                    col.Add(l)
                    PartRecDictionary.Add(CabPart.Code, col)
                End If
            End If

        Catch ex As Exception
            ' Any failure is reported in a message box and the function returns Nothing. Changes
            ' already made to the database inside Trans are not undone here.
            MsgBox("Exception. CabRec.CreateCabPart: " & ex.Message, MsgBoxStyle.Critical, "Solid-CIM 3D")
            CabPart = Nothing
        End Try
        Return CabPart

    End Function

End Class
