' Detects special machining features on a cabinet part solid and, for a match, writes a polyline
' outline into model space. SpecialFeatureCheck clones the solid, may realign it through
' SupportFunctions.DefineFourAxis, and then runs a chain of detectors. The detectors share the
' ByRef Features collection and the completed flag, and the first one to set completed stops the
' rest. IsFeatureTabbingFeature reads the clone's Brep and finds a flat top face with a set edge
' makeup. It turns that face's loop into a polyline extruded down through the part, moves it by
' mat, and adds it to Features. The drawing, database and transaction fields are reassigned on
' each write and keep the values of the last call that set them.
Imports System
Imports System.Runtime.InteropServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.ApplicationServices

Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.EditorInput.Editor
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.BoundaryRepresentation.Brep
Imports Autodesk.AutoCAD.BoundaryRepresentation.Face
Imports Autodesk.AutoCAD.BoundaryRepresentation.Edge

Partial Public Class SpecialFeatures
    ''' <summary>
    ''' These fields are shared by the methods of the class. IsFeatureTabbingFeature overwrites DWG,
    ''' DB, Trans, LT, BT and BTR on every write and does not clear them afterwards.
    ''' </summary>
    Private DB As Database, DWG As Document, ED As Editor, Trans As Transaction, BT As BlockTable, BTR As BlockTableRecord,
   PSR As PromptSelectionResult, PSO As PromptSelectionOptions, LT As LayerTable, PER As PromptEntityResult,
   PEO As PromptEntityOptions, IDS As ObjectIdCollection

    ''' <summary>
    ''' Scales the 0.001 tolerances in the detector guards. The default of 1 leaves the tolerance at
    ''' 0.001, and a value of 25.4 would widen it to 0.0254.
    ''' </summary>
    Public Property Units() As Double = 1

#Region "Solid Feature Checking For SCIM Application"

    ''' <summary>
    ''' Runs only when Settings.ZALVEBEXApplication is set and otherwise returns False. The
    ''' detectors run in a fixed order, and the first one to set completed skips all later ones, so
    ''' reordering the calls changes which feature wins.
    ''' </summary>
    Public Function SpecialFeatureCheck(ByRef Features As Collection, ByRef solt As Solid3d, topZ As Double, botZ As Double, maxPt As Point3d, minPt As Point3d, solextents As Extents3d, mat As Matrix3d, ByRef completed As Boolean, ByRef hasToeKick As Boolean, oextents As Extents3d, omat As Matrix3d, CustomOutsideShape As Boolean) As Boolean

        ' If the DefineFourAxis call leaves this non-empty, the detector chain is skipped and
        ' CreateComplexCornerFeature runs instead.
        Dim fails As String = ""
        ' Only the clone is handed to the detectors and DefineFourAxis, and it is disposed before
        ' returning.
        Dim solclone As Solid3d = solt.Clone
        Dim h, l As Double

        completed = False

        Dim shapeExts As Extents3d = solt.GeometricExtents
        ' l and h are the X and Y spans of the solid's own extents, and they are only passed on to
        ' DefineFourAxis and CreateHMIL2EW_Shelf.
        l = Math.Abs(shapeExts.MaxPoint.X - shapeExts.MinPoint.X)
        h = Math.Abs(shapeExts.MaxPoint.Y - shapeExts.MinPoint.Y)
        If Settings.ZALVEBEXApplication Then
            ' Realignment happens only when the solid sits strictly between botZ and topZ with
            ' more than 0.001 clearance at both ends. For example, with topZ 0.75, botZ 0, maxPt.Z
            ' 0.5 and minPt.Z 0.2, it realigns. With maxPt.Z 0.75, it falls to the Else branch.
            ' This tolerance is not scaled by Units.
            If Math.Abs(maxPt.Z - topZ) > 0.001 And maxPt.Z < topZ And Math.Abs(minPt.Z - botZ) > 0.001 And minPt.Z > botZ Then
                SupportFunctions.DefineFourAxis(solclone, oextents, 0, 0, 0, 0, 0, 0, omat, solextents, h, l, 0, topZ, botZ, 0, mat, maxPt, minPt, fails, False)
            Else
                ' mat and solextents are ByVal, so replacing them with omat and oextents affects
                ' only this call and the detectors it makes.
                mat = omat
                solextents = oextents
            End If

            ' Every detector guard also requires completed to be False, so once one detector
            ' succeeds, every later guard fails.
            If fails = "" Then
                ' A shelf block must be flush with the top and reach exactly 0.45 below it. For
                ' example, topZ 0.75 with minPt.Z 0.30 gives a difference of 0.45 and passes.
                If completed = False And Math.Abs(topZ - maxPt.Z) < 0.001 * Units And Math.Abs(Math.Abs(topZ - minPt.Z) - 0.45) < 0.001 * Units Then IsShelfBlock(Features, solclone, topZ, botZ, maxPt, minPt, solextents, mat, completed)
                ' Most detectors require a through feature whose top and bottom are both within
                ' tolerance of topZ and botZ.
                If completed = False And Math.Abs(topZ - maxPt.Z) < 0.001 * Units And Math.Abs(botZ - minPt.Z) < 0.001 * Units Then IsGloveBox(Features, solclone, topZ, botZ, maxPt, minPt, solextents, mat, completed)
                If completed = False And Math.Abs(topZ - maxPt.Z) < 0.001 * Units And Math.Abs(botZ - minPt.Z) < 0.001 * Units Then IsTrashCan(Features, solclone, topZ, botZ, maxPt, minPt, solextents, mat, completed)

                If completed = False And Math.Abs(topZ - maxPt.Z) < 0.001 * Units And Math.Abs(botZ - minPt.Z) < 0.001 * Units Then CreateFF73HFeatures(Features, solclone, topZ, botZ, maxPt, minPt, solextents, mat, completed)
                If completed = False And Math.Abs(topZ - maxPt.Z) < 0.001 * Units And Math.Abs(botZ - minPt.Z) < 0.001 * Units Then CreateHMILNotch(Features, solclone, topZ, botZ, maxPt, minPt, solextents, mat, completed)
                If completed = False And Math.Abs(topZ - maxPt.Z) < 0.001 * Units And Math.Abs(botZ - minPt.Z) < 0.001 * Units Then CreateZALVEBEXNarniaNotch(Features, solclone, topZ, botZ, maxPt, minPt, solextents, mat, completed)
                If completed = False And Math.Abs(topZ - maxPt.Z) < 0.001 * Units And Math.Abs(botZ - minPt.Z) < 0.001 * Units Then CreateHMIFF50_15_Divider(Features, solclone, topZ, botZ, maxPt, minPt, solextents, mat, completed)
                ' The shelf detector takes a depth of 0.38 below topZ instead of a through cut. It
                ' also receives h, l and hasToeKick, which it can set ByRef.
                If completed = False And Math.Abs(topZ - maxPt.Z) < 0.001 * Units And Math.Abs(Math.Abs(topZ - minPt.Z) - 0.38) < 0.001 * Units Then CreateHMIL2EW_Shelf(Features, solclone, topZ, botZ, maxPt, minPt, solextents, h, l, mat, completed, hasToeKick, True)
                If completed = False And Math.Abs(topZ - maxPt.Z) < 0.001 * Units And Math.Abs(botZ - minPt.Z) < 0.001 * Units Then CreateHMICH200_End_Panel(Features, solclone, topZ, botZ, maxPt, minPt, solextents, mat, completed)
                If completed = False And Math.Abs(topZ - maxPt.Z) < 0.001 * Units And Math.Abs(botZ - minPt.Z) < 0.001 * Units Then Create1BCTF5Feature(Features, solclone, topZ, botZ, maxPt, minPt, solextents, mat, completed)
                If completed = False And Math.Abs(topZ - maxPt.Z) < 0.001 * Units And Math.Abs(botZ - minPt.Z) < 0.001 * Units Then Create1BGMVMFeature(Features, solclone, topZ, botZ, maxPt, minPt, solextents, mat, completed, CustomOutsideShape)
                If completed = False And Math.Abs(topZ - maxPt.Z) < 0.001 * Units And Math.Abs(botZ - minPt.Z) < 0.001 * Units Then CreateS9205247Feature(Features, solclone, topZ, botZ, maxPt, minPt, solextents, mat, completed)
                If completed = False And Math.Abs(topZ - maxPt.Z) < 0.001 * Units And Math.Abs(botZ - minPt.Z) < 0.001 * Units Then CreateTigerNotchFeature(Features, solclone, topZ, botZ, maxPt, minPt, solextents, mat, completed)
                If completed = False And Math.Abs(topZ - maxPt.Z) < 0.001 * Units And Math.Abs(botZ - minPt.Z) < 0.001 * Units Then CreateMcFlyNotchFeature(Features, solclone, topZ, botZ, maxPt, minPt, solextents, mat, completed)
                If completed = False And Math.Abs(topZ - maxPt.Z) < 0.001 * Units And Math.Abs(botZ - minPt.Z) < 0.001 * Units Then CreateAngledOrCurvedCornerCutout(Features, solclone, topZ, botZ, maxPt, minPt, solextents, mat, completed)
                If completed = False And Math.Abs(topZ - maxPt.Z) < 0.001 * Units And Math.Abs(botZ - minPt.Z) < 0.001 * Units Then Create43426SeriesFeature(Features, solclone, topZ, botZ, maxPt, minPt, solextents, mat, completed)
                If completed = False And Math.Abs(topZ - maxPt.Z) < 0.001 * Units And Math.Abs(botZ - minPt.Z) < 0.001 * Units Then CreateZR0ZBGXFeature(Features, solclone, topZ, botZ, maxPt, minPt, solextents, mat, completed)

                ' The tabbing detector needs a top-flush feature, the casegoods setting on, and a
                ' depth from topZ strictly between 0.6 and 1. For example, topZ 0.75 and minPt.Z 0
                ' give a depth of 0.75, which passes because 1 - 0.75 = 0.25 and 0.75 - 0.6 = 0.15
                ' both exceed 0.001.
                If completed = False And Math.Abs(topZ - maxPt.Z) < 0.001 * Units And Settings.ZALVEBEX_Casegoods = True And 1 - Math.Abs(topZ - minPt.Z) > 0.001 * Units And Math.Abs(topZ - minPt.Z) - 0.6 > 0.001 * Units Then IsFeatureTabbingFeature(Features, solclone, topZ, botZ, maxPt, minPt, solextents, mat, completed)
                If completed = False And Math.Abs(topZ - maxPt.Z) < 0.001 * Units And Math.Abs(botZ - minPt.Z) < 0.001 * Units Then IsDogBoneFeature(Features, solclone, topZ, botZ, maxPt, minPt, solextents, mat, completed)

            Else
                ' This branch runs when realignment reported a failure, and it also receives
                ' oextents.
                CreateComplexCornerFeature(Features, solclone, topZ, botZ, maxPt, minPt, solextents, mat, oextents, completed)
            End If
        End If
        solclone.Dispose()
        ' completed is returned and is also passed back ByRef. When the application setting is
        ' off, it stays False.
        Return completed

    End Function

    ''' <summary>
    ''' Looks for a pocket whose top face has four straight edges plus four or twelve arcs of radius
    ''' 0.125. It writes the outline as a polyline on a layer named after the part thickness and
    ''' sets completed only after that polyline is added.
    ''' </summary>
    Private Sub IsFeatureTabbingFeature(ByRef Features As Collection, ByRef solt As Solid3d, topZ As Double, botZ As Double, maxPt As Point3d, minPt As Point3d, solextents As Extents3d, mat As Matrix3d, ByRef completed As Boolean)
        Dim jres As Integer
        Dim Found As Boolean
        ' radius1 is the corner arc radius that is counted. longside and shortside are the minimum
        ' X and Y spans of the feature.
        Dim radius1 As Double = 0.125
        Dim longside As Double = 4.0
        Dim shortside As Double = 4.0

        Dim nobrep As Brep
        Dim nobface As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim faceLoop As BoundaryLoop
        Dim edge As Autodesk.AutoCAD.BoundaryRepresentation.Edge
        Dim degree As Integer
        Dim NC3d As NurbCurve3d
        Dim surface As Autodesk.AutoCAD.Geometry.NurbSurface = Nothing
        Dim ed As Double
        Dim i As Integer
        Dim ver, arccount As Integer
        Dim breaker As Boolean
        Dim foundjface As Boolean = False

        Dim polpt As New Point3d
        Dim nvec As Vector3d
        Dim jthick As Double

        Dim cornercut As Entity = Nothing
        Dim eplane As Plane = Nothing

        Dim pminj, pmaxj As Point3d
        Dim jlines As Collection
        Dim polyline1 As Polyline
        Dim LTR As LayerTableRecord
        Dim LTN As String = ""

        ' ed becomes 10^-(Decs-1), so Decs 4 gives 0.001. With Decs of 1 or less, the loop does
        ' not run and ed stays 1.
        ed = 1.0
        For i = 1 To Settings.Decs - 1
            ed *= 0.1
        Next

        completed = False

        Dim origbbox As Extents3d = solt.GeometricExtents
        Dim h, l As Double
        l = Math.Abs(origbbox.MaxPoint.X - origbbox.MinPoint.X)
        h = Math.Abs(origbbox.MaxPoint.Y - origbbox.MinPoint.Y)
        ' foundjface ends up True exactly when both spans exceed 4 - ed. For example, 5 by 4.5
        ' with ed 0.001 qualifies, but 5 by 3.9 does not.
        If (h > shortside - ed) Then
            If (l > longside - ed) Then
                foundjface = True
            End If
        ElseIf l > longside - ed And h > shortside - ed Then
            foundjface = True
        End If

        ' The feature is rejected if its Z span in solextents falls short of the part thickness
        ' topZ - botZ by 0.001 or more.
        If Math.Abs(Math.Abs(topZ - botZ)) - Math.Abs(solextents.MaxPoint.Z - solextents.MinPoint.Z) >= 0.001 Then foundjface = False

        If SupportFunctions.IsFeatureTouchingOutsideShape(solt) Then foundjface = False

        If foundjface = True Then
            nobrep = New Brep(solt)
            Using nobrep
                Found = False

                ' A rounded-rectangle through cut has top, bottom, four planar sides and four arc
                ' sides, which makes 10 faces. With twelve arcs, it has 16 side faces, which makes
                ' 18.
                If nobrep.Faces.Count = 10 Or nobrep.Faces.Count = 18 Then
                    breaker = False
                    i = 0
                    ' i counts faces so the matching face can be fetched again by index as jres.
                    ' This relies on Faces enumerating in the same order both times.
                    For Each nobface In nobrep.Faces

                        Using nobface

                            If nobface.Loops.Count = 1 Then
                                ' Degree 1 in both U and V selects flat, bilinear faces, so curved
                                ' side faces are skipped.
                                surface = nobface.GetSurfaceAsNurb()

                                Using surface
                                    If surface.DegreeInU = 1 And surface.DegreeInV = 1 Then

                                        faceLoop = nobface.Loops(0)

                                        Using faceLoop
                                            If faceLoop.LoopType = LoopType.LoopExterior Then
                                                Call SupportFunctions.GetMinMaxOfLoop(faceLoop, pminj, pmaxj)

                                                ' Both corners of the loop's bounding box must lie
                                                ' within ed of topZ, so only the top face of the
                                                ' pocket is considered.
                                                If Math.Abs(pminj.Z - topZ) < ed And Math.Abs(pmaxj.Z - topZ) < ed Then

                                                    ' The top loop needs 8 edges for a 10-face Brep or
                                                    ' 16 edges for an 18-face Brep, which is one edge
                                                    ' per side face.
                                                    If (nobrep.Faces.Count = 10 And faceLoop.Edges.Count = 8) Or (nobrep.Faces.Count = 18 And faceLoop.Edges.Count = 16) Then

                                                        ver = 0
                                                        arccount = 0
                                                        For Each edge In faceLoop.Edges
                                                            Using edge
                                                                NC3d = edge.GetCurveAsNurb()

                                                                Using NC3d
                                                                    degree = NC3d.Degree
                                                                    If degree = 1 Then
                                                                        ver += 1
                                                                    ElseIf degree = 2 Then

                                                                        Dim ec3 As ExternalCurve3d = edge.Curve

                                                                        Using ec3
                                                                            If ec3.IsCircularArc Then
                                                                                Dim ccur As CircularArc3d = ec3.NativeCurve

                                                                                Using ccur
                                                                                    ' Only arcs whose radius is within ed of 0.125 are
                                                                                    ' counted. Arcs of other radii, and non-circular
                                                                                    ' degree-2 edges, leave the totals short.
                                                                                    If Math.Abs(ccur.Radius - radius1) < ed Then
                                                                                        arccount += 1
                                                                                    End If
                                                                                End Using
                                                                            End If
                                                                        End Using
                                                                    End If
                                                                End Using
                                                            End Using
                                                        Next

                                                        ' A square pocket with rounded corners gives 4 lines
                                                        ' and 4 arcs. The 12-arc form still needs exactly 4
                                                        ' lines.
                                                        If (ver = 4 And arccount = 4) Or (ver = 4 And arccount = 12) Then
                                                            Found = True
                                                            jres = i
                                                            breaker = True
                                                        Else
                                                            ' The first top face with the right edge count
                                                            ' decides the result. The search stops even on a
                                                            ' mismatch, which leaves Found False.
                                                            breaker = True
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End Using
                                    End If
                                End Using
                            End If
                        End Using

                        If breaker = True Then Exit For
                        i += 1

                    Next
                End If

                If Found = True Then
                    nobface = nobrep.Faces(jres)

                    Using nobface
                        faceLoop = nobface.Loops(0)
                        jthick = Math.Abs(topZ - botZ)
                        ' polpt starts at the origin, so the plane passes through (0, 0, topZ)
                        ' with a +Z normal.
                        polpt = New Point3d(polpt.X, polpt.Y, topZ)
                        nvec = New Vector3d(0, 0, 1)
                        eplane = New Plane(polpt, nvec)
                        jlines = New Collection

                        ' A BREP exception abandons the cut-out. The plane and the curves gathered
                        ' up to that point are disposed and nothing is converted.
                        Try
                            ' Non-degenerate edge curves are cloned into jlines because the
                            ' originals are disposed with their edges. The clones are disposed
                            ' after conversion.
                            For Each edge In faceLoop.Edges
                                Using edge
                                    Using c As Autodesk.AutoCAD.Geometry.Curve3d = edge.Curve
                                        If Not IsNothing(c) Then
                                            Dim degenerate As Autodesk.AutoCAD.Geometry.Entity3d = c
                                            If Not c.IsDegenerate(degenerate) Then jlines.Add(c.Clone())
                                        End If
                                    End Using
                                End Using
                            Next
                        Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                            eplane.Dispose()
                            For Each item As Autodesk.AutoCAD.Geometry.Curve3d In jlines
                                item.Dispose()
                            Next
                            Exit Sub
                        End Try

                        ' The result is cast to Polyline further down, so the conversion must
                        ' produce a Polyline for the cast to succeed.
                        cornercut = SupportFunctions.ConvertLoopToEntity(jlines, eplane, False)
                        eplane.Dispose()
                        For Each item As Autodesk.AutoCAD.Geometry.Curve3d In jlines
                            item.Dispose()
                        Next
                        DWG = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument

                        ' The active document is locked for writing for the whole transaction, and
                        ' the lock is released when the Using block ends.
                        Using DWG.LockDocument(DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)

                        DB = DWG.Database
                        Trans = DB.TransactionManager.StartTransaction
                        Try

                        LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForRead)
                        BT = Trans.GetObject(DB.BlockTableId, OpenMode.ForRead)
                        BTR = BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)

                        ' The layer name carries the thickness formatted to Decs decimals, so
                        ' features on parts of the same thickness share a layer. The layer is
                        ' created on first use after the table is upgraded to write.
                        LTN = "ZALVEBEXFeatTabCutout_" + FormatNumber(SupportFunctions.ConvertToMeasure(jthick), Settings.Decs, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                        If LT.Has(LTN) = False Then
                            LTR = New LayerTableRecord
                            LTR.Name = LTN
                            LT.UpgradeOpen()
                            LT.Add(LTR)
                            Trans.AddNewlyCreatedDBObject(LTR, True)
                        End If

                        polyline1 = DirectCast(cornercut, Polyline)
                        polyline1.Layer = LTN
                        ' A negative thickness extrudes the outline downward from topZ by the full
                        ' part thickness, matching the through cut.
                        polyline1.Thickness = -jthick
                        BTR.AppendEntity(polyline1)
                        Trans.AddNewlyCreatedDBObject(polyline1, True)

                        polyline1 = Trans.GetObject(polyline1.ObjectId, OpenMode.ForWrite)

                        ' mat is the realigned matrix or omat chosen in SpecialFeatureCheck, and
                        ' it places the outline back on the part.
                        polyline1.TransformBy(mat)
                        ' Features receives the database-resident polyline, and completed is set
                        ' before Commit.
                        Features.Add(polyline1)
                        completed = True
                        Trans.Commit()
                        Finally
                        ' Disposing the transaction without a Commit, for example after an
                        ' exception, discards the layer and the polyline that were added.
                        Trans.Dispose()
                        End Try
                        End Using
                    End Using
                End If
            End Using
        End If
    End Sub

#End Region

End Class
