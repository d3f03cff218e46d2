' Scans each face of a solid for marker symbols and reports what it finds through ByRef flags, the
' x-axis angle, the Reversed toggle and a collection of edge-band records. A symbol is recognised
' when one of a face's loops matches a configured appearance, and some faces get their material
' reassigned along the way. For each face, the texture rotation of the face's material is read
' first. Each loop is then tested against the x-axis, bottom, label, top, extended-nest and
' edge-band appearances in that order, and Symbol1Found stops the later tests once one matches. A
' pass after the loops settles the label and x-axis combinations used when Settings.HMIApplication
' is on. The method reads Trans, Settings and the class-level appearance fields, and it sets
' FoundExtendedNestSymbol.
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports System.Runtime.InteropServices
Imports Autodesk.AutoCAD.ButtonBars
Imports Autodesk.AutoCAD.Windows
Imports Autodesk.AutoCAD.GraphicsInterface
Partial Public Class CabRec


#Region "Section Details"


#End Region

#Region "Main Method"
    ''' <summary>
    ''' TopFceIndex and BotFceIndex are positions in the solid's Brep face enumeration and are
    ''' compared with the running face index. XAxisAngle, Reversed and HasBottomSymbolOnBottom are
    ''' not reset on entry, so they keep the caller's values unless a match changes them. Each match
    ''' on the bottom face flips Reversed, so two flips cancel out. Material lookups index the
    ''' drawing's material dictionary by appearance name through the open transaction Trans.
    ''' </summary>
    Private Sub DefineAppearancesForSymbols(ByRef sol As Solid3d, TopFceIndex As Integer, BotFceIndex As Integer, _
                                            ByRef XAxisAngle As Double, ByRef HasEdgeBands As Boolean, ByRef Reversed As Boolean, _
                                            mat As Matrix3d, ByRef EdgeBandCol As Collection, lngSideVector As Vector3d, _
                                            ByRef HasXAxisSymbol As Boolean, ByRef HasBottomSymbol As Boolean, _
                                            ByRef HasBottomSymbolOnBottom As Boolean, ByRef HasExtendedNestSymbol As Integer)

        Dim index As Integer, lngFaceCount As Integer
        Dim matId As ObjectId
        Dim brep As Brep
        Dim face As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim loop1 As BoundaryLoop
        Dim matDic As DBDictionary
        Dim IsMatSet As Boolean
        Dim eb As CabRec_EdgeBand
        Dim Pt As Point3d
        Dim Symbol1Found As Boolean
        Dim MatHorizontalAngle As Double
        Dim s1 As Autodesk.AutoCAD.Geometry.Surface
        Dim srfDomain() As Interval
        Dim sx As Double
        Dim sy As Double
        Dim param2d As Point2d
        Dim ptOnSrf As PointOnSurface
        Dim nVector As Vector3d


        Dim newXAxis As String
        ' Declared outside the face loop, so a label found on one face stays true for every later
        ' face.
        Dim LblFound As Boolean = False
        ' Set when an x-axis symbol is seen in HMI mode with ReverseCutSide off. It is consumed in
        ' the pass after the loops, and it is cleared only when the face is the top or bottom
        ' face.
        Dim ReverseNestFromSideToggle As Boolean = False
        Dim App As Settings.Appearance

        ' When true after a match, the loop scan of the current face resets Symbol1Found and
        ' carries on, so a second marker on the same face (a label next to an x-axis symbol) can
        ' still be found.
        Dim TopFceInd As Boolean = False
        ' -1 means no symbol or label index recorded. After the loops, the two indices are
        ' compared to tell whether both markers sit on the current face.
        Dim TopFceSymbolInd As Integer = -1
        Dim TopFceLabelInd As Integer = -1
        '******************************************************
        If Settings.AppearanceRec = False Then
            Exit Sub
        End If
        sol.RecordHistory = False
        LblFound = False
        HasXAxisSymbol = False
        HasBottomSymbol = False
        ' Only these three outputs are reset here; the others are written only when a match sets
        ' them.
        HasExtendedNestSymbol = 0

        ' Opened once and used as a name-to-ObjectId lookup; each use casts the entry to ObjectId.
        matDic = Trans.GetObject(DB.MaterialDictionaryId, OpenMode.ForRead)

        ' This Brep only counts the faces and is disposed at once. Each iteration then builds a
        ' fresh Brep and picks the face by position.
        brep = New Brep(sol)
        lngFaceCount = brep.Faces.Count()
        brep.Dispose()
        For index = 0 To lngFaceCount - 1
            ' Recreated for every face so the mapper transform of one face does not build on the
            ' last one.
            Dim comp1 As New Vector3d(1, 0, 0)
            Dim MatHorizontalCorrected As Boolean = False
            ' Keeps the wildcard-based Reversed flip for the bottom face to one flip per face,
            ' however many loops reach that branch.
            Dim BotTopMatToggled As Boolean = False
            Dim fpath(0) As ObjectId
            fpath(0) = sol.ObjectId
            ' A null subentity id with a path holding only the solid's ObjectId addresses the
            ' whole solid, so the Brep covers all of its faces.
            Dim ffid As New SubentityId(SubentityType.Null, IntPtr.Zero)
            Dim fullSubentPath As New FullSubentityPath(fpath, ffid)

            brep = New Brep(fullSubentPath)
            ' ElementAtOrDefault gives Nothing when the index is past the end of the face
            ' sequence.
            face = brep.Faces.ElementAtOrDefault(index)
            Try


            ' The face seen as a BrepEntity. Its SubentityPath supplies the subentity id used to
            ' read and write this face's material.
            Dim s As Autodesk.AutoCAD.BoundaryRepresentation.BrepEntity
            '--------------------------------------------------
            Try
                s = face
                ' If reading the material throws, IsMatSet becomes False. The branches below then
                ' assign materials straight from the dictionary instead of comparing with the
                ' current one.
                matId = sol.GetSubentityMaterial(s.SubentityPath.SubentId)
                IsMatSet = True

                If Settings.TextureOption = True Then


                    Dim mat1 As Autodesk.AutoCAD.DatabaseServices.Material = DirectCast( _
                        Trans.GetObject(matId, OpenMode.ForRead), Autodesk.AutoCAD.DatabaseServices.Material)



                    ' Only a diffuse map with a mapper carries a rotation. Without one,
                    ' MatHorizontalCorrected stays False for this face.
                    Dim Diffuse As Autodesk.AutoCAD.GraphicsInterface.MaterialDiffuseComponent = mat1.Diffuse
                    If IsNothing(Diffuse.Map.Mapper) = False Then
                        Diffuse = mat1.Diffuse
                        Dim matMat As Matrix3d = Diffuse.Map.Mapper.Transform
                        ' The unit X vector is passed through the mapper matrix, and its angle to
                        ' world X is the texture's rotation.
                        comp1 = comp1.TransformBy(matMat)


                        MatHorizontalAngle = comp1.GetAngleTo(New Vector3d(1, 0, 0))
                        ' GetAngleTo is unsigned (0 to pi), so the sign comes from element (1,0),
                        ' the Y part of the transformed X axis. For example, a -90 degree mapper
                        ' gives the angle pi/2 with a negative element, hence -pi/2, which the
                        ' next steps turn into 3pi/2.
                        Dim Elt As System.Double = matMat.ElementAt(1, 0)
                        If (Elt < 0) Then
                            MatHorizontalAngle = -MatHorizontalAngle
                        End If

                        ' Angles under 0.01 radians snap to zero, so a near-unrotated texture does
                        ' not count as a correction.
                        If Math.Abs(Math.Abs(MatHorizontalAngle) - 0) < 0.01 Then
                            MatHorizontalAngle = 0
                        End If
                        ' Brings negative angles into the range 0 to 2pi.
                        If MatHorizontalAngle < 0 Then
                            MatHorizontalAngle = (2 * Math.PI) + MatHorizontalAngle
                        End If

                        If MatHorizontalAngle <> 0 Then
                            MatHorizontalCorrected = True
                        End If

                    End If

                End If

            Catch ex As Autodesk.AutoCAD.Runtime.Exception
                IsMatSet = False
            Catch ex As System.Exception
                IsMatSet = False
            End Try

            '--------------------------------------------------
            Symbol1Found = False
            ' Each loop is disposed by the Using block once its tests are done.
            For Each loop1 In face.Loops
                Using loop1
                    If Symbol1Found = False And IsNothing(_xAxisAppearance.SymAppearance) = False Then

                        If IsLoopThisSymbol(loop1, _xAxisAppearance) = True Then

                            ' Outside HMI mode, the x-axis symbol takes effect at once: it sets
                            ' the angle and, on the top or bottom face, the face material.
                            If Settings.HMIApplication = False Then

                                HasXAxisSymbol = True

                                XAxisAngle = XAxisAngleOfLoop(loop1, mat, lngSideVector)
                                ' Only the top and bottom faces get a material change. With a
                                ' readable material the face is moved to the top appearance;
                                ' without one it gets the x-axis appearance.
                                If index = TopFceIndex Or index = BotFceIndex Then
                                    If IsMatSet = True Then
                                        If matId <> CType(matDic(_TopAppearance.SymAppearance), ObjectId) Then
                                            matId = CType(matDic(_TopAppearance.SymAppearance), ObjectId)
                                            sol.SetSubentityMaterial(s.SubentityPath.SubentId, matId)
                                        End If
                                    Else
                                        matId = CType(matDic(_xAxisAppearance.SymAppearance), ObjectId)
                                        sol.SetSubentityMaterial(s.SubentityPath.SubentId, matId)
                                    End If

                                    If index = BotFceIndex Then Reversed = Not Reversed
                                End If
                                Symbol1Found = True
                                If Settings.ExtendedNestOption = True Then TopFceInd = True
                            Else
                                ' In HMI mode only the angle and the face index are recorded. The
                                ' material change waits for the pass after the loops, which checks
                                ' whether a label sits on the same face.
                                XAxisAngle = XAxisAngleOfLoop(loop1, mat, lngSideVector)
                                If Settings.ReverseCutSide = False Then ReverseNestFromSideToggle = True
                                TopFceSymbolInd = index
                                ' If no label has been seen yet, scanning this face goes on so a
                                ' label loop can still be found.
                                If LblFound = False Then
                                    TopFceInd = True
                                Else
                                    TopFceInd = False
                                End If

                            End If


                        Else

                            ' Fallback for a loop that is not the x-axis symbol: a nonzero texture
                            ' rotation read from the face material becomes the x-axis angle and
                            ' counts as a match.
                            If IsMatSet = True And MatHorizontalCorrected = True Then
                                XAxisAngle = MatHorizontalAngle
                                Symbol1Found = True
                            End If

                        End If
                    End If
                    ' On the bottom face, the bottom symbol acts as the x-axis marker and gives
                    ' the angle. On the top face it only records that a bottom symbol is present.
                    If Symbol1Found = False And IsNothing(_BottomAppearance.SymAppearance) = False Then
                        If IsLoopThisSymbol(loop1, _BottomAppearance) = True Then
                            If index = TopFceIndex Or index = BotFceIndex Then
                                If index = BotFceIndex Then
                                    HasXAxisSymbol = True
                                    XAxisAngle = XAxisAngleOfLoop(loop1, mat, lngSideVector)
                                    HasBottomSymbolOnBottom = True
                                Else
                                    HasBottomSymbol = True
                                    HasBottomSymbolOnBottom = False
                                End If
                                Symbol1Found = True
                            End If

                        End If
                    End If

                    ' Labels are recognised only in HMI mode.
                    If Settings.HMIApplication = True Then
                        If Symbol1Found = False And IsNothing(_LabelAppearance.SymAppearance) = False Then
                            If IsLoopThisSymbol(loop1, _LabelAppearance) = True Then
                                LblFound = True
                                TopFceLabelInd = index
                                ' If the x-axis symbol has not appeared yet, scanning this face
                                ' continues so it can still be found after the label.
                                If HasXAxisSymbol = False Then
                                    TopFceInd = True
                                Else
                                    TopFceInd = False
                                End If
                            End If
                        End If
                    End If

                    If Symbol1Found = False And IsNothing(_TopAppearance.SymAppearance) = False Then
                        If IsLoopThisSymbol(loop1, _TopAppearance) = True Then

                            If index = TopFceIndex Or index = BotFceIndex Then

                                If IsMatSet = True Then
                                    Dim mat1 As Autodesk.AutoCAD.DatabaseServices.Material = DirectCast( _
                                        Trans.GetObject(matId, OpenMode.ForRead), Autodesk.AutoCAD.DatabaseServices.Material)

                                    ' Wildcard rule: the "*" is stripped, and the rest serves both
                                    ' as a case-insensitive prefix test on the current material
                                    ' name and as the dictionary key. For example, "TOP*" with
                                    ' face material "TOP_OAK" sets matId to the "TOP" entry, so no
                                    ' write follows and the face keeps "TOP_OAK". A non-matching
                                    ' name leads to the face being reassigned to "TOP".
                                    If _TopAppearance.SymAppearance.ToUpper.Contains("*") = True Then
                                        newXAxis = _TopAppearance.SymAppearance
                                        newXAxis = newXAxis.Replace("*", "")
                                        If (mat1.Name.ToUpper.StartsWith(newXAxis.ToUpper)) Then
                                            matId = CType(matDic(newXAxis), ObjectId)
                                        End If
                                    Else
                                        newXAxis = _TopAppearance.SymAppearance
                                    End If

                                    If matId <> CType(matDic(newXAxis), ObjectId) Then
                                        matId = CType(matDic(newXAxis), ObjectId)
                                        sol.SetSubentityMaterial(s.SubentityPath.SubentId, matId)
                                    End If

                                Else
                                    ' With no readable material, the top appearance string is used
                                    ' as the dictionary key exactly as written.
                                    matId = CType(matDic(_TopAppearance.SymAppearance), ObjectId)
                                    sol.SetSubentityMaterial(s.SubentityPath.SubentId, matId)
                                End If

                                If index = BotFceIndex Then Reversed = Not Reversed

                                Symbol1Found = True
                                If Settings.ExtendedNestOption = True Then TopFceInd = True
                            End If

                        Else

                            ' A loop that is not the top marker still flips Reversed when the
                            ' bottom face already carries the top appearance under the same
                            ' wildcard rule. This runs at most once per face.
                            If IsMatSet = True Then
                                Dim mat1 As Autodesk.AutoCAD.DatabaseServices.Material = DirectCast( _
                       Trans.GetObject(matId, OpenMode.ForRead), Autodesk.AutoCAD.DatabaseServices.Material)
                                If _TopAppearance.SymAppearance.ToUpper.Contains("*") = True Then
                                    newXAxis = _TopAppearance.SymAppearance
                                    newXAxis = newXAxis.Replace("*", "")
                                    If (mat1.Name.ToUpper.StartsWith(newXAxis.ToUpper)) Then
                                        matId = CType(matDic(newXAxis), ObjectId)
                                    End If
                                Else
                                    newXAxis = _TopAppearance.SymAppearance
                                End If

                                If matId = CType(matDic(newXAxis), ObjectId) Then
                                    If index = BotFceIndex And BotTopMatToggled = False Then
                                        Reversed = Not Reversed
                                        BotTopMatToggled = True
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Reset for each loop. It is True only when this loop is an extended-nest
                    ' symbol on a face that is not horizontal.
                    Dim HasRevNestSymbol As Boolean = False

                    If Symbol1Found = False And IsNothing(_ExtendedNestApperance.SymAppearance) = False Then
                        If IsLoopThisSymbol(loop1, _ExtendedNestApperance) = True Then

                            ' Class-level flag that this method sets and never clears.
                            FoundExtendedNestSymbol = True
                            ' The normal is taken at the middle of the surface's parameter
                            ' envelope. It is negated when the face runs against its surface and
                            ' is then moved into the part's frame by mat.
                            s1 = face.Surface
                            Using (s1)
                                srfDomain = s1.GetEnvelope()
                                sx = srfDomain(0).LowerBound + srfDomain(0).Length / 2
                                sy = srfDomain(1).LowerBound + srfDomain(1).Length / 2
                                param2d = New Point2d(sx, sy)
                                ptOnSrf = New PointOnSurface(s1, param2d)
                                Pt = ptOnSrf.GetPoint()
                                Using ptOnSrf
                                    nVector = ptOnSrf.GetNormal(param2d)
                                End Using
                            End Using
                            If face.IsOrientToSurface = False Then
                                nVector = nVector.Negate
                            End If
                            nVector = nVector.TransformBy(mat)

                            ' Because the test uses the absolute Z, a normal of (0,0,1) or
                            ' (0,0,-1) gives 2 (top or bottom face), while (1,0,0) gives 1 (side
                            ' face). The tolerance is 0.001.
                            If Not (1 - Math.Abs(nVector.Z) < 0.001) Then
                                HasRevNestSymbol = True
                                HasExtendedNestSymbol = 1
                            Else
                                HasRevNestSymbol = False
                                HasExtendedNestSymbol = 2
                            End If
                        End If
                    End If
                    If Symbol1Found = False Then
                        For Each App In AppearanceCol


                            ' And binds tighter than Or. For a loop flagged as a side-face nest
                            ' symbol, every appearance in the collection is tested, not only those
                            ' whose type contains BAND.
                            If Symbol1Found = False And App.SymType.ToUpper.Contains("BAND") Or Symbol1Found = False And HasRevNestSymbol Then
                                If IsLoopThisSymbol(loop1, App) Then
                                    ' The band's reference point is the surface point at the
                                    ' middle of the face's parameter envelope.
                                    eb = New CabRec_EdgeBand
                                    s1 = face.Surface
                                    Using (s1)
                                        srfDomain = s1.GetEnvelope()
                                        sx = srfDomain(0).LowerBound + srfDomain(0).Length / 2
                                        sy = srfDomain(1).LowerBound + srfDomain(1).Length / 2
                                        param2d = New Point2d(sx, sy)
                                        ptOnSrf = New PointOnSurface(s1, param2d)
                                        Using ptOnSrf
                                            Pt = ptOnSrf.GetPoint()
                                        End Using
                                    End Using

                                    eb.Type = App.SymType
                                    ' Here the raw appearance string is stored, wildcard included.
                                    ' The material-match branch below stores the stripped name
                                    ' instead.
                                    eb.Appearance = App.SymAppearance
                                    eb.Offset = App.SymOffset
                                    eb.Description = App.SymDescription
                                    eb.RefPt3D = Pt
                                    If IsMatSet = True Then
                                        Dim newBand As String
                                        Dim mat1 As Autodesk.AutoCAD.DatabaseServices.Material = DirectCast( _
                                            Trans.GetObject(matId, OpenMode.ForRead), Autodesk.AutoCAD.DatabaseServices.Material)
                                        ' The same wildcard prefix rule as for the top appearance.
                                        ' The face is written only when matId still differs from
                                        ' the stripped-name entry.
                                        If App.SymAppearance.ToUpper.Contains("*") = True Then
                                            newBand = App.SymAppearance
                                            newBand = newBand.Replace("*", "")
                                            If (mat1.Name.ToUpper.StartsWith(newBand.ToUpper)) Then
                                                matId = CType(matDic(newBand), ObjectId)
                                            End If
                                        Else
                                            newBand = App.SymAppearance
                                        End If
                                        If matId <> CType(matDic(newBand), ObjectId) Then
                                            matId = CType(matDic(newBand), ObjectId)
                                            sol.SetSubentityMaterial(s.SubentityPath.SubentId, matId)
                                        End If
                                    Else
                                        ' With no readable material, any "*" is stripped and the
                                        ' face is assigned the resulting entry directly.
                                        If App.SymAppearance.ToUpper.Contains("*") = True Then
                                            Dim newBand As String
                                            newBand = App.SymAppearance
                                            newBand = newBand.Replace("*", "")
                                            matId = CType(matDic(newBand), ObjectId)
                                        Else
                                            matId = CType(matDic(App.SymAppearance), ObjectId)
                                        End If

                                        sol.SetSubentityMaterial(s.SubentityPath.SubentId, matId)

                                    End If
                                    EdgeBandCol.Add(eb)
                                    HasEdgeBands = True
                                    Symbol1Found = True
                                Else

                                    ' A loop that is not the band symbol still yields a band
                                    ' record when the face's current material already equals the
                                    ' band appearance under the wildcard rule. This covers faces
                                    ' that were tagged by material alone.
                                    If IsMatSet = True Then
                                        Dim mat1 As Autodesk.AutoCAD.DatabaseServices.Material = DirectCast( _
                       Trans.GetObject(matId, OpenMode.ForRead), Autodesk.AutoCAD.DatabaseServices.Material)
                                        Dim newBand As String
                                        If App.SymAppearance.ToUpper.Contains("*") = True Then
                                            newBand = App.SymAppearance
                                            newBand = newBand.Replace("*", "")
                                            If (mat1.Name.ToUpper.StartsWith(newBand.ToUpper)) Then
                                                matId = CType(matDic(newBand), ObjectId)
                                            End If
                                        Else
                                            newBand = App.SymAppearance
                                        End If
                                        If matId = CType(matDic(newBand), ObjectId) Then
                                            eb = New CabRec_EdgeBand
                                            s1 = face.Surface
                                            Using (s1)
                                                srfDomain = s1.GetEnvelope()
                                                sx = srfDomain(0).LowerBound + srfDomain(0).Length / 2
                                                sy = srfDomain(1).LowerBound + srfDomain(1).Length / 2
                                                param2d = New Point2d(sx, sy)
                                                ptOnSrf = New PointOnSurface(s1, param2d)
                                                Using ptOnSrf
                                                    Pt = ptOnSrf.GetPoint()
                                                End Using
                                            End Using

                                            eb.Type = App.SymType
                                            eb.Appearance = newBand
                                            eb.Offset = App.SymOffset
                                            eb.Description = App.SymDescription
                                            eb.RefPt3D = Pt

                                            EdgeBandCol.Add(eb)
                                            HasEdgeBands = True
                                            Symbol1Found = True
                                            sol.SetSubentityMaterial(s.SubentityPath.SubentId, matId)
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If

                End Using
                ' After a match, scanning this face's loops stops unless TopFceInd asks for more.
                ' In that case both flags are reset and the next loop is tested.
                If Symbol1Found Then
                    If TopFceInd = False Then
                        Exit For
                    End If
                    Symbol1Found = False
                    TopFceInd = False
                End If
            Next
            ' HMI case where the x-axis symbol and the label were both found on this face. The HMI
            ' branch never sets HasXAxisSymbol, so this is where the x-axis marker is applied,
            ' with the same material and Reversed handling as outside HMI mode.
            If HasXAxisSymbol = False And TopFceLabelInd = TopFceSymbolInd And TopFceLabelInd <> -1 And TopFceLabelInd = index Then

                If index = TopFceIndex Or index = BotFceIndex Then
                    HasXAxisSymbol = True
                    If IsMatSet = True Then
                        If matId <> CType(matDic(_TopAppearance.SymAppearance), ObjectId) Then
                            matId = CType(matDic(_TopAppearance.SymAppearance), ObjectId)
                            sol.SetSubentityMaterial(s.SubentityPath.SubentId, matId)
                        End If
                    Else
                        matId = CType(matDic(_xAxisAppearance.SymAppearance), ObjectId)
                        sol.SetSubentityMaterial(s.SubentityPath.SubentId, matId)
                    End If

                    If index = BotFceIndex Then Reversed = Not Reversed
                End If
            Else
                ' An x-axis symbol without a label on the same face, with ReverseCutSide off. On
                ' the bottom face it marks an x-axis symbol on the bottom. On the top face it is
                ' treated as a bottom symbol and the angle is reset to zero.
                If ReverseNestFromSideToggle = True And Settings.HMIApplication = True Then
                    If index = TopFceIndex Or index = BotFceIndex Then
                        If index = BotFceIndex Then
                            HasXAxisSymbol = True
                            HasBottomSymbolOnBottom = True
                            ReverseNestFromSideToggle = False
                        Else
                            XAxisAngle = 0
                            HasXAxisSymbol = False
                            HasBottomSymbol = True
                            HasBottomSymbolOnBottom = False
                            ReverseNestFromSideToggle = False
                        End If


                    End If

                Else
                    ' A label with no x-axis symbol makes the top or bottom face take the top
                    ' appearance, and a bottom face flips Reversed. Since LblFound carries across
                    ' faces, this also applies to later top or bottom faces.
                    If Settings.HMIApplication = True And LblFound = True And HasXAxisSymbol = False Then
                        If index = TopFceIndex Or index = BotFceIndex Then
                            If IsMatSet = True Then
                                If matId <> CType(matDic(_TopAppearance.SymAppearance), ObjectId) Then
                                    matId = CType(matDic(_TopAppearance.SymAppearance), ObjectId)
                                    sol.SetSubentityMaterial(s.SubentityPath.SubentId, matId)
                                End If
                            Else
                                matId = CType(matDic(_TopAppearance.SymAppearance), ObjectId)
                                sol.SetSubentityMaterial(s.SubentityPath.SubentId, matId)
                            End If

                            If index = BotFceIndex Then Reversed = Not Reversed
                            Symbol1Found = True
                        End If
                    End If

                End If

            End If
            Finally
            ' Runs on every iteration, even after an exception, so each face's Brep and face are
            ' released before the next face is built.
            face.Dispose()
            brep.Dispose()
            End Try
        Next


    End Sub
#End Region


End Class
