' Detects dado and rabbet grooves on the end faces of a part solid and draws each one as an
' extruded polyline on a layer whose name encodes the groove's type and measures. A first pass
' over the solid's flat, straight-edged faces looks at slanted walls and decides whether to handle
' the part at all. A second pass collects the faces lying at topZ or botZ. It then walks the
' straight edges of each face's outer loop, pairing an edge on the solid's outline with a parallel
' edge of equal length across the groove. Kept polylines go through the class's shared Trans, BTR
' and LT, are transformed by mat and are appended to Features. They are also tracked locally, so
' that every one can be erased again when a pairing fails or too few grooves fit the loop.
Imports System.ServiceModel
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports AlveNor
Imports SettingsNamespace

Partial Public Class CabRec

	''' <summary>
	''' Adds dado and rabbet polylines for solt to Features and sets completed from the outcome.
	''' topZ and botZ pick the end faces. maxPt and minPt give the elevations and the largest
	''' possible depth. solextents decides which edges lie on the part's outline. FeatInFeat only
	''' changes the layer of rectangle dados. The class members _Rounded, _CurrentProfileEnt,
	''' CutPlaneLayerName, Trans, BTR and LT must be set before the call.
	''' </summary>
	Private Sub CreateDadoRabbet(ByRef Features As Collection, ByRef solt As Solid3d, ByVal topZ As Double, ByVal botZ As Double, ByVal maxPt As Point3d, ByVal minPt As Point3d, ByVal solextents As Extents3d, ByVal length As Double, ByVal width As Double, ByVal mat As Matrix3d, ByRef completed As Boolean, ByVal FeatInFeat As Boolean)

		Dim ThinEnough As Boolean
		' tlerc is the index of the loop edge being tried as a groove's outer edge; values past
		' the last index are used to stop the scan.
		Dim tlerc As Integer
		Dim tempmetric As Double
		Dim vector As Vector3d
		Dim faceNorm As Vector3d
		Dim j As Integer
		Dim depth As Double
		Dim bpt1 As Point3d = New Point3d
		Dim bpt2 As Point3d = New Point3d
		Dim bpt3 As Point3d = New Point3d
		Dim strLayer As String = ""
		Dim ltr As LayerTableRecord
		Dim su As Autodesk.AutoCAD.Geometry.Surface
		Dim envels() As Interval
		Dim Sur1Elev1U As Double
		Dim Sur1Elev1Vp As Double
		Dim Sur1Elev1UV As Point2d
		Dim Sur1Elev1ptOnSurf As PointOnSurface
		Dim edgeExtents As BoundBlock3d = Nothing
		Dim j2 As Integer
		Dim EndPlaneMin As Point3d
		Dim EndPlaneMax As Point3d
		Dim ParaEdge As Boolean
		Dim edgeNurb As NurbCurve3d
		Dim edgeDegree As Integer
		Dim LargePline As Polyline
		Dim LargPt1 As Point2d
		Dim plsptx As Double
		Dim plseptx As Double
		Dim plsepty As Double
		' plmidptX is True when the current outer edge runs along Y at constant X, so the groove
		' itself runs along X.
		Dim plmidptX As Boolean
		Dim EdgeComp As Boolean
		Dim TwoEdgOnProf As Boolean
		' AddedEntColl holds every polyline added in this call, across all end faces, so they can
		' be rolled back together.
		Dim AddedEntColl As Collection
		Dim onedaddx As Boolean
		Dim onedaddy As Boolean
		Dim onedaddp As Boolean
		Dim twoedaddx As Boolean
		Dim twoedaddy As Boolean
		Dim DadoEdge As Boolean
		Dim RabbetEdge As Boolean
		' usedEdges holds edge indices of the current loop, keyed by their string form, so
		' Contains can test them.
		Dim usedEdges As Collection
		Dim twofacetopbot As Boolean = False
		Dim gEdge As Edge
		Dim lp As BoundaryLoop
		Dim lpn As Autodesk.AutoCAD.BoundaryRepresentation.Vertex
		Dim fc As Autodesk.AutoCAD.BoundaryRepresentation.Face
		Dim bre As Brep
		Dim pt2Xval As Double
		Dim pt2Yval As Double
		Dim pt4Xval As Double
		Dim pt4Yval As Double
		' Profile flags for a groove: 6 means both walls lie on the profile curve, 4 only the
		' outer edge, 5 only the partner, 3 neither.
		Dim PLBOnlyEnt3 As Boolean
		Dim PLBOnlyEnt4 As Boolean
		Dim PLBOnlyEnt5 As Boolean
		Dim PLBOnlyEnt6 As Boolean
		Dim ptelev As Double
		Dim mtop As Boolean
		Dim lpDone As Boolean
		Dim eeSt As Boolean = False
		Dim oldedge As Edge
		Dim edgeany As Edge
		Dim eentity As Entity
		Dim fcIndex As Integer
		Dim edgeCur As Curve
		Dim surnurb As NurbSurface = Nothing
		Dim RoundFound As Boolean = False
		Dim RoundEdgeCount As Integer = 0
		Dim anglechk As Double
		Dim DadoFound As Boolean
		Dim SplitpathFound As Boolean = False
		Dim chamferAngle As Double
		Dim chamferDepth As Double
		Dim chamferDist As Double
		Dim smallincr As Double
		Dim digitCount As Integer


		' Tolerance of one unit in the place before last of Settings.Decs, which is 10^-(Decs-1).
		' With Decs = 3 the loop runs twice and gives 0.01; with Decs = 1 it does not run and
		' smallincr stays 1.
		smallincr = 1
		For digitCount = 1 To Settings.Decs - 1 Step 1
			smallincr = smallincr * 0.1
		Next

		Dim FcCnt As Integer
		Dim secEdgeDepth As Double
		' When this cut-plane height is smaller than the solid's full Z extent, the PktCutOut
		' layers are chosen; otherwise the CutOut layers are chosen.
		secEdgeDepth = Math.Abs(topZ - botZ)

		' The first pass only classifies slanted faces and creates nothing. A face is examined
		' only if it has one loop, a surface of degree 1 in U and V, and only degree-1 edges.
		bre = New Brep(solt)
		Using bre
			DadoFound = False
			For Each fc In bre.Faces
				Using fc
					If fc.Loops.Count = 1 Then
						surnurb = fc.GetSurfaceAsNurb()
						Using surnurb
							If surnurb.DegreeInU = 1 And surnurb.DegreeInV = 1 Then
								ParaEdge = True
								lp = fc.Loops(0)
								Using lp
									For Each gEdge In lp.Edges
										Using gEdge
											edgeNurb = gEdge.GetCurveAsNurb()
											Using edgeNurb
												edgeDegree = edgeNurb.Degree
												If edgeDegree <> 1 Then ParaEdge = False
											End Using
										End Using
										If Not ParaEdge Then Exit For
									Next
								End Using
								If ParaEdge Then
									su = fc.Surface
									Using su
										envels = su.GetEnvelope()
										Sur1Elev1U = envels(0).LowerBound + (envels(0).Length / 2)
										Sur1Elev1Vp = envels(1).LowerBound + (envels(1).Length / 2)
										Sur1Elev1UV = New Point2d(Sur1Elev1U, Sur1Elev1Vp)
										Sur1Elev1ptOnSurf = New PointOnSurface(su, Sur1Elev1UV)
										Using Sur1Elev1ptOnSurf
											' The normal is sampled once, at the middle of the
											' surface's parameter envelope.
											faceNorm = Sur1Elev1ptOnSurf.GetNormal(Sur1Elev1UV)
										End Using
									End Using
									' A Brep face can be oriented against its surface, and
									' negating makes faceNorm follow the face. The folding below
									' makes the sign irrelevant to anglechk.
									If fc.IsOrientToSurface = False Then faceNorm = faceNorm.Negate
									If Math.Abs(faceNorm.Z) > 0.001 And Math.Abs(faceNorm.Z) < 0.999 Then
										' Angle of the face normal from the Z axis, folded into 0
										' to 90 degrees. Normal Z = 0.5 gives 60 degrees, and Z =
										' -0.5 gives 120, which folds to 60. Faces within 0.001 of
										' horizontal or vertical are skipped above. anglechk keeps
										' the value of the last slanted face and is reused in the
										' dovetail layer names.
										anglechk = Math.Abs(Math.Acos(faceNorm.Z))
										If anglechk > 1.5707963267948966 Then
											anglechk = 3.141592653589793 - anglechk
										End If
										anglechk *= 57.29577951308232
										' Between 10 and 80 degrees, with _Rounded False, the face
										' sets RoundFound. With _Rounded True, or from 1.5 to 10
										' and 80 to 88.5 degrees, it marks a split path and stops
										' the scan. For example, 45 degrees with _Rounded False
										' sets RoundFound, and 5 degrees sets SplitpathFound.
										If anglechk > 10 And anglechk < 80 And Not _Rounded Then
											RoundFound = True
											' Slanted faces are counted only on solids with more
											' than five faces, so a five-face solid that sets
											' RoundFound returns at the check below.
											If bre.Faces.Count > 5 Then
												RoundEdgeCount += 1
											End If
										ElseIf anglechk >= 1.5 And anglechk <= 88.5 Then
											SplitpathFound = True
											DadoFound = True
										End If
									End If
								End If
							End If
						End Using
					End If
				End Using
				If DadoFound Then Exit For
			Next
		End Using

		' And binds tighter than Or, so this reads (RoundFound And RoundEdgeCount < 2) Or
		' SplitpathFound. Any split-path face ends the routine, and so does RoundFound with fewer
		' than two counted faces. With two or more, processing continues and dado layers get
		' DoveTail names.
		If RoundFound = True And RoundEdgeCount < 2 Or SplitpathFound = True Then
			Return
		End If
		' A new Brep is built for the groove pass because the first one was disposed at the end of
		' its Using block.
		bre = New Brep(solt)
		AddedEntColl = New Collection
		chamferDepth = 0.0
		chamferDist = 0.0
		chamferAngle = 0.0

		Using bre

			EdgeComp = False
			Dim endPlanes As New Collection
			usedEdges = New Collection
			mtop = False
			FcCnt = 0
			' A face counts as an end face when both the lowest and highest Z of its bounding
			' block lie within 0.001 of topZ, or both lie within 0.001 of botZ. Only faces with
			' one or two loops are tested.
			For Each fc In bre.Faces
				Using fc
					If fc.Loops.Count = 1 Then
						edgeExtents = fc.BoundBlock
						EndPlaneMax = edgeExtents.GetMaximumPoint
						EndPlaneMin = edgeExtents.GetMinimumPoint
						If Math.Abs(EndPlaneMax.Z - topZ) < 0.001 And Math.Abs(EndPlaneMin.Z - topZ) < 0.001 Then
							endPlanes.Add(FcCnt)
						ElseIf Math.Abs(EndPlaneMax.Z - botZ) < 0.001 And Math.Abs(EndPlaneMin.Z - botZ) < 0.001 Then
							endPlanes.Add(FcCnt)
						End If
					ElseIf fc.Loops.Count = 2 Then
						edgeExtents = fc.BoundBlock
						EndPlaneMax = edgeExtents.GetMaximumPoint
						EndPlaneMin = edgeExtents.GetMinimumPoint
						If Math.Abs(EndPlaneMax.Z - topZ) < 0.001 And Math.Abs(EndPlaneMin.Z - topZ) < 0.001 Then
							endPlanes.Add(FcCnt)
						ElseIf Math.Abs(EndPlaneMax.Z - botZ) < 0.001 And Math.Abs(EndPlaneMin.Z - botZ) < 0.001 Then
							endPlanes.Add(FcCnt)
						End If
					End If
				End Using
				' FcCnt advances for every face, collected or not, so each stored value stays a
				' zero-based index into bre.Faces.
				FcCnt = FcCnt + 1
			Next
			' With _Rounded set, an end face whose first loop reports a chamfer depth or angle
			' empties endPlanes. No groove is then drawn, and completed keeps its incoming value.
			If _Rounded Then
				DadoFound = False
				For Each fcIndex In endPlanes
					fc = bre.Faces(fcIndex)
					Using fc
						lp = fc.Loops(0)
						Using lp
							GetDepthCornerRadiusChamferAngleWidth(lp, depth, chamferDepth, vector, chamferDist, chamferAngle, faceNorm, False, Nothing)
							If chamferDepth > 0.0 Or chamferAngle > 0.0 Then
								EdgeComp = False
								endPlanes.Clear()
								DadoFound = True
							End If
						End Using
					End Using
					If DadoFound Then
						Exit For
					End If
				Next
			End If
			' A six-face solid is reported to IsDadoEnd through twofacetopbot.
			If bre.Faces.Count = 6 Then
				twofacetopbot = True
			End If
			For Each fcIndex In endPlanes
				fc = bre.Faces(fcIndex)
				Using fc
					usedEdges.Clear()
					edgeExtents = fc.BoundBlock
					EndPlaneMax = edgeExtents.GetMaximumPoint
					EndPlaneMin = edgeExtents.GetMinimumPoint
					' mtop is True for the face at botZ and later moves the polyline to minPt.Z
					' with positive thickness. faceNorm is +Z for both faces and becomes the
					' polyline normal.
					If Math.Abs(EndPlaneMax.Z - topZ) < 0.001 And Math.Abs(EndPlaneMin.Z - topZ) < 0.001 Then
						mtop = False
						faceNorm = New Vector3d(0.0, 0.0, 1.0)
					ElseIf Math.Abs(EndPlaneMax.Z - botZ) < 0.001 And Math.Abs(EndPlaneMin.Z - botZ) < 0.001 Then
						mtop = True
						faceNorm = New Vector3d(0.0, 0.0, 1.0)
					End If
					lp = fc.Loops(0)
					' A two-loop face may list its inner loop first, so loop 1 is taken when loop
					' 0 is not the exterior loop.
					If fc.Loops.Count = 2 AndAlso lp.LoopType <> LoopType.LoopExterior Then
						lp = fc.Loops(1)
					End If
					Using lp
						tlerc = 0
						' For four-edge loops the scan starts at the longest edge. A later edge
						' wins only if it is more than 0.01 longer, so the first of equal edges is
						' kept. For edges 600, 18, 600, 18, tlerc ends at 0.
						If lp.Edges.Count = 4 Then
							plsptx = 0
							ThinEnough = False
							Dim lpeCount4 As Integer = lp.Edges.Count - 1
							j = 0
							Do While j <= lpeCount4
								gEdge = lp.Edges(j)
								Dim lpeCopy As Edge = gEdge
								Using lpeCopy
									edgeNurb = gEdge.GetCurveAsNurb()
									Using edgeNurb
										edgeDegree = edgeNurb.Degree
									End Using
									' A curved edge sets tlerc to the edge count, so the scan loop
									' below never runs for this face.
									If edgeDegree <> 1 Then
										tlerc = lp.Edges.Count
										ThinEnough = True
									End If
									If Not ThinEnough Then
										tempmetric = gEdge.GetPerimeterLength()
										If tempmetric - plsptx > 0.01 Then
											tlerc = j
											plsptx = tempmetric
										End If
									End If
								End Using
								If ThinEnough Then
									Exit Do
								End If
								j = j + 1
							Loop
						Else
							' Loops with any other edge count start the scan at edge 0, and a
							' curved edge skips the face in the same way.
							ThinEnough = False
							Dim lpeCount3 As Integer = lp.Edges.Count - 1
							j = 0
							Do While j <= lpeCount3
								gEdge = lp.Edges(j)
								Using gEdge
									edgeNurb = gEdge.GetCurveAsNurb()
									Using edgeNurb
										edgeDegree = edgeNurb.Degree
									End Using
									If edgeDegree <> 1 Then
										tlerc = lp.Edges.Count
										ThinEnough = True
									End If
								End Using
								If ThinEnough Then
									Exit Do
								End If
								j = j + 1
							Loop
						End If
						' Each unused edge from tlerc onward is tried as the outer edge of a
						' groove. Branches below end the scan by setting tlerc past the last
						' index.
						Do While tlerc <= lp.Edges.Count - 1
							If Not usedEdges.Contains(CStr(tlerc)) Then
								gEdge = lp.Edges(tlerc)
								Dim gEdgeCopy As Edge = gEdge
								Using gEdgeCopy
									edgeNurb = gEdge.GetCurveAsNurb()
									Using edgeNurb
										edgeDegree = edgeNurb.Degree
									End Using
									If edgeDegree = 1 Then
										edgeExtents = gEdge.BoundBlock
										EndPlaneMax = edgeExtents.GetMaximumPoint
										EndPlaneMin = edgeExtents.GetMinimumPoint
										' Only edges parallel to X or Y in plan can start a
										' groove; a straight edge at any other angle ends this
										' face's scan.
										If Math.Abs(EndPlaneMin.X - EndPlaneMax.X) < 0.001 Or Math.Abs(EndPlaneMin.Y - EndPlaneMax.Y) < 0.001 Then
											plmidptX = False
											' The edge's midpoint along its own direction goes
											' into plsepty or plseptx, and the partner test checks
											' that a candidate spans it.
											If Math.Abs(EndPlaneMin.X - EndPlaneMax.X) < 0.001 Then
												plmidptX = True
												plsepty = EndPlaneMin.Y + EndPlaneMax.Y
												plsepty = plsepty / 2.0
											ElseIf Math.Abs(EndPlaneMin.Y - EndPlaneMax.Y) < 0.001 Then
												plseptx = EndPlaneMin.X + EndPlaneMax.X
												plseptx = plseptx / 2.0
											End If

											' With And before Or, eeSt is True when both vertices
											' lie within smallincr of the same side of solextents:
											' minimum Y, maximum X, maximum Y or minimum X.
											If gEdge.Vertex1.Point.Y > solextents.MinPoint.Y - smallincr And gEdge.Vertex1.Point.Y < solextents.MinPoint.Y + smallincr And gEdge.Vertex2.Point.Y > solextents.MinPoint.Y - smallincr And gEdge.Vertex2.Point.Y < solextents.MinPoint.Y + smallincr Or gEdge.Vertex1.Point.X > solextents.MaxPoint.X - smallincr And gEdge.Vertex1.Point.X < solextents.MaxPoint.X + smallincr And gEdge.Vertex2.Point.X > solextents.MaxPoint.X - smallincr And gEdge.Vertex2.Point.X < solextents.MaxPoint.X + smallincr Or gEdge.Vertex1.Point.Y > solextents.MaxPoint.Y - smallincr And gEdge.Vertex1.Point.Y < solextents.MaxPoint.Y + smallincr And gEdge.Vertex2.Point.Y > solextents.MaxPoint.Y - smallincr And gEdge.Vertex2.Point.Y < solextents.MaxPoint.Y + smallincr Or gEdge.Vertex1.Point.X > solextents.MinPoint.X - smallincr And gEdge.Vertex1.Point.X < solextents.MinPoint.X + smallincr And gEdge.Vertex2.Point.X > solextents.MinPoint.X - smallincr And gEdge.Vertex2.Point.X < solextents.MinPoint.X + smallincr Then
												eeSt = True
											Else
												eeSt = False
											End If
											' IsDadoEnd must also accept the edge, given its
											' orientation, index, the used set, the edge count and
											' the six-face flag.
											If eeSt And IsDadoEnd(gEdge, plmidptX, tlerc, usedEdges, lp.Edges.Count, twofacetopbot) Then
												j2 = 0
												TwoEdgOnProf = False
												lpDone = False
												' The partner search covers every other unused edge
												' of the loop, including edges before tlerc.
												Do While j2 <= lp.Edges.Count - 1
													If Not j2 = tlerc Then
														If Not usedEdges.Contains(CStr(j2)) Then
															oldedge = lp.Edges(j2)
															Using oldedge
																edgeNurb = oldedge.GetCurveAsNurb()
																Using edgeNurb
																	edgeDegree = edgeNurb.Degree
																End Using
																If edgeDegree = 1 Then
																	onedaddp = False
																	edgeExtents = oldedge.BoundBlock
																	EndPlaneMax = edgeExtents.GetMaximumPoint
																	EndPlaneMin = edgeExtents.GetMinimumPoint
																	If plmidptX Then
																		' A partner must run the same way and span gEdge's
																		' midpoint. It must also pass IsDadoEnd, match
																		' gEdge's length within 0.001 and pass
																		' CompareEdgDepths with the cut-plane height.
																		' Example: gEdge from Y=100 to Y=118 has midpoint
																		' 109, and a parallel 18-long edge from Y=100 to
																		' Y=118 qualifies.
																		If Math.Abs(EndPlaneMin.X - EndPlaneMax.X) < 0.001 AndAlso (EndPlaneMax.Y > plsepty And EndPlaneMin.Y < plsepty) AndAlso IsDadoEnd(oldedge, plmidptX, j2, usedEdges, lp.Edges.Count, twofacetopbot) AndAlso Math.Abs(gEdge.GetPerimeterLength() - oldedge.GetPerimeterLength()) < 0.001 AndAlso CompareEdgDepths(Math.Abs(topZ - botZ), gEdge, oldedge) Then
																			onedaddp = True
																			TwoEdgOnProf = True
																		End If
																	Else
																		If Math.Abs(EndPlaneMin.Y - EndPlaneMax.Y) < 0.001 AndAlso (EndPlaneMax.X > plseptx And EndPlaneMin.X < plseptx) AndAlso IsDadoEnd(oldedge, plmidptX, j2, usedEdges, lp.Edges.Count, twofacetopbot) AndAlso Math.Abs(gEdge.GetPerimeterLength() - oldedge.GetPerimeterLength()) < 0.001 AndAlso CompareEdgDepths(Math.Abs(topZ - botZ), gEdge, oldedge) Then
																			onedaddp = True
																			TwoEdgOnProf = True
																		End If
																	End If
																	DadoEdge = False
																	RabbetEdge = False
																	' The groove is a dado when the outer edge touches
																	' neither extreme of solextents along its own
																	' direction. It is a rabbet when one end reaches
																	' such an extreme.
																	If plmidptX Then
																		If Math.Abs(gEdge.Vertex1.Point.Y - solextents.MinPoint.Y) > 0.001 And Math.Abs(gEdge.Vertex1.Point.Y - solextents.MaxPoint.Y) > 0.001 And Math.Abs(gEdge.Vertex2.Point.Y - solextents.MinPoint.Y) > 0.001 And Math.Abs(gEdge.Vertex2.Point.Y - solextents.MaxPoint.Y) > 0.001 Then
																			DadoEdge = True
																		Else
																			RabbetEdge = True
																		End If
																	Else
																		If Math.Abs(gEdge.Vertex1.Point.X - solextents.MinPoint.X) > 0.001 And Math.Abs(gEdge.Vertex1.Point.X - solextents.MaxPoint.X) > 0.001 And Math.Abs(gEdge.Vertex2.Point.X - solextents.MinPoint.X) > 0.001 And Math.Abs(gEdge.Vertex2.Point.X - solextents.MaxPoint.X) > 0.001 Then
																			DadoEdge = True
																		Else
																			RabbetEdge = True
																		End If
																	End If
																	' tempmetric, the outer edge's length, is the groove
																	' width used for the limits, offsets and layer
																	' names.
																	tempmetric = gEdge.GetPerimeterLength()
																	' An over-wide dado clears onedaddp unless
																	' AddedEntColl already holds more than four
																	' polylines.
																	If DadoEdge AndAlso (tempmetric > Settings.DadoMaxWidth And Math.Abs(tempmetric - Settings.DadoMaxWidth) > smallincr) Then
																		onedaddp = False
																		If AddedEntColl.Count > 4 Then
																			TwoEdgOnProf = False
																			onedaddp = True
																		End If
																	End If
																	' An over-wide rabbet is rejected, and TwoEdgOnProf
																	' is cleared.
																	If RabbetEdge AndAlso (tempmetric > Settings.RabbetMaxWidth And Math.Abs(tempmetric - Settings.RabbetMaxWidth) > smallincr) Then
																		onedaddp = False
																		TwoEdgOnProf = False
																	End If
																	If onedaddp Then
																		' Depth starts at the full part height and drops to
																		' the shortest Z step along any edge meeting gEdge's
																		' vertices. Example: with a vertex at Z=18 whose
																		' edges reach Z=12 and Z=0, depth becomes 6.
																		depth = Math.Abs(maxPt.Z - minPt.Z)
																		lpn = gEdge.Vertex1
																		Using lpn
																			bpt3 = lpn.Point
																			For Each edgeany In lpn.Edges
																				Using edgeany
																					bpt1 = edgeany.Vertex1.Point
																					bpt2 = edgeany.Vertex2.Point
																					If Math.Abs(bpt3.Z - bpt1.Z) > 0.001 Then
																						If Math.Abs(bpt3.Z - bpt1.Z) < depth Then
																							depth = Math.Abs(bpt3.Z - bpt1.Z)
																						End If
																					ElseIf Math.Abs(bpt3.Z - bpt2.Z) > 0.001 Then
																						If Math.Abs(bpt3.Z - bpt2.Z) < depth Then
																							depth = Math.Abs(bpt3.Z - bpt2.Z)
																						End If
																					End If
																				End Using
																			Next
																		End Using
																		' Edges at the second vertex are still measured from
																		' bpt3, the first vertex's point. Both vertices lie
																		' on the end face, so they share its Z within 0.001.
																		lpn = gEdge.Vertex2
																		Using lpn
																			For Each edgeany In lpn.Edges
																				Using edgeany
																					bpt1 = edgeany.Vertex1.Point
																					bpt2 = edgeany.Vertex2.Point
																					If Math.Abs(bpt3.Z - bpt1.Z) > 0.001 Then
																						If Math.Abs(bpt3.Z - bpt1.Z) < depth Then
																							depth = Math.Abs(bpt3.Z - bpt1.Z)
																						End If
																					ElseIf Math.Abs(bpt3.Z - bpt2.Z) > 0.001 Then
																						If Math.Abs(bpt3.Z - bpt2.Z) < depth Then
																							depth = Math.Abs(bpt3.Z - bpt2.Z)
																						End If
																					End If
																				End Using
																			Next
																		End Using
																		PLBOnlyEnt3 = False
																		PLBOnlyEnt4 = False
																		PLBOnlyEnt5 = False
																		PLBOnlyEnt6 = False
																		' The profile curve is cloned for the EdgOnCurve
																		' tests, and the clone is disposed afterwards. Both
																		' orientations set the flags the same way.
																		edgeCur = DirectCast(_CurrentProfileEnt.Clone(), Curve)
																		Using edgeCur
																			If plmidptX Then
																				If SupportFunctions.EdgOnCurve(gEdge, edgeCur, mat) = True And SupportFunctions.EdgOnCurve(oldedge, edgeCur, mat) = True Then
																					PLBOnlyEnt6 = True
																				Else
																					If SupportFunctions.EdgOnCurve(gEdge, edgeCur, mat) = True Then
																						PLBOnlyEnt4 = True
																					Else
																						If SupportFunctions.EdgOnCurve(oldedge, edgeCur, mat) = True Then
																							PLBOnlyEnt5 = True
																						Else
																							PLBOnlyEnt3 = True
																						End If
																					End If
																				End If
																			Else
																				If SupportFunctions.EdgOnCurve(gEdge, edgeCur, mat) = True And SupportFunctions.EdgOnCurve(oldedge, edgeCur, mat) = True Then
																					PLBOnlyEnt6 = True
																				Else
																					If SupportFunctions.EdgOnCurve(gEdge, edgeCur, mat) = True Then
																						PLBOnlyEnt4 = True
																					Else
																						If SupportFunctions.EdgOnCurve(oldedge, edgeCur, mat) = True Then
																							PLBOnlyEnt5 = True
																						Else
																							PLBOnlyEnt3 = True
																						End If
																					End If
																				End If
																			End If
																		End Using
																		' Over-wide grooves keep only flag 6, so no
																		' half-width end offsets apply to them. PLBOnlyEnt3
																		' being False also lets them pass the keep test
																		' below.
																		If DadoEdge Then
																			If tempmetric > Settings.DadoMaxWidth And Math.Abs(tempmetric - Settings.DadoMaxWidth) > smallincr Then
																				PLBOnlyEnt3 = False
																				PLBOnlyEnt4 = False
																				PLBOnlyEnt5 = False
																			End If
																		Else
																			If tempmetric > Settings.RabbetMaxWidth And Math.Abs(tempmetric - Settings.RabbetMaxWidth) > smallincr Then
																				PLBOnlyEnt3 = False
																				PLBOnlyEnt4 = False
																				PLBOnlyEnt5 = False
																			End If
																		End If
																		' The dado line starts at gEdge's midpoint. An end
																		' whose wall is off the profile is pulled half the
																		' width toward the other wall. Example: gEdge at X=0
																		' from Y=100 to 118 and oldedge at X=500, with flag
																		' 3, give bpt1 = (9, 109).
																		If DadoEdge Then
																			bpt3 = gEdge.Vertex1.Point
																			pt2Xval = bpt3.X
																			pt2Yval = bpt3.Y
																			bpt3 = gEdge.Vertex2.Point
																			pt4Xval = bpt3.X
																			pt4Yval = bpt3.Y
																			plseptx = pt2Xval + pt4Xval
																			plsepty = pt2Yval + pt4Yval
																			plseptx /= 2.0
																			plsepty /= 2.0
																			If PLBOnlyEnt5 = True Or PLBOnlyEnt3 = True Then
																				If plmidptX Then
																					If oldedge.Vertex1.Point.X > plseptx Then
																						plseptx += tempmetric / 2.0
																					Else
																						plseptx -= tempmetric / 2.0
																					End If
																				Else
																					If oldedge.Vertex1.Point.Y > plsepty Then
																						plsepty += tempmetric / 2.0
																					Else
																						plsepty -= tempmetric / 2.0
																					End If
																				End If
																				bpt1 = New Point3d(plseptx, plsepty, bpt3.Z)
																			Else
																				bpt1 = New Point3d(plseptx, plsepty, bpt3.Z)
																			End If
																			' bpt2 keeps gEdge's midpoint across the groove and
																			' takes oldedge's coordinate along it. Continuing
																			' the example, it starts at (500, 109) and is pulled
																			' in to (491, 109).
																			bpt3 = oldedge.Vertex1.Point
																			If plmidptX Then
																				pt2Xval = bpt3.X
																			Else
																				pt2Yval = bpt3.Y
																			End If
																			bpt3 = oldedge.Vertex2.Point
																			If plmidptX Then
																				pt4Xval = bpt3.X
																			Else
																				pt4Yval = bpt3.Y
																			End If
																			plseptx = pt2Xval + pt4Xval
																			plsepty = pt2Yval + pt4Yval
																			plseptx /= 2.0
																			plsepty /= 2.0
																			If PLBOnlyEnt4 = True Or PLBOnlyEnt3 = True Then
																				If plmidptX Then
																					If gEdge.Vertex1.Point.X > plseptx Then
																						plseptx += tempmetric / 2.0
																					Else
																						plseptx -= tempmetric / 2.0
																					End If
																				Else
																					If gEdge.Vertex1.Point.Y > plsepty Then
																						plsepty += tempmetric / 2.0
																					Else
																						plsepty -= tempmetric / 2.0
																					End If
																				End If
																				bpt2 = New Point3d(plseptx, plsepty, bpt3.Z)
																			Else
																				bpt2 = New Point3d(plseptx, plsepty, bpt3.Z)
																			End If
																		Else
																			' For a rabbet, bpt1 is the vertex of gEdge that
																			' does not lie on the solid's minimum or maximum
																			' side, which is the groove's inner corner.
																			If plmidptX Then
																				onedaddy = False
																				twoedaddy = False
																				If Math.Abs(gEdge.Vertex1.Point.Y - solextents.MinPoint.Y) < 0.001 Then
																					bpt1 = gEdge.Vertex2.Point
																					onedaddy = True
																				Else
																					If Math.Abs(gEdge.Vertex2.Point.Y - solextents.MinPoint.Y) < 0.001 Then
																						bpt1 = gEdge.Vertex1.Point
																						onedaddy = True
																					Else
																						If Math.Abs(gEdge.Vertex1.Point.Y - solextents.MaxPoint.Y) < 0.001 Then
																							bpt1 = gEdge.Vertex2.Point
																							twoedaddy = True
																						Else
																							If Math.Abs(gEdge.Vertex2.Point.Y - solextents.MaxPoint.Y) < 0.001 Then
																								bpt1 = gEdge.Vertex1.Point
																								twoedaddy = True
																							End If
																						End If
																					End If
																				End If
																				' bpt2 lies on the partner's line at bpt1's Y, so
																				' the line runs across the part through the inner
																				' corner.
																				bpt2 = New Point3d(oldedge.Vertex1.Point.X, bpt1.Y, bpt1.Z)
																				' The swaps fix the direction. On the minimum Y side
																				' bpt1 has the smaller X, and on the maximum Y side
																				' the larger. Flags 4 and 5 swap with the points so
																				' that each still names its end.
																				If onedaddy Then
																					If bpt2.X < bpt1.X Then
																						bpt3 = bpt1
																						bpt1 = bpt2
																						bpt2 = bpt3
																						Dim tempbool As Boolean = PLBOnlyEnt5
																						PLBOnlyEnt5 = PLBOnlyEnt4
																						PLBOnlyEnt4 = tempbool
																					End If
																				ElseIf twoedaddy Then
																					If bpt2.X > bpt1.X Then
																						bpt3 = bpt1
																						bpt1 = bpt2
																						bpt2 = bpt3
																						Dim tempbool As Boolean = PLBOnlyEnt5
																						PLBOnlyEnt5 = PLBOnlyEnt4
																						PLBOnlyEnt4 = tempbool
																					End If
																				End If
																			Else
																				onedaddx = False
																				twoedaddx = False
																				If Math.Abs(gEdge.Vertex1.Point.X - solextents.MinPoint.X) < 0.001 Then
																					bpt1 = gEdge.Vertex2.Point
																					onedaddx = True
																				Else
																					If Math.Abs(gEdge.Vertex2.Point.X - solextents.MinPoint.X) < 0.001 Then
																						bpt1 = gEdge.Vertex1.Point
																						onedaddx = True
																					Else
																						If Math.Abs(gEdge.Vertex1.Point.X - solextents.MaxPoint.X) < 0.001 Then
																							bpt1 = gEdge.Vertex2.Point
																							twoedaddx = True
																						Else
																							If Math.Abs(gEdge.Vertex2.Point.X - solextents.MaxPoint.X) < 0.001 Then
																								bpt1 = gEdge.Vertex1.Point
																								twoedaddx = True
																							End If
																						End If
																					End If
																				End If
																				bpt2 = New Point3d(bpt1.X, oldedge.Vertex1.Point.Y, bpt1.Z)

																				' The same rule applies for edges along X: on the
																				' minimum X side bpt1 has the larger Y, and on the
																				' maximum X side the smaller.
																				If onedaddx Then
																					If bpt2.Y > bpt1.Y Then
																						bpt3 = bpt1
																						bpt1 = bpt2
																						bpt2 = bpt3
																						Dim tempbool As Boolean = PLBOnlyEnt5
																						PLBOnlyEnt5 = PLBOnlyEnt4
																						PLBOnlyEnt4 = tempbool
																					End If
																				ElseIf twoedaddx Then
																					If bpt2.Y < bpt1.Y Then
																						bpt3 = bpt1
																						bpt1 = bpt2
																						bpt2 = bpt3
																						Dim tempbool As Boolean = PLBOnlyEnt5
																						PLBOnlyEnt5 = PLBOnlyEnt4
																						PLBOnlyEnt4 = tempbool
																					End If
																				End If
																			End If
																			' Each rabbet end whose wall is off the profile
																			' moves half the width toward the other end.
																			' Example: bpt1 at X=0, bpt2 at X=500 and width 18
																			' give X=9 and X=491.
																			If PLBOnlyEnt5 = True Or PLBOnlyEnt3 = True Then
																				plseptx = bpt1.X
																				plsepty = bpt1.Y
																				If plmidptX Then
																					If bpt2.X > bpt1.X Then
																						plseptx += tempmetric / 2.0
																					Else
																						plseptx -= tempmetric / 2.0
																					End If
																				Else
																					If bpt2.Y > bpt1.Y Then
																						plsepty += tempmetric / 2.0
																					Else
																						plsepty -= tempmetric / 2.0
																					End If
																				End If
																				bpt1 = New Point3d(plseptx, plsepty, bpt1.Z)
																			End If
																			If PLBOnlyEnt4 = True Or PLBOnlyEnt3 = True Then
																				plseptx = bpt2.X
																				plsepty = bpt2.Y
																				If plmidptX Then
																					If bpt2.X > bpt1.X Then
																						plseptx -= tempmetric / 2.0
																					Else
																						plseptx += tempmetric / 2.0
																					End If
																				Else
																					If bpt2.Y > bpt1.Y Then
																						plsepty -= tempmetric / 2.0
																					Else
																						plsepty += tempmetric / 2.0
																					End If
																				End If
																				bpt2 = New Point3d(plseptx, plsepty, bpt2.Z)
																			End If
																		End If
																		' The layer prefix encodes the groove type and the
																		' shape options. The suffixes are width and depth,
																		' converted by ConvertToMeasure and formatted to
																		' Settings.Decs places. DoveTail names also carry
																		' the angle.
																		If DadoEdge Then
																			If tempmetric > Settings.DadoMaxWidth And Math.Abs(tempmetric - Settings.DadoMaxWidth) > smallincr Then
																				If secEdgeDepth < Math.Abs(solextents.MaxPoint.Z - solextents.MinPoint.Z) Then
																					strLayer = "PktCutOut" + CutPlaneLayerName + "_" + FormatNumber(SupportFunctions.ConvertToMeasure(Math.Abs(depth)), Settings.Decs)
																				Else
																					strLayer = "CutOut" + CutPlaneLayerName + "_" + FormatNumber(SupportFunctions.ConvertToMeasure(Math.Abs(depth)), Settings.Decs)
																				End If
																			ElseIf Settings.DadoRectangle Then
																				If RoundFound Then
																					' anglechk is rounded to one decimal and comes from
																					' the last slanted face seen in the first pass.
																					strLayer = "DoveTailDadoRec" + CutPlaneLayerName + "_" + FormatNumber(Math.Round(anglechk, 1), 2) + "_" + FormatNumber(SupportFunctions.ConvertToMeasure(tempmetric), Settings.Decs) + "_" + FormatNumber(SupportFunctions.ConvertToMeasure(Math.Abs(depth)), Settings.Decs)
																				ElseIf FeatInFeat Then
																					If secEdgeDepth < Math.Abs(solextents.MaxPoint.Z - solextents.MinPoint.Z) Then
																						strLayer = "PktCutOut" + CutPlaneLayerName + "_" + FormatNumber(SupportFunctions.ConvertToMeasure(Math.Abs(depth)), Settings.Decs)
																					Else
																						strLayer = "CutOut" + CutPlaneLayerName + "_" + FormatNumber(SupportFunctions.ConvertToMeasure(Math.Abs(depth)), Settings.Decs)
																					End If
																				Else
																					strLayer = "DadoRec" + CutPlaneLayerName + "_" + FormatNumber(SupportFunctions.ConvertToMeasure(tempmetric), Settings.Decs) + "_" + FormatNumber(SupportFunctions.ConvertToMeasure(Math.Abs(depth)), Settings.Decs)
																				End If
																			ElseIf RoundFound Then
																				strLayer = "DoveTailDadoLine" + CutPlaneLayerName + "_" + FormatNumber(Math.Round(anglechk, 1), 2) + "_" + FormatNumber(SupportFunctions.ConvertToMeasure(tempmetric), Settings.Decs) + "_" + FormatNumber(SupportFunctions.ConvertToMeasure(Math.Abs(depth)), Settings.Decs)
																			Else
																				strLayer = "DadoLine" + CutPlaneLayerName + "_" + FormatNumber(SupportFunctions.ConvertToMeasure(tempmetric), Settings.Decs) + "_" + FormatNumber(SupportFunctions.ConvertToMeasure(Math.Abs(depth)), Settings.Decs)
																			End If
																		ElseIf tempmetric > Settings.RabbetMaxWidth And Math.Abs(tempmetric - Settings.RabbetMaxWidth) > smallincr Then
																			strLayer = "CutOut" + CutPlaneLayerName + "_" + FormatNumber(SupportFunctions.ConvertToMeasure(Math.Abs(depth)), Settings.Decs)
																		ElseIf Settings.RabbetRectangle Then
																			strLayer = "RabbetRec" + CutPlaneLayerName + "_" + FormatNumber(SupportFunctions.ConvertToMeasure(tempmetric), Settings.Decs) + "_" + FormatNumber(SupportFunctions.ConvertToMeasure(Math.Abs(depth)), Settings.Decs)
																		Else
																			strLayer = "RabbetLine" + CutPlaneLayerName + "_" + FormatNumber(SupportFunctions.ConvertToMeasure(tempmetric), Settings.Decs) + "_" + FormatNumber(SupportFunctions.ConvertToMeasure(Math.Abs(depth)), Settings.Decs)
																		End If
																		' Each distinct layer name is added to LT once,
																		' inside the current transaction, and later grooves
																		' with the same measures reuse it.
																		If Not LT.Has(strLayer) Then
																			ltr = New LayerTableRecord
																			ltr.Name = strLayer
																			LT.Add(ltr)
																			Trans.AddNewlyCreatedDBObject(ltr, True)
																		End If
																		LargePline = New Polyline
																		LargePline.SetDatabaseDefaults()
																		LargePline.Normal = faceNorm
																		LargePline.Layer = strLayer
																		If DadoEdge Then
																			' Extensions apply only to dados within the width
																			' limit. An end whose wall lies on the profile gets
																			' DadoExtension. In rectangle mode, ends off the
																			' profile go through extendpt3D by half the width,
																			' the amount they were pulled in above.
																			If Settings.DadoExtension > 0.0 And (tempmetric < Settings.DadoMaxWidth Or Math.Abs(tempmetric - Settings.DadoMaxWidth) < smallincr) Then
																				If PLBOnlyEnt6 Then
																					bpt1 = SupportFunctions.extendpt3D(bpt1, bpt2, Settings.DadoExtension)
																					bpt2 = SupportFunctions.extendpt3D(bpt2, bpt1, Settings.DadoExtension)
																				Else
																					If PLBOnlyEnt5 = True Then
																						If Settings.DadoRectangle Then
																							bpt1 = SupportFunctions.extendpt3D(bpt1, bpt2, tempmetric / 2.0)
																						End If
																						bpt2 = SupportFunctions.extendpt3D(bpt2, bpt1, Settings.DadoExtension)
																					Else
																						If PLBOnlyEnt4 = True Then
																							If Settings.DadoRectangle Then
																								bpt2 = SupportFunctions.extendpt3D(bpt2, bpt1, tempmetric / 2.0)
																							End If
																							bpt1 = SupportFunctions.extendpt3D(bpt1, bpt2, Settings.DadoExtension)
																						ElseIf PLBOnlyEnt3 = True Then
																							If Settings.DadoRectangle Then
																								bpt1 = SupportFunctions.extendpt3D(bpt1, bpt2, tempmetric / 2.0)
																								bpt2 = SupportFunctions.extendpt3D(bpt2, bpt1, tempmetric / 2.0)
																							End If
																						End If
																					End If
																				End If
																			End If
																			' In rectangle mode, and for over-wide dados,
																			' PtsToContour builds the shape from both ends and
																			' the width. Otherwise the polyline is an open
																			' two-vertex line, and its Z comes from Elevation
																			' below.
																			If Settings.DadoRectangle Or (tempmetric > Settings.DadoMaxWidth And Math.Abs(tempmetric - Settings.DadoMaxWidth) > smallincr) Then
																				PtsToContour(LargePline, bpt1, bpt2, tempmetric, "DADO")
																			Else
																				LargPt1 = New Point2d(bpt1.X, bpt1.Y)
																				LargePline.AddVertexAt(LargePline.NumberOfVertices, LargPt1, 0, 0, 0)
																				LargPt1 = New Point2d(bpt2.X, bpt2.Y)
																				LargePline.AddVertexAt(LargePline.NumberOfVertices, LargPt1, 0, 0, 0)
																				LargePline.Closed = False
																			End If
																		Else
																			' Rabbets follow the same extension rules as dados,
																			' using RabbetExtension, RabbetMaxWidth and
																			' RabbetRectangle.
																			If Settings.RabbetExtension > 0.0 And (tempmetric < Settings.RabbetMaxWidth Or Math.Abs(tempmetric - Settings.RabbetMaxWidth) < smallincr) Then
																				If PLBOnlyEnt6 Then
																					bpt1 = SupportFunctions.extendpt3D(bpt1, bpt2, Settings.RabbetExtension)
																					bpt2 = SupportFunctions.extendpt3D(bpt2, bpt1, Settings.RabbetExtension)
																				Else
																					If PLBOnlyEnt5 = True Then
																						If Settings.RabbetRectangle Then
																							bpt1 = SupportFunctions.extendpt3D(bpt1, bpt2, tempmetric / 2.0)
																						End If
																						bpt2 = SupportFunctions.extendpt3D(bpt2, bpt1, Settings.RabbetExtension)
																					Else
																						If PLBOnlyEnt4 = True Then
																							If Settings.RabbetRectangle Then
																								bpt2 = SupportFunctions.extendpt3D(bpt2, bpt1, tempmetric / 2.0)
																							End If
																							bpt1 = SupportFunctions.extendpt3D(bpt1, bpt2, Settings.RabbetExtension)
																						ElseIf PLBOnlyEnt3 = True Then
																							If Settings.RabbetRectangle Then
																								bpt1 = SupportFunctions.extendpt3D(bpt1, bpt2, tempmetric / 2.0)
																								bpt2 = SupportFunctions.extendpt3D(bpt2, bpt1, tempmetric / 2.0)
																							End If
																						End If
																					End If
																				End If
																			End If
																			If Settings.RabbetRectangle Or (tempmetric > Settings.RabbetMaxWidth And Math.Abs(tempmetric - Settings.RabbetMaxWidth) > smallincr) Then
																				PtsToContour(LargePline, bpt1, bpt2, tempmetric, "RABBET")
																			Else
																				LargPt1 = New Point2d(bpt1.X, bpt1.Y)
																				LargePline.AddVertexAt(LargePline.NumberOfVertices, LargPt1, 0, 0, 0)
																				LargPt1 = New Point2d(bpt2.X, bpt2.Y)
																				LargePline.AddVertexAt(LargePline.NumberOfVertices, LargPt1, 0, 0, 0)
																				LargePline.Closed = False
																			End If
																		End If

																		' An open two-vertex line has zero area, so a line
																		' is kept only when PLBOnlyEnt3 is False. A rejected
																		' candidate is disposed without entering the
																		' database and sets completed False. Its edges are
																		' still marked used below, and the scan goes on.
																		If LargePline.Area > 0.0 Or PLBOnlyEnt3 = False Then
																			ptelev = maxPt.Z
																			' The top face's groove extrudes downward from
																			' maxPt.Z by depth, and the bottom face's groove
																			' extrudes upward from minPt.Z.
																			LargePline.Thickness = depth * -1.0
																			If mtop Then
																				ptelev = minPt.Z
																				LargePline.Thickness = depth
																			End If
																			LargePline.Elevation = ptelev
																			BTR.AppendEntity(LargePline)
																			Trans.AddNewlyCreatedDBObject(LargePline, True)
																			' The polyline is reopened for write from the
																			' transaction before TransformBy(mat). Features and
																			' AddedEntColl both hold the reopened object.
																			LargePline = Trans.GetObject(LargePline.ObjectId, OpenMode.ForWrite)
																			LargePline.TransformBy(mat)
																			Features.Add(LargePline, Nothing, Nothing, Nothing)
																			AddedEntColl.Add(LargePline, Nothing, Nothing, Nothing)
																			EdgeComp = True
																		Else
																			EdgeComp = False
																			completed = False
																			lpDone = True
																			LargePline.Dispose()
																		End If
																		' Both edges of the pair go into usedEdges, so later
																		' scans and partner searches on this face skip them.
																		If Not usedEdges.Contains(CStr(tlerc)) Then
																			usedEdges.Add(tlerc, CStr(tlerc))
																		End If
																		If Not usedEdges.Contains(CStr(j2)) Then
																			usedEdges.Add(j2, CStr(j2))
																		End If
																		' Setting j2 past the last index ends the partner
																		' search after the first pair.
																		j2 = lp.Edges.Count + 1
																	End If
																Else
																	tlerc = lp.Edges.Count + 1
																	lpDone = True
																End If
															End Using
														End If
													End If
													j2 += 1
													If lpDone Then
														Exit Do
													End If
												Loop
												' When an outline edge finds no partner, this face's
												' scan stops. Every polyline added so far in this
												' call, including those from earlier end faces, is
												' erased and removed from Features.
												If Not TwoEdgOnProf Then
													tlerc = lp.Edges.Count + 1
													EdgeComp = False
													If AddedEntColl.Count > 0 Then
														For Each eentity In AddedEntColl
															' Remove(Features.Count) drops the last item of the
															' one-based Collection, once per entity. This relies
															' on these polylines being the last items added to
															' Features.
															Features.Remove(Features.Count)
															eentity = Trans.GetObject(eentity.ObjectId, OpenMode.ForWrite)
															eentity.Erase()
														Next
														AddedEntColl.Clear()
													End If
												End If
											End If
										Else
											tlerc = lp.Edges.Count + 1
										End If
									Else
										' A curved edge at the scan position ends this face's
										' scan.
										tlerc = lp.Edges.Count + 1
									End If
								End Using
							End If
							tlerc += 1
						Loop
						' Read with And before Or, this check rolls everything back in four cases:
						' more than 4 edges with exactly one polyline, 12 or more edges with fewer
						' than two, 20 or more with fewer than three, or 28 or more with fewer
						' than four. AddedEntColl includes polylines from earlier faces. For
						' example, a 12-edge loop with one polyline is rolled back.
						If AddedEntColl.Count = 1 And lp.Edges.Count > 4 Or AddedEntColl.Count < 2 And lp.Edges.Count >= 12 Or AddedEntColl.Count < 3 And lp.Edges.Count >= 20 Or AddedEntColl.Count < 4 And lp.Edges.Count >= 28 Then
							EdgeComp = False
							If AddedEntColl.Count > 0 Then
								For Each eentity In AddedEntColl
									Features.Remove(Features.Count)
									eentity = Trans.GetObject(eentity.ObjectId, OpenMode.ForWrite)
									eentity.Erase()
								Next
								AddedEntColl.Clear()
							End If
						End If
					End Using
				End Using
			Next
			' completed is raised only here, from EdgeComp as left by the last kept polyline,
			' rejection or rollback. Otherwise it keeps its incoming value or a False set by a
			' rejection.
			If EdgeComp Then
				completed = True
			End If
		End Using
		' Disposes the BoundBlock left in edgeExtents by the last bounding-box read.
		If Not IsNothing(edgeExtents) Then
			edgeExtents.Dispose()
		End If
	End Sub

End Class
