' Declares the value types that the CabRec class passes between its recognition steps, along with
' three routines that act on drawing and file state. Receive_AngledParts appends upper-cased part
' names to a shared text file and retries when the write fails. ChangeTrapStartPoint and
' WalkOutsideShape each clone the first entity of a feature collection and move the clone into
' local axes with the inverse of the given matrix. When their test succeeds, they erase the
' original, append a rebuilt polyline through BTR and Trans, move it back with the matrix and add
' it to the end of the collection. Both read Features.Item(1), so the collection must hold at
' least one item.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports scWebUpdater
Imports System.Reflection
Imports rcNetLock
Imports rcSecMonLib
Imports scnetlockSCIM
Imports VroniLib
Imports System.Runtime.InteropServices
Imports Autodesk.AutoCAD.Internal.Utils
Imports Autodesk.AutoCAD.ApplicationServices.Core
Imports System.IO
Imports System.Threading
Imports System.ServiceModel
Imports scWCFCommonIntf.ICIMAutocadProcessor

Partial Public Class CabRec

    Private Structure CabRec_EdgeBand
        Dim Type As String
        Dim Appearance As String
        Dim Offset As Double
        Dim Description As String
        Dim TotalLength As Double
        Dim RefPt3D As Point3d
    End Structure

    Private Structure CabRec_ExportDrawingOptions
        Dim IsOn As Boolean
        Dim TextHeight As Double
        Dim TextStyle As String
        Dim TextLocation As String
        Dim TextAlignment As String

    End Structure

    ''' <summary>
    ''' Structure fields of reference type, such as SharedEdges, start as Nothing and must be given
    ''' a new Collection before use; copying the structure copies only the reference, so both copies
    ''' share one collection.
    ''' </summary>
    Private Structure FaceInxZ
        Dim FaceInx As Integer
        Dim FaceZ As Double
        Dim Area As Double
        Dim BndBox As BoundBlock3d
        Dim NumOfEdges As Integer
        Dim minpt As Point3d
        Dim maxpt As Point3d
        Dim FaceNormal As Vector3d
        Dim SharedEdges As Collection
    End Structure

    Private Structure FeatureLoop
        Dim FaceInx As Integer
        Dim LoopInx As Integer
        Dim FaceZ As Double
        Dim DepthZ As Double
        Dim depth As Double
        Dim DepthDir As Integer
        Dim ToolDir As Integer
        Dim isHole As Boolean
        Dim HoleTyp As String
        Dim sinkAngle As Double
        Dim minpt As Point3d
        Dim maxpt As Point3d
        Dim Exterior As Boolean
    End Structure

    Private Structure FeatureInfo
        Dim OnTop As Boolean
        Dim TouchesTop As Boolean
        Dim TouchesBottom As Boolean
        Dim Solid_Matrix As Matrix3d
        Dim CutPlaneLayerName As String
    End Structure

    Private Structure FacePlaneNormals
        Dim Normal As Vector3d
        Dim Minpt As Point3d
        Dim Maxpt As Point3d
        Dim DistanceFromOrigPlane As Double
    End Structure

    ''' <summary>
    ''' ExtraFaces likewise starts as Nothing, and assigning one MiterFeatureInfo to another makes
    ''' both share the same list.
    ''' </summary>
    Structure MiterFeatureInfo
        Dim SolidId As ObjectId
        Dim Angle As Double
        Dim Face1 As Integer
        Dim Face1_Normal As Vector3d
        Dim Face1_Plane As Plane
        Dim Face2 As Integer
        Dim Face2_Normal As Vector3d
        Dim Face2_Plane As Plane
        Dim Depth As Double
        Dim Width As Double
        Dim BottomEdge_Pt1 As Point3d
        Dim BottomEdge_Pt2 As Point3d
        Dim ExtraFaces As List(Of Integer)
        Dim FeatureType As String
    End Structure

    Private Structure TaperData
        Dim pt1 As Point3d
        Dim pt2 As Point3d
        Dim ang As Double
        Dim depth As Double
        Dim wid As Double
        Dim loopTyp As LoopType
        Dim taperUp As Boolean
        Dim pln As Plane
        Dim elev As Double
        Dim Bulge As Double
    End Structure

    Structure InventorData
        Dim AssemblyName As String
        Dim PartName As String
        Dim CenterOfMassX As Double
        Dim CenterOfMassY As Double
        Dim CenterOfMassZ As Double
        Dim MaterialName As String
        Dim PointOnFaceX As Double
        Dim PointOnFaceY As Double
        Dim PointOnFaceZ As Double
    End Structure

    ''' <summary>
    ''' The Collection fields here (TopEntCol, BotEntCol, Features, EdgeBandCol) all start as
    ''' Nothing; VB Collections are 1-based, which is why the routines below read Item(1) for the
    ''' first entry.
    ''' </summary>
    Structure CabFeatures
        Dim Result As Integer
        Dim TopFcePlane As Plane
        Dim BotFcePlane As Plane
        Dim TopFceIndex As Integer
        Dim BotfceIndex As Integer
        Dim OriginToFlatMat As Matrix3d
        Dim TopLoopCnt As Integer
        Dim BotLoopCnt As Integer
        Dim TopFeatCnt As Integer
        Dim BotFeatCnt As Integer
        Dim SideFeatCnt As Integer
        Dim ThruFeatCnt As Integer
        Dim TopEntCol As Collection
        Dim BotEntCol As Collection
        Dim thickness As Double
        Dim TopPerimeter As Double
        Dim BotPerimeter As Double
        Dim TopArea As Double
        Dim BotArea As Double
        Dim Centroid As Point3d
        Dim Volume As Double
        Dim Extents As Extents3d
        Dim MomentsOfInertia As Vector3d
        Dim Features As Collection
        Dim lngSideVector As Vector3d
        Dim XAxisAngle As Double 'P2C or DL only
        Dim HasEdgeBands As Boolean
        Dim EdgeBandCol As Collection 'P2C or DL
        Dim Flipped As Boolean
        Dim RotFcePlane As Plane
        Dim FlattenedWithXAxisSymbol As Boolean
    End Structure

    Structure CircleType

        Dim Diameter As Double
        Dim CenterPoint As Point3d
        Dim Extents As Extents3d

    End Structure

    Structure PolylineType

        Dim NumberOfVertices As Integer
        Dim Points As Point3dCollection
        Dim Bulges As DoubleCollection
        Dim Closed As Boolean

    End Structure

    Structure ReportingData

        Dim Layer As String
        Dim Area As Double
        Dim Type As String
        Dim CircleInfo As CircleType
        Dim PolylineInfo As PolylineType
        Dim Distance As Double
    End Structure

    Structure EntityInfo
        Dim TouchesTop As Boolean
        Dim TouchesBottom As Boolean
        Dim FeatInFeatOffset As Double
        Dim EntityType As String
        Dim Depth As Double
        Dim Entity As Entity
        Dim HoleType As String
        Dim Angle As Double
        Dim SolidExtents As Extents3d
    End Structure

    ''' <summary>
    ''' One step of an outline template. LINE steps are matched on Length and on Angle, the turn in
    ''' degrees from the previous segment. ARC steps are matched on Length (arc length) and Radius.
    ''' LastEntity marks the step that completes the template.
    ''' </summary>
    Structure FeatureEntity
        Dim Type As String
        Dim Angle As Double
        Dim Radius As Double
        Dim Length As Double
        Dim LastEntity As Boolean
    End Structure

    ''' <summary>
    ''' A named run of consecutive outline steps; WalkOutsideShape builds two of these in code and
    ''' tries them in order at each vertex.
    ''' </summary>
    Structure OutsideFeature
        Dim Name As String
        Dim EntityList As List(Of FeatureEntity)
    End Structure

    Structure LayerState
        Dim LayerName As String
        Dim LayerIsOff As Boolean
    End Structure

    Structure MaterialRow
        Dim Index As Integer
        Dim Name As String
        Dim Thickness As Double
        Dim MaterialID As ObjectId
        Dim PartQty As Integer
    End Structure

    ''' <summary>
    ''' Label is declared without a size, so it stays Nothing until it is assigned or dimensioned.
    ''' </summary>
    Structure PartRow
        Dim Index As Integer
        Dim Name As String
        Dim Description As String
        Dim Material As String
        Dim Quantity As Integer
        Dim HasBackSide As String
        Dim GroupName As String
        Dim Part As CabPart
        Dim StockName As String
        Dim GroupNumber As Integer
        Dim DupIndices As Collection
        Dim Label() As String
    End Structure

    Private Structure PocketScrew
        Dim Len As Double
        Dim Pt As Point3d
        Dim XD As Double
        Dim YD As Double
    End Structure

    ''' <summary>
    ''' Appends every name in lsAngledParts to angle.txt in a folder read from the registry,
    ''' creating the folder and the file first if they do not exist.
    ''' </summary>
    Private Sub Receive_AngledParts(ByVal lsAngledParts As List(Of String))

        ' The folder comes from a per-user registry value, and the default path given here is used
        ' when that value is absent.
        Dim strNetShareAngleFileLocation As String = CStr(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "AngledPartFileLocation", "\\fileserver.example\cadshare$\angle\"))
        If System.IO.Directory.Exists(strNetShareAngleFileLocation) = False Then

            Directory.CreateDirectory(strNetShareAngleFileLocation)

        End If

        ' TrimEnd stops a doubled backslash, so a folder stored as X\ and one stored as X both
        ' give X\angle.txt.
        Dim strAngleFile As String = strNetShareAngleFileLocation.TrimEnd("\"c) + "\angle.txt"
        If File.Exists(strAngleFile) = False Then

            ' File.Create returns an open stream; closing it at once frees the file so that
            ' AppendText can open it below.
            File.Create(strAngleFile).Close()

        End If

        Dim IsNotWrittenToFile As Boolean = True
        Dim NoOfTries As Integer = 0
        Dim MaxTries As Integer = 3

        ' At most three attempts are made, and the loop stops after the first attempt that gets
        ' through the Using block. If all three fail, the method returns without raising anything.
        Do While IsNotWrittenToFile And NoOfTries < MaxTries

            Try
                Using outputFile As StreamWriter = File.AppendText(strAngleFile)
                    For Each part As String In lsAngledParts

                        ' Names are stored upper-cased, whatever case the caller passed.
                        outputFile.WriteLine(part.ToUpper)

                    Next part
                End Using
                IsNotWrittenToFile = False
            Catch ex As System.Exception
                IsNotWrittenToFile = True
                ' The one-second pause lets another holder of the file release it; three failures
                ' cost about three seconds.
                Thread.Sleep(1000)
                NoOfTries = NoOfTries + 1
            End Try

        Loop

    End Sub

    ''' <summary>
    ''' Chooses, among the arc segments of the first feature outline, the one with the largest Y
    ''' span and restarts the outline at that chord's midpoint. Returns True only when such a
    ''' segment exists and the outline was replaced.
    ''' </summary>
    Private Function ChangeTrapStartPoint(ByRef Features As Collection, ByVal omat As Matrix3d) As Boolean
        'This extraordinary method was constructed to deal with "trapezoid" polyline shapes that
        'were being buldozed as "rectangles" cuz the standards that they are carriying are NOTROUNDED.SCP
        'because their default start point is not the centerpoint of the long side,
        'a few things tine need to be done to trapezoids which dont have a long side starting with a bulge
        ' 1.) when moving into rotate coordinates the inset points may change slightly because the arc moves additionaly
        ' 2.) when the points become aligned with the axes the start point migh need to change according to standards
        'This is very time consuming and confuzing, so instead, ill change the start point programatically here:

        Dim StartPt As Point3d
        ' b records whether any bulged segment was found; without one, Features is left untouched
        ' and False is returned.
        Dim b As Boolean = False
        Dim ent As Entity
        ent = Features.Item(1)
        ' Works on a clone moved by the inverse of omat so that the Y comparisons below use the
        ' part's own axes.
        Dim clonedpoly As Entity = ent.Clone()
        clonedpoly.TransformBy(omat.Inverse)
        ' Only lightweight Polyline entities are handled; any other type returns False.
        If clonedpoly.GetType.Name.ToUpper = "POLYLINE" Then
            Dim pLine As Polyline
            pLine = clonedpoly
            Dim TrapBo As Extents3d = pLine.Bounds.Value
            Dim ptcol As New Point3dCollection
            Dim BlgCol As New DoubleCollection
            pLine = clonedpoly
            For i = 0 To pLine.NumberOfVertices - 1
                Dim pt As Point3d = pLine.GetPoint3dAt(i)
                ptcol.Add(pt)
                BlgCol.Add(pLine.GetBulgeAt(i))
            Next
            Dim npts As New Point3dCollection
            Dim nbulges As New DoubleCollection
            Dim p1 As Point3d
            Dim p2 As Point3d
            ' d starts far below any absolute difference, so the first bulged segment always sets
            ' StartPt and later ones replace it only with a strictly larger Y span.
            Dim d As Double = -9999.99
            For i = 0 To ptcol.Count - 1
                p1 = ptcol.Item(i)
                ' The closing segment runs from the last vertex back to vertex 0.
                If i = ptcol.Count - 1 Then
                    p2 = ptcol.Item(0)
                Else
                    p2 = ptcol.Item(i + 1)
                End If
                ' Only arc segments qualify. Example: bulged segments spanning Y 0 to 3 and Y 10
                ' to 10.5 give spans 3 and 0.5, so StartPt becomes the first chord's midpoint, at
                ' Y 1.5.
                If BlgCol(i) <> 0.0 Then
                    If Math.Abs(p1.Y - p2.Y) > d Then
                        d = Math.Abs(p1.Y - p2.Y)
                        ' This is the chord midpoint with Z set to 0, so it lies off the arc;
                        ' GetClosestPointTo below snaps it onto the curve before the start is
                        ' moved.
                        StartPt = New Point3d(p1.X - (p1.X - p2.X) / 2, p1.Y - (p1.Y - p2.Y) / 2, 0)
                        b = True
                    End If
                End If
            Next
            If b = True Then
                ent = Features.Item(1)
                If Not IsNothing(ent) Then

                    ' The original entity is erased and disposed, and its slot is removed; the
                    ' clone itself becomes the replacement.
                    ent.Erase()
                    If Not ent.IsDisposed Then ent.Dispose()
                End If
                Features.Remove(1)
                StartPt = pLine.GetClosestPointTo(StartPt, False)
                NewStartPoint(pLine, StartPt)
                ' The clone was never in the database, so it is appended and registered with the
                ' transaction before omat moves it back to its world position.
                BTR.AppendEntity(pLine)
                Trans.AddNewlyCreatedDBObject(pLine, True)
                pLine.TransformBy(omat)
                ' It is added at the end, so the rebuilt outline is no longer item 1 if Features
                ' held other entries.
                Features.Add(pLine)

                Return True
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Searches the first feature outline for runs of consecutive segments that match hard-coded
    ''' templates and collapses each matched run into one straight segment. Returns True only when
    ''' at least one run matched and the outline was replaced.
    ''' </summary>
    Private Function WalkOutsideShape(ByRef Features As Collection, ByVal omat As Matrix3d) As Boolean

        ' Angle tolerance in degrees for LINE steps; lengths and radii use a fixed 0.01 instead.
        Dim dblArcTach As Double = 0.1

        Dim lstOutsideFeatures As New List(Of OutsideFeature)

        Dim curOutsideFeature As OutsideFeature
        Dim curFeatureEntity As FeatureEntity
        Dim lstEntities As List(Of FeatureEntity)
        Dim bMatch, bMatchAll, bChange, bFlip As Boolean

        Dim dblLen, dblAng, dblBulge As Double
        Dim iIndex As Integer

        Dim pt0, pt1, pt2, ptOrig0, ptOrig1, ptOrig2 As Point3d
        Dim ptCenter As Point3d
        Dim vcVec1, vcVec2, vcVecRes As Vector3d
        Dim dblArcAng, dblEntAng, dblChordLen As Double
        Dim bPerfectChange As Boolean = False

        Dim bPolyChanged As Boolean = False


        bMatch = False
        bMatchAll = False
        bChange = False
        bFlip = False
        bPerfectChange = False


        'S83TLEG.dwg
        'SHELF RADIUS STANDARD
        curOutsideFeature = New OutsideFeature
        curOutsideFeature.Name = "SB69T1"
        curOutsideFeature.EntityList = New List(Of FeatureEntity)

        'entity1
        curFeatureEntity = New FeatureEntity
        curFeatureEntity.Type = "ARC"
        curFeatureEntity.Length = 0.2598
        curFeatureEntity.Radius = 0.25
        curFeatureEntity.LastEntity = False
        ' FeatureEntity is a structure, so each Add stores a copy; fields not reassigned carry
        ' over to the next step, so Angle stays 0 for every arc in this template.
        curOutsideFeature.EntityList.Add(curFeatureEntity)

        'entity2
        curFeatureEntity.Type = "ARC"
        curFeatureEntity.Length = 0.9544
        curFeatureEntity.Radius = 2.99
        curFeatureEntity.LastEntity = False
        curOutsideFeature.EntityList.Add(curFeatureEntity)

        'entity3
        curFeatureEntity.Type = "ARC"
        curFeatureEntity.Length = 2.5426
        curFeatureEntity.Radius = 2.97
        curFeatureEntity.LastEntity = False
        curOutsideFeature.EntityList.Add(curFeatureEntity)

        'entity4
        curFeatureEntity.Type = "ARC"
        curFeatureEntity.Length = 0.9544
        curFeatureEntity.Radius = 2.99
        curFeatureEntity.LastEntity = False
        curOutsideFeature.EntityList.Add(curFeatureEntity)

        'entity5
        curFeatureEntity.Type = "ARC"
        curFeatureEntity.Length = 0.2598
        curFeatureEntity.Radius = 0.25
        curFeatureEntity.LastEntity = True
        curOutsideFeature.EntityList.Add(curFeatureEntity)

        lstOutsideFeatures.Add(curOutsideFeature)

        'S83TLEG.dwg
        'FACE BRACKET
        curOutsideFeature = New OutsideFeature
        curOutsideFeature.Name = "1BH9KR"
        curOutsideFeature.EntityList = New List(Of FeatureEntity)

        'entity1
        curFeatureEntity = New FeatureEntity
        curFeatureEntity.Type = "LINE"
        curFeatureEntity.Length = 4.302
        curFeatureEntity.Angle = 90
        curFeatureEntity.LastEntity = False
        curOutsideFeature.EntityList.Add(curFeatureEntity)

        'entity2
        curFeatureEntity.Type = "ARC"
        ' Angle 90 carries over from the line before, but ARC steps are matched without Angle.
        curFeatureEntity.Length = 0.2953
        curFeatureEntity.Radius = 0.188
        curFeatureEntity.LastEntity = False
        curOutsideFeature.EntityList.Add(curFeatureEntity)

        'entity3
        curFeatureEntity.Type = "LINE"
        ' Radius 0.188 carries over from the arc before, but LINE steps are matched without
        ' Radius.
        curFeatureEntity.Length = 12.604
        curFeatureEntity.Angle = 45
        curFeatureEntity.LastEntity = False
        curOutsideFeature.EntityList.Add(curFeatureEntity)

        'entity4
        curFeatureEntity.Type = "ARC"
        curFeatureEntity.Length = 0.2953
        curFeatureEntity.Radius = 0.188
        curFeatureEntity.LastEntity = False
        curOutsideFeature.EntityList.Add(curFeatureEntity)

        'entity5
        curFeatureEntity.Type = "LINE"
        curFeatureEntity.Length = 4.302
        curFeatureEntity.Angle = 45
        curFeatureEntity.LastEntity = True
        curOutsideFeature.EntityList.Add(curFeatureEntity)

        lstOutsideFeatures.Add(curOutsideFeature)

        Dim ent As Entity
        Dim pLine As Polyline
        Dim plinePoly As Polyline
        Dim clonedpoly As Entity

        Dim ptCollection As Point3dCollection
        Dim ptBulges As DoubleCollection

        Dim ptNewCollection As Point3dCollection
        Dim ptNewBulges As DoubleCollection

        Dim ptCur As Point3d
        Dim ptNext As Point3d
        Dim pointStart As Point3d
        Dim vecCurToNext As Vector3d
        Dim vecFromCur As Vector3d
        Dim vecFromNext As Vector3d
        Dim vecSegment As Vector3d
        Dim dblAngleBetween As Double
        Dim imax As Integer
        Dim dblRadius As Double
        Dim dblLength As Double
        Dim boUnEquelSize As Boolean = False
        Dim CentralPoint As Point3d
        Dim boChanged As Boolean = False

        ent = Features.Item(1)

        clonedpoly = ent.Clone()
        ' The clone is moved into local axes so that the bound checks below compare against the
        ' part's own X and Y extents.
        clonedpoly.TransformBy(omat.Inverse)

        If clonedpoly.GetType.Name.ToUpper = "POLYLINE" Then
            Dim TrapBounds As Extents3d
            pLine = clonedpoly

            TrapBounds = pLine.Bounds.Value

            ' The clone's start is moved to the midpoint of its longest segment before its
            ' vertices are read, so the walk begins there; TrapBounds is taken before this move.
            CentralPoint = SupportFunctions.GetMidPointofLongestSegment(pLine)
            NewStartPoint(pLine, CentralPoint)

            ptCollection = New Point3dCollection
            ptBulges = New DoubleCollection

            'retrieve points
            pLine = clonedpoly
            For i = 0 To pLine.NumberOfVertices - 1
                ptCollection.Add(pLine.GetPoint3dAt(i))
                ptBulges.Add(pLine.GetBulgeAt(i))
            Next

            'create a new point collection for the walked shapes
            ptNewCollection = New Point3dCollection
            ptNewBulges = New DoubleCollection

            'walk the shape
            For i = 0 To ptCollection.Count - 1
                ptCur = ptCollection.Item(i)
                If i = ptCollection.Count - 1 Then
                    ptNext = ptCollection.Item(0)
                Else
                    ptNext = ptCollection.Item(i + 1)
                End If

                ' A vertex on the max X or max Y bound whose next vertex lies on the max X or min
                ' Y bound is copied unchanged and never tried against the templates. Its segment
                ' direction becomes the reference for the next turn angle.
                If (Math.Abs(ptCur.X - TrapBounds.MaxPoint.X) < 0.01 Or Math.Abs(ptCur.Y - TrapBounds.MaxPoint.Y) < 0.01) And (Math.Abs(ptNext.X - TrapBounds.MaxPoint.X) < 0.01 Or Math.Abs(ptNext.Y - TrapBounds.MinPoint.Y) < 0.01) Then
                    'beginning vector is the same as MaxPoint of the shape
                    vecCurToNext = ptCur.GetVectorTo(ptNext)
                    ptNewCollection.Add(ptCollection.Item(i))
                    ptNewBulges.Add(ptBulges.Item(i))
                ElseIf i = 0 Then
                    'beginnning vector is the shape multiline start point
                    vecCurToNext = ptCur.GetVectorTo(ptNext)
                    ' Vertex 0 only seeds the reference direction; no template match starts at it.
                    ptNewCollection.Add(ptCollection.Item(i))
                    ptNewBulges.Add(ptBulges.Item(i))
                Else
                    vecFromCur = ptCur.GetVectorTo(ptNext)
                    ' Turn angle in degrees between the previous segment and this one. GetAngleTo
                    ' is unsigned (0 to 180), so left and right turns of the same size look alike.
                    dblAngleBetween = vecCurToNext.GetAngleTo(vecFromCur) * (180 / Math.PI)

                    dblChordLen = ptCur.DistanceTo(ptNext)
                    dblBulge = ptBulges.Item(i)
                    If dblBulge <> 0 Then
                        ' Bulge to radius and arc length: r = c(1+b²)/(4|b|), length = |r·4·atan
                        ' b|. Example: chord 2 with bulge 1 gives r = 1 and length π ≈ 3.1416,
                        ' which ARC steps are compared with; straight segments keep the chord as
                        ' length and radius 0.
                        dblRadius = ((dblChordLen * (1 + dblBulge * dblBulge)) / 4) / Math.Abs(dblBulge)
                        dblChordLen = Math.Abs(dblRadius * (4 * Math.Atan(dblBulge)))
                    Else
                        dblRadius = 0
                    End If

                    ' These values are saved so that a failed template can restore the starting
                    ' segment before the next template is tried.
                    ptOrig0 = ptCur
                    ptOrig1 = ptNext
                    dblLen = dblChordLen
                    dblAng = dblAngleBetween
                    Dim dblOrigRadius As Double = dblRadius

                    'entities processing
                    For Each ofOutsideFeature As OutsideFeature In lstOutsideFeatures
                        ' boChanged starts True for each template and is cleared by the first step
                        ' that fails.
                        boChanged = True
                        iIndex = i
                        vecFromNext = vecCurToNext
                        lstEntities = ofOutsideFeature.EntityList
                        For Each entBoundary As FeatureEntity In lstEntities
                            bMatch = False
                            If entBoundary.Type = "LINE" Then
                                ' A LINE step needs a straight segment (radius 0), a length within
                                ' 0.01 and a turn angle within dblArcTach degrees.
                                If dblRadius = 0 And (Math.Abs(entBoundary.Length - dblChordLen) < 0.01) And (Math.Abs(entBoundary.Angle - dblAngleBetween) < dblArcTach) Then
                                    bMatch = True
                                End If
                            ElseIf entBoundary.Type = "ARC" Then
                                If (Math.Abs(entBoundary.Radius - dblRadius) < 0.01) And (Math.Abs(entBoundary.Length - dblChordLen) < 0.01) Then
                                    bMatch = True
                                End If
                            End If
                            If bMatch Then
                                ' After a matched step that is not the last, the next vertex pair
                                ' is loaded, and its turn angle, length and radius become what the
                                ' next step is checked against. Mod keeps indices inside the
                                ' vertex list when the run passes vertex 0.
                                If (Not entBoundary.LastEntity) Then
                                    iIndex = iIndex + 1
                                    If iIndex = ptCollection.Count Then
                                        ptCur = ptCollection.Item(0)
                                    Else
                                        ptCur = ptCollection.Item(iIndex Mod ptCollection.Count)
                                    End If

                                    If iIndex + 1 = ptCollection.Count Then
                                        ptNext = ptCollection.Item(0)
                                    Else
                                        ptNext = ptCollection.Item((iIndex + 1) Mod ptCollection.Count)
                                    End If
                                    vecSegment = ptCur.GetVectorTo(ptNext)

                                    dblAngleBetween = vecFromNext.GetAngleTo(vecSegment) * (180 / Math.PI)
                                    dblChordLen = Math.Abs(ptCur.DistanceTo(ptNext))
                                    dblBulge = ptBulges.Item(iIndex Mod ptCollection.Count)
                                    If dblBulge <> 0 Then
                                        dblRadius = ((dblChordLen * (1 + dblBulge * dblBulge)) / 4) / Math.Abs(dblBulge)
                                        dblChordLen = Math.Abs(dblRadius * (4 * Math.Atan(dblBulge)))
                                    Else
                                        dblRadius = 0
                                    End If

                                    vecFromNext = vecSegment
                                End If
                            Else
                                ' The first failing step ends this template, and the values from
                                ' the starting segment are restored.
                                boChanged = False
                                ptCur = ptOrig0
                                ptNext = ptOrig1
                                dblChordLen = dblLen
                                dblRadius = dblOrigRadius
                                dblAngleBetween = dblAng
                                GoTo NextEntity
                            End If

                        Next
NextEntity:

                        ' The whole template matched. Vertex i is kept with bulge 0, and setting
                        ' the loop counter to iIndex skips vertices i+1 through iIndex, so the run
                        ' becomes one straight segment. Example: a five-step match from vertex 4
                        ' gives iIndex 8, so vertex 9 follows vertex 4.
                        If boChanged Then
                            ptNewCollection.Add(ptCollection.Item(i))
                            ptNewBulges.Add(0)
                            i = iIndex
                            vecCurToNext = ptCur.GetVectorTo(ptNext)

                            bPerfectChange = True

                            ' Once one template has matched, later templates are not tried at this
                            ' vertex.
                            GoTo FinishEntity
                        End If
                    Next

FinishEntity:

                    ' No template matched here, so the vertex is kept with its own bulge.
                    If boChanged = False Then
                        'in here rebuild a collection of points
                        vecCurToNext = ptCur.GetVectorTo(ptNext)
                        ptNewCollection.Add(ptCollection.Item(i))
                        ptNewBulges.Add(ptBulges.Item(i))
                    End If

                End If
            Next

            ' Nothing is rebuilt unless some template matched; otherwise Features stays as it was.
            If bPerfectChange = True Then


                ent = Features.Item(1)
                If Not IsNothing(ent) Then

                    ent.Erase()
                    If Not ent.IsDisposed Then ent.Dispose()
                End If
                Features.Remove(1)

                ' The new outline is built from 2D points in the clone's local axes, is closed,
                ' and takes the clone's layer, elevation and thickness, with zero widths.
                Dim oPolyline As New Polyline

                For i = 0 To ptNewCollection.Count - 1
                    oPolyline.AddVertexAt(i, New Autodesk.AutoCAD.Geometry.Point2d(ptNewCollection.Item(i).X, ptNewCollection.Item(i).Y), ptNewBulges.Item(i), 0, 0)
                Next i

                oPolyline.Layer = pLine.Layer
                oPolyline.Elevation = pLine.Elevation
                oPolyline.Thickness = pLine.Thickness
                oPolyline.Closed = True

                BTR.AppendEntity(oPolyline)
                Trans.AddNewlyCreatedDBObject(oPolyline, True)
                ' omat moves the outline back after it is added, so it lands where the original
                ' was; it joins Features at the end.
                oPolyline.TransformBy(omat)
                Features.Add(oPolyline)


                Return True
            End If

        End If

        Return False
    End Function

End Class
