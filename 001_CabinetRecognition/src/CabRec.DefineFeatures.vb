' Builds the machining feature list for one panel solid. First the larger of the top and bottom
' profiles is cloned, given the panel depth as thickness and added to Features as the outline.
' Unless the panel is a plain prism, the chosen profile is extruded into a cutter prism and the
' panel is subtracted from it. That leaves the removed material, which is split into separate
' bodies. Each body is passed through a fixed chain of recognizers that append profiles to
' Features, and the shared transaction Trans is committed and reopened after each stage. The
' function returns False after any failure, once leftover bodies are erased.
Imports Autodesk.AutoCAD.DatabaseServices.DatabaseServicesExceptionCode
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports System.Math
Imports System.Security.Cryptography.X509Certificates
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Window
Imports Autodesk.AutoCAD.Colors
Imports [String] = System.String
Imports Application = Autodesk.AutoCAD.ApplicationServices.Core.Application

Partial Public Class CabRec

#Region "Features"

    ''' <summary>
    ''' Features is a one-based Collection that receives profile entities already moved to world
    ''' space by mat.Inverse. The four counters are only incremented, never reset, so the caller
    ''' sets their start values. TopEnt and BotEnt must be Polyline or Circle, because every other
    ''' type falls into the Circle cast. TopPerimeter, BotPerimeter, SolVolume and the loop counts
    ''' only decide whether a cutter is built at all. PartCounter and PartTotal only set how often
    ''' the screen is redrawn.
    ''' </summary>
    Private Function DefineFeatures(ByRef sol As Solid3d,
                                   ByRef Features As Collection,
                                   ByRef topFeatCnt As Integer,
                                   ByRef botFeatCnt As Integer,
                                   ByRef thruFeatCnt As Integer,
                                   ByRef sideFeatCnt As Integer,
                                   ByRef TopEnt As Entity,
                                   ByRef BotEnt As Entity,
                                   ByVal mat As Geometry.Matrix3d,
                                   ByVal hasBoss As Boolean,
                                   ByVal TopPerimeter As Double,
                                   ByVal BotPerimeter As Double,
                                   ByVal SolVolume As Double,
                                   ByVal TopLoopCnt As Integer,
                                   ByVal BotLoopCnt As Integer,
                                   ByVal Rounded As Boolean,
                                   ByVal Flipped As Boolean,
                                   ByVal PartCounter As Integer,
                                   ByVal PartTotal As Integer) As Boolean

        Dim ext_sol As Extents3d
        Dim proNewMax, proNewMin As Point3d ' extents of the solid being tested, read by the pocket-screw checks
        ' These fsol_ values describe the frame the current body is recognized in. For face bodies
        ' they are copies of the panel values; for side bodies the SupportFunctions.DefineFourAxis
        ' calls receive them.
        Dim fsol_L As Double
        Dim fsol_w As Double
        Dim fsol_th As Double
        Dim fsol_top As Double
        Dim fsol_bot As Double
        Dim fsol_depth As Double
        Dim pnorm As Vector3d
        Dim normZ As Double
        Dim pnorm_depth As Double
        Dim BevelFound As Boolean
        Dim Is_Insidebevel As Boolean
        Dim Is_Outsidebevel As Boolean
        Dim sol_startCnt As Integer
        Dim HasHole As Boolean
        Dim startC As Point3d
        Dim feat As FeatureInfo
        Dim fsolBackup As Solid3d
        Dim intersectSol As Solid3d
        ' Clone of the panel that is subtracted from the cutter. Later it holds the copy of a side
        ' body handed to CreateBiscuit.
        Dim fsol As Solid3d = Nothing
        Dim scol As Solid3d
        Dim ext_v As Extents3d
        Dim profile_acad_Ent As Entity
        Dim pline_new As Polyline = Nothing
        Dim DBC As New DBObjectCollection
        Dim FeatStart As Integer
        Dim i As Integer
        Dim ii As Integer
        Dim ft1 As Double
        Dim ft2 As Double
        Dim Solid_Region As Region = Nothing
        ' Cutter prism. After the subtraction it holds only the material the prism has and the
        ' panel lacks, such as pockets, holes and cutouts.
        Dim sol_Temp As New Solid3d
        Dim pline_3d As Polyline = Nothing
        Dim pline3 As Polyline = Nothing
        Dim circle3 As Circle = Nothing
        Dim pline2 As Polyline = Nothing
        Dim circle2 As Circle = Nothing
        Dim fsol3ds() As Solid3d = Nothing
        Dim fbrep As Brep
        Dim fVolume As Double
        ' Claim flag shared by the recognizer chain. A recognizer sets it once it has turned the
        ' body into features, and the later recognizers only run while it is False.
        Dim flag3d As Boolean = False
        Dim IsSlot As Boolean
        Dim Tk As Boolean = False
        Dim hmirunning As Boolean = False
        Dim Subtracted As Boolean = False
        Dim bfc As Double
        Dim bfp As Double
        ' Cleared when the panel is a single-loop prism that matches its outline, in which case no
        ' cutter is built and only the outline and part number are produced.
        Dim anyLoop As Boolean = True
        Dim topcirc As Circle
        Dim botcirc As Circle
        Dim IsCurve As Boolean
        ' Object ids of the removed-material bodies, grown one slot at a time with ReDim Preserve.
        ' Valid indices run from 0 to Fsol_cnt - 1, and the miter, bevel and feature-in-feature
        ' helpers receive the array and the count, so they can extend both.
        Dim sol_handle As ObjectId() = Nothing
        Dim Fsol_cnt As Integer = 0
        Dim prevCnt As Integer
        Dim LoopError As Boolean = False
        Dim IsTooSmall As Boolean
        ' Multiplies every length and volume tolerance so the same numbers work in both units. For
        ' example, the 0.001 tolerance becomes 0.001 in imperial and 0.0254 in metric.
        Dim ScaleFactor As Double = 1.0
        Dim BoxVol As Double
        Dim Use_fsol As Boolean
        Dim PocketSide As Integer
        Dim IsSubFeature As Boolean
        ' Body count fixed before the loop starts. Entries at or above this index were appended
        ' during the loop and are handled as sub-features.
        Dim fsol_endCnt As Integer
        ' Queue of FeatureInfo entries filled by MakeDirectionalFeatureInFeature. Sub-feature
        ' bodies take entries from the front, item 1, in order.
        Dim New_FsolOrder As New Collection
        ' FsolOrder is filled by CheckForMiters and read by CreateMiter. MtrOrder holds the ids
        ' CheckForMiters has already grouped, so a grouped body is classified by its layer instead
        ' of being checked again.
        Dim FsolOrder As New Dictionary(Of Integer, MiterFeatureInfo)
        Dim MtrOrder As New Dictionary(Of Integer, ObjectId)
        Dim SkipSolid As Boolean
        Dim StartPointFound As Boolean = False
        Dim Sub_Ent As Entity = Nothing
        Dim PanelFreq As Integer
        ' Set only by the fallback subtraction path. It tells the body split to drop any piece
        ' whose extents match fsolTemp, the helper prism built in that path.
        Dim Remove_Fsol As Boolean = False
        Dim fsolTemp As New Solid3d
        Dim Is_Miter As Boolean
        Dim Is_Bevel As Boolean
        Dim NotThin As Boolean = False
        Dim CheckDouble As Boolean = False
        Dim Miter_Exists As Boolean = False
        ' Not reset between bodies. Once a body lands in the "other layer" branch, it stays set
        ' and blocks the queued sub-feature hand-off for the rest of the loop.
        Dim OtherLayer As Boolean = False
        Dim TryWalkingShape As Boolean = False
        ' Matrices recorded while the current body is classified, cleared for each body. When a
        ' side body leaves more than one entry, item 1 is the matrix used to bring its new
        ' profiles back for counting.
        Dim MatrixList As New Collection
        Dim ext_L As Double
        Dim ext_W As Double
        Dim solCount As Integer
        Dim panelCnt As Integer
        Dim mat2s2 As Matrix3d
        Dim fdepth As Double

        ' The result stays True unless an error path sets it to False before jumping to Finish.
        DefineFeatures = True

        ' The status message is sent only when a host object exists and command-center monitoring
        ' is active.
        If Not SCIMHost Is Nothing And scim_CommandCenterMonitoringActive Then SCIMHost.SendSCIMCommMessage("Defining Features")

        ' MEASUREMENT picks the unit scale. ScaleFactor keeps its default of 1.0 for any value
        ' that matches neither setting.
        Measurement = CInt(Application.GetSystemVariable("MEASUREMENT"))
        If Measurement = MeasureSetting.Imperial Then
            ScaleFactor = 1.0 'Inches and fractional inches

        ElseIf Measurement = MeasureSetting.Metric Then
            ScaleFactor = 25.4 'Millimeters

        End If
        ' Commits whatever the caller's transaction holds, then opens a fresh transaction on the
        ' current working database. DB, DWG, ED, BT and BTR are reassigned because they are shared
        ' class state tied to the previous transaction.
        Trans.Commit()
        Trans.Dispose()

        DB = HostApplicationServices.WorkingDatabase()

        DWG = Application.DocumentManager.GetDocument(DB)
        ED = DWG.Editor

        Trans = DB.TransactionManager.StartTransaction()
        Trans.TransactionManager.QueueForGraphicsFlush()

        BT = Trans.GetObject(DB.BlockTableId, OpenMode.ForWrite)
        BTR = BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)

        Dim mat2 As Matrix3d = mat.Inverse          'world matrix
        Dim sol_mp As Solid3dMassProperties = sol.MassProperties
        ' Axis-aligned bounding box of the panel. sol_depth equals sol_th and is used everywhere
        ' as the through depth and the extrusion length.
        Dim ext_s As Extents3d = sol.GeometricExtents           'Bounding Box of the solid
        Dim sol_L As Double = Abs(ext_s.MaxPoint.X - ext_s.MinPoint.X)
        Dim sol_w As Double = Abs(ext_s.MaxPoint.Y - ext_s.MinPoint.Y)
        Dim sol_th As Double = Abs(ext_s.MaxPoint.Z - ext_s.MinPoint.Z)
        Dim sol_top As Double = ext_s.MaxPoint.Z
        Dim sol_bot As Double = ext_s.MinPoint.Z
        Dim sol_depth As Double = Abs(sol_top - sol_bot)

        Try
            LT = CType(Trans.GetObject(DB.LayerTableId, OpenMode.ForWrite), LayerTable)
            ' Outline layer named after the panel depth, so panels of equal depth share one layer.
            ' The layer is added only when the table does not already have it.
            Dim ln_name As String = "OutSide_" & FormatNumber(ConvertToMeasure(sol_depth), Decs)
            If Not LT.Has(ln_name) Then
                Dim newLyr As New LayerTableRecord
                newLyr.Name = ln_name
                LT.Add(newLyr)
                Trans.AddNewlyCreatedDBObject(newLyr, True)
            End If

            ' The type is tested by name. ft1 and ft2 are the profile areas, used only to choose
            ' which profile becomes the outline and the cutter.
            If TopEnt.GetType.Name.ToUpper = "POLYLINE" Then
                Dim pline As Polyline = CType(TopEnt, Polyline)
                Dim perimeter As Double = pline.Length()
                ft1 = pline.Area

            Else
                topcirc = CType(TopEnt, Circle)
                Dim perimeter As Double = topcirc.Radius()
                ft1 = topcirc.Radius * topcirc.Radius * PI

            End If

            If BotEnt.GetType.Name.ToUpper = "POLYLINE" Then
                Dim pline As Polyline = CType(BotEnt, Polyline)
                Dim perimeter As Double = pline.Length()
                ft2 = pline.Area

            Else
                botcirc = CType(BotEnt, Circle)
                Dim perimeter As Double = botcirc.Radius()
                ft2 = botcirc.Radius * botcirc.Radius * PI

            End If

            ' And binds tighter than Or, so the top profile is chosen when it is larger by more
            ' than 0.001 or when the two areas are within 0.001 of each other. For example, areas
            ' 10 and 10.0005 pick the top, while 10 and 12 pick the bottom.
            If Abs(ft1 - ft2) > 1 / 1000 And ft1 > ft2 Or Abs(ft1 - ft2) <= 1 / 1000 Then
                If TopEnt.GetType.Name.ToUpper = "POLYLINE" Then
                    pline3 = CType(TopEnt.Clone, Polyline)
                    ' A negative multiple of the normal's Z makes the thickness run into the
                    ' panel. A normal of +Z gives a thickness of -depth.
                    pline3.Thickness = sol_depth * -pline3.Normal.Z
                    pline3.Layer = ln_name

                    ' When a closed polyline repeats its first point as its last vertex, the
                    ' duplicate is removed, because Closed already joins the ends.
                    If pline3.Closed = True And pline3.GetPoint3dAt(0).DistanceTo(pline3.GetPoint3dAt(pline3.NumberOfVertices - 1)) < 0.0001 * ScaleFactor Then
                        pline3.RemoveVertexAt(pline3.NumberOfVertices - 1)
                    End If

                    ' The clone is made database-resident in the local frame and only then moved
                    ' to world space with mat2, before it goes into Features.
                    BTR.AppendEntity(pline3)
                    Trans.AddNewlyCreatedDBObject(pline3, True)

                    pline3.TransformBy(mat2)
                    Features.Add(pline3)
                    ' bfc is the volume of the outline prism and bfp is its perimeter. Both are
                    ' compared with SolVolume and the two perimeters to detect a plain prism.
                    bfc = pline3.Area * Abs(sol_depth)
                    bfp = pline3.Length

                Else
                    circle3 = CType(TopEnt.Clone, Circle)
                    circle3.Thickness = sol_depth * -circle3.Normal.Z
                    circle3.Layer = ln_name
                    BTR.AppendEntity(circle3)
                    Trans.AddNewlyCreatedDBObject(circle3, True)

                    circle3.TransformBy(mat2)
                    Features.Add(circle3)
                    bfc = circle3.Area * Abs(sol_depth)
                    ' The circle perimeter is computed as pi times the diameter, to match bfp for
                    ' polylines.
                    bfp = PI * (circle3.Radius * 2)

                End If

            Else
                If BotEnt.GetType.Name.ToUpper = "POLYLINE" Then
                    pline2 = CType(BotEnt.Clone, Polyline)
                    pline2.Thickness = sol_depth * -pline2.Normal.Z
                    pline2.Layer = ln_name

                    If pline2.Closed = True And pline2.GetPoint3dAt(0).DistanceTo(pline2.GetPoint3dAt(pline2.NumberOfVertices - 1)) < 0.0001 * ScaleFactor Then
                        pline2.RemoveVertexAt(pline2.NumberOfVertices - 1)
                    End If
                    BTR.AppendEntity(pline2)
                    Trans.AddNewlyCreatedDBObject(pline2, True)

                    pline2.TransformBy(mat2)
                    Features.Add(pline2)
                    bfc = pline2.Area * Abs(sol_depth)
                    bfp = pline2.Length

                Else
                    circle2 = CType(BotEnt.Clone, Circle)
                    circle2.Thickness = sol_depth * -circle2.Normal.Z
                    circle2.Layer = ln_name
                    BTR.AppendEntity(circle2)
                    Trans.AddNewlyCreatedDBObject(circle2, True)

                    circle2.TransformBy(mat2)
                    Features.Add(circle2)
                    bfc = circle2.Area * Abs(sol_depth)
                    bfp = PI * (circle2.Radius * 2)

                End If

            End If

            ' The outline itself always counts as one through feature.
            thruFeatCnt += 1

            ' For a trap part, SuppressPanels is set and ChangeTrapStartPoint moves the outline's
            ' start point. Otherwise a successful WalkOutsideShape makes the cutter use
            ' Features(1) instead of the raw top or bottom profile.
            If Settings.ZALVEBEXApplication Then
                If Settings.ZALVEBEXTrap_Part Then
                    SuppressPanels = True

                    Call ChangeTrapStartPoint(Features, mat2)

                ElseIf WalkOutsideShape(Features, mat2) Then
                    TryWalkingShape = True

                End If
            End If
        Catch ex As System.Exception
            ' A failure while building the outline ends the function with False; Finish then
            ' aborts the transaction.
            LoopError = True
            DefineFeatures = False
            GoTo Finish

        End Try

        ' The volume test passes within 0.00015 in any unit, or within 0.5 in metric (Or binds
        ' last). For example, an imperial 24 by 12 by 0.75 rectangle has bfc 216 and bfp 72; if
        ' SolVolume is 216 and both perimeters are 72, no cutter is built.
        If TopLoopCnt = 1 And BotLoopCnt = 1 And (Abs(bfc - SolVolume) < (0.00015) Or Measurement = MeasureSetting.Metric And Abs(bfc - SolVolume) < (0.5)) And Abs(bfp - TopPerimeter) < (0.0001 * ScaleFactor) And Abs(bfp - BotPerimeter) < (0.0001 * ScaleFactor) Then
            anyLoop = False

        End If

        'Find New Cutter
        If anyLoop And Abs(sol_mp.Volume - (sol_L * sol_w * sol_th)) > 0.001 Then

            Try
                ' Features(1) is in world space, so mat2.Inverse brings it back to the local frame
                ' of the panel. In this branch the profile is assumed to be a polyline.
                If TryWalkingShape Then
                    _CurrentProfileEnt = CType(Features(1).clone, Entity)
                    _CurrentProfileEnt.TransformBy(mat2.Inverse)
                    Sub_Ent = _CurrentProfileEnt
                    pline_3d = CType(_CurrentProfileEnt, Polyline)
                    normZ = pline_3d.Normal.Z

                ElseIf Abs(ft1 - ft2) > 1 / 1000 And ft1 > ft2 Or Abs(ft1 - ft2) < 1 / 1000 Then
                    _CurrentProfileEnt = CType(TopEnt.Clone, Entity)
                    Sub_Ent = CType(TopEnt.Clone, Entity)
                    If TopEnt.GetType.Name.ToUpper = "POLYLINE" Then
                        pline_3d = CType(TopEnt, Polyline)
                        normZ = pline_3d.Normal.Z
                    Else
                        normZ = CType(TopEnt, Circle).Normal.Z
                    End If

                Else
                    _CurrentProfileEnt = CType(BotEnt.Clone, Entity)
                    Sub_Ent = CType(BotEnt.Clone, Entity)
                    If BotEnt.GetType.Name.ToUpper = "POLYLINE" Then
                        pline_3d = CType(BotEnt, Polyline)
                        ' For a bottom polyline the absolute Z of the normal is taken, so that
                        ' profile is always extruded toward negative Z.
                        normZ = Abs(pline_3d.Normal.Z)
                    Else
                        normZ = CType(BotEnt, Circle).Normal.Z
                    End If

                End If

                Dim curveCol As DBObjectCollection
                ' Builds a closed point and bulge list, repeating the first vertex, so that
                ' SupportFunctions.PlineDirection can report the winding.
                If _CurrentProfileEnt.GetType.Name.ToUpper = "POLYLINE" Then
                    Dim pts As Point3dCollection = Nothing
                    Dim bulges As DoubleCollection = Nothing
                    pts = New Point3dCollection
                    bulges = New DoubleCollection
                    pline_3d = CType(_CurrentProfileEnt, Polyline)
                    Dim pt As Point3d
                    Dim dir As Double
                    For ii = 0 To pline_3d.NumberOfVertices - 1
                        pt = pline_3d.GetPoint3dAt(ii)
                        pts.Add(New Point3d(pt.X, pt.Y, pt.Z))
                        bulges.Add(pline_3d.GetBulgeAt(ii))
                    Next
                    If pline_3d.Closed Then
                        pt = pline_3d.GetPoint3dAt(0)
                        pts.Add(New Point3d(pt.X, pt.Y, pt.Z))
                        bulges.Add(0)
                    End If
                    dir = SupportFunctions.PlineDirection(pts, bulges)
                    ' Reverses the profile when the sign of dir opposes the sign of the normal's
                    ' Z. A dir of zero never reverses. In the top and bottom branches Sub_Ent is a
                    ' separate clone, so only _CurrentProfileEnt, which later goes to
                    ' SupportFunctions.Initialize, is reversed.
                    If dir < 0 And pline_3d.Normal.Z > 0 Or dir > 0 And pline_3d.Normal.Z < 0 Then
                        pline_3d.ReverseCurve()
                        _CurrentProfileEnt = pline_3d
                    End If
                End If

                curveCol = New DBObjectCollection
                ' The curve is added to model space and reopened for write, so it can be erased
                ' once the region or extrusion has been made from it.
                BTR.AppendEntity(Sub_Ent)
                Trans.AddNewlyCreatedDBObject(Sub_Ent, True)
                Sub_Ent = Trans.GetObject(Sub_Ent.ObjectId, OpenMode.ForWrite)

                Try
                    curveCol.Add(Sub_Ent)
                    ' Region.CreateFromCurves returns one region per closed loop. Only the first
                    ' is used.
                    Solid_Region = CType(Region.CreateFromCurves(curveCol)(0), Region)
                    BTR.AppendEntity(Solid_Region)
                    Trans.AddNewlyCreatedDBObject(Solid_Region, True)
                Catch exRegion As System.Exception
                    Sub_Ent.Erase()
                    If SupportFunctions.IsPolylineSelfIntersecting(Features, mat2) Then
                        _CurrentProfileEnt = CType(Features(1).clone, Entity)
                        _CurrentProfileEnt.TransformBy(mat2.Inverse)
                        Sub_Ent = _CurrentProfileEnt
                        BTR.AppendEntity(Sub_Ent)
                        Trans.AddNewlyCreatedDBObject(Sub_Ent, True)
                        Sub_Ent = Trans.GetObject(Sub_Ent.ObjectId, OpenMode.ForWrite)
                        pline_3d = CType(_CurrentProfileEnt, Polyline)
                        normZ = pline_3d.Normal.Z
                        curveCol = New DBObjectCollection
                        curveCol.Add(Sub_Ent)
                        Solid_Region = CType(Region.CreateFromCurves(curveCol)(0), Region)
                        BTR.AppendEntity(Solid_Region)
                        Trans.AddNewlyCreatedDBObject(Solid_Region, True)
                    End If
                End Try

                ' Extrudes the region by the full depth, against the normal's Z, with no taper,
                ' giving a prism the size of the whole chosen profile.
                sol_Temp.Extrude(Solid_Region, sol_depth * -normZ, 0)
                BTR.AppendEntity(sol_Temp)
                Trans.AddNewlyCreatedDBObject(sol_Temp, True)
                sol_Temp = Trans.GetObject(sol_Temp.Id, OpenMode.ForWrite)
                Sub_Ent.Erase()
                Solid_Region.Erase()

                ' Percentage by which the cutter and the panel differ. For example, a cutter of
                ' 216 and a panel of 200 give 16 / 216 * 100, about 7.41.
                fVolume = Abs(sol_Temp.MassProperties.Volume - sol.MassProperties.Volume) / sol_Temp.MassProperties.Volume * 100

            Catch ex As System.Exception
                Try
                    If Solid_Region IsNot Nothing Then
                        Solid_Region.Erase()
                    End If
                Catch exErase As System.Exception
                End Try

                Try
                    sol_Temp = New Solid3d
                    sol_Temp.CreateExtrudedSolid(Sub_Ent, New Vector3d(0, 0, sol_depth * -normZ), New SweepOptions)
                    BTR.AppendEntity(sol_Temp)
                    Trans.AddNewlyCreatedDBObject(sol_Temp, True)
                    sol_Temp = Trans.GetObject(sol_Temp.Id, OpenMode.ForWrite)
                    Sub_Ent.Erase()
                    fVolume = Abs(sol_Temp.MassProperties.Volume - sol.MassProperties.Volume) / sol_Temp.MassProperties.Volume * 100
                Catch exExtrude As System.Exception
                    fVolume = 0
                End Try

                Try
                    Sub_Ent.Erase()
                Catch exSubErase As System.Exception
                End Try

            End Try

            ' Subtracts only when the volumes differ and the difference is under 10 percent of the
            ' panel volume, or the cutter is larger. For example, a panel of 200 and a cutter of
            ' 216 pass, because 16 is less than 20.
            If fVolume > 0.000001 And (Abs(sol_Temp.MassProperties.Volume - sol.MassProperties.Volume) < sol.MassProperties.Volume * 0.1 Or sol_Temp.MassProperties.Volume > sol.MassProperties.Volume) Then
                Try
                    ' The panel is cloned so sol itself is never changed. fsolBackup keeps the
                    ' unsubtracted cutter for the fallback below.
                    fsol = CType(sol.Clone, Solid3d)
                    BTR.AppendEntity(fsol)
                    Trans.AddNewlyCreatedDBObject(fsol, True)
                    fsol = Trans.GetObject(fsol.Id, OpenMode.ForWrite)
                    fsolBackup = CType(sol_Temp.Clone, Solid3d)
                    sol_Temp.BooleanOperation(BooleanOperationType.BoolSubtract, fsol)
                    fsol.Erase()
                    fsolBackup.Dispose()
                    Subtracted = True

                Catch exSub As System.Exception
                    ' A database mismatch ends the function at once, with no retry.
                    If exSub.Message.ToUpper = "EWRONGDATABASE" Then
                        LoopError = True
                        DefineFeatures = False
                        GoTo Finish
                    End If

                    ' Fallback: the backup cutter is added to the database and the failed cutter
                    ' is dropped. CreatePanelForSubtract then builds a panel curve, which is
                    ' extruded by depth along -Z, and the panel is subtracted from that prism.
                    Try
                        BTR.AppendEntity(fsolBackup)
                        Trans.AddNewlyCreatedDBObject(fsolBackup, True)
                        sol_Temp.Erase()
                        sol_Temp.Dispose()
                        fsol.Erase()
                        fsol.Dispose()

                        fsol = CType(sol.Clone, Solid3d)
                        BTR.AppendEntity(fsol)
                        Trans.AddNewlyCreatedDBObject(fsol, True)
                        fsol = Trans.GetObject(fsol.Id, OpenMode.ForWrite)

                        Sub_Ent = CreatePanelForSubtract(fsol)
                        sol_Temp = New Solid3d
                        sol_Temp.CreateExtrudedSolid(Sub_Ent, New Vector3d(0, 0, sol_depth * -1), New SweepOptions)
                        BTR.AppendEntity(sol_Temp)
                        Trans.AddNewlyCreatedDBObject(sol_Temp, True)
                        sol_Temp = Trans.GetObject(sol_Temp.Id, OpenMode.ForWrite)

                        ' fsolTemp copies the panel prism before the subtraction. Its extents are
                        ' later used to drop a leftover piece that matches it.
                        fsolTemp = CType(sol_Temp.Clone, Solid3d)
                        sol_Temp.BooleanOperation(BooleanOperationType.BoolSubtract, fsol)

                        Try
                            ' Intersecting with the backup cutter keeps only material inside the
                            ' original profile. If the intersection fails, sol_Temp keeps the
                            ' plain subtraction result.
                            intersectSol = CType(sol_Temp.Clone, Solid3d)
                            intersectSol.BooleanOperation(BooleanOperationType.BoolIntersect, fsolBackup)
                            sol_Temp.Erase()
                            sol_Temp.Dispose()
                            BTR.AppendEntity(intersectSol)
                            Trans.AddNewlyCreatedDBObject(intersectSol, True)
                            sol_Temp = Trans.GetObject(intersectSol.Id, OpenMode.ForWrite)
                        Catch exIntersect As System.Exception
                            fsolBackup.Erase()
                            fsolBackup.Dispose()
                            intersectSol.Dispose()
                        End Try

                        fsol.Erase()
                        Subtracted = True
                        Remove_Fsol = True

                    Catch exPanel As System.Exception
                        fsol.Erase()
                        Subtracted = False
                    End Try

                End Try
            Else
                Subtracted = False
            End If

            ' Commits the removed material so it persists. The screen is refreshed every PanelFreq
            ' parts: every 10 when there are more than 500 parts, otherwise every 25. For example,
            ' part 50 of 300 refreshes, because 50 Mod 25 = 0.
            If Subtracted And Not sol_Temp.IsNull Then
                Trans.Commit()
                Trans.Dispose()

                If PartTotal > 500 Then
                    PanelFreq = 10
                Else
                    PanelFreq = 25
                End If

                If PartCounter Mod PanelFreq = 0 Then
                    ED.UpdateTiledViewportsFromDatabase()
                    ED.UpdateScreen()

                End If

                ' Reopens the shared objects in a new transaction. sol_Temp is opened again by id,
                ' because the reference from the committed transaction is no longer open.
                DB = HostApplicationServices.WorkingDatabase()

                DWG = Application.DocumentManager.GetDocument(DB)
                ED = DWG.Editor

                Trans = DB.TransactionManager.StartTransaction()
                Trans.TransactionManager.QueueForGraphicsFlush()

                BT = Trans.GetObject(DB.BlockTableId, OpenMode.ForWrite)
                BTR = BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)

                LT = CType(Trans.GetObject(DB.LayerTableId, OpenMode.ForWrite), LayerTable)
                sol_Temp = Trans.GetObject(sol_Temp.Id, OpenMode.ForWrite)

                Try
                    ' More than one complex means the removed material is made of disjoint bodies.
                    ' sol_Temp keeps one piece, and the others come back from SeparateBody outside
                    ' the database.
                    fbrep = New Brep(sol_Temp)
                    Using fbrep
                        If fbrep.Complexes.Count() > 1 Then
                            fsol3ds = sol_Temp.SeparateBody()
                            ' A body under 0.001 scaled volume that spans the full panel depth is
                            ' kept only when its footprint is square within 0.001. For example,
                            ' 0.05 by 0.02 by 0.75 is 0.00075 in volume, and the 0.03 length
                            ' difference drops it.
                            BoxVol = sol_Temp.MassProperties.Volume
                            Use_fsol = True
                            If BoxVol < 0.001 * ScaleFactor Then
                                ext_v = sol_Temp.GeometricExtents
                                ext_sol = sol.GeometricExtents
                                If Abs(ext_sol.MinPoint.Z - ext_v.MinPoint.Z) < 0.001 * ScaleFactor And Abs(ext_sol.MaxPoint.Z - ext_v.MaxPoint.Z) < 0.001 * ScaleFactor Then
                                    ext_L = Abs(ext_v.MaxPoint.X - ext_v.MinPoint.X)
                                    ext_W = Abs(ext_v.MaxPoint.Y - ext_v.MinPoint.Y)
                                    If Abs(ext_L - ext_W) < 0.001 * ScaleFactor Then
                                        Use_fsol = True
                                    Else
                                        Use_fsol = False
                                    End If
                                End If
                            End If

                            If Use_fsol Then
                                ReDim Preserve sol_handle(Fsol_cnt)
                                sol_handle(Fsol_cnt) = sol_Temp.ObjectId
                                Fsol_cnt += 1
                            Else
                                sol_Temp.Erase()
                            End If

                            ' Each separated piece is dropped when its volume is under 0.000001.
                            ' On the fallback path, a piece matching fsolTemp on all six extents
                            ' is also dropped. On the normal path, the full-depth tiny-body rule
                            ' applies.
                            For ii = 0 To UBound(fsol3ds)
                                scol = fsol3ds(ii)
                                Use_fsol = True
                                Try
                                    BoxVol = scol.MassProperties.Volume
                                    If BoxVol < 0.000001 Then
                                        Use_fsol = False
                                    End If

                                    If Remove_Fsol Then
                                        ext_v = scol.GeometricExtents
                                        ext_sol = fsolTemp.GeometricExtents
                                        If Abs(ext_sol.MinPoint.X - ext_v.MinPoint.X) < 0.001 * ScaleFactor And Abs(ext_sol.MaxPoint.X - ext_v.MaxPoint.X) < 0.001 * ScaleFactor And Abs(ext_sol.MinPoint.Y - ext_v.MinPoint.Y) < 0.001 * ScaleFactor And Abs(ext_sol.MaxPoint.Y - ext_v.MaxPoint.Y) < 0.001 * ScaleFactor And Abs(ext_sol.MinPoint.Z - ext_v.MinPoint.Z) < 0.001 * ScaleFactor And Abs(ext_sol.MaxPoint.Z - ext_v.MaxPoint.Z) < 0.001 * ScaleFactor Then
                                            scol.Dispose()
                                            Use_fsol = False
                                        End If
                                    ElseIf BoxVol < 0.001 * ScaleFactor Then
                                        ext_v = scol.GeometricExtents
                                        ext_sol = sol.GeometricExtents
                                        If Abs(ext_sol.MinPoint.Z - ext_v.MinPoint.Z) < 0.001 * ScaleFactor And Abs(ext_sol.MaxPoint.Z - ext_v.MaxPoint.Z) < 0.001 * ScaleFactor Then
                                            ext_L = Abs(ext_v.MaxPoint.X - ext_v.MinPoint.X)
                                            ext_W = Abs(ext_v.MaxPoint.Y - ext_v.MinPoint.Y)
                                            If Abs(ext_L - ext_W) < 0.001 * ScaleFactor Then
                                                Use_fsol = True
                                            Else
                                                Use_fsol = False
                                            End If
                                        End If
                                    End If
                                Catch exBody As System.Exception
                                    Use_fsol = False
                                End Try

                                ' Only kept pieces are added to model space, and their ids are
                                ' appended to sol_handle.
                                If Use_fsol Then
                                    BTR.AppendEntity(scol)
                                    Trans.AddNewlyCreatedDBObject(scol, True)
                                    ReDim Preserve sol_handle(Fsol_cnt)
                                    sol_handle(Fsol_cnt) = scol.ObjectId
                                    Fsol_cnt += 1
                                End If
                                scol.Dispose()
                            Next

                        ElseIf Remove_Fsol Then
                            sol_Temp.Erase()
                            sol_Temp.Dispose()
                        Else
                            ReDim Preserve sol_handle(Fsol_cnt)
                            sol_handle(Fsol_cnt) = sol_Temp.ObjectId
                            Fsol_cnt += 1
                        End If
                    End Using
                Catch exBrep As System.Exception
                    ' A failure while splitting the bodies aborts the function through Finish.
                    LoopError = True
                    DefineFeatures = False
                    GoTo Finish
                End Try

                ' fsol_endCnt and solCount snapshot the body count. Later entries are treated as
                ' sub-features, and the miter and bevel group checks run only on the original
                ' bodies.
                fsol_endCnt = Fsol_cnt
                solCount = Fsol_cnt
                sol_startCnt = 0
                SupportFunctions.Initialize(_CurrentProfileEnt)
                panelCnt = 0
                ' With panelization on, OrderSolids may reorder sol_handle and returns panelCnt.
                ' Only the first panelCnt bodies can trigger the panelization toggle.
                If Settings.ZALVEBEXApplication And Settings.ZALVEBEX_PanelizationToggleCheck Then
                    SupportFunctions.OrderSolids(sol_handle, Fsol_cnt, panelCnt)
                End If

                ' The loop reads Fsol_cnt on every pass, so bodies the helpers append during the
                ' loop are visited as well.
                Do While sol_startCnt <= Fsol_cnt - 1
                    IsSubFeature = False
                    Is_Miter = False
                    Is_Bevel = False
                    If sol_startCnt >= fsol_endCnt Then
                        IsSubFeature = True
                    End If

                    ' Each body is recognized in its own transaction, so the work on earlier
                    ' bodies is committed before a later body can fail.
                    Trans.Commit()
                    Trans.Dispose()
                    DB = HostApplicationServices.WorkingDatabase()
                    DWG = Application.DocumentManager.GetDocument(DB)
                    ED = DWG.Editor
                    Trans = DB.TransactionManager.StartTransaction()
                    Trans.TransactionManager.QueueForGraphicsFlush()
                    BT = Trans.GetObject(DB.BlockTableId, OpenMode.ForWrite)
                    BTR = BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)
                    LT = CType(Trans.GetObject(DB.LayerTableId, OpenMode.ForWrite), LayerTable)

                    scol = Trans.GetObject(sol_handle(sol_startCnt), OpenMode.ForWrite)
                    ' CheckDouble is set for every body, so double-feature detection is limited
                    ' only by its other conditions.
                    NotThin = True
                    CheckDouble = True
                    SkipSolid = False

                    ext_v = scol.GeometricExtents
                    proNewMax = ext_v.MaxPoint
                    proNewMin = ext_v.MinPoint

                    If Not IsSubFeature Then
                        ' Only top-level bodies go through SpecialFeatureCheck. A True result
                        ' skips the recognizers for this body.
                        If SpecialFeats.SpecialFeatureCheck(Features, scol, sol_top, sol_bot, scol.GeometricExtents.MaxPoint, scol.GeometricExtents.MinPoint, ext_sol, mat, flag3d, Tk, ext_s, mat2, TryWalkingShape) Then
                            SkipSolid = True
                        End If
                    End If

                    ' A body narrower than 0.015 scaled in X or in Y counts as thin. For example,
                    ' a 0.01 wide slit skips miter and pocket-screw detection and uses
                    ' CreateBevelsOld.
                    If Abs(scol.GeometricExtents.MinPoint.X - scol.GeometricExtents.MaxPoint.X) < 0.015 * ScaleFactor Or Abs(scol.GeometricExtents.MinPoint.Y - scol.GeometricExtents.MaxPoint.Y) < 0.015 * ScaleFactor Then
                        NotThin = False
                    End If

                    If NotThin And Not SkipSolid Then
                        ' The pocket-screw tests run with their last argument True. A body not yet
                        ' grouped is offered to CheckForMiters, which may gather following bodies;
                        ' a grouped body is classified by its layer instead.
                        If Not IsPocketScrew(Features, scol, fsol_top, fsol_bot, proNewMax, proNewMin, ext_sol, mat, True) AndAlso Not IsCornerPocketScrew(Features, scol, fsol_top, fsol_bot, proNewMax, proNewMin, ext_sol, mat, True) Then
                            If Not MtrOrder.ContainsValue(scol.ObjectId) Then
                                If sol_startCnt < solCount Then
                                    prevCnt = sol_startCnt
                                    CheckForMiters(sol_startCnt, sol_handle, Fsol_cnt, scol, sol_top, sol_bot, ext_s, FsolOrder, MtrOrder, Miter_Exists)
                                    ' The helper advancing the index means it claimed this body.
                                    ' The index is restored and the body is skipped, so the
                                    ' increment at the bottom of the loop moves on to the next
                                    ' body.
                                    If sol_startCnt > prevCnt Then
                                        sol_startCnt = prevCnt
                                        SkipSolid = True
                                    End If
                                End If
                            ElseIf scol.Layer = "Miter" Then
                                Is_Miter = True
                                IsSubFeature = False
                            ElseIf scol.Layer = "Bevel" Then
                                Is_Bevel = True
                                IsSubFeature = False
                            Else
                                IsSubFeature = False
                                OtherLayer = True
                            End If
                        ElseIf MtrOrder.ContainsValue(scol.ObjectId) Then
                            If scol.Layer = "Miter" Then
                                Is_Miter = True
                                IsSubFeature = False
                            ElseIf scol.Layer = "Bevel" Then
                                Is_Bevel = True
                                IsSubFeature = False
                            Else
                                IsSubFeature = False
                                OtherLayer = True
                            End If
                        End If
                    End If

                    ' Inside-bevel cutouts are looked for only after a miter has been found, and
                    ' only among the original bodies.
                    If Miter_Exists And Not SkipSolid AndAlso sol_startCnt < solCount Then
                        prevCnt = sol_startCnt
                        CheckforInsideBevelCutout(sol_startCnt, sol_handle, Fsol_cnt, scol, sol_top, sol_bot, ext_s, mat, Features, MtrOrder)
                        If sol_startCnt > prevCnt Then
                            sol_startCnt = prevCnt
                            SkipSolid = True
                        End If
                    End If

                    ' Extents are read again after the helpers have worked on scol, and the matrix
                    ' list is emptied for this body.
                    ext_v = scol.GeometricExtents
                    proNewMax = ext_v.MaxPoint
                    proNewMin = ext_v.MinPoint
                    MatrixList.Clear()

                    ' A body more than 0.001 away from both the top and bottom faces is a side
                    ' feature. For example, in a 0 to 0.75 panel a body from 0.2 to 0.5 takes a
                    ' side frame, while one from 0 to 0.5 stays in the face frame.
                    If Abs(proNewMax.Z - sol_top) > 0.001 And proNewMax.Z < sol_top And Abs(proNewMin.Z - sol_bot) > 0.001 And proNewMin.Z > sol_bot And Not IsSubFeature And Not (Is_Miter Or Is_Bevel) And Not SkipSolid Then
                        CutPlaneLayerName = ""
                        fsol = CType(scol.Clone, Solid3d)
                        SupportFunctions.DefineFourAxis(scol, ext_s, sol_L, sol_w, sol_th, sol_top, sol_bot, sol_depth, mat2, ext_sol, fsol_L, fsol_w, fsol_th, fsol_top, fsol_bot, fsol_depth, mat, proNewMax, proNewMin, CutPlaneLayerName, Flipped)
                        OnSide = True
                        MatrixList.Add(mat)
                    Else
                        CutPlaneLayerName = ""
                        ext_sol = ext_s
                        fsol_L = sol_L
                        fsol_w = sol_w
                        fsol_th = sol_th
                        If IsSubFeature Then
                            fsol_top = proNewMax.Z
                            fsol_bot = proNewMin.Z
                        Else
                            fsol_top = sol_top
                            fsol_bot = sol_bot
                        End If
                        fsol_depth = sol_depth
                        mat = mat2
                        OnSide = False
                    End If

                    _ZSliceLevels.Clear()
                    _Rounded = IsRounded(scol, scol.GeometricExtents.MaxPoint.Z, scol.GeometricExtents.MinPoint.Z)

                    ' Only non-rounded, unskipped bodies take part in the feature-in-feature
                    ' split. Miter and bevel bodies are never taken from the queue.
                    If Not _Rounded And Not SkipSolid Then
                        If Not IsSubFeature And Not (Is_Miter Or Is_Bevel) Then
                            feat = New FeatureInfo
                            feat.OnTop = False
                            prevCnt = sol_startCnt
                            ' MakeDirectionalFeatureInFeature can append bodies and queue
                            ' FeatureInfo entries. The same advance-and-restore rule marks this
                            ' body as claimed.
                            MakeDirectionalFeatureInFeature(sol_startCnt, sol_handle, Fsol_cnt, scol, sol_top, sol_bot, mat, CutPlaneLayerName, New_FsolOrder)
                            If sol_startCnt > prevCnt Then
                                sol_startCnt = prevCnt
                                SkipSolid = True
                            End If

                            ' When the helper's index lands exactly on the first appended entry,
                            ' the next queued entry is handed to this body, along with its
                            ' cut-plane layer and, if that layer is set, its matrix.
                            If sol_startCnt = fsol_endCnt And New_FsolOrder.Count > 0 And Not OtherLayer Then
                                IsSubFeature = True
                                feat = CType(New_FsolOrder(1), FeatureInfo)
                                New_FsolOrder.Remove(1)
                                CutPlaneLayerName = feat.CutPlaneLayerName
                                If CutPlaneLayerName <> "" Then
                                    mat = feat.Solid_Matrix
                                End If
                            End If
                        ElseIf Not (Is_Miter Or Is_Bevel) Then
                            ' A sub-feature takes the front queue entry and switches to that
                            ' entry's matrix when it has a cut-plane layer.
                            feat = CType(New_FsolOrder(1), FeatureInfo)
                            New_FsolOrder.Remove(1)
                            CutPlaneLayerName = feat.CutPlaneLayerName
                            If CutPlaneLayerName <> "" Then
                                mat = feat.Solid_Matrix
                            End If
                        End If
                    End If

                    ' Every body's id is recorded in _CurrentSolidEntities, skipped bodies
                    ' included.
                    _CurrentSolidEntities.Add(sol_handle(sol_startCnt))

                    If Not SkipSolid Then
                        scol = Trans.GetObject(sol_handle(sol_startCnt), OpenMode.ForWrite)
                        ' The layer is checked again here, and any layer containing Bevel now
                        ' counts, while the earlier check needed an exact match.
                        If scol.Layer = "Miter" Then
                            Is_Miter = True
                        ElseIf scol.Layer.Contains("Bevel") Then
                            Is_Bevel = True
                        End If

                        ' CleanBody runs before the mass properties are read. If the mass
                        ' properties cannot be read, the body is left out of recognition without
                        ' failing the part.
                        scol.CleanBody()
                        Use_fsol = True
                        Try
                            sol_mp = scol.MassProperties
                        Catch exMass As System.Exception
                            Use_fsol = False
                        End Try

                        If Use_fsol Then
                            ' FeatStart marks where this body's profiles begin in Features, so
                            ' only they are counted afterward.
                            FeatStart = Features.Count
                            flag3d = False
                            IsSlot = False

                            Try
                                ' With appearance recognition on, a body shallower than the panel
                                ' is taken as an appearance marking and not machined. It qualifies
                                ' when it is under 0.015 scaled deep, or exactly 0.05 scaled deep
                                ' within 0.001 when LorroriaSS is set.
                                If Settings.AppearanceRec And Not IsSubFeature AndAlso (Abs(proNewMax.Z - proNewMin.Z) < sol_depth And (Abs(proNewMax.Z - proNewMin.Z) < 0.015 * ScaleFactor Or Abs(Abs(proNewMax.Z - proNewMin.Z) - 0.05 * ScaleFactor) < 0.001 And Settings.LorroriaSS)) Then
                                    ' Label and start-point markers are made only when the
                                    ' matching appearance symbol is configured. CreateStartPoint
                                    ' reports StartPointFound and startC for the outline rebuild
                                    ' after the loop.
                                    If Not IsNothing(_LabelAppearance) AndAlso Not IsNothing(_LabelAppearance.SymAppearance) AndAlso _LabelAppearance.SymAppearance.ToUpper = "LABEL" Then
                                        CreateLabelDirection(Features, scol, fsol_top, fsol_bot, mat)
                                    End If
                                    If Not IsNothing(_StartPointAppearance) AndAlso Not IsNothing(_StartPointAppearance.SymAppearance) AndAlso _StartPointAppearance.SymAppearance.ToUpper = "STARTPOINT" Then
                                        CreateStartPoint(Features, scol, fsol_top, fsol_bot, mat, StartPointFound, startC)
                                    End If
                                    flag3d = True
                                End If

                                ' A body under 0.1 scaled deep and under 0.001 scaled in volume is
                                ' held back as too small when its footprint is not square within
                                ' 0.01, or when it is square and has more than four faces. For
                                ' example, a 0.3 by 0.1 by 0.02 body qualifies.
                                IsTooSmall = False
                                If Not flag3d And Not Is_Miter And Abs(proNewMax.Z - proNewMin.Z) < sol_depth And Abs(proNewMax.Z - proNewMin.Z) < 0.1 * ScaleFactor And sol_mp.Volume < 0.001 * ScaleFactor Then
                                    If Abs(Abs(proNewMax.X - proNewMin.X) - Abs(proNewMax.Y - proNewMin.Y)) < 0.01 Then
                                        fbrep = New Brep(scol)
                                        Using fbrep
                                            If fbrep.Faces.Count() > 4 Then
                                                IsTooSmall = True
                                                flag3d = True
                                            End If
                                        End Using
                                    Else
                                        IsTooSmall = True
                                        flag3d = True
                                    End If
                                End If

                                ' Side bodies with a cut-plane layer are offered to CreateBiscuit,
                                ' using the unmodified clone fsol.
                                If OnSide And Not flag3d And CutPlaneLayerName <> "" And Not Is_Miter And Not IsSubFeature Then
                                    CreateBiscuit(Features, CutPlaneLayerName, fsol, fsol_top, fsol_bot, proNewMax, proNewMin, ext_sol, mat2, flag3d)
                                End If

                                ' Miters and bevels are detected only in the face frame and only
                                ' on bodies that are not thin.
                                If NotThin Then
                                    If Not flag3d And CutPlaneLayerName = "" And Not Is_Bevel Then
                                        CreateMiter(Features, scol, fsol_top, fsol_bot, proNewMax, proNewMin, ext_sol, fsol_L, fsol_w, mat, flag3d, FsolOrder)
                                    ElseIf Not flag3d And CutPlaneLayerName = "" And Is_Bevel Then
                                        Is_Insidebevel = False
                                        Is_Outsidebevel = False
                                        CreateBevels(Features, scol, fsol_top, fsol_bot, proNewMax, proNewMin, ext_sol, fsol_L, fsol_w, mat, flag3d, BevelFound, Is_Insidebevel, Is_Outsidebevel, IsSubFeature)
                                    End If
                                End If

                                ' Pocket screw: the matrix is recorded before and after
                                ' DefineFourAxisForPocketScrewHole changes the frame, holes are
                                ' made in the new frame, and the body is claimed whatever
                                ' CreateHoles reports.
                                If Not flag3d And CutPlaneLayerName = "" And Not Is_Miter And Not IsSubFeature AndAlso IsPocketScrew(Features, scol, fsol_top, fsol_bot, proNewMax, proNewMin, ext_sol, mat, False) Then
                                    CutPlaneLayerName = ""
                                    PocketSide = -1
                                    MatrixList.Add(mat)
                                    DefineFourAxisForPocketScrewHole(scol, ext_s, sol_L, sol_w, sol_th, sol_top, sol_bot, sol_depth, mat2, ext_sol, fsol_L, fsol_w, fsol_th, fsol_top, fsol_bot, fsol_depth, mat, proNewMax, proNewMin, CutPlaneLayerName, PocketSide)
                                    OnSide = True
                                    MatrixList.Add(mat)
                                    CreateHoles(Features, scol, fsol_top, fsol_bot, proNewMax, proNewMin, ext_sol, fsol_L, fsol_w, mat, flag3d, HasHole, False, feat, hasBoss, False)
                                    flag3d = True
                                End If

                                ' Corner pocket screw: holes are made twice. The second pass
                                ' starts from a copy of the original body and receives PocketSide
                                ' and mat as the first pass left them.
                                If Not flag3d And CutPlaneLayerName = "" And Not Is_Miter And Not IsSubFeature AndAlso IsCornerPocketScrew(Features, scol, fsol_top, fsol_bot, proNewMax, proNewMin, ext_sol, mat, False) Then
                                    flag3d = True
                                    Dim scolCopy As Solid3d = CType(scol.Clone, Solid3d)
                                    CutPlaneLayerName = ""
                                    PocketSide = -1
                                    MatrixList.Add(mat)
                                    DefineFourAxisForPocketScrewHole(scol, ext_s, sol_L, sol_w, sol_th, sol_top, sol_bot, sol_depth, mat2, ext_sol, fsol_L, fsol_w, fsol_th, fsol_top, fsol_bot, fsol_depth, mat, proNewMax, proNewMin, CutPlaneLayerName, PocketSide)
                                    OnSide = True
                                    MatrixList.Add(mat)
                                    CreateHoles(Features, scol, fsol_top, fsol_bot, proNewMax, proNewMin, ext_sol, fsol_L, fsol_w, mat, flag3d, HasHole, False, feat, hasBoss, False)

                                    scol = CType(scolCopy.Clone, Solid3d)
                                    scolCopy.Dispose()
                                    CutPlaneLayerName = ""
                                    DefineFourAxisForPocketScrewHole(scol, ext_s, sol_L, sol_w, sol_th, sol_top, sol_bot, sol_depth, mat2, ext_sol, fsol_L, fsol_w, fsol_th, fsol_top, fsol_bot, fsol_depth, mat, proNewMax, proNewMin, CutPlaneLayerName, PocketSide)
                                    MatrixList.Add(mat)
                                    CreateHoles(Features, scol, fsol_top, fsol_bot, proNewMax, proNewMin, ext_sol, fsol_L, fsol_w, mat, flag3d, HasHole, False, feat, hasBoss, False)
                                    flag3d = True
                                End If

                                ' Door latch: if face holes are found, the claim is reset and a
                                ' side frame is tried. If side holes are also found, CreateCutOuts
                                ' runs in that frame and the body is claimed. If no face holes are
                                ' found, the chain simply continues.
                                If Not flag3d And CutPlaneLayerName = "" And Not IsSubFeature And Not Is_Miter AndAlso IsDoorLatch(scol, ext_s) Then
                                    CreateHoles(Features, scol, fsol_top, fsol_bot, proNewMax, proNewMin, ext_sol, fsol_L, fsol_w, mat, flag3d, HasHole, False, feat, hasBoss, False)
                                    If flag3d Then
                                        flag3d = False
                                        CutPlaneLayerName = ""
                                        MatrixList.Add(mat)
                                        SupportFunctions.DefineFourAxis(scol, ext_s, sol_L, sol_w, sol_th, sol_top, sol_bot, sol_depth, mat2, ext_sol, fsol_L, fsol_w, fsol_th, fsol_top, fsol_bot, fsol_depth, mat, proNewMax, proNewMin, CutPlaneLayerName, Flipped)
                                        OnSide = True
                                        MatrixList.Add(mat)
                                        CreateHoles(Features, scol, fsol_top, fsol_bot, proNewMax, proNewMin, ext_sol, fsol_L, fsol_w, mat, flag3d, HasHole, False, feat, hasBoss, False)
                                        If flag3d Then
                                            flag3d = False
                                            MatrixList.Add(mat)
                                            CreateCutOuts(Features, scol, fsol_top, fsol_bot, proNewMax, proNewMin, ext_sol, fsol_L, fsol_w, mat, flag3d, BevelFound, Is_Insidebevel, Is_Outsidebevel, IsTooSmall, False, feat)
                                            flag3d = True
                                        End If
                                    End If
                                End If

                                ' Double features are looked for only in the face frame.
                                If Not flag3d And Not Is_Miter And Not OnSide And CheckDouble Then
                                    CreateDoubleFeature(Features, scol, OnSide, fsol_top, fsol_bot, proNewMax, proNewMin, ext_sol, fsol_L, fsol_w, mat, flag3d, IsSubFeature, feat)
                                End If

                                ' Countersink is tried before counterbore, so a body both could
                                ' match goes to the countersink.
                                If Not flag3d And Not Is_Miter Then
                                    IsCounterSink(Features, scol, fsol_top, fsol_bot, proNewMax, proNewMin, ext_sol, fsol_L, fsol_w, mat, flag3d, HasHole, IsSubFeature, feat, hasBoss)
                                End If

                                If Not flag3d And Not Is_Miter Then
                                    IsCounterBore(Features, scol, fsol_top, fsol_bot, proNewMax, proNewMin, ext_sol, fsol_L, fsol_w, mat, flag3d, HasHole, IsSubFeature, feat, hasBoss)
                                End If

                                ' Intersecting holes: face holes first. Then a side frame is
                                ' tried, and if DefineFourAxis gives a cut-plane layer, holes are
                                ' made there with the final argument True.
                                If Not flag3d And Not Is_Miter AndAlso IsIntersectingHoles(scol) Then
                                    CreateHoles(Features, scol, fsol_top, fsol_bot, proNewMax, proNewMin, ext_sol, fsol_L, fsol_w, mat, flag3d, HasHole, IsSubFeature, feat, hasBoss, False)
                                    MatrixList.Add(mat)
                                    SupportFunctions.DefineFourAxis(scol, ext_s, sol_L, sol_w, sol_th, sol_top, sol_bot, sol_depth, mat2, ext_sol, fsol_L, fsol_w, fsol_th, fsol_top, fsol_bot, fsol_depth, mat, proNewMax, proNewMin, CutPlaneLayerName, Flipped)
                                    If CutPlaneLayerName <> "" Then
                                        MatrixList.Add(mat)
                                        CreateHoles(Features, scol, fsol_top, fsol_bot, proNewMax, proNewMin, ext_sol, fsol_L, fsol_w, mat, flag3d, HasHole, False, feat, hasBoss, True)
                                        flag3d = True
                                    End If
                                End If

                                ' A slot sets IsSlot, which also stops the rectangle, dado/rabbet,
                                ' bevel, pocket-with-islands and cutout recognizers.
                                If Not flag3d And Not Is_Miter Then
                                    CreateSingleSlot(Features, scol, fsol_top, fsol_bot, proNewMax, proNewMin, ext_sol, fsol_L, fsol_w, mat, flag3d, IsSlot, IsSubFeature, feat)
                                End If

                                If Not flag3d And Not IsSlot And Not Is_Miter Then
                                    CreateSingleRectangle(Features, scol, fsol_top, fsol_bot, proNewMax, proNewMin, ext_sol, fsol_L, fsol_w, mat, flag3d, Tk, IsSubFeature)
                                End If

                                If Not flag3d And Not IsSlot And Not Is_Miter Then
                                    CreateDadoRabbet(Features, scol, fsol_top, fsol_bot, proNewMax, proNewMin, ext_sol, fsol_L, fsol_w, mat, flag3d, IsSubFeature)
                                End If

                                ' With hasBoss the claim is undone, so the later recognizers still
                                ' see the body after CreateFeatureInFeature.
                                If Not flag3d And Not IsSubFeature And Not Is_Miter AndAlso IsFeatureInFeature(scol, fsol_top, fsol_bot, ext_sol, fsol_L, fsol_w, mat, Rounded, hasBoss) Then
                                    If Not flag3d Then
                                        MatrixList.Add(mat)
                                        CreateFeatureInFeature(Features, scol, OnSide, fsol_top, fsol_bot, proNewMax, proNewMin, ext_sol, fsol_L, fsol_w, mat, flag3d, hasBoss, Rounded, Settings.ZALVEBEXApplication)
                                    End If
                                    flag3d = True
                                    If hasBoss Then
                                        flag3d = False
                                    End If
                                End If

                                ' Holes in the face frame. When CreateHoles reports HasHole, the
                                ' body is also tried in a side frame and then claimed.
                                If Not flag3d And Not Is_Miter Then
                                    HasHole = False
                                    CreateHoles(Features, scol, fsol_top, fsol_bot, proNewMax, proNewMin, ext_sol, fsol_L, fsol_w, mat, flag3d, HasHole, IsSubFeature, feat, hasBoss, False)
                                    If HasHole Then
                                        CutPlaneLayerName = ""
                                        MatrixList.Add(mat)
                                        SupportFunctions.DefineFourAxis(scol, ext_s, sol_L, sol_w, sol_th, sol_top, sol_bot, sol_depth, mat2, ext_sol, fsol_L, fsol_w, fsol_th, fsol_top, fsol_bot, fsol_depth, mat, proNewMax, proNewMin, CutPlaneLayerName, Flipped)
                                        OnSide = True
                                        MatrixList.Add(mat)
                                        CreateHoles(Features, scol, fsol_top, fsol_bot, proNewMax, proNewMin, ext_sol, fsol_L, fsol_w, mat, flag3d, HasHole, False, feat, hasBoss, False)
                                        HasHole = False
                                        flag3d = True
                                    End If
                                End If

                                ' In the ZALVEBEX application a full-depth body is passed to
                                ' CreateToeKick with True. Every other unclaimed top-level body,
                                ' including full-depth bodies outside that application, is passed
                                ' with False.
                                If Settings.ZALVEBEXApplication And Not flag3d And CutPlaneLayerName = "" And Not IsSubFeature And Not Is_Miter And Abs(fsol_top - proNewMax.Z) < 0.001 * ScaleFactor And Abs(fsol_bot - proNewMin.Z) < 0.001 * ScaleFactor Then
                                    CreateToeKick(Features, scol, fsol_top, fsol_bot, proNewMax, proNewMin, ext_sol, fsol_L, fsol_w, mat, flag3d, Tk, True, hmirunning)
                                ElseIf Not flag3d And Not IsSubFeature And Not Is_Miter Then
                                    CreateToeKick(Features, scol, fsol_top, fsol_bot, proNewMax, proNewMin, ext_sol, fsol_L, fsol_w, mat, flag3d, Tk, False, hmirunning)
                                End If

                                If Not flag3d And Not IsSlot Then
                                    Is_Insidebevel = False
                                    Is_Outsidebevel = False
                                    If NotThin Then
                                        CreateBevels(Features, scol, fsol_top, fsol_bot, proNewMax, proNewMin, ext_sol, fsol_L, fsol_w, mat, flag3d, BevelFound, Is_Insidebevel, Is_Outsidebevel, IsSubFeature)
                                    Else
                                        CreateBevelsOld(Features, scol, fsol_top, fsol_bot, proNewMax, proNewMin, ext_sol, fsol_L, fsol_w, mat, flag3d, BevelFound, Is_Insidebevel, Is_Outsidebevel, IsSubFeature)
                                    End If
                                End If

                                ' An undersized body is released again here, so the
                                ' pocket-with-islands and cutout recognizers can still take it.
                                If IsTooSmall Then
                                    flag3d = False
                                End If

                                If Not flag3d And Not IsSlot And (hasBoss Or IsSubFeature) And Not Is_Miter Then
                                    CreatePocketwIslands(Features, scol, fsol_top, fsol_bot, proNewMax, proNewMin, ext_sol, fsol_L, fsol_w, mat, flag3d)
                                End If

                                ' And binds tighter than Or. Cutouts run for a bevel sub-feature
                                ' even when it is already claimed, and for any unclaimed non-slot
                                ' body.
                                If BevelFound And IsSubFeature Or Not flag3d And Not IsSlot Then
                                    CreateCutOuts(Features, scol, fsol_top, fsol_bot, proNewMax, proNewMin, ext_sol, fsol_L, fsol_w, mat, flag3d, BevelFound, Is_Insidebevel, Is_Outsidebevel, IsTooSmall, IsSubFeature, feat)
                                End If

                                ' Looks at the last profile in Features. A cutout on one of the
                                ' first panelCnt ordered bodies, in the face frame and with panels
                                ' not suppressed, turns on panelization, which stops the loop and
                                ' erases the remaining bodies at Finish.
                                profile_acad_Ent = CType(Features(Features.Count), Entity)
                                If Settings.ZALVEBEX_PanelizationToggleCheck And sol_startCnt <= panelCnt - 1 And profile_acad_Ent.Layer.ToUpper.Contains("CUTOUT") And Not OnSide And Not SuppressPanels Then
                                    TogglePanelization = True
                                End If

                            Catch exFeat As System.Exception
                                ' A failure in any recognizer marks the whole part as failed.
                                LoopError = True
                            End Try

                            If LoopError Then
                                DefineFeatures = False
                                TogglePanelization = False
                                scol.Dispose()
                                GoTo Finish
                            End If

                            If TogglePanelization Then
                                GoTo Finish
                            End If

                            ' Commits this body's profiles before they are counted, then reopens
                            ' the shared objects.
                            Trans.Commit()
                            Trans.Dispose()
                            DB = HostApplicationServices.WorkingDatabase()
                            DWG = Application.DocumentManager.GetDocument(DB)
                            ED = DWG.Editor
                            Trans = DB.TransactionManager.StartTransaction()
                            Trans.TransactionManager.QueueForGraphicsFlush()
                            BT = Trans.GetObject(DB.BlockTableId, OpenMode.ForWrite)
                            BTR = BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)
                            LT = CType(Trans.GetObject(DB.LayerTableId, OpenMode.ForWrite), LayerTable)

                            ' Counts only the profiles added for this body. Disposed entries are
                            ' removed and i is stepped back, so the entry that moves into their
                            ' place is not skipped.
                            fdepth = sol_depth
                            If Features.Count > FeatStart Then
                                i = FeatStart + 1
                                ii = Features.Count
                                Do While i <= ii
                                    profile_acad_Ent = CType(Features(i), Entity)
                                    IsCurve = False
                                    If profile_acad_Ent.IsDisposed Then
                                        Features.Remove(i)
                                        ii -= 1
                                        i -= 1
                                    Else
                                        Select Case profile_acad_Ent.GetType.Name.ToUpper
                                            Case "CIRCLE"
                                                IsCurve = True
                                                Dim circ As Circle = CType(profile_acad_Ent, Circle)
                                                pnorm_depth = Abs(circ.Thickness)
                                                pnorm = circ.Normal
                                                ' A side profile is mapped back through the inverse
                                                ' of the first recorded matrix. The first new
                                                ' profile is measured against the panel depth and
                                                ' the rest against fsol_depth. The entity is cloned,
                                                ' so the copy in Features stays unchanged.
                                                If OnSide And MatrixList.Count > 1 Then
                                                    mat2s2 = CType(MatrixList(1), Matrix3d)
                                                    pnorm = pnorm.TransformBy(mat2s2.Inverse)
                                                    normZ = pnorm.Z
                                                    profile_acad_Ent = CType(profile_acad_Ent.Clone, Entity)
                                                    profile_acad_Ent.TransformBy(mat2s2.Inverse)
                                                    If i = FeatStart + 1 Then
                                                        fdepth = sol_depth
                                                    Else
                                                        fdepth = fsol_depth
                                                    End If
                                                Else
                                                    ' Face profiles are compared with the panel depth
                                                    ' after being mapped by the inverse of mat.
                                                    fdepth = sol_depth
                                                    pnorm = pnorm.TransformBy(mat.Inverse)
                                                    normZ = pnorm.Z
                                                    profile_acad_Ent = CType(profile_acad_Ent.Clone, Entity)
                                                    profile_acad_Ent.TransformBy(mat.Inverse)
                                                End If

                                            Case "POLYLINE"
                                                IsCurve = True
                                                pline_new = CType(profile_acad_Ent, Polyline)
                                                pnorm_depth = Abs(pline_new.Thickness)
                                                pnorm = pline_new.Normal
                                                If OnSide And MatrixList.Count > 1 Then
                                                    mat2s2 = CType(MatrixList(1), Matrix3d)
                                                    pnorm = pnorm.TransformBy(mat2s2.Inverse)
                                                    normZ = pnorm.Z
                                                    profile_acad_Ent = CType(profile_acad_Ent.Clone, Entity)
                                                    profile_acad_Ent.TransformBy(mat2s2.Inverse)
                                                    If i = FeatStart + 1 Then
                                                        fdepth = sol_depth
                                                    Else
                                                        fdepth = fsol_depth
                                                    End If
                                                Else
                                                    fdepth = sol_depth
                                                    pnorm = pnorm.TransformBy(mat.Inverse)
                                                    normZ = pnorm.Z
                                                    profile_acad_Ent = CType(profile_acad_Ent.Clone, Entity)
                                                    profile_acad_Ent.TransformBy(mat.Inverse)
                                                End If
                                        End Select
                                    End If

                                    ' Classification order: a thickness equal to the depth within
                                    ' 0.001 is through, unless the layer is a bevel or miter. A
                                    ' side frame or a horizontal normal is side, unless the layer
                                    ' is pocket-bore or hole. Then IsFeatureOnBottom is tested,
                                    ' and last the sign of the normal's Z decides top or bottom.
                                    ' For example, a circle 0.75 thick in a 0.75 panel is through.
                                    If IsCurve Then
                                        If Abs(pnorm_depth - fdepth) < 0.001 And Not profile_acad_Ent.Layer.ToUpper.StartsWith("BEVEL") And Not profile_acad_Ent.Layer.ToUpper.StartsWith("MITER") Then
                                            thruFeatCnt += 1
                                        ElseIf (OnSide Or Abs(normZ - 0) < 0.0001) And Not profile_acad_Ent.Layer.ToUpper.StartsWith("PBORE") And Not profile_acad_Ent.Layer.ToUpper.StartsWith("HOLE_") Then
                                            sideFeatCnt += 1
                                        ElseIf IsFeatureOnBottom(profile_acad_Ent, sol_depth) Then
                                            botFeatCnt += 1
                                        ElseIf Abs(pnorm.Z) > 0.001 And normZ > 0 Then
                                            topFeatCnt += 1
                                        ElseIf Abs(pnorm.Z) > 0.001 And normZ < 0 Then
                                            botFeatCnt += 1
                                        End If
                                        profile_acad_Ent.Dispose()
                                    End If
                                    i += 1
                                Loop
                            End If
                        End If
                    End If

                    ' Moves to the next body. scol is disposed at this point because each body was
                    ' opened in its own transaction.
                    sol_startCnt += 1
                    scol.Dispose()
                Loop                        '########################################## ENDS THE SUB-SOLIDS LOOP #################################3

                ' When a start point was found, the outline, Features(1), is rebuilt in the local
                ' frame so it starts at startC, then returned to world space and put back as item
                ' 1. A circle outline is first converted to a polyline, which replaces it, and the
                ' circle is erased.
                If StartPointFound Then
                    profile_acad_Ent = CType(Features(1), Entity)
                    If profile_acad_Ent.GetType.Name.ToUpper = "CIRCLE" Then
                        Dim startCirc As Circle = CType(profile_acad_Ent, Circle)
                        Trans.GetObject(startCirc.ObjectId, OpenMode.ForWrite)
                        startCirc.TransformBy(mat2.Inverse)
                        pline_new = SupportFunctions.ConvertCircleToPline(startCirc)
                        BTR.AppendEntity(pline_new)
                        Trans.AddNewlyCreatedDBObject(pline_new, True)
                        NewStartPoint(pline_new, startC)
                        pline_new.TransformBy(mat2)
                        Features.Remove(1)
                        Features.Add(pline_new, Before:=1)
                        startCirc.Erase()
                    Else
                        pline_new = CType(profile_acad_Ent, Polyline)
                        Trans.GetObject(pline_new.ObjectId, OpenMode.ForWrite)
                        pline_new.TransformBy(mat2.Inverse)
                        NewStartPoint(pline_new, startC)
                        pline_new.TransformBy(mat2)
                        Features.Remove(1)
                        Features.Add(pline_new, Before:=1)
                    End If
                End If

            ElseIf Not sol_Temp.IsNull Then
                _CurrentSolidEntities.Add(sol_Temp.ObjectId)
            Else
                Try
                    sol_Temp.Erase()
                Catch exTempErase As System.Exception
                End Try
            End If

        Else
            ' No cutter was needed, so the unused in-memory solid is only disposed.
            If sol_Temp.IsDisposed = False Then
                sol_Temp.Dispose()
            End If
        End If
        ' The part number is placed at the panel centroid, in world space through mat2.
        Call CreatePartNumber(sol.MassProperties.Centroid, sol_top, sol_bot, Features, mat2)

        ' Toe kicks are trimmed only when one was found, panels are not suppressed and the trim
        ' setting is on. In the ZALVEBEX application this also requires hmirunning.
        If SuppressPanels = False And Settings.TrimToeKick = True And Tk = True And (Settings.ZALVEBEXApplication = False Or hmirunning) Then
            Call TrimToeKicksWithOutside(Features, mat, False, hmirunning)
        End If

' On failure the open transaction is aborted, which discards uncommitted work. Bodies from the
' current index onward that were committed earlier are then erased in a new transaction.
' Panelization erases the remaining bodies the same way.
Finish:
        If LoopError Then
            Trans.Abort()
            Trans.Dispose()
            Trans = DB.TransactionManager.StartTransaction()

            For i = sol_startCnt To Fsol_cnt - 1
                If Not sol_handle(i).IsErased Then
                    scol = CType(Trans.GetObject(sol_handle(i), OpenMode.ForWrite), Solid3d)
                    scol.Erase()
                End If
            Next
            Trans.Commit()
        Else
            If TogglePanelization Then
                For i = sol_startCnt To Fsol_cnt - 1
                    scol = CType(Trans.GetObject(sol_handle(i), OpenMode.ForWrite), Solid3d)
                    scol.Erase()
                Next
            End If
            Trans.Commit()
        End If

        ' Always ends with a fresh open transaction and reopened shared objects, so the caller
        ' continues on Trans without reopening anything.
        Trans.Dispose()
        DB = HostApplicationServices.WorkingDatabase()
        DWG = Application.DocumentManager.GetDocument(DB)
        ED = DWG.Editor
        Trans = DB.TransactionManager.StartTransaction()
        BT = Trans.GetObject(DB.BlockTableId, OpenMode.ForWrite)
        BTR = BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)

        LT = CType(Trans.GetObject(DB.LayerTableId, OpenMode.ForWrite), LayerTable)
    End Function

#End Region


End Class
