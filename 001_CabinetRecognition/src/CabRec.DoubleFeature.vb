' Recognizes a stepped cut volume whose horizontal levels number exactly four, counting a conical
' wall as a level, and turns it into drawing entities that mark machining features.
' CreateDoubleFeature first gathers the horizontal faces of the solid, sorted from highest to
' lowest Z. It then slices a copy of the solid at the two middle levels and adds the pieces to BTR
' inside Trans so each can be read back by ObjectId. Each piece's outline is converted by
' ConvertLoopToEntity into a circle or polyline and measured for depth and top or bottom contact.
' The outline is then given a negative thickness, put on a layer whose name encodes feature type,
' diameter and depth, transformed by mat and added to Features. The temporary pieces are erased at
' the end, and the ByRef completed flag reports whether at least two features were placed.
Imports System.CodeDom
Imports System.Data.SqlClient
Imports System.Data.Sql
Imports System.DirectoryServices.ActiveDirectory
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.TextBox
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports System.Runtime.InteropServices
Imports System.IO.Ports
Imports Autodesk.AutoCAD.EditorInput
Imports System.Math
Imports Autodesk.AutoCAD.Geometry
Imports System.Private.Uri
Imports rcNetLock.rcNetLock
Imports rcSecMonLib.rcSecMonLib
Imports scnetlockSCIM.scnetlockSCIM
Imports scSecMonLibSCIM.scSecMonLibSCIM
Imports System.ServiceProcess
Imports System.Security.Cryptography.X509Certificates
Imports System.Timers
Imports drareDex
Imports scWCFCommonIntf
Imports mvXML.mvXML
Imports rcWCFCommonIntf
Imports System.Security.Cryptography
Imports System.Drawing.Text
Imports System.Drawing
Imports System.Net.Mail
Imports Autodesk.AutoCAD.ApplicationServices


Imports scWCFSimulator_netTCPBinding.wcfSimulator_netTCPBinding
Imports System.ServiceModel

Partial Public Class CabRec

    ''' <summary>
    ''' Works on shared members Decs, Measurement, MaxDrillDiameter, BTR, Trans and LT, and must run
    ''' while Trans is open because it appends entities and layers through it. solt itself is never
    ''' sliced: all cuts go to a clone. topZ and botZ give the feature's own Z span and maxPt and
    ''' minPt the part's span. solextents supplies the Z values against which every loop is tested
    ''' for lying on the top or bottom. completed is set False on each early exit: a level count
    ''' other than four, a failed slice, or a piece with near-zero volume.
    ''' </summary>
    Private Sub CreateDoubleFeature(ByRef Features As Collection,
                               ByRef solt As Autodesk.AutoCAD.DatabaseServices.Solid3d,
                                    ByVal OnSide As Boolean, ByVal topZ As Double, ByVal botZ As Double, ByVal maxPt As Autodesk.AutoCAD.Geometry.Point3d, ByVal minPt As Autodesk.AutoCAD.Geometry.Point3d,
                               ByVal solextents As Autodesk.AutoCAD.DatabaseServices.Extents3d, ByVal length As Double,
                               ByVal width As Double, ByVal mat As Autodesk.AutoCAD.Geometry.Matrix3d, ByRef completed As Boolean, ByVal FeatInFeat As Boolean, ByVal FeatureInFeatureInfo As FeatureInfo)
        ' Set only for a feature that is not on a side and spans the part's full height; later it
        ' switches layer names to CutOut and Hole_..._Thru.
        Dim FirstFeature As Boolean = False
        Dim featureList As New Collection
        Dim dblArea As Double
        Dim area As Double
        Dim edgeMid As Point3d
        Dim depth As Double
        Dim topface As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim topmidpt As Point3d
        Dim decPos As Integer
        Dim i As Integer
        Dim CutOutSolid As Autodesk.AutoCAD.DatabaseServices.Solid3d
        Dim LastSolid As Autodesk.AutoCAD.DatabaseServices.Solid3d
        Dim plane As Autodesk.AutoCAD.Geometry.Plane
        Dim WasSliced As Boolean = False
        Dim solids As New List(Of Autodesk.AutoCAD.DatabaseServices.ObjectId)
        Dim onTop As Boolean = False
        Dim onBottom As Boolean = False
        Dim entitiesinfolist As New Collection
        ' 99999.99 is a sentinel meaning no flat cap seen yet; the first cap's Z fills depth1 and
        ' every later cap overwrites depth2.
        Dim depth1 As Double = 99999.99
        Dim depth2 As Double = 99999.99
        ' countFixture counts pieces whose outline became a circle and countPoly those that became
        ' a polyline; the first is compared with solids.Count and with 3 to choose the naming
        ' branch.
        Dim countFixture As Integer = 0
        Dim countPoly As Integer = 0
        Dim countCSink As Integer = 0
        Dim NewLayer As String
        Dim dec As Double
        ' dec becomes 0.1 raised to Decs - 1, so Decs = 3 gives 1 * 0.1 * 0.1 = 0.01; Decs of 1 or
        ' less leaves dec at 1. It is the tolerance for flatness, minimum face area and normal Z
        ' below.
        dec = 1
        For i = 1 To Decs - 1
            dec = dec * 0.1
        Next
        ' Reads the drawing's MEASUREMENT system variable into the shared Measurement member
        ' before any layer names are formatted.
        Measurement = Autodesk.AutoCAD.ApplicationServices.Core.Application.GetSystemVariable("MEASUREMENT")
        Select Case Measurement
            Case MeasureSetting.Imperial 'inches
            Case MeasureSetting.Metric 'mm
        End Select

        area = Abs(topZ - botZ)

        ' Example: topZ 0.75, botZ 0, maxPt.Z 0.75, minPt.Z 0 gives |0.75 - 0.75| = 0 < 0.01, so
        ' FirstFeature is True; a feature from 0.75 down to 0.25 leaves it False.
        If OnSide = True Then
        Else
            If Abs(Abs(topZ - botZ) - Abs(maxPt.Z - minPt.Z)) < 0.01 Then
                FirstFeature = True

            Else
                If Abs(topZ - maxPt.Z) < 0.01 And Abs(botZ - minPt.Z) > 0.01 Then

                End If
            End If
        End If
        Dim bndbox As Autodesk.AutoCAD.Geometry.BoundBlock3d = Nothing
        Dim faceslist As New Collection
        Dim index As Integer = 0
        Dim areaface As Integer
        Dim poly As Autodesk.AutoCAD.DatabaseServices.Polyline = Nothing
        Dim circle As Autodesk.AutoCAD.DatabaseServices.Circle

        ' index counts every face in enumeration order, including faces that are skipped or throw,
        ' so FaceInx later addresses the same face in bRep1, which is built from the same solid.
        Dim bRep As New Brep(solt)

        Using bRep
            For Each face As Autodesk.AutoCAD.BoundaryRepresentation.Face In bRep.Faces
                Using face
                    Try


                        bndbox = face.BoundBlock
                        ' A face whose bounding box spans less than dec in Z is treated as a
                        ' horizontal flat face; those with area under dec, or whose box is a point
                        ' in all three axes, are dropped.
                        If Abs(bndbox.GetMaximumPoint.Z - bndbox.GetMinimumPoint.Z) < dec Then
                            If face.GetArea(0.001, 0.001) < dec Or ((Abs(bndbox.GetMaximumPoint.X - bndbox.GetMinimumPoint.X) < dec) And (Abs(bndbox.GetMaximumPoint.Y - bndbox.GetMinimumPoint.Y) < dec) And (Abs(bndbox.GetMaximumPoint.Z - bndbox.GetMinimumPoint.Z) < dec)) Then
                            Else
                                ' The box maximum Z serves as the face's level; for a flat face
                                ' the minimum differs from it by less than dec.
                                Dim FaceZ As Double = bndbox.GetMaximumPoint.Z
                                Dim faceinf As New FaceInxZ
                                faceinf.FaceInx = index
                                faceinf.FaceZ = FaceZ

                                ' Only the first exterior loop's extents are stored; interior
                                ' loops of the face are not looked at.
                                For Each loop1 As BoundaryLoop In face.Loops
                                    If loop1.LoopType = Autodesk.AutoCAD.BoundaryRepresentation.LoopType.LoopExterior Then
                                        Dim loopMinPt As Autodesk.AutoCAD.Geometry.Point3d
                                        Dim loopMaxPt As Autodesk.AutoCAD.Geometry.Point3d
                                        GetMinMaxOfLoop(loop1, loopMinPt, loopMaxPt)
                                        faceinf.minpt = loopMinPt
                                        faceinf.maxpt = loopMaxPt
                                        Exit For
                                    End If
                                Next


                                Dim phySurface As Surface = face.Surface
                                Dim normal As Autodesk.AutoCAD.Geometry.Vector3d
                                Using phySurface
                                    Dim m_facepointonsurface As Autodesk.AutoCAD.Geometry.PointOnSurface
                                    ' The normal is sampled at the middle of the surface's u,v
                                    ' parameter envelope; for example u from 0 to 10 and v from 2
                                    ' to 6 give the point (5, 4). For a plane any valid parameter
                                    ' gives the same normal.
                                    Dim params() As Autodesk.AutoCAD.Geometry.Interval = phySurface.GetEnvelope()
                                    Dim midfaceu As Double = params(0).LowerBound + params(0).Length / 2
                                    Dim midfacev As Double = params(1).LowerBound + params(1).Length / 2
                                    Dim uvpt2d1 As Autodesk.AutoCAD.Geometry.Point2d = New Autodesk.AutoCAD.Geometry.Point2d(midfaceu, midfacev)
                                    m_facepointonsurface = New Autodesk.AutoCAD.Geometry.PointOnSurface(phySurface, uvpt2d1)
                                    Using m_facepointonsurface
                                        normal = m_facepointonsurface.GetNormal(uvpt2d1)

                                    End Using
                                End Using
                                ' Flipping when the face is not oriented to its surface makes the
                                ' stored normal follow the face's orientation; the slicing planes
                                ' later take their direction from it.
                                If face.IsOrientToSurface = False Then normal = normal.Negate
                                faceinf.FaceNormal = normal
                                ' Cloned because bndbox is reassigned for each face.
                                faceinf.BndBox = bndbox.Clone
                                ' Keeps faceslist sorted by descending FaceZ. Example: list [0.75,
                                ' 0.25] and a new face at 0.5: i = 1 fails (0.5 > 0.75 is false),
                                ' i = 2 succeeds, so it is inserted before item 2 giving [0.75,
                                ' 0.5, 0.25]. Equal Z goes after existing entries, and the lowest
                                ' value is appended at the end.
                                If faceslist.Count = 0 Then
                                    faceslist.Add(faceinf)
                                Else
                                    Dim added As Boolean = False
                                    For i = 1 To faceslist.Count
                                        Dim entry As Object = faceslist(i)
                                        Dim faceinf1 As FaceInxZ
                                        If entry Is Nothing Then faceinf1 = New FaceInxZ Else faceinf1 = entry
                                        Dim face1Z As Double = faceinf1.FaceZ
                                        If FaceZ > face1Z Then
                                            faceslist.Add(faceinf, Before:=i)
                                            added = True
                                            Exit For
                                        End If
                                    Next
                                    If added = False Then
                                        faceslist.Add(faceinf)
                                    End If
                                End If

                            End If
                        Else
                            ' Non-flat faces count as a level only when they are conical with
                            ' exactly two loops, both classified; cylinders and other surfaces add
                            ' nothing here.
                            bndbox = face.BoundBlock
                            Dim maxZ As Double = bndbox.GetMaximumPoint.Z
                            Dim minz As Double = bndbox.GetMinimumPoint.Z

                            Dim zface As ExternalBoundedSurface

                            zface = face.Surface.Clone()
                            Using zface


                                If zface.IsCone = True And face.Loops.Count = 2 Then
                                    Dim loop1 As BoundaryLoop

                                    If face.Loops(0).LoopType <> LoopType.LoopUnclassified And face.Loops(1).LoopType <> LoopType.LoopUnclassified Then


                                        areaface = areaface + 1
                                        Dim faceinfo As New FaceInxZ
                                        faceinfo.FaceZ = maxZ
                                        faceinfo.FaceInx = index
                                        faceinfo.BndBox = bndbox.Clone

                                        loop1 = face.Loops(0)
                                        Dim pt1 As Autodesk.AutoCAD.Geometry.Point3d = loop1.BoundBlock.GetMinimumPoint
                                        Dim pt2 As Autodesk.AutoCAD.Geometry.Point3d = loop1.BoundBlock.GetMaximumPoint

                                        ' Decides which rim of the cone lies on the solid's top or
                                        ' bottom: loop 0 if it is flat, otherwise loop 1. onTop
                                        ' and onBottom are not reset per face, so a cone whose
                                        ' rims match neither extent keeps the values from an
                                        ' earlier cone face.
                                        If Abs(pt1.Z - pt2.Z) < 0.01 Then
                                            If Abs(solextents.MaxPoint.Z - pt2.Z) < 0.01 Then
                                                onTop = True
                                                onBottom = False
                                            ElseIf Abs(solextents.MinPoint.Z - pt1.Z) < 0.01 Then
                                                onBottom = True
                                                onTop = False

                                            End If
                                        Else
                                            loop1 = face.Loops(1)
                                            pt1 = loop1.BoundBlock.GetMinimumPoint
                                            pt2 = loop1.BoundBlock.GetMaximumPoint
                                            If Abs(solextents.MaxPoint.Z - pt2.Z) < 0.01 Then
                                                onTop = True
                                                onBottom = False
                                            ElseIf Abs(solextents.MinPoint.Z - pt1.Z) < 0.01 Then
                                                onBottom = True
                                                onTop = False

                                            End If
                                        End If
                                        ' A cone that opens onto the top is recorded at its lower
                                        ' Z with a downward normal, and one that opens onto the
                                        ' bottom at its upper Z with an upward normal. If neither
                                        ' flag is set, FaceZ stays maxZ and no normal is assigned.
                                        If onTop = True Then
                                            If faceslist.Contains(FormatNumber(Math.Round(minZ, 4), 2, , , TriState.False)) = False Then
                                                faceinfo.FaceZ = minZ
                                                Dim normal As New Autodesk.AutoCAD.Geometry.Vector3d(0, 0, -1)
                                                faceinfo.FaceNormal = normal
                                            End If
                                        ElseIf onBottom = True Then
                                            If faceslist.Contains(FormatNumber(Math.Round(maxZ, 4), 2, , , TriState.False)) = False Then
                                                faceinfo.FaceZ = maxZ
                                                Dim normal As New Autodesk.AutoCAD.Geometry.Vector3d(0, 0, 1)
                                                faceinfo.FaceNormal = normal
                                            End If
                                        End If
                                        ' Same descending insertion, but the position is chosen by
                                        ' maxZ rather than by faceinfo.FaceZ. Example: a
                                        ' top-opening cone from Z 0.75 down to 0.6 sorts as 0.75
                                        ' while carrying FaceZ 0.6.
                                        If faceslist.Count = 0 Then
                                            faceslist.Add(faceinfo)
                                        Else
                                            Dim added As Boolean = False
                                            For i = 1 To faceslist.Count
                                                Dim entry As Object = faceslist(i)
                                                Dim faceinf1 As FaceInxZ
                                                If entry Is Nothing Then faceinf1 = New FaceInxZ Else faceinf1 = entry

                                                Dim face1Z As Double = faceinf1.FaceZ
                                                If maxZ > face1Z Then
                                                    faceslist.Add(faceinfo, Before:=i)
                                                    added = True
                                                    Exit For
                                                End If
                                            Next
                                            If added = False Then
                                                faceslist.Add(faceinfo)
                                            End If
                                        End If
                                    End If




                                End If
                            End Using
                        End If

                    Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                    End Try
                End Using
                ' Reached also after a Brep exception on the face, which is swallowed, so
                ' numbering stays aligned with bRep.Faces.
                index = index + 1
            Next
        End Using

        ' Exactly four levels are required. Example: sorted Zs [0.75, 0.5, 0.25, 0] lose the outer
        ' two, leaving 0.5 as the first cut level and 0.25 as the second.
        If faceslist.Count <> 4 Then

            completed = False
            Exit Sub
        Else

            ' The clone receives every cut, while bRep1 is built on solt so the stored FaceInx
            ' values still index the right faces.
            Dim solid1 As Autodesk.AutoCAD.DatabaseServices.Solid3d = solt.Clone
            Dim bRep1 As New Brep(solt)

            faceslist.Remove(faceslist.Count)
            faceslist.Remove(1)

            Using face As Autodesk.AutoCAD.BoundaryRepresentation.Face = bRep1.Faces(faceslist(1).FaceInx)
                Dim pointOutside As Autodesk.AutoCAD.Geometry.Point3d
                Dim faceNormal As Autodesk.AutoCAD.Geometry.Vector3d = faceslist(1).FaceNormal
                ' The plane passes through the X,Y of the first vertex of the face's first loop,
                ' but at FaceZ rather than the vertex's Z. For a cone entry that means the level
                ' recorded above, and the plane normal is the stored FaceNormal.
                pointOutside = New Autodesk.AutoCAD.Geometry.Point3d(face.Loops(0).Vertices(0).Point.X, face.Loops(0).Vertices(0).Point.Y, faceslist(1).FaceZ)
                plane = New Autodesk.AutoCAD.Geometry.Plane(pointOutside, faceNormal)
                WasSliced = True
                Try
                    ' With True, solid1 keeps one side of the plane and the other side comes back
                    ' as the new solid CutOutSolid. Any exception sets WasSliced False, which
                    ' skips the second cut.
                    CutOutSolid = solid1.Slice(plane, True)
                    WasSliced = True
                Catch ex As System.Exception
                    WasSliced = False
                    Exit Try
                End Try
            End Using
            If WasSliced = True Then

                ' The second cut, at the lower remaining level, is applied to what is left of
                ' solid1. Success leaves three pieces: CutOutSolid, LastSolid and the remainder in
                ' solid1.
                Using face1 As Autodesk.AutoCAD.BoundaryRepresentation.Face = bRep1.Faces(faceslist(2).FaceInx)
                    Dim faceNormal As Autodesk.AutoCAD.Geometry.Vector3d = faceslist(2).FaceNormal
                    Dim pointOutside As Autodesk.AutoCAD.Geometry.Point3d
                    pointOutside = New Autodesk.AutoCAD.Geometry.Point3d(face1.Loops(0).Vertices(0).Point.X, face1.Loops(0).Vertices(0).Point.Y, faceslist(2).FaceZ)
                    plane = New Autodesk.AutoCAD.Geometry.Plane(pointOutside, faceNormal)
                    Try
                        LastSolid = solid1.Slice(plane, True)
                        WasSliced = True
                    Catch ex As System.Exception
                        WasSliced = False
                        Exit Try
                    End Try

                End Using
            End If

            ' Disposed only after both FaceInx lookups are done.
            bRep1.Dispose()
            If WasSliced = True Then
                Dim bol As Boolean = True

                Try
                    ' Every piece must have a volume of at least 0.000001. If any falls short, all
                    ' three are disposed and the routine exits with completed False before
                    ' anything reaches the database.
                    If solid1.MassProperties.Volume < 0.000001 Then bol = False

                    If bol = True AndAlso CutOutSolid.MassProperties.Volume < 0.000001 Then
                        bol = False
                    End If
                    If bol = True AndAlso LastSolid.MassProperties.Volume < 0.000001 Then
                        bol = False
                    End If
                    If bol = False Then
                        solid1.Dispose()
                        CutOutSolid.Dispose()
                        LastSolid.Dispose()
                        completed = False
                        Exit Sub
                    End If

                    ' Appending to BTR and registering with Trans gives each piece an ObjectId;
                    ' the pieces are reopened by those ids in the next loop and erased at the end.
                    BTR.AppendEntity(CutOutSolid)
                    Trans.AddNewlyCreatedDBObject(CutOutSolid, True)
                    solids.Add(CutOutSolid.ObjectId)

                    BTR.AppendEntity(LastSolid)
                    Trans.AddNewlyCreatedDBObject(LastSolid, True)
                    solids.Add(LastSolid.ObjectId)
                    bRep = New Brep(solid1)
                    Dim numCompRep As Integer = bRep.Complexes.Count ' Get the number of complexes in the brep
                    bRep.Dispose()
                    If numCompRep > 1 Then ' numCompRep >1 that means there are cut solids.
                        ' solid1 is appended in both branches. When it has several complexes, each
                        ' separated body with usable volume is appended as well and becomes its
                        ' own entry in solids.
                        BTR.AppendEntity(solid1)
                        Trans.AddNewlyCreatedDBObject(solid1, True)
                        solids.Add(solid1.ObjectId)

                        Dim separateSolids() As Autodesk.AutoCAD.DatabaseServices.Solid3d = solid1.SeparateBody ' Now the separate solids method serves the purpose of separating solids into individual
                        ' solids so that you dont need to loop through every face each time
                        For sepIndex As Integer = 0 To UBound(separateSolids)
                            Dim sldg As Autodesk.AutoCAD.DatabaseServices.Solid3d = separateSolids(sepIndex)

                            Dim bol1 As Boolean = True

                            Try
                                If sldg.MassProperties.Volume < 0.000001 Then
                                    bol1 = False

                                End If
                            Catch ex As System.Exception
                                bol1 = False

                            End Try
                            If bol1 = True Then
                                BTR.AppendEntity(sldg)
                                Trans.AddNewlyCreatedDBObject(sldg, True)
                                solids.Add(sldg.ObjectId)
                            Else
                                ' A separated body that fails the volume test, or throws while
                                ' measuring it, is disposed and never enters solids.
                                sldg.Dispose()
                            End If
                        Next
                    Else
                        BTR.AppendEntity(solid1)
                        Trans.AddNewlyCreatedDBObject(solid1, True)
                        solids.Add(solid1.ObjectId)
                    End If
                Catch ex As System.Exception
                    ' An exception after some pieces were appended leaves their ids in solids, and
                    ' processing goes on with them.
                    bol = False
                End Try

            Else
                ' Reached when either slice threw; solid1 and, if it exists, CutOutSolid are
                ' disposed and the routine exits with completed False.
                solid1.Dispose()
                If CutOutSolid IsNot Nothing Then CutOutSolid.Dispose()
                completed = False
                Exit Sub
            End If

            ' Second pass: one outline per piece. onTop, onBottom, HoleType and the three depth
            ' values are reset for each piece so results do not leak between pieces.
            For Each sol As Autodesk.AutoCAD.DatabaseServices.ObjectId In solids
                solid1 = Trans.GetObject(sol, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite)
                bRep = New Brep(solid1)
                Dim entityOutside As Autodesk.AutoCAD.DatabaseServices.Entity = Nothing
                onTop = False
                onBottom = False
                Dim HoleType As String = ""
                Dim depth3 As Double
                depth1 = 99999.99
                depth2 = 99999.99
                depth3 = 0
                Using bRep
                    ' A piece with exactly three faces, such as two flat caps and one wall, gets
                    ' the fuller analysis that also reads the wall's type and cone angle. Other
                    ' pieces use the simpler loop further down.
                    If bRep.Faces.Count = 3 Then
                        For Each face As Autodesk.AutoCAD.BoundaryRepresentation.Face In bRep.Faces
                            ' A single-loop face is a cap only if its loop is flat within 0.01 in
                            ' Z; it then sets top or bottom contact and supplies a depth value.
                            If face.Loops.Count = 1 Then
                                Dim loop1 = face.Loops(0)
                                Dim pt1 = loop1.BoundBlock.GetMinimumPoint
                                Dim pt2 = loop1.BoundBlock.GetMaximumPoint

                                If Abs(pt1.Z - pt2.Z) < 0.01 Then
                                    If Abs(solextents.MaxPoint.Z - pt2.Z) < 0.01 Then
                                        onTop = True
                                        onBottom = False
                                    ElseIf Abs(solextents.MinPoint.Z - pt1.Z) < 0.01 Then
                                        onBottom = True
                                        onTop = False

                                    End If
                                    ' Example: caps at Z 0.5 and 0.25 give depth1 = 0.5 and depth2
                                    ' = 0.25, so Depth later is |0.5 - 0.25| = 0.25. Because
                                    ' absolute values are taken, caps at -0.25 and -0.5 also give
                                    ' 0.25.
                                    If depth1 = 99999.99 Then
                                        depth1 = pt2.Z
                                    Else
                                        depth2 = pt2.Z

                                    End If
                                    ' depth3 = 0 means no cone wall has set an angle yet; once one
                                    ' has, later caps no longer replace entityOutside.
                                    If depth3 = 0 Then
                                        Dim edgelist As New Collection
                                        Try

                                            ' Each edge's curve is cloned into edgelist and
                                            ' degenerate curves are left out. A Brep exception
                                            ' ends collection with whatever edges were already
                                            ' gathered.
                                            For Each edge1 As Autodesk.AutoCAD.BoundaryRepresentation.Edge In loop1.Edges

                                                Using edge1
                                                    Using line As Autodesk.AutoCAD.Geometry.Curve3d = edge1.Curve
                                                        If Not IsNothing(line) Then
                                                            If Not line.IsDegenerate(line) Then edgelist.Add(line.Clone())
                                                        End If
                                                    End Using
                                                End Using

                                            Next
                                        Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception

                                        End Try


                                        ' The plane normal is -Z when the cap lies on the bottom
                                        ' and +Z otherwise; it goes to ConvertLoopToEntity with
                                        ' the edges.
                                        If onBottom Then
                                            plane = New Autodesk.AutoCAD.Geometry.Plane(New Autodesk.AutoCAD.Geometry.Point3d(0, 0, 0), New Autodesk.AutoCAD.Geometry.Vector3d(0, 0, -1))

                                        Else
                                            plane = New Autodesk.AutoCAD.Geometry.Plane(New Autodesk.AutoCAD.Geometry.Point3d(0, 0, 0), New Autodesk.AutoCAD.Geometry.Vector3d(0, 0, 1))
                                        End If

                                        entityOutside = ConvertLoopToEntity(edgelist, plane, False)

                                    End If
                                End If

                            ElseIf face.Loops.Count = 2 Then

                                ' A two-loop face is a wall. Loop 0 is tested against the extents
                                ' first and loop 1 only if loop 0 touches neither, so loop1 ends
                                ' up as the rim whose edges form the outline.
                                Dim loop1 = face.Loops(0)
                                Dim pt1 = loop1.BoundBlock.GetMinimumPoint
                                Dim pt2 = loop1.BoundBlock.GetMaximumPoint

                                If Abs(solextents.MaxPoint.Z - pt2.Z) < 0.01 Then
                                    onTop = True
                                    onBottom = False
                                ElseIf Abs(solextents.MinPoint.Z - pt1.Z) < 0.01 Then
                                    onBottom = True
                                    onTop = False

                                End If
                                If onTop = False And onBottom = False Then
                                    loop1 = face.Loops(1)

                                    pt1 = loop1.BoundBlock.GetMinimumPoint
                                    pt2 = loop1.BoundBlock.GetMaximumPoint
                                    If Abs(solextents.MaxPoint.Z - pt2.Z) < 0.01 Then
                                        onTop = True
                                        onBottom = False
                                    ElseIf Abs(solextents.MinPoint.Z - pt1.Z) < 0.01 Then
                                        onBottom = True
                                        onTop = False

                                    End If
                                End If

                                Dim edgelist As New Collection
                                Try

                                    For Each edge1 As Autodesk.AutoCAD.BoundaryRepresentation.Edge In loop1.Edges

                                        Using edge1
                                            Using line As Autodesk.AutoCAD.Geometry.Curve3d = edge1.Curve
                                                If Not IsNothing(line) Then
                                                    If Not line.IsDegenerate(line) Then edgelist.Add(line.Clone())
                                                End If
                                            End Using
                                        End Using

                                    Next
                                Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception

                                End Try


                                ' plane here is whatever was last assigned: by a cap in this
                                ' piece, by an earlier piece, or by the second slicing plane.
                                entityOutside = ConvertLoopToEntity(edgelist, plane, False)
                                ' Reset before the cone test, so a cylinder wall leaves depth3 at
                                ' 0 and a later cap may still replace the outline.
                                depth3 = 0
                                Dim face2 As ExternalBoundedSurface = face.Surface.Clone()
                                Using face2
                                    If face2.IsCone Then
                                        HoleType = "CSink"
                                        countCSink = countCSink + 1


                                        Dim face3 As Autodesk.AutoCAD.Geometry.Surface = face.Surface
                                        Using face3
                                            Dim params() As Autodesk.AutoCAD.Geometry.Interval = face3.GetEnvelope()
                                            Dim faceu As Double = params(0).LowerBound + params(0).Length / 2
                                            Dim facev As Double = params(1).LowerBound + params(1).Length / 2
                                            Dim uvptface1 As Autodesk.AutoCAD.Geometry.Point2d = New Autodesk.AutoCAD.Geometry.Point2d(faceu, facev)
                                            Dim pointuv As Autodesk.AutoCAD.Geometry.PointOnSurface = New Autodesk.AutoCAD.Geometry.PointOnSurface(face3, uvptface1)
                                            Using pointuv
                                                Dim faceNormal = pointuv.GetNormal(uvptface1)
                                                If face.IsOrientToSurface = False Then
                                                    faceNormal = faceNormal.Negate
                                                End If
                                                ' The angle between the wall normal and +Z is turned
                                                ' into the cone's included angle. Example: a normal
                                                ' 45 degrees from Z gives (90 - 45) * 2 = 90; one at
                                                ' 120 degrees gives (120 - 90) * 2 = 60.
                                                depth3 = Math.Acos(faceNormal.DotProduct(New Autodesk.AutoCAD.Geometry.Vector3d(0, 0, 1)))
                                                depth3 = Math.Abs(depth3 * (180 / Math.PI))
                                                If depth3 > 90 Then
                                                    depth3 = (depth3 - 90) * 2
                                                Else
                                                    depth3 = (90 - depth3) * 2
                                                End If
                                                If Math.Abs(faceNormal.Z) > dec And Math.Abs(faceNormal.Z) < 0.999 Then
                                                    Dim we As Double = faceNormal.Z
                                                    topmidpt = pointuv.GetPoint(uvptface1)
                                                    Dim pointZ1 As Double = topmidpt.Z
                                                    Dim pointZ2 As Double = topmidpt.Z
                                                End If
                                                ' Moves on to the next face, disposing pointuv and
                                                ' face3 on the way out.
                                                Continue For
                                            End Using

                                        End Using
                                    ElseIf face2.IsCylinder Then
                                        ' A cylindrical wall only marks the piece as a Hole; its
                                        ' normal is computed but not stored.
                                        Dim face3 As Autodesk.AutoCAD.Geometry.Surface = face.Surface
                                        HoleType = "Hole"
                                        Using face3
                                            Dim params() As Autodesk.AutoCAD.Geometry.Interval = face3.GetEnvelope()
                                            Dim faceu As Double = params(0).LowerBound + params(0).Length / 2
                                            Dim facev As Double = params(1).LowerBound + params(1).Length / 2
                                            Dim uvptface1 As Autodesk.AutoCAD.Geometry.Point2d = New Autodesk.AutoCAD.Geometry.Point2d(faceu, facev)
                                            Dim pointuv As Autodesk.AutoCAD.Geometry.PointOnSurface = New Autodesk.AutoCAD.Geometry.PointOnSurface(face3, uvptface1)
                                            Using pointuv
                                                Dim faceNormal = pointuv.GetNormal(uvptface1)
                                                If face.IsOrientToSurface = False Then
                                                    faceNormal = faceNormal.Negate
                                                End If
                                                Continue For
                                            End Using

                                        End Using
                                    End If
                                End Using
                            End If
                        Next

                        ' The check uses the runtime type name, so a Polyline gives POLYLINE and a
                        ' Circle gives CIRCLE. Nothing, or any other type, adds no entry, so
                        ' entitiesinfolist can end up shorter than solids.
                        If entityOutside Is Nothing Then
                            Continue For
                        ElseIf (entityOutside.GetType.Name.ToUpper = "POLYLINE") Then
                            poly = entityOutside
                            Dim info As New EntityInfo
                            info.TouchesBottom = onBottom
                            info.TouchesTop = onTop
                            info.EntityType = "POLYLINE"
                            ' Depth is the gap between the two cap levels, as in the example
                            ' above.
                            info.Depth = Abs(Abs(depth1) - Abs(depth2))
                            info.Entity = entityOutside
                            info.SolidExtents = solid1.GeometricExtents
                            countPoly = countPoly + 1
                            entitiesinfolist.Add(info)
                            Continue For
                        ElseIf (entityOutside.GetType.Name.ToUpper = "CIRCLE") Then
                            Dim circle1 As Autodesk.AutoCAD.DatabaseServices.Circle = entityOutside
                            Dim info As New EntityInfo
                            info.TouchesBottom = onBottom
                            info.TouchesTop = onTop
                            info.EntityType = "CIRCLE"
                            info.Depth = Abs(Abs(depth1) - Abs(depth2))
                            info.Entity = entityOutside
                            info.HoleType = HoleType
                            info.Angle = depth3
                            info.SolidExtents = solid1.GeometricExtents
                            countFixture = countFixture + 1
                            entitiesinfolist.Add(info)
                            Continue For
                        End If


                    Else
                        ' For pieces without exactly three faces, only flat single-loop caps
                        ' count. Each one replaces entityOutside, so the last cap enumerated wins.
                        ' The plane is always +Z, HoleType stays empty and Angle stays 0.
                        For Each face As Autodesk.AutoCAD.BoundaryRepresentation.Face In bRep.Faces
                            If face.Loops.Count = 1 Then
                                Dim loop1 = face.Loops(0)
                                Dim pt1 = loop1.BoundBlock.GetMinimumPoint
                                Dim pt2 = loop1.BoundBlock.GetMaximumPoint
                                If Abs(pt1.Z - pt2.Z) < 0.01 Then
                                    If Abs(solextents.MaxPoint.Z - pt2.Z) < 0.01 Then
                                        onTop = True
                                        onBottom = False
                                    ElseIf Abs(solextents.MinPoint.Z - pt1.Z) < 0.01 Then
                                        onBottom = True
                                        onTop = False

                                    End If
                                    If depth1 = 99999.99 Then
                                        depth1 = pt2.Z
                                    Else
                                        depth2 = pt2.Z

                                    End If

                                    Dim edgelist As New Collection
                                    Try

                                        For Each edge1 As Autodesk.AutoCAD.BoundaryRepresentation.Edge In loop1.Edges

                                            Using edge1
                                                Using line As Autodesk.AutoCAD.Geometry.Curve3d = edge1.Curve
                                                    If Not IsNothing(line) Then
                                                        If Not line.IsDegenerate(line) Then edgelist.Add(line.Clone())
                                                    End If
                                                End Using
                                            End Using

                                        Next
                                    Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception

                                    End Try


                                    plane = New Autodesk.AutoCAD.Geometry.Plane(New Autodesk.AutoCAD.Geometry.Point3d(0, 0, 0), New Autodesk.AutoCAD.Geometry.Vector3d(0, 0, 1))

                                    entityOutside = ConvertLoopToEntity(edgelist, plane, False)

                                End If
                            End If
                        Next

                        If entityOutside Is Nothing Then
                            Continue For
                        ElseIf (entityOutside.GetType.Name.ToUpper = "POLYLINE") Then
                            poly = entityOutside
                            Dim info As New EntityInfo
                            info.TouchesBottom = onBottom
                            info.TouchesTop = onTop
                            info.EntityType = "POLYLINE"
                            info.Depth = Abs(Abs(depth1) - Abs(depth2))
                            info.Entity = entityOutside
                            info.SolidExtents = solid1.GeometricExtents
                            countPoly = countPoly + 1
                            entitiesinfolist.Add(info)
                            Continue For
                        ElseIf (entityOutside.GetType.Name.ToUpper = "CIRCLE") Then
                            Dim circle1 As Autodesk.AutoCAD.DatabaseServices.Circle = entityOutside
                            Dim info As New EntityInfo
                            info.TouchesBottom = onBottom
                            info.TouchesTop = onTop
                            info.EntityType = "CIRCLE"
                            info.Depth = Abs(Abs(depth1) - Abs(depth2))
                            info.Entity = entityOutside
                            info.HoleType = HoleType
                            info.Angle = depth3
                            info.SolidExtents = solid1.GeometricExtents
                            countFixture = countFixture + 1
                            entitiesinfolist.Add(info)
                        End If
                    End If
                End Using

            Next
            Dim index1 As Integer = 0

            Dim top As Double = 0
            ' All pieces became circles, so the feature is treated as a round stepped hole.
            ' Entries follow the order the pieces were appended: CutOutSolid, LastSolid, solid1,
            ' then any separated bodies.
            If countFixture = solids.Count Then
                For i = 1 To entitiesinfolist.Count
                    Dim entry = entitiesinfolist(i)
                    Dim entinfo As EntityInfo
                    If entry Is Nothing Then entinfo = New EntityInfo Else entinfo = entry
                    Dim ent As Autodesk.AutoCAD.DatabaseServices.Entity = entinfo.Entity


                    circle = ent
                    ' A bottom-touching circle is lifted to its piece's upper cap: piece min Z
                    ' -0.75 and Depth 0.25 give Z -0.5. A top-touching circle sits at Z 0.
                    If entinfo.TouchesBottom = True Then
                        circle.Center = New Point3d(circle.Center.X, circle.Center.Y, entinfo.SolidExtents.MinPoint.Z + entinfo.Depth)
                    ElseIf entinfo.TouchesTop = True Then
                        circle.Center = New Point3d(circle.Center.X, circle.Center.Y, 0)

                    ElseIf FeatInFeat = True Then
                        If i = 1 Then
                            If FeatureInFeatureInfo.TouchesTop = True Then
                                circle.Center = New Point3d(circle.Center.X, circle.Center.Y, 0)
                                entinfo.Depth = 0 - entinfo.SolidExtents.MaxPoint.Z + entinfo.Depth
                            End If
                        End If
                    End If
                    ' Entries from the third on take their depth from the top of entry 1 down to
                    ' their own bottom. FirstFeature, set at the start for a feature that passes
                    ' through the part, picks the CutOut and Hole_..._Thru names.
                    If i >= 3 Then
                        entinfo.Depth = Abs(top - entinfo.SolidExtents.MinPoint.Z)
                        ' A circle counts as a cut-out when its diameter exceeds MaxDrillDiameter
                        ' by more than 0.01. Example: with 1.0, a diameter of 1.02 exceeds it by
                        ' 0.02 and becomes a cut-out, while 1.005 stays a drilled hole.
                        If circle.Diameter - MaxDrillDiameter > 0.01 Then
                            If FirstFeature = True Then
                                NewLayer = "CutOut" & "_" & FormatNumber(ConvertToMeasure(circle.Diameter), Decs) & "_" & FormatNumber(ConvertToMeasure(entinfo.Depth), Decs)
                            Else
                                NewLayer = "PktCutOut" & "_" & FormatNumber(ConvertToMeasure(circle.Diameter), Decs) & "_" & FormatNumber(ConvertToMeasure(entinfo.Depth), Decs)
                            End If
                        Else
                            If FirstFeature = True Then
                                NewLayer = "Hole" & "_" & FormatNumber(ConvertToMeasure(circle.Diameter), Decs) & "_" & "Thru"
                            Else
                                NewLayer = "Hole" & "_" & FormatNumber(ConvertToMeasure(circle.Diameter), Decs) & "_" & FormatNumber(ConvertToMeasure(entinfo.Depth), Decs)
                            End If

                        End If
                    Else
                        If circle.Diameter - MaxDrillDiameter > 0.01 Then
                            NewLayer = "PktCutOut" & "_" & FormatNumber(ConvertToMeasure(circle.Diameter), Decs) & "_" & FormatNumber(ConvertToMeasure(entinfo.Depth), Decs)
                        Else
                            ' CSink and CBore names are chosen only when exactly three circles
                            ' were found. The CSink name also carries the included angle with two
                            ' decimals, so 90 appears as 90.00 under a culture with a point
                            ' separator.
                            If countFixture = 3 Then
                                If entinfo.HoleType = "CSink" Then
                                    NewLayer = "CSink" & "_" & FormatNumber(ConvertToMeasure(circle.Diameter), Decs) & "_" & FormatNumber(ConvertToMeasure(entinfo.Depth), Decs) & "_" & FormatNumber(entinfo.Angle, 2)
                                Else
                                    NewLayer = "CBore" & "_" & FormatNumber(ConvertToMeasure(circle.Diameter), Decs) & "_" & FormatNumber(ConvertToMeasure(entinfo.Depth), Decs)
                                End If
                            Else
                                NewLayer = "Hole" & "_" & FormatNumber(ConvertToMeasure(circle.Diameter), Decs) & "_" & FormatNumber(ConvertToMeasure(entinfo.Depth), Decs)
                            End If

                        End If
                    End If
                    ' A negative thickness extrudes the circle by Depth opposite to its normal.
                    circle.Thickness = -entinfo.Depth

                    ' When LT.Has reports no entry with this name, a new LayerTableRecord with it
                    ' is added to LT and registered with Trans, so each distinct name is created
                    ' once.
                    If LT.Has(NewLayer) = False Then
                        Dim snl As New Autodesk.AutoCAD.DatabaseServices.LayerTableRecord
                        snl.Name = NewLayer
                        LT.Add(snl)
                        Trans.AddNewlyCreatedDBObject(snl, True)
                    End If
                    circle.Layer = NewLayer
                    ' The circle from ConvertLoopToEntity enters the database only here. It is
                    ' then reopened for write by its ObjectId and transformed by mat, and that
                    ' transformed circle is what Features receives.
                    BTR.AppendEntity(circle)
                    Trans.AddNewlyCreatedDBObject(circle, True)
                    circle = Trans.GetObject(circle.ObjectId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite)
                    circle.TransformBy(mat)
                    Features.Add(circle)
                    ' index1 counts the entities placed; completed needs at least two.
                    index1 = index1 + 1
                    ' top is captured only after entry 1 is processed, so only entries from the
                    ' third on use it.
                    If i = 1 Then
                        top = entinfo.SolidExtents.MaxPoint.Z
                        If FeatInFeat And (FeatureInFeatureInfo.TouchesTop) Then top = 0
                    End If
                Next
            ElseIf countPoly = 2 Then
                ' Taken from entry 1 before the loop, so every entry, including the first, sees a
                ' defined top. Entries here may mix polylines and circles.
                top = entitiesinfolist(1).SolidExtents.MaxPoint.Z


                For i = 1 To entitiesinfolist.Count
                    Dim entry = entitiesinfolist(i)
                    Dim entinfo As EntityInfo
                    If entry Is Nothing Then entinfo = New EntityInfo Else entinfo = entry
                    Dim ent As Autodesk.AutoCAD.DatabaseServices.Entity = entinfo.Entity

                    If entinfo.TouchesTop = True Then

                        If entinfo.EntityType = "POLYLINE" Then
                            poly = ent
                            ' A top polyline sits at elevation 0 and is extruded down by Depth.
                            ' Its layer name carries only the depth, as a polyline has no single
                            ' diameter.
                            poly.Elevation = 0
                            poly.Thickness = -entinfo.Depth

                            NewLayer = "PktCutOut" & "_" & FormatNumber(ConvertToMeasure(entinfo.Depth), Decs)
                            If LT.Has(NewLayer) = False Then
                                Dim snl As New Autodesk.AutoCAD.DatabaseServices.LayerTableRecord
                                snl.Name = NewLayer
                                LT.Add(snl)
                                Trans.AddNewlyCreatedDBObject(snl, True)
                            End If
                            poly.Layer = NewLayer
                            BTR.AppendEntity(poly)
                            Trans.AddNewlyCreatedDBObject(poly, True)
                            poly = Trans.GetObject(poly.ObjectId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite)
                            poly.TransformBy(mat)
                            Features.Add(poly)
                            index1 = index1 + 1
                        ElseIf entinfo.EntityType = "CIRCLE" Then
                            circle = ent

                            circle.Thickness = -entinfo.Depth
                            circle.Center = New Point3d(circle.Center.X, circle.Center.Y, 0)
                            If circle.Diameter - MaxDrillDiameter > 0.01 Then
                                NewLayer = "PktCutOut" & "_" & FormatNumber(ConvertToMeasure(circle.Diameter), Decs) & "_" & FormatNumber(ConvertToMeasure(entinfo.Depth), Decs)
                            Else
                                NewLayer = "Hole" & "_" & FormatNumber(ConvertToMeasure(circle.Diameter), Decs) & "_" & FormatNumber(ConvertToMeasure(entinfo.Depth), Decs)
                            End If
                            If LT.Has(NewLayer) = False Then
                                Dim snl As New Autodesk.AutoCAD.DatabaseServices.LayerTableRecord
                                snl.Name = NewLayer
                                LT.Add(snl)
                                Trans.AddNewlyCreatedDBObject(snl, True)
                            End If
                            circle.Layer = NewLayer
                            BTR.AppendEntity(circle)
                            Trans.AddNewlyCreatedDBObject(circle, True)
                            circle = Trans.GetObject(circle.ObjectId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite)
                            circle.TransformBy(mat)
                            Features.Add(circle)
                            index1 = index1 + 1
                        End If

                    ElseIf entinfo.TouchesBottom = True Then
                        If entinfo.EntityType = "POLYLINE" Then
                            poly = ent
                            ' A bottom polyline is raised to its piece's upper cap, min Z + Depth,
                            ' while a bottom circle below is centred at the piece's min Z.
                            poly.Elevation = entinfo.SolidExtents.MinPoint.Z + entinfo.Depth
                            poly.Thickness = -entinfo.Depth

                            NewLayer = "PktCutOut" & "_" & FormatNumber(ConvertToMeasure(entinfo.Depth), Decs)
                            If LT.Has(NewLayer) = False Then
                                Dim snl As New Autodesk.AutoCAD.DatabaseServices.LayerTableRecord
                                snl.Name = NewLayer
                                LT.Add(snl)
                                Trans.AddNewlyCreatedDBObject(snl, True)
                            End If
                            poly.Layer = NewLayer
                            BTR.AppendEntity(poly)
                            Trans.AddNewlyCreatedDBObject(poly, True)
                            poly = Trans.GetObject(poly.ObjectId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite)
                            poly.TransformBy(mat)
                            Features.Add(poly)
                            index1 = index1 + 1
                        ElseIf entinfo.EntityType = "CIRCLE" Then
                            circle = ent
                            circle.Thickness = -entinfo.Depth
                            circle.Center = New Point3d(circle.Center.X, circle.Center.Y, entinfo.SolidExtents.MinPoint.Z)
                            If circle.Diameter - MaxDrillDiameter > 0.01 Then
                                NewLayer = "PktCutOut" & "_" & FormatNumber(ConvertToMeasure(circle.Diameter), Decs) & "_" & FormatNumber(ConvertToMeasure(entinfo.Depth), Decs)
                            Else
                                NewLayer = "Hole" & "_" & FormatNumber(ConvertToMeasure(circle.Diameter), Decs) & "_" & FormatNumber(ConvertToMeasure(entinfo.Depth), Decs)
                            End If
                            If LT.Has(NewLayer) = False Then
                                Dim snl As New Autodesk.AutoCAD.DatabaseServices.LayerTableRecord
                                snl.Name = NewLayer
                                LT.Add(snl)
                                Trans.AddNewlyCreatedDBObject(snl, True)
                            End If
                            circle.Layer = NewLayer
                            BTR.AppendEntity(circle)
                            Trans.AddNewlyCreatedDBObject(circle, True)
                            circle = Trans.GetObject(circle.ObjectId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite)
                            circle.TransformBy(mat)
                            Features.Add(circle)
                            index1 = index1 + 1
                        End If

                    Else
                        If entinfo.EntityType = "POLYLINE" Then
                            poly = ent
                            ' A piece touching neither face: the polyline sits at Z 0 with its own
                            ' cap-to-cap depth, while a circle has its depth remeasured from top.
                            poly.Elevation = 0
                            poly.Thickness = -entinfo.Depth

                            NewLayer = "PktCutOut" & "_" & FormatNumber(ConvertToMeasure(entinfo.Depth), Decs)
                            If LT.Has(NewLayer) = False Then
                                Dim snl As New Autodesk.AutoCAD.DatabaseServices.LayerTableRecord
                                snl.Name = NewLayer
                                LT.Add(snl)
                                Trans.AddNewlyCreatedDBObject(snl, True)
                            End If
                            poly.Layer = NewLayer
                            BTR.AppendEntity(poly)
                            Trans.AddNewlyCreatedDBObject(poly, True)
                            poly = Trans.GetObject(poly.ObjectId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite)
                            poly.TransformBy(mat)
                            Features.Add(poly)
                            index1 = index1 + 1
                        ElseIf entinfo.EntityType = "CIRCLE" Then
                            circle = ent
                            ' top is taken from entry 1 before the loop starts.
                            entinfo.Depth = Abs(top - entinfo.SolidExtents.MinPoint.Z)
                            circle.Thickness = -entinfo.Depth
                            circle.Center = New Point3d(circle.Center.X, circle.Center.Y, 0)
                            If circle.Diameter - MaxDrillDiameter > 0.01 Then
                                If FirstFeature = True Then
                                    NewLayer = "CutOut" & "_" & FormatNumber(ConvertToMeasure(circle.Diameter), Decs) & "_" & FormatNumber(ConvertToMeasure(entinfo.Depth), Decs)
                                Else
                                    NewLayer = "PktCutOut" & "_" & FormatNumber(ConvertToMeasure(circle.Diameter), Decs) & "_" & FormatNumber(ConvertToMeasure(entinfo.Depth), Decs)
                                End If
                            Else
                                If FirstFeature = True Then
                                    NewLayer = "Hole" & "_" & FormatNumber(ConvertToMeasure(circle.Diameter), Decs) & "_" & "Thru"
                                Else
                                    NewLayer = "Hole" & "_" & FormatNumber(ConvertToMeasure(circle.Diameter), Decs) & "_" & FormatNumber(ConvertToMeasure(entinfo.Depth), Decs)
                                End If

                            End If
                            If LT.Has(NewLayer) = False Then
                                Dim snl As New Autodesk.AutoCAD.DatabaseServices.LayerTableRecord
                                snl.Name = NewLayer
                                LT.Add(snl)
                                Trans.AddNewlyCreatedDBObject(snl, True)
                            End If
                            circle.Layer = NewLayer
                            BTR.AppendEntity(circle)
                            Trans.AddNewlyCreatedDBObject(circle, True)
                            circle = Trans.GetObject(circle.ObjectId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite)
                            circle.TransformBy(mat)
                            Features.Add(circle)
                            index1 = index1 + 1
                        End If
                    End If

                    If i = 1 Then
                        ' Reassigns the same value top already held from before the loop.
                        top = entinfo.SolidExtents.MaxPoint.Z
                    End If
                Next
            End If

            ' The temporary pieces are erased through Trans, so only the outline entities remain
            ' in the drawing.
            For Each sol As Autodesk.AutoCAD.DatabaseServices.ObjectId In solids
                solid1 = Trans.GetObject(sol, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite)
                solid1.Erase()
            Next

            ' Example: if only one circle was placed, completed is False even though that circle
            ' stays in the drawing and in Features.
            If index1 > 1 Then

                completed = True
                Exit Sub
            Else
                completed = False
                Exit Sub
            End If


        End If

    End Sub







End Class
