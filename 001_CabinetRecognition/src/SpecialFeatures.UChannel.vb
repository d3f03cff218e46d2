' Recognizes one specific machined part in an AutoCAD solid and, when it matches, draws the part's
' top outline as a polyline on its own layer. The solid's footprint is first checked against two
' fixed sizes, in either orientation. Its flat faces are then gathered into a collection sorted by
' descending Z, keeping the largest face at each level. If there are exactly four levels, the
' thickness fits and the middle two levels sit at the expected depths, the top face's outer loop
' becomes a polyline that is added to model space, transformed by the given matrix and returned
' through Features.
Imports System.Math
Imports System.ServiceModel
Imports System.Xml.XPath
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.Win32
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.BoundaryRepresentation

Partial Public Class SpecialFeatures

  ''' <summary>
  ''' completed is True only once the outline has been appended and transformed. Features receives
  ''' that one entity. minPt and maxPt are ByVal, so reassigning them below does not reach the
  ''' caller.
  ''' </summary>
  Private Sub CreateZR0ZBGXFeature(ByRef Features As Collection, ByRef solt As Solid3d, ByVal topZ As Double, ByVal botZ As Double, ByVal maxPt As Point3d,
                                   ByVal minPt As Point3d, ByVal solextents As Extents3d, ByVal mat As Matrix3d, ByRef completed As Boolean)
    Dim smallz1 As Double() = {0.1831, 0.4831}
    Dim keepZ As Double = 1.1831
    Dim keepdia1 As Double = 8.084
    Dim keepdia2 As Double = 17.33
    Dim thickness As Double
    Dim pline As Polyline
    Dim vect As Vector3d
    Dim horzplane As Plane = Nothing
    Dim brep As Brep
    Dim bface As Autodesk.AutoCAD.BoundaryRepresentation.Face
    Dim bloop As BoundaryLoop
    Dim bedge As Autodesk.AutoCAD.BoundaryRepresentation.Edge
    Dim ent As Entity = Nothing
    Dim loopEnts As Collection
    Dim maxpttemp As Point3d
    Dim minpttemp As Point3d
    Dim bndbx As BoundBlock3d = Nothing
    Dim Boxes As New Collection
    Dim FaceBoxes As New Collection
    Dim FaceNdx As Integer = 0
    Dim facebxtop As FaceInxZ
    Dim FaceBxNext As FaceInxZ
    Dim Added As Boolean
    Dim ZsMatch As Boolean
    Dim exts As Extents3d
    Dim pnt As Point3d
    Dim layer As String = ""
    Dim FaceZ As Double
    Dim NextZ As Double
    Dim zTopFound As Boolean
    Dim length As Double
    Dim width1 As Double
    Dim finished As Boolean = False
    Dim precision As Double


    ' precision becomes 10^-(Decs-1); for example, Decs = 3 gives 0.01. When Decs is 1 or less the
    ' loop never runs and precision stays 1.
    precision = 1
    For counter = 1 To Settings.Decs - 1 Step 1
      precision *= 0.1
    Next


    completed = False
    ' The footprint comes from the solid's extents in its current coordinates, so length and width
    ' only match when the part lies flat in XY.
    exts = solt.GeometricExtents
    length = Abs(exts.MaxPoint.X - exts.MinPoint.X)
    width1 = Abs(exts.MaxPoint.Y - exts.MinPoint.Y)
    thickness = Abs(topZ - botZ)

    ' Either orientation is accepted: 8.084 by 17.33 or 17.33 by 8.084. With precision 0.01, a
    ' length of 8.09 and a width of 17.33 passes.
    If Abs(width1 - keepdia2) < precision Then
      If Abs(length - keepdia1) < precision Then
        finished = True
      End If
    ElseIf Abs(length - keepdia2) < precision AndAlso Abs(width1 - keepdia1) < precision Then
      finished = True
    End If


    If finished Then
      brep = New Brep(solt)
      Using brep
        ' Only solids with exactly 54 faces go on to the face survey.
        If brep.Faces.Count = 54 Then
          zTopFound = False
          FaceNdx = 0
          For Each bface In brep.Faces
            Using bface
              Try
                ' check height of face
                bndbx = bface.BoundBlock

                ' Only horizontal faces are kept, meaning their Z span is below precision. Faces
                ' with negligible area, or whose box collapses in X, Y and Z at once, are skipped.
                If Abs(bndbx.GetMaximumPoint.Z - bndbx.GetMinimumPoint.Z) < precision Then
                  If Not (bface.GetArea(0.001, 0.001) < precision Or (Abs(bndbx.GetMaximumPoint.X - bndbx.GetMinimumPoint.X) < precision _
                    And Abs(bndbx.GetMaximumPoint.Y - bndbx.GetMinimumPoint.Y) < precision _
                    And Abs(bndbx.GetMaximumPoint.Z - bndbx.GetMinimumPoint.Z) < precision)) Then

                    Added = True
                    ZsMatch = False
                    FaceZ = bndbx.GetMaximumPoint.Z
                    facebxtop = New FaceInxZ

                    ' FaceNdx advances for every face, including skipped ones. That lets it index
                    ' brep.Faces later, as long as the new Brep lists faces in the same order.
                    facebxtop.FaceInx = FaceNdx
                    facebxtop.FaceZ = FaceZ
                    facebxtop.Area = bface.GetArea(0.001, 0.001)

                    ' get minimum and maximum points of the exterior loop
                    For Each bloop In bface.Loops
                      If bloop.LoopType = LoopType.LoopExterior Then
                        SupportFunctions.GetMinMaxOfLoop(bloop, minpttemp, maxpttemp)
                        facebxtop.minpt = minpttemp
                        facebxtop.maxpt = maxpttemp

                        Exit For
                      End If
                    Next

                    facebxtop.BndBox = CType(bndbx.Clone, BoundBlock3d)

                    ' The collection is 1-based and holds one entry per Z level, ordered from
                    ' highest to lowest.
                    If FaceBoxes.Count = 0 Then
                      FaceBoxes.Add(facebxtop)
                    Else

                      ' order the z values from the greatest to the least
                      For c1 = 1 To FaceBoxes.Count Step 1
                        FaceBxNext = CType(FaceBoxes(c1), FaceInxZ)
                        NextZ = FaceBxNext.FaceZ
                        ' A face within 0.01*Units of an existing level replaces that entry only
                        ' if its area is larger. It is inserted before index c1, and the old
                        ' entry, now at c1+1, is removed.
                        If Abs(FaceZ - NextZ) < 0.01 * Units Then
                          If facebxtop.Area > FaceBxNext.Area Then
                            FaceBoxes.Add(facebxtop, , c1)
                            FaceBoxes.Remove(c1 + 1)
                          End If

                          Added = False
                          Exit For
                        End If
                      Next


                      ' For a new level, the face is inserted before the first entry with a lower
                      ' Z. Otherwise it is appended, which keeps the order descending.
                      If Added Then
                        For c1 = 1 To FaceBoxes.Count Step 1
                          FaceBxNext = CType(FaceBoxes(c1), FaceInxZ)
                          NextZ = FaceBxNext.FaceZ
                          If FaceZ > NextZ Then
                            FaceBoxes.Add(facebxtop, , c1)
                            ZsMatch = True
                            Exit For
                          End If
                        Next

                        If ZsMatch = False Then
                          FaceBoxes.Add(facebxtop)
                        End If

                      End If

                    End If
                  End If
                End If

              Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
              End Try

            End Using

            If zTopFound Then Exit For
            FaceNdx += 1
          Next
        End If
      End Using


      ' Exactly four levels are required, and the thickness must be within 0.01 of 1.1831.
      If FaceBoxes.Count = 4 AndAlso Abs(keepZ - thickness) < 0.01 Then
        facebxtop = CType(FaceBoxes(2), FaceInxZ)
        FaceBxNext = CType(FaceBoxes(3), FaceInxZ)

        ' Levels 2 and 3 must lie at absolute Z 0.1831 and 0.4831, within 0.001. Abs ignores the
        ' sign of Z.
        If Abs(Abs(facebxtop.FaceZ) - smallz1(0)) < 0.001 And Abs(Abs(FaceBxNext.FaceZ) - smallz1(1)) < 0.001 Then

          brep = New Brep(solt)
          Using brep
            ' Entry 1 is the highest face. Its stored index selects the same face from a freshly
            ' built Brep.
            facebxtop = CType(FaceBoxes(1), FaceInxZ)
            bface = brep.Faces(facebxtop.FaceInx)
            Using bface
              Try
                ' Only a top face with a single outer loop, meaning no holes, is converted.
                If bface.Loops.Count = 1 Then
                  bloop = bface.Loops(0)
                  If bloop.LoopType = LoopType.LoopExterior Then

                    minPt = bloop.BoundBlock.GetMinimumPoint
                    maxPt = bloop.BoundBlock.GetMaximumPoint
                    length = Abs(maxPt.X - minPt.X)
                    width1 = Abs(maxPt.Y - minPt.Y)


                    ' pnt has not been assigned yet, so the plane passes through (0, 0, topZ) with
                    ' a Z normal. Only its height matters.
                    pnt = New Point3d(pnt.X, pnt.Y, topZ)
                    vect = New Vector3d(0, 0, 1)
                    horzplane = New Plane(pnt, vect)

                    loopEnts = New Collection
                    Try
                      For Each bedge In bloop.Edges
                        Using bedge
                          Using bcurv As Autodesk.AutoCAD.Geometry.Curve3d = bedge.Curve
                            If IsNothing(bcurv) = False Then

                              'Code recommended by Autodesk
                              If Not bcurv.IsDegenerate(bcurv) Then
                                ' Clones are stored because each edge curve is disposed when its
                                ' Using block ends.
                                loopEnts.Add(bcurv.Clone())
                              End If

                            End If

                          End Using
                        End Using
                      Next
                    Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                      ' If the loop's edges cannot be read, the plane and the clones are released
                      ' and the method leaves with completed still False.
                      horzplane.Dispose()
                      For Each ent5 As Curve3d In loopEnts
                        ent5.Dispose()
                      Next
                      Exit Sub
                    End Try

                    ent = SupportFunctions.ConvertLoopToEntity(loopEnts, horzplane, False)

                    horzplane.Dispose()
                    For Each ent5 As Curve3d In loopEnts
                      ent5.Dispose()
                    Next

                    pline = CType(ent, Autodesk.AutoCAD.DatabaseServices.Polyline)

                    ' The centre of the loop's bounding box, at Z 0, is projected onto the
                    ' polyline, and that closest point becomes the polyline's new start point.
                    pnt = (New Point3d(minPt.X + length / 2, minPt.Y + width1 / 2, 0))
                    pnt = pline.GetClosestPointTo(pnt, False)
                    SupportFunctions.NewStartPoint(pline, pnt)

                    DWG = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
                    ' The lock is needed to modify the active document's database. The transaction
                    ' is disposed in Finally, so any work that never reaches Commit is discarded.
                    Using DWG.LockDocument(DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
                    DB = DWG.Database
                    Trans = DB.TransactionManager.StartTransaction
                    Try
                    LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForRead)
                    BT = Trans.GetObject(DB.BlockTableId, OpenMode.ForRead)
                    BTR = BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)

                    layer = "HMIZR0ZBGX"

                    ' The feature layer is created only the first time it is needed. The layer
                    ' table is opened for write just for that case.
                    If LT.Has(layer) = False Then
                      Dim lr As New LayerTableRecord
                      lr.Name = layer
                      LT.UpgradeOpen()
                      LT.Add(lr)
                      Trans.AddNewlyCreatedDBObject(lr, True)
                    End If

                    ent.Layer = layer
                    BTR.AppendEntity(ent)
                    Trans.AddNewlyCreatedDBObject(ent, True)
                    ' The entity is reopened for write through the transaction before mat is
                    ' applied, so the transform acts on the database-resident object.
                    ent = Trans.GetObject(ent.ObjectId, OpenMode.ForWrite)
                    ent.TransformBy(mat)
                    Features.Add(ent)
                    completed = True

                    Trans.Commit()
                    Finally
                    Trans.Dispose()
                    End Try
                    End Using

                  End If
                End If

              Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
              End Try

            End Using

          End Using


        End If

      End If

    End If

  End Sub


End Class
