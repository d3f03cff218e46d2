Imports System.Math
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.Colors
Imports CBN = CabinetRecognition
Imports Br = Autodesk.AutoCAD.BoundaryRepresentation

Imports rx = Autodesk.AutoCAD.Runtime
Imports ap = Autodesk.AutoCAD.ApplicationServices.Application


Partial Public Class CabRec

#Region "Utilities"
    'Collect the faces of a hole and classify it
    Private Sub DefineHole(ByRef brp As Brep, ByVal fceInx As Integer, ByVal lpInx As Integer, ByVal topZ As Double, ByVal botZ As Double, ByRef usedIndices As Collection, _
                           ByRef counterFeat As Boolean, ByRef sinkFeat As Boolean, ByRef normal As Vector3d, ByRef cenPt As Point3d, _
                           ByRef dia As Double, ByRef depth As Double, ByRef dia2 As Double, ByRef depth2 As Double, ByRef cnt As Integer, _
                           ByRef HoleType As String, ByRef Thru As String, ByVal CamLock As Boolean, _
                           Optional ByVal IntersectingHoles As Boolean = False)

        ' eds, fcs, dias and btms are 1-based and grow together, one entry per hole section. Entry
        ' 1 is the starting loop, and the classification below pairs them by index.
        Dim eds As New Collection 'Store edge
        Dim fcs As New Collection 'Store face
        Dim dias As New Collection 'Store dia
        Dim btms As New Collection 'Store bottom
        Dim fac As Br.Face
        Dim eOut As Br.Edge
        Dim fcx As Br.Face = Nothing
        Dim lp As BoundaryLoop = Nothing
        Dim lp2 As BoundaryLoop = Nothing
        Dim eIn As Br.Edge = Nothing
        Dim spln As NurbCurve3d
        Dim bb As BoundBlock3d = Nothing
        Dim cls As Boolean
        Dim dgn As Integer
        Dim mxO, mnO As Point3d
        Dim sectionAdded, loopUsable, HoleFnd As Boolean
        Dim bot As Double
        Dim cinx, cinx2 As Integer
        Dim pla1, cp1 As Point2d
        Dim rfs As New Collection
        Dim ine As New Collection

        fac = brp.Faces(fceInx)
        lp = fac.Loops(lpInx)
        eOut = lp.Edges(0)
        HoleType = "Hole"
        Thru = ""

        'Initialize top value for counterbore and counterboring
        bot = eOut.BoundBlock.GetMaximumPoint.Z

        'Add edge, face and dia to collection and axis loc
        eds.Add(eOut)
        SupportFunctions.GetMinMaxOfLoop(lp, mnO, mxO) 'Get max and min point of the loop
        ' The XY centre of the starting loop is the hole axis. For example, a loop from X=10 to
        ' X=18 gives a centre X of 14 and a diameter of 8, taken from the X extent only.
        pla1 = New Point2d((mxO.X + mnO.X) / 2, (mxO.Y + mnO.Y) / 2) 'Center of the loop
        dia = Abs(mxO.X - mnO.X)
        dias.Add(dia)
        btms.Add(bot) 'Store bottom edge
        fcs.Add(fac)

        sectionAdded = True
        lp.Dispose()

        'Collect edge, face and dia
        If IntersectingHoles Then
            rfs = New Collection
            ine = New Collection
            rfs.Add(eOut)
            ine.Add(bot)
        End If

        ' Each pass starts from the newest edge in eds, checks the faces that edge borders, and
        ' adds at most one new coaxial section. The walk ends after a pass that adds nothing, so
        ' the collections list the sections in the order they were reached.
        While sectionAdded
            eOut = eds(eds.Count)
            sectionAdded = False

            For Each lp In eOut.Loops
                loopUsable = True

                'Check if loop has a point which can be used for connectivity 
                'Some loops have 0 length edges
                SupportFunctions.GetMinMaxOfLoop(lp, mnO, mxO)
                ' A loop whose extents are all under 1e-6 has shrunk to a point, so it cannot link
                ' to a neighbouring section and is skipped.
                If Abs(mxO.X - mnO.X) < 0.000001 And Abs(mxO.Y - mnO.Y) < 0.000001 And Abs(mxO.Z - mnO.Z) < 0.000001 Then
                    loopUsable = False
                End If

                'Check if loop is a hole lying on same face
                If loopUsable Then
                    If Not fac.Equals(lp.Face) Then  'It is possible for 1 edge to border the same face multiple times
                        'Get the face
                        fac = lp.Face
                        Try
                            For Each lp2 In fac.Loops
                                loopUsable = True

                                SupportFunctions.GetMinMaxOfLoop(lp2, mnO, mxO)
                                If Abs(mxO.X - mnO.X) < 0.000001 And Abs(mxO.Y - mnO.Y) < 0.000001 And Abs(mxO.Z - mnO.Z) < 0.000001 Then
                                    loopUsable = False
                                    'Use inner bound loop when no connectivity
                                    If fac.Loops.Count = 2 Then
                                        'Check if this inner loop can be used for countersink
                                        cp1 = New Point2d((mxO.X + mnO.X) / 2, (mxO.Y + mnO.Y) / 2) 'Center of the loop

                                        'Trial and error - appears found course was off by 1 loop
                                        'At inner bound, distance between initial coner point and end point should be 0,0
                                        If pla1.GetDistanceTo(cp1) < 0.001 * Units Then
                                            ' A point loop on a two-loop face centred on the axis
                                            ' repeats the previous edge and diameter. This keeps
                                            ' the four collections the same length while recording
                                            ' the point's Z as a bottom. sectionAdded is not set, so the
                                            ' walk does not continue from here.
                                            eds.Add(eds(eds.Count))
                                            fcs.Add(fac)
                                            dias.Add(dia)
                                            btms.Add(mnO.Z)
                                        End If
                                    End If
                                End If

                                'Check if inner bound loop
                                If loopUsable Then
                                    ' Skip the loop we arrived through, or the walk would return
                                    ' to the section it came from.
                                    If Not lp.Equals(lp2) Then
                                        For Each eIn In lp2.Edges
                                            spln = eIn.GetCurveAsNurb
                                            Using (spln)
                                                dgn = spln.Degree
                                                cls = spln.IsClosed()

                                                'Check if edge is true circle
                                                If dgn = 3 And spln.StartPoint.DistanceTo(spln.EndPoint) < 0.001 * Units Then
                                                    cls = True
                                                End If
                                                'Check if inner bound loop is true closed
                                                If cls = False And lp2.Edges.Count = 2 Then
                                                    cls = True
                                                End If
                                                'Check if edge is a true arc
                                                If dgn = 2 And lp2.Edges.Count = 4 And Abs(Abs(mxO.X - mnO.X) - Abs(mxO.Y - mnO.Y)) < 0.001 * Units And spln.StartPoint.DistanceTo(spln.EndPoint) < 0.001 * Units Then
                                                    cls = True
                                                    'Check if bound arcs are lines, i.e. other curve is degree = 1
                                                    For Each ed As Br.Edge In lp2.Edges
                                                        Using crv As NurbCurve3d = ed.GetCurveAsNurb()
                                                            dgn = crv.Degree
                                                        End Using
                                                        If dgn = 1 Then
                                                            cls = False
                                                            Exit For
                                                        End If
                                                    Next
                                                End If
                                            End Using

                                            ' Only closed quadratic or cubic edges count as round
                                            ' hole sections.
                                            If (dgn = 2 Or dgn = 3) And cls Then
                                                'Check if neighboring face has already been looked at
                                                ' or it is not the first face
                                                'E.G. Counterbore light touch half pocket
                                                '  hard to code for all cases
                                                If CamLock And btms(1) < eIn.BoundBlock.GetMinimumPoint.Z Then
                                                    bot = eIn.BoundBlock.GetMaximumPoint.Z
                                                Else
                                                    bot = eIn.BoundBlock.GetMinimumPoint.Z
                                                End If
                                                HoleFnd = True
                                                ' A face already collected is not added again. This
                                                ' stops the walk from going back and forth between
                                                ' two faces.
                                                For Each fcx In fcs
                                                    If fcx.Equals(fac) Then
                                                        HoleFnd = False
                                                        Exit For
                                                    End If
                                                Next

                                                'Add edge to collection if hole as already has not 
                                                If HoleFnd Then
                                                    SupportFunctions.GetMinMaxOfLoop(lp2, mnO, mxO)
                                                    cp1 = New Point2d((mxO.X + mnO.X) / 2, (mxO.Y + mnO.Y) / 2)
                                                    ' Only sections whose XY centre matches the starting
                                                    ' loop's join the hole, so neighbouring holes are
                                                    ' not merged.
                                                    If pla1.GetDistanceTo(cp1) < 0.001 Then
                                                        sectionAdded = True
                                                        eds.Add(eIn)
                                                        fcs.Add(fac)
                                                        dia = Abs(mxO.X - mnO.X)
                                                        dias.Add(dia)
                                                        btms.Add(bot)

                                                        'Add inner pocket loop if 1 edge circle
                                                        If IntersectingHoles AndAlso dgn = 2 Then
                                                            rfs.Add(eIn)
                                                            ine.Add(bot)
                                                        End If
                                                    End If
                                                End If
                                            End If
                                            ' Stop at the first accepted edge so the next pass
                                            ' continues from it.
                                            If sectionAdded Then Exit For
                                            eIn.Dispose()
                                        Next
                                    End If
                                End If

                                lp2.Dispose()
                                If sectionAdded Then Exit For
                            Next
                        Catch exb As Br.Exception
                            'Do Nothing, Opp caught while accessing inner bound
                            'Correct face does not have bound loop
                            If Not sectionAdded Then fcs.Add(fac)
                        End Try
                    End If
                End If
                lp.Dispose()
                If sectionAdded Then Exit For
            Next

            If sectionAdded Then
                ' The next pass compares against the face just added, so that face is not entered
                ' again.
                fac = fcs(fcs.Count)
            End If
        End While

        Try
            For Each eOut In eds
                If Not eOut.IsDisposed Then eOut.Dispose()
            Next
        Catch exd As Br.Exception
        End Try

        ' For intersecting holes, the bottoms and edge count come only from the starting edge and
        ' the single-arc sections. dias still holds every section walked.
        If IntersectingHoles Then
            eds = rfs
            btms = ine

        End If


        For Each fcx In fcs
            cinx = 0
            ' Each collected face is matched to its index in brp.Faces and recorded under that
            ' index as key. Contains stops the same index from being added twice.
            For Each fac In brp.Faces
                If fcx.Equals(fac) AndAlso Not usedIndices.Contains(cinx) Then
                    usedIndices.Add(cinx, cinx)
                    Exit For
                End If
                fac.Dispose()
                cinx += 1
            Next
            If Not fcx.IsDisposed Then fcx.Dispose()
        Next

        'Nothing to do with less than 2 faces
        If btms.Count < 2 Then
            ' With fewer than two sections there is no depth to measure; cnt = 0 reports that no
            ' hole was defined.
            cnt = 0
            Exit Sub
        End If

        ' The four counterbore cases need more than two sections and end diameters that differ by
        ' more than 0.001*Units. The Z order of the bottoms and the diameter order pick the main
        ' diameter and cinx2, the Z sign of the normal. With four edges the depth skips to the
        ' third bottom; for example, bottoms 10, 7, 7, 2 give depth 3.
        If btms.Count > 2 And btms(1) > btms(btms.Count) And dias(1) > dias(dias.Count) And Abs(dias(1) - dias(dias.Count)) > 0.001 * Units Then
            'Counterbore found
            dia = dias(1)
            dia2 = dias(dias.Count)
            cinx2 = 1
            bot = btms(1)
            If eds.Count = 4 Then
                'Outside
                depth = Abs(btms(1) - btms(3))
            Else
                depth = Abs(btms(1) - btms(2))
            End If
        ElseIf btms.Count > 2 And btms(btms.Count) > btms(1) And dias(dias.Count) > dias(1) And Abs(dias(1) - dias(dias.Count)) > 0.001 * Units Then
            'Counterbore found
            dia = dias(dias.Count)
            dia2 = dias(1)
            cinx2 = 1
            bot = btms(btms.Count)
            If eds.Count = 4 Then
                depth = Abs(btms(btms.Count) - btms(btms.Count - 2))
            Else
                depth = Abs(btms(btms.Count) - btms(btms.Count - 1))
            End If
        ElseIf btms.Count > 2 And btms(1) > btms(btms.Count) And dias(dias.Count) > dias(1) And Abs(dias(1) - dias(dias.Count)) > 0.001 * Units Then
            'Counterbore found
            'Inside
            dia = dias(dias.Count)
            dia2 = dias(1)
            cinx2 = -1
            bot = btms(btms.Count)
            If eds.Count = 4 Then
                depth = Abs(btms(btms.Count) - btms(btms.Count - 2))
            Else
                depth = Abs(btms(btms.Count) - btms(btms.Count - 1))
            End If
        ElseIf btms.Count > 2 And btms(btms.Count) > btms(1) And dias(1) > dias(dias.Count) And Abs(dias(1) - dias(dias.Count)) > 0.001 * Units Then
            'Counterbore found
            dia = dias(1)
            dia2 = dias(dias.Count)
            cinx2 = -1
            bot = btms(1)
            If eds.Count = 4 Then
                depth = Abs(btms(1) - btms(3))
            Else
                depth = Abs(btms(1) - btms(2))
            End If
        ElseIf btms(1) > btms(btms.Count) Then
            'Set DepthZ
            If Abs(btms(1) - topZ) < 0.001 Then
                'top coming out the bottom -> Inside Counterbore
                cinx2 = 1
                bot = btms(1)
            Else
                'Quick fix
                'When location = 2 the top facing up
                'Newish hole awareness Pilot hole etc
                If brp.Faces.Count > 3 And Not CamLock Then
                    'Top and pilot hole
                    cinx2 = 1
                    bot = btms(1)
                Else
                    'Bottom below the counterbore - Outside Counterbore
                    cinx2 = -1
                    bot = btms(btms.Count)
                End If
            End If
            dia = dias(1)
            dia2 = dias(dias.Count)
            depth = Abs(btms(1) - btms(2))
        ElseIf btms(btms.Count) > btms(1) Then
            If Abs(btms(btms.Count) - topZ) < 0.001 Then
                'top coming out the bottom -> Inside Counterbore
                cinx2 = 1
                bot = btms(btms.Count)
            Else
                'Quick fix
                'When location = 2 the top facing up
                'Newish hole awareness Pilot hole etc
                If brp.Faces.Count > 3 And Not CamLock Then
                    'Top and pilot hole
                    cinx2 = 1
                    bot = btms(btms.Count)
                Else
                    'Bottom below the counterbore - Outside Counterbore
                    cinx2 = -1
                    bot = btms(1)
                End If
            End If
            dia = dias(dias.Count)
            dia2 = dias(1)
            depth = Abs(btms(1) - btms(2))
        Else
            'Standard 2 point hole
            dia = dias(1)
            dia2 = dias(dias.Count)
            cinx2 = 1
            bot = btms(1)
            depth = Abs(btms(1) - btms(2))
        End If

        'Global Mutators for next hole
        normal = New Vector3d(0, 0, cinx2)
        cenPt = New Point3d(cenPt.X, cenPt.Y, bot)
        ' Full span from first to last section; for example, bottoms 18 and 6 give 12.
        depth2 = Abs(btms(1) - btms(btms.Count))
        cnt = 1

        'Add Feature
        If counterFeat Or sinkFeat Or eds.Count > 2 Then
            cnt = 2
        End If

        If Not counterFeat And Not sinkFeat Then
            If eds.Count = 2 Then
                ' Holes wider than the maximum drill diameter by more than 0.01*Units are cut out.
                ' If the bottom reaches botZ it is a through cutout; for example, bot 18 with
                ' depth 18 and botZ 0 gives CutOut. Otherwise it is a pocket.
                If dia > Settings.MaxDrillDiameter And Abs(dia - Settings.MaxDrillDiameter) > 0.01 * Units Then
                    If Abs(bot - depth - botZ) < 0.001 Then
                        HoleType = "CutOut"
                    Else
                        HoleType = "PktCutOut"
                    End If
                Else
                    'Standard 2 point hole
                    If Abs(depth - Abs(topZ - botZ)) < 0.001 Then
                        Thru = "_Thru"
                    End If
                End If
            Else
                If eds.Count = 3 Then
                    sinkFeat = True
                    HoleType = "CSink"
                Else
                    If eds.Count = 4 Then
                        ' Two neighbouring sections with the same bottom form a flat step, which
                        ' marks a counterbore. Otherwise four sections are a countersink.
                        For cinx = 1 To btms.Count - 1
                            If Abs(btms(cinx) - btms(cinx + 1)) < 0.001 Then
                                counterFeat = True
                                Exit For
                            End If
                        Next
                        If Not counterFeat Then
                            sinkFeat = True
                            HoleType = "CSink"
                        Else
                            HoleType = "CBore"
                        End If
                    End If
                End If
            End If
        Else
            ' Flags set by the caller take priority over the section count.
            If counterFeat Then
                HoleType = "CBore"
            Else
                If sinkFeat Then
                    HoleType = "CSink"
                End If
            End If
        End If

        If Not IsNothing(bb) Then bb.Dispose()

    End Sub


#End Region


End Class
