' Chooses one flat face of a solid and derives from it a reference plane and a unit direction that
' lies in that plane, returned through ByRef arguments. Faces are walked in Brep order. A face
' tagged by material appearance or by symbol loops is taken outright and ends the walk; otherwise
' each face with a clearly larger area replaces the previous choice. For the chosen face, its
' longest-perimeter loop defines the plane, and the loop's longest straight edge, longest arc or
' single circle gives the direction in that plane's coordinates. The code reads Trans, DB,
' Settings and the appearance fields, so Trans must be open when it runs, and it writes the shared
' globalfoundByAppearanceRec fields.
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.GraphicsInterface
Imports System.Math
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Windows.Data
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Windows
Imports System.Runtime.InteropServices
Imports Autodesk.AutoCAD.ApplicationServices.Application
Imports Autodesk.AutoCAD.PlottingServices
Imports Autodesk.AutoCAD.Publishing

Partial Public Class CabRec

#Region "Settings"
#End Region

#Region "Rotation"

    ''' <summary>
    ''' sol and brp must describe the same solid, because subentity ids of brp faces are used to
    ''' query sol. FoundXAxisSymbol is also read: if the caller passes True, no edge search happens.
    ''' lngSideVector and fcePlane stay as passed in when no face has NURBS degree 1 in both
    ''' directions.
    ''' </summary>
    Private Sub GetLongestSideRotationVector(ByRef sol As Solid3d, ByRef brp As Brep, ByRef lngSideVector As Vector3d, ByRef fcePlane As Plane, ByRef ret As Boolean, ByRef FoundXAxisSymbol As Boolean)
        Dim fce As Autodesk.AutoCAD.BoundaryRepresentation.Face
        ' Starting far below any real area lets the first candidate face pass the area test.
        Dim MaxArea As Double = -999999999.9
        Dim MaxPerim As Double
        Dim lp As BoundaryLoop
        Dim e As Autodesk.AutoCAD.BoundaryRepresentation.Edge
        Dim FceDegrU As Integer
        Dim FceDegrV As Integer
        Dim lngSide As Double
        Dim vect As Vector3d
        Dim Point3dCollection As New Point3dCollection
        Dim MaxSide As Double
        Dim Matrix3d As Matrix3d
        Dim fcePt As Point3d
        Dim LoopIndex As Integer
        Dim ErrMsg As String = ""
        Dim FceSurf As Autodesk.AutoCAD.Geometry.Surface
        Dim ExtVal() As Interval
        Dim KntMin As Double
        Dim KntUMid As Double
        Dim KntVMid As Double
        Dim SurfPt As Point2d
        Dim PtOnSurf As PointOnSurface
        ' ZcoordMax is reset to 0 for every face, so the multi-loop clause at 148 can hold only
        ' until the first face is taken, which sets ZcoordMin to 0.
        Dim ZcoordMin As Double = -9999999.9
        Dim ZcoordMax As Double
        Dim fceNormal As Vector3d
        Dim matId As ObjectId
        Dim normalz As Boolean
        Dim foundByAppearance As Boolean
        Dim app As DBDictionary
        ' Both indices persist across faces and store the LoopIndex face count, not a loop
        ' position; -1 means not found yet.
        Dim foundXAxisLoopIndex As Integer = -1
        Dim foundLabelLoopIndex As Integer = -1

        ' The material dictionary is opened once through Trans, so DB must be the database that
        ' Trans belongs to.
        app = Trans.GetObject(DB.MaterialDictionaryId, OpenMode.ForRead)
        Try
            LoopIndex = 0
            ' Reset so a flag from an earlier call cannot leak; it is set again only at 145.
            globalfoundByAppearanceRec = False
            For Each fce In brp.Faces
                Using fce
                    If Settings.AppearanceRec Then
                        Try
                            ' Faces without a usable subentity material throw here; normalz
                            ' records whether matId can be opened at 92.
                            matId = sol.GetSubentityMaterial(fce.SubentityPath.SubentId)
                            normalz = True
                        Catch ex As Autodesk.AutoCAD.Runtime.Exception
                            normalz = False
                            Dim err = ex.ErrorStatus
                        Catch ex As System.Exception
                            normalz = False
                        End Try
                    Else
                        normalz = False
                    End If
                    Try
                        ' Only the degrees are needed, so the NURBS copy is disposed at once.
                        Using NursFce As Autodesk.AutoCAD.Geometry.NurbSurface = fce.GetSurfaceAsNurb
                            FceDegrU = NursFce.DegreeInU
                            FceDegrV = NursFce.DegreeInV
                        End Using

                        ' Only faces of degree 1 in both U and V, such as flat polygon faces, are
                        ' candidates. Other faces still advance LoopIndex.
                        If FceDegrU = 1 And FceDegrV = 1 Then
                            ZcoordMax = 0
                            foundByAppearance = False
                            If Settings.AppearanceRec Then
                                If Not IsNothing(_TopAppearance.SymAppearance) Then
                                    If normalz Then
                                        Dim mat As Autodesk.AutoCAD.DatabaseServices.Material
                                        mat = Trans.GetObject(matId, OpenMode.ForRead)
                                        Dim matname As String
                                        ' With a "*" anywhere in the symbol, every asterisk is
                                        ' removed and the rest must be a case-insensitive prefix
                                        ' of the material name. For example, "TOP*" matches
                                        ' "Top_Oak". The match counts even when the dictionary has
                                        ' no entry of the stripped name.
                                        If _TopAppearance.SymAppearance.ToUpper.Contains("*") Then
                                            matname = _TopAppearance.SymAppearance
                                            matname = matname.Replace("*", "")
                                            If mat.Name.ToUpper.StartsWith(matname.ToUpper) Then
                                                If app.Contains(matname) Then matId = CType(app.Item(matname), ObjectId)
                                                foundByAppearance = True
                                            End If
                                        Else
                                            ' Without a wildcard, the face's material must be
                                            ' exactly the dictionary entry of that name, compared
                                            ' by ObjectId.
                                            If app.Contains(_TopAppearance.SymAppearance) AndAlso matId = CType(app.Item(_TopAppearance.SymAppearance), ObjectId) Then
                                                foundByAppearance = True
                                            End If
                                        End If
                                    End If
                                    ' Geometric fallback: loops are checked for the top symbol
                                    ' first, and for the x-axis symbol only if no loop matches the
                                    ' top symbol.
                                    If Not foundByAppearance Then
                                        For Each lp In fce.Loops
                                            If IsLoopThisSymbol(lp, _TopAppearance) Then
                                                foundByAppearance = True
                                                Exit For
                                            End If
                                        Next
                                        If Not foundByAppearance Then
                                            For Each lp In fce.Loops
                                                If IsLoopThisSymbol(lp, _xAxisAppearance) Then
                                                    foundByAppearance = True
                                                    foundXAxisLoopIndex = LoopIndex
                                                    ' Outside HMI mode an x-axis match only marks the
                                                    ' face. In HMI mode the direction comes from the
                                                    ' symbol loop, using the current Matrix3d and
                                                    ' lngSideVector, which still hold values from the
                                                    ' last chosen face, if any.
                                                    If Settings.HMIApplication = False Then Exit For
                                                    lngSideVector = GetVectorFromXAxisSymbol(lp, Matrix3d, lngSideVector)
                                                    FoundXAxisSymbol = True
                                                    ret = True
                                                    Exit For
                                                End If
                                            Next
                                        End If

                                        ' The label search runs even when a top symbol was found,
                                        ' so in HMI mode the rule at 139 can still reject that
                                        ' face.
                                        If Settings.HMIApplication Then
                                            For Each lp In fce.Loops
                                                If IsLoopThisSymbol(lp, _LabelAppearance) Then
                                                    foundLabelLoopIndex = LoopIndex
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    End If
                                End If
                            End If
                            ' In HMI mode the two recorded indices decide. If both equal this
                            ' face's count, the face is kept. If they differ, the face is rejected
                            ' even when material or the top symbol matched; for example, x-axis on
                            ' face 3 with no label (-1) rejects it. If both are -1,
                            ' foundByAppearance is left unchanged.
                            If Settings.HMIApplication = True And foundLabelLoopIndex = foundXAxisLoopIndex And foundXAxisLoopIndex <> -1 Then
                                foundByAppearance = True
                            ElseIf Settings.HMIApplication = True And foundLabelLoopIndex <> foundXAxisLoopIndex Then
                                foundByAppearance = False
                            End If
                            ' The stored value is the face count of the matched face within
                            ' brp.Faces.
                            If foundByAppearance = True Then
                                globalfoundByAppearanceRec = True
                                globalfoundByAppearanceRecFaceInx = LoopIndex
                            End If
                            ' A face is chosen if it is tagged, or if its area beats MaxArea by
                            ' more than 0.001. With MaxArea 100, an area of 100.0005 is ignored
                            ' and 100.002 replaces it, so among near-equal faces the first one
                            ' stays.
                            If foundByAppearance = True Or (Abs(fce.GetArea(0.000001, _tolAchieved) - MaxArea) > 0.001 And fce.GetArea(0.000001, _tolAchieved) > MaxArea) Or (fce.Loops.Count > 1 And Abs(ZcoordMin - ZcoordMax) > 0.001 And ZcoordMax > ZcoordMin) Then
                                MaxArea = fce.GetArea(0.000001, _tolAchieved)
                                ' MaxPerim restarts for each chosen face, so only that face's
                                ' loops compete with each other.
                                MaxPerim = -999999999.9
                                ZcoordMin = ZcoordMax
                                For Each lp In fce.Loops
                                    Using lp
                                        ' The loops form a running maximum, so the last loop to
                                        ' pass has the longest perimeter. Its plane and direction
                                        ' are the ones left in the outputs.
                                        If Abs(lp.GetPerimeterLength - MaxPerim) > 0.01 And lp.GetPerimeterLength > MaxPerim Then
                                            MaxPerim = lp.GetPerimeterLength
                                            FceSurf = fce.Surface
                                            Using FceSurf
                                                ' The normal is taken at the middle of the parameter
                                                ' envelope; for U in [0,10] and V in [0,4] that is
                                                ' (5,2).
                                                ExtVal = FceSurf.GetEnvelope
                                                KntMin = ExtVal(0).LowerBound
                                                KntUMid = KntMin + ExtVal(0).Length / 2
                                                KntMin = ExtVal(1).LowerBound
                                                KntVMid = KntMin + ExtVal(1).Length / 2
                                                SurfPt = New Point2d(KntUMid, KntVMid)
                                                PtOnSurf = New PointOnSurface(FceSurf, SurfPt)
                                                Using PtOnSurf
                                                    fceNormal = PtOnSurf.GetNormal(SurfPt)
                                                End Using
                                            End Using

                                            ' The surface normal can point opposite to the face;
                                            ' negating it makes the plane follow the face's own
                                            ' side.
                                            If Not fce.IsOrientToSurface Then
                                                fceNormal = fceNormal.Negate
                                            End If

                                            ' The plane passes through the loop's first vertex.
                                            ' Matrix3d maps world coordinates into this plane, so
                                            ' each direction below is given in plane coordinates.
                                            fcePt = lp.Vertices(0).Point
                                            fcePlane = New Plane(fcePt, fceNormal)
                                            Matrix3d = Matrix3d.WorldToPlane(fcePlane)
                                            ' When the x-axis symbol already supplied the
                                            ' direction, only the plane is updated. Otherwise
                                            ' (1,0,0) remains if no edge qualifies.
                                            If FoundXAxisSymbol = False Then
                                                MaxSide = -999999999.9
                                                lngSideVector = New Vector3d(1, 0, 0)
                                                ret = True
                                                If lp.Vertices.Count > 1 Then
                                                    Dim NoCircleFound As Boolean = False
                                                    ' Straight edges win first, in loop order from
                                                    ' Edges(0). An edge must exceed the current maximum
                                                    ' by more than 0.0001*Units, so of a 600 x 400
                                                    ' rectangle's two 600 sides, the first one visited
                                                    ' gives the direction.
                                                    For Each e In lp.GetEdgesStartingFrom(lp.Edges(0))
                                                        Using e
                                                            Using c3d As ExternalCurve3d = e.Curve
                                                                If c3d.IsLine Or c3d.IsLineSegment Then
                                                                    lngSide = e.Vertex1.Point.DistanceTo(e.Vertex2.Point)
                                                                    If lngSide > MaxSide And Abs(lngSide - MaxSide) > 0.0001 * Units Then
                                                                        ' The direction runs from Vertex2 to Vertex1, so its
                                                                        ' sign follows how the edge is oriented in the loop.
                                                                        vect = e.Vertex1.Point - e.Vertex2.Point
                                                                        MaxSide = vect.Length
                                                                        lngSideVector = vect.DivideBy(vect.Length)
                                                                        lngSideVector = lngSideVector.TransformBy(Matrix3d)
                                                                        NoCircleFound = True
                                                                    End If
                                                                End If
                                                            End Using
                                                        End Using
                                                    Next
                                                    ' Arcs are tried only when the loop has no straight
                                                    ' edge. They are compared by length between start
                                                    ' and end parameters, while the direction is the
                                                    ' chord between the arc's vertices.
                                                    If NoCircleFound = False Then
                                                        For Each e In lp.GetEdgesStartingFrom(lp.Edges(0))
                                                            Using e
                                                                Using c3d As ExternalCurve3d = e.Curve
                                                                    lngSide = e.Vertex1.Point.DistanceTo(e.Vertex2.Point)
                                                                    If c3d.IsCircularArc Then
                                                                        lngSide = c3d.GetLength(c3d.GetParameterOf(c3d.StartPoint), c3d.GetParameterOf(c3d.EndPoint), 0.0001)
                                                                        If lngSide > MaxSide Then
                                                                            vect = e.Vertex1.Point - e.Vertex2.Point
                                                                            MaxSide = lngSide
                                                                            lngSideVector = vect.DivideBy(vect.Length)
                                                                            lngSideVector = lngSideVector.TransformBy(Matrix3d)
                                                                        End If
                                                                    End If
                                                                End Using
                                                            End Using
                                                        Next
                                                    End If
                                                Else
                                                    ' A loop with a single vertex is treated as one
                                                    ' closed edge. A circle of radius 50 scores 2π·50 ≈
                                                    ' 314.16, and the direction runs radially from the
                                                    ' centre to the vertex. Errors are ignored, leaving
                                                    ' (1,0,0).
                                                    Try
                                                        e = lp.Edges(0)
                                                        Using e
                                                            Using c3d As ExternalCurve3d = e.Curve
                                                                Dim v1 As Point3d = e.Vertex1.Point
                                                                Dim crc3dArc As CircularArc3d
                                                                If Not c3d.IsEllipticalArc AndAlso c3d.IsCircularArc Then
                                                                    crc3dArc = CType(c3d.NativeCurve, CircularArc3d)
                                                                    Dim crcCenterPt As Point3d
                                                                    Dim crcRadius As Double
                                                                    Using crc3dArc
                                                                        crcCenterPt = crc3dArc.Center
                                                                        crcRadius = crc3dArc.Radius
                                                                    End Using
                                                                    lngSide = 2 * PI * crcRadius
                                                                    If lngSide > MaxSide Then
                                                                        vect = v1 - crcCenterPt
                                                                        MaxSide = lngSide
                                                                        lngSideVector = vect.DivideBy(vect.Length)
                                                                        lngSideVector = lngSideVector.TransformBy(Matrix3d)
                                                                    End If
                                                                End If
                                                            End Using
                                                        End Using
                                                    Catch ex As System.Exception
                                                    End Try
                                                End If
                                            End If

                                        End If
                                    End Using
                                Next
                            End If
                        End If
                    Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                    End Try
                    ' The count advances for every face, including skipped or failed ones, so
                    ' stored indices match brp.Faces order.
                    LoopIndex += 1
                End Using
                ' Once a tagged face has been processed the walk stops, and later faces are
                ' ignored even if larger.
                If foundByAppearance = True Then Exit For
            Next
        Catch ex As System.Exception
            ' Unexpected errors are shown to the user and ret becomes False; the outputs may
            ' already have been partly updated.
            MsgBox("Exception. CabRec.GetLongestSideRotationVector: " & ex.Message & vbCrLf & ErrMsg, MsgBoxStyle.Critical, "Solid-CIM 3D")
            ret = False
        End Try
    End Sub

#End Region

End Class
