Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

Partial Public Class CabRec

#Region "Add and Code Entities to Drawing - HMI Operations"

    ''' <summary>
    ''' Orients the outline and tags it, then adds a support path, one traversal path joining the
    ''' offset passes, and a toe-kick profile at each end. Each new path goes through
    ''' AddHMIToolPath.
    ''' </summary>
    Private Sub CreateHMIToeKickPaths(ByRef ent As Entity, ByRef BTR2 As BlockTableRecord, ByRef newDB As Database, ByRef newBTR As BlockTableRecord, ByRef newLT As LayerTable)
        Dim MainPath As Polyline
        Dim ToolPath As Polyline
        Dim TempPath As New Polyline
        Dim ToeKickPath As New Polyline
        Dim newColl As Point3dCollection
        Dim newColl2D As Point2dCollection
        Dim newBulgeColl As DoubleCollection
        Dim layername As String = ""
        Dim PLineDirection As Double
        Dim DrawDirectionIndicator As Double
        Dim LineAngle As Double
        Dim NumTools As Integer = 7
        Dim ToeKickHeight As Double = 0.3 * Units 'Ver 8.0.0.22
        Dim ToeKickOffsetinDistance As Double = 0.3 * Units 'Ver 8.0.0.22
        Dim ToolSize_Int As Double = 0.25 * Units 'Ver 8.0.0.22
        Dim ToolSize_Int_Padded As Double

        'Setup Xdat
        Dim XDataAppName = "ZALRELIO_PREDEF"
        Dim XData_Code As Integer = 1001
        Dim XData_TypeCode As Integer = 1000


        ' XData may only name a registered application, so the name is added to the registered
        ' application table before a ResultBuffer uses it.
        Dim XDataAppTable As RegAppTable = Trans.GetObject(DB.RegAppTableId, OpenMode.ForRead)
        If XDataAppTable.Has(XDataAppName) = False Then
            XDataAppTable.UpgradeOpen()
            Dim XDataAppTableRec As New RegAppTableRecord
            XDataAppTableRec.Name = XDataAppName
            XDataAppTable.Add(XDataAppTableRec)
            Trans.AddNewlyCreatedDBObject(XDataAppTableRec, True)
        End If


        newColl = New Point3dCollection
        newBulgeColl = New DoubleCollection

        ' This is a cast, not a copy. Every reversal and the thickness set below change the source
        ' entity itself, so ent must be a Polyline open for write.
        MainPath = CType(ent, Polyline)

        'Code PLine Direction and get the highest Z Value 
        Dim n As Integer
        For n = 0 To MainPath.NumberOfVertices - 1
            newColl.Add(MainPath.GetPoint3dAt(n))
            newBulgeColl.Add(MainPath.GetBulgeAt(n))
        Next

        PLineDirection = SupportFunctions.PlineDirection(newColl, newBulgeColl)

        If PLineDirection < 0 Then
            MainPath.ReverseCurve()
            PLineDirection = -PLineDirection
        End If

        Dim Line1 As LineSegment2d
        Dim Line2 As LineSegment2d
        DrawDirectionIndicator = 1
        Line1 = MainPath.GetLineSegment2dAt(0)
        ' NumberOfVertices - 2 is the last segment of an open polyline. Both end segments must be
        ' straight, since GetLineSegment2dAt reads them as lines.
        Line2 = MainPath.GetLineSegment2dAt(MainPath.NumberOfVertices - 2)

        'Reverse Curve if length of last pline segment is shorter than first pline segment

        If Line2.Length < Line1.Length Then
            MainPath.ReverseCurve()
            Line1 = MainPath.GetLineSegment2dAt(0)
            Line2 = MainPath.GetLineSegment2dAt(MainPath.NumberOfVertices - 2)
            PLineDirection = -PLineDirection
        End If

        ' For a nonzero direction, both branches leave MainPath running opposite to the
        ' orientation fixed by the first check. Afterwards PLineDirection > 0 only with
        ' DrawDirectionIndicator = -1 and a first segment at least as long as the last. Otherwise
        ' the indicator stays 1 and the first segment is the shorter one.
        If PLineDirection > 0 Then
            MainPath.ReverseCurve()
            DrawDirectionIndicator = -1
        End If

        ' Extents are read before Thickness is set. PPH is the Z span of the outline and is
        ' applied as a negative thickness to extrude the paths downward.
        Dim T_Extents As Extents3d = MainPath.GeometricExtents
        Dim PPH As Double = System.Math.Abs(T_Extents.MaxPoint.Z - T_Extents.MinPoint.Z)

        MainPath.Thickness = -PPH

        'Add Toe Kick support path line ON TOP
        layername = "501_450_TLTL_" & NumTools & _HMIFeatureSuffix

        ' LT must be open for write for Add to succeed.
        If LT.Has(layername) = False Then
            Dim newLayer As New LayerTableRecord
            newLayer.Name = layername
            LT.Add(newLayer)
            Trans.AddNewlyCreatedDBObject(newLayer, True)
        End If

        ent.Layer = layername

        '*****Set Xdata for TPD******
        Dim resBuf_TPD As New ResultBuffer( _
        New TypedValue(XData_Code, XDataAppName), _
        New TypedValue(XData_TypeCode, "PD"))

        ent.XData = resBuf_TPD
        resBuf_TPD.Dispose()

        'Create Toe Kick Support Path

        ToolPath = CType(MainPath.Clone, Polyline)
        ToolPath.ReverseCurve()

        layername = "503_450_TLTL_" & NumTools & _HMIFeatureSuffix
        AddHMIToolPath(ToolPath, layername, BTR2, newDB, newBTR, newLT)

        'Figure out the min X and Y Extents
        'Compare min value to tool size value
        Dim MinX As Double = T_Extents.MaxPoint.X - T_Extents.MinPoint.X
        Dim MinY As Double = T_Extents.MaxPoint.Y - T_Extents.MinPoint.Y

        Dim MinDist As Double
        If MinX < MinY Then
            MinDist = MinX
        Else
            MinDist = MinY
        End If

        'Find out if cab is small single doors, etc
        ToolSize_Int_Padded = MinDist

        Dim NumberOfPasses As Integer
        ' There are zero passes when MinDist is below 0.25 or within 0.001 * Units of it.
        ' Otherwise, with Units = 1, MinDist 1.1 gives Truncate(1.1 / 0.25) = 4 passes, and
        ' MinDist 2.0 gives 8, capped at NumTools - 1 = 6.
        If System.Math.Abs(System.Math.Abs(ToolSize_Int_Padded) - 0.25) < (0.001 * Units) Or System.Math.Abs(ToolSize_Int_Padded) < 0.25 Then
            NumberOfPasses = 0
        Else
            NumberOfPasses = CInt(Math.Truncate(MinDist / ToolSize_Int))

            If NumberOfPasses > (NumTools - 1) Then NumberOfPasses = (NumTools - 1)
        End If


        'Offset MainPath by the tool size.  Do multiple times based on NumberOfPasses and save the new offset path to coll2d for creating Traversal path
        Dim CurrentVertice As Point2d
        Dim OffsetDistance As Double
        Dim flagfirstpoint As Boolean = False

        newColl2D = New Point2dCollection
        For n = 1 To NumberOfPasses

            If PLineDirection > 0 Then
                ' & binds looser than -, so this yields "501_450_TLTL_6" followed by the suffix.
                layername = "501_450_TLTL_" & NumTools - 1 & _HMIFeatureSuffix

                ' Given that pairing, both branches yield OffsetDistance = ToolSize_Int * n. With
                ' Units = 1 that is 0.25, 0.5 and 0.75 for n = 1 to 3.
                OffsetDistance = (-ToolSize_Int * n) * DrawDirectionIndicator

                'Offset to ToolPath
                Dim CollectionOfNewCurves As DBObjectCollection
                CollectionOfNewCurves = MainPath.GetOffsetCurves(OffsetDistance)

                If CollectionOfNewCurves.Count > 0 Then
                    ToolPath = CType(CollectionOfNewCurves(0), Polyline)

                    'Grab coordinates from each point here.
                    'Also make sure the path is continuous
                    If flagfirstpoint = True Then
                        ToolPath.ReverseCurve()

                        flagfirstpoint = False
                    Else
                        flagfirstpoint = True
                    End If

                    ' Only vertex positions are kept. Any bulges of the offset curve are dropped,
                    ' so arcs become straight chords in the traversal path.
                    For n2 As Integer = 0 To ToolPath.NumberOfVertices - 1
                        CurrentVertice = ToolPath.GetPoint2dAt(n2)

                        newColl2D.Add(CurrentVertice)

                    Next

                End If

            Else
                layername = "501_450_TLTL_" & NumTools - 1 & _HMIFeatureSuffix

                OffsetDistance = ToolSize_Int * n * DrawDirectionIndicator

                'Offset to ToolPath
                Dim CollectionOfNewCurves As DBObjectCollection
                CollectionOfNewCurves = MainPath.GetOffsetCurves(OffsetDistance)

                If CollectionOfNewCurves.Count > 0 Then
                    ToolPath = CType(CollectionOfNewCurves(0), Polyline)
                    'Grab coordinates from each point here.
                    'Also make sure the path is continuous
                    If flagfirstpoint = True Then
                        ToolPath.ReverseCurve()

                        flagfirstpoint = False
                    Else
                        flagfirstpoint = True
                    End If

                    For n2 As Integer = 0 To ToolPath.NumberOfVertices - 1
                        CurrentVertice = ToolPath.GetPoint2dAt(n2)

                        newColl2D.Add(CurrentVertice)

                    Next

                End If

            End If
        Next

        ' Points are added last to first so the traversal begins at the end of the final pass. The
        ' guard also guarantees layername holds the value set inside the loop.
        If newColl2D.Count > 0 Then
            For n = newColl2D.Count - 1 To 0 Step -1
                TempPath.AddVertexAt(TempPath.NumberOfVertices, newColl2D(n), 0, 0, 0)
            Next

            TempPath.Thickness = -PPH

            AddHMIToolPath(TempPath, layername, BTR2, newDB, newBTR, newLT)
        End If

        'If no pass fits we are making an external layer
        Dim ExternalLayer As Boolean = False
        ' This is the same test as the pass count, so ExternalLayer is True exactly when no offset
        ' pass was generated. Keep the two conditions identical.
        If System.Math.Abs(System.Math.Abs(ToolSize_Int_Padded) - 0.25) < (0.001 * Units) Or System.Math.Abs(ToolSize_Int_Padded) < 0.25 Then
            ExternalLayer = True
        Else
            ExternalLayer = False
        End If

        'Add Toe Kick Pline
        'Find two adjacent points perpendicular to the longest pline segment
        'If the length of the start point and end point (after reversing the pline if necessary) 
        'ToeKickPath(For vertical planes)
        Dim MainPath_ToeKick As Polyline
        Dim TK_SubPolyLen As Double
        Dim TK_StartLen As Double
        Dim TK_EndLen As Double
        ' TK_StartLen is the X span and TK_EndLen the Y span between the outline's end points. For
        ' example, ends (0,0) and (24,0.75) give 24 and 0.75.
        TK_StartLen = System.Math.Abs(MainPath.StartPoint.X - MainPath.EndPoint.X)
        TK_EndLen = System.Math.Abs(MainPath.StartPoint.Y - MainPath.EndPoint.Y)

        Line1 = MainPath.GetLineSegment2dAt(0)
        Line2 = MainPath.GetLineSegment2dAt(MainPath.NumberOfVertices - 2)

        'Create line offset 1/8 inch from start pt
        Dim TK_StartPoint As Point3d
        Dim TK_EndPoint As Point3d
        ' The path must be at least ToeKickHeight long or GetPointAtDist throws.
        TK_StartPoint = MainPath.GetPointAtDist(1 / 8)
        TK_EndPoint = MainPath.GetPointAtDist(ToeKickHeight)

        Dim TK_ptColl As New Point3dCollection
        TK_ptColl.Add(TK_StartPoint)
        'Split to remove top layer
        MainPath_ToeKick = CType(MainPath.GetSplitCurves(TK_ptColl)(0), Polyline)

        ' The layer and the width of the profile follow from the sign of PLineDirection and which
        ' end segment is shorter. TK_SubPolyLen takes the larger or the smaller span, plus
        ' ToeKickOffsetinDistance except where that is skipped for an external layer.
        If PLineDirection > 0 Then
            If Line1.Length < Line2.Length Then
                layername = "503_730_TLNL" & _HMIFeatureSuffix

                If TK_StartLen < TK_EndLen Then
                    TK_SubPolyLen = TK_EndLen
                Else
                    TK_SubPolyLen = TK_StartLen
                End If

                If ExternalLayer = True Then
                    ' With no offset passes, the profile direction is taken toward the end of the
                    ' first segment instead of ToeKickHeight along the path.
                    TK_EndPoint = MainPath.GetPointAtDist(Line1.Length)
                End If

                TK_SubPolyLen = TK_SubPolyLen + ToeKickOffsetinDistance
            Else 'If not we ae above the toe plate
                layername = "501_730_TLNL" & _HMIFeatureSuffix

                If TK_StartLen < TK_EndLen Then
                    TK_SubPolyLen = TK_StartLen
                Else
                    TK_SubPolyLen = TK_EndLen
                End If


                'Add Padding to last edge length
                If ExternalLayer = False Then
                    TK_SubPolyLen = TK_SubPolyLen + ToeKickOffsetinDistance
                End If
            End If
        Else 'If not we ae above the toe plate
            If Line1.Length < Line2.Length Then
                layername = "501_730_TLNL" & _HMIFeatureSuffix

                If TK_StartLen < TK_EndLen Then
                    TK_SubPolyLen = TK_EndLen
                Else
                    TK_SubPolyLen = TK_StartLen
                End If

                If ExternalLayer = True Then
                    TK_EndPoint = MainPath.GetPointAtDist(Line1.Length)
                End If
                'Add Padding to last edge length
                TK_SubPolyLen = TK_SubPolyLen + ToeKickOffsetinDistance
            Else 'If not we ae above the toe plate
                layername = "503_730_TLNL" & _HMIFeatureSuffix

                If TK_StartLen < TK_EndLen Then
                    TK_SubPolyLen = TK_StartLen
                Else
                    TK_SubPolyLen = TK_EndLen
                End If

                'Add Padding to last edge length
                TK_SubPolyLen = TK_SubPolyLen + ToeKickOffsetinDistance
            End If
        End If

        Dim TK_LinePt2 As New Point2d
        Dim TK_LineVector As Vector3d
        Dim TK_Vector2d As Vector2d

        ' This takes the unit vector from the path start toward TK_EndPoint, turns it 180 degrees
        ' and scales it to ToeKickHeight. With Units = 1, a path along +X from (0,0) gives
        ' TK_StartPoint (0.125,0) and first vertex (-0.175,0). The start and TK_EndPoint must
        ' differ or the normalised vector is not finite.
        TK_LineVector = MainPath_ToeKick.StartPoint.GetVectorTo(TK_EndPoint)
        TK_Vector2d = TK_LineVector.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        TK_Vector2d = TK_Vector2d.MultiplyBy(1 / TK_Vector2d.Length)
        TK_Vector2d = TK_Vector2d.RotateBy(-Math.PI)
        TK_Vector2d = TK_Vector2d.MultiplyBy(ToeKickHeight)
        TK_LinePt2 = New Point2d(TK_StartPoint.X + TK_Vector2d.X, TK_StartPoint.Y + TK_Vector2d.Y)

        ToeKickPath.AddVertexAt(ToeKickPath.NumberOfVertices, TK_LinePt2, 0, 0, 0)

        ToeKickPath.AddVertexAt(ToeKickPath.NumberOfVertices, New Point2d(TK_StartPoint.X, TK_StartPoint.Y), 0, 0, 0)

        'Make perpendicular line with length of TK_SubPolyLen
        TK_LineVector = MainPath_ToeKick.StartPoint.GetVectorTo(TK_StartPoint)
        TK_Vector2d = TK_LineVector.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        TK_Vector2d = TK_Vector2d.MultiplyBy(1 / TK_Vector2d.Length)
        ' Rotating by -PI/2 sets the side leg at right angles to the first segment. In the +X
        ' example with TK_SubPolyLen 1.05 the vertex is (0.125,-1.05), and the top edge then ends
        ' at (-0.175,-1.05).
        TK_Vector2d = TK_Vector2d.RotateBy(-Math.PI / 2)
        TK_Vector2d = TK_Vector2d.MultiplyBy(TK_SubPolyLen)
        TK_LinePt2 = New Point2d(TK_StartPoint.X + TK_Vector2d.X, TK_StartPoint.Y + TK_Vector2d.Y)

        ToeKickPath.AddVertexAt(ToeKickPath.NumberOfVertices, TK_LinePt2, 0, 0, 0)

        'Draw top of toe kick polyline
        TK_LineVector = TK_StartPoint.GetVectorTo(MainPath_ToeKick.StartPoint)
        TK_Vector2d = TK_LineVector.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        TK_Vector2d = TK_Vector2d.MultiplyBy(1 / TK_Vector2d.Length)
        TK_Vector2d = TK_Vector2d.MultiplyBy(ToeKickHeight)
        TK_LinePt2 = New Point2d(TK_LinePt2.X + TK_Vector2d.X, TK_LinePt2.Y + TK_Vector2d.Y)

        ToeKickPath.AddVertexAt(ToeKickPath.NumberOfVertices, TK_LinePt2, 0, 0, 0)

        ' The profile is reversed so it runs from the far end of the top edge back to the point
        ' behind TK_StartPoint.
        ToeKickPath.ReverseCurve()

        ToeKickPath.Thickness = -PPH

        AddHMIToolPath(ToeKickPath, layername, BTR2, newDB, newBTR, newLT)

        'Clear original Toe Kick Path
        ToeKickPath = New Polyline

        Dim TK_MainPath_2 As Polyline
        ' The second profile is built the same way from the reversed clone, so it sits at the
        ' other end of the outline. MainPath itself is not reversed again.
        TK_MainPath_2 = CType(MainPath.Clone, Polyline)

        TK_MainPath_2.ReverseCurve()
        Line1 = MainPath.GetLineSegment2dAt(0)
        Line2 = MainPath.GetLineSegment2dAt(MainPath.NumberOfVertices - 2)

        'Create line offset 1/8 inch from start pt
        TK_StartPoint = TK_MainPath_2.GetPointAtDist(1 / 8)
        TK_EndPoint = TK_MainPath_2.GetPointAtDist(ToeKickHeight)

        TK_ptColl = New Point3dCollection
        TK_ptColl.Add(TK_StartPoint)
        'Split to remove top layer
        MainPath_ToeKick = CType(TK_MainPath_2.GetSplitCurves(TK_ptColl)(0), Polyline)

        If PLineDirection > 0 Then
            If Line1.Length < Line2.Length Then
                layername = "501_730_TLNL" & _HMIFeatureSuffix
                If TK_StartLen < TK_EndLen Then
                    TK_SubPolyLen = TK_StartLen
                Else
                    TK_SubPolyLen = TK_EndLen
                End If

                'Add Padding to last edge length
                If ExternalLayer = False Then
                    TK_SubPolyLen = TK_SubPolyLen + ToeKickOffsetinDistance
                End If
            Else 'If not we ae above the toe plate
                layername = "503_730_TLNL" & _HMIFeatureSuffix

                If TK_StartLen < TK_EndLen Then
                    TK_SubPolyLen = TK_EndLen
                Else
                    TK_SubPolyLen = TK_StartLen
                End If

                If ExternalLayer = True Then
                    TK_EndPoint = TK_MainPath_2.GetPointAtDist(Line2.Length)
                End If
                'Add Padding to last edge length
                TK_SubPolyLen = TK_SubPolyLen + ToeKickOffsetinDistance
            End If
        Else 'If not we ae above the toe plate
            If Line1.Length < Line2.Length Then
                layername = "503_730_TLNL" & _HMIFeatureSuffix
                If TK_StartLen < TK_EndLen Then
                    TK_SubPolyLen = TK_StartLen
                Else
                    TK_SubPolyLen = TK_EndLen
                End If

                'Add Padding to last edge length
                TK_SubPolyLen = TK_SubPolyLen + ToeKickOffsetinDistance
            Else 'If not we ae above the toe plate
                layername = "501_730_TLNL" & _HMIFeatureSuffix

                If TK_StartLen < TK_EndLen Then
                    TK_SubPolyLen = TK_EndLen
                Else
                    TK_SubPolyLen = TK_StartLen
                End If

                If ExternalLayer = True Then
                    TK_EndPoint = TK_MainPath_2.GetPointAtDist(Line2.Length)
                End If

                'Add Padding to last edge length
                TK_SubPolyLen = TK_SubPolyLen + ToeKickOffsetinDistance
            End If
        End If

        TK_LinePt2 = New Point2d
        Dim TK_LineVector_2 As Vector3d
        Dim TK_Vector2d_2 As Vector2d

        TK_LineVector_2 = MainPath_ToeKick.StartPoint.GetVectorTo(TK_EndPoint)
        TK_Vector2d_2 = TK_LineVector_2.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        TK_Vector2d_2 = TK_Vector2d_2.MultiplyBy(1 / TK_Vector2d_2.Length)
        TK_Vector2d_2 = TK_Vector2d_2.RotateBy(-Math.PI)
        TK_Vector2d_2 = TK_Vector2d_2.MultiplyBy(ToeKickHeight)
        TK_LinePt2 = New Point2d(TK_StartPoint.X + TK_Vector2d_2.X, TK_StartPoint.Y + TK_Vector2d_2.Y)

        ToeKickPath.AddVertexAt(ToeKickPath.NumberOfVertices, TK_LinePt2, 0, 0, 0)

        ToeKickPath.AddVertexAt(ToeKickPath.NumberOfVertices, New Point2d(TK_StartPoint.X, TK_StartPoint.Y), 0, 0, 0)

        'Make perpendicular line with length of TK_SubPolyLen
        TK_LineVector_2 = MainPath_ToeKick.StartPoint.GetVectorTo(TK_StartPoint)
        TK_Vector2d_2 = TK_LineVector_2.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        TK_Vector2d_2 = TK_Vector2d_2.MultiplyBy(1 / TK_Vector2d_2.Length)
        ' Rotation is +PI/2 here, opposite to the first profile, because the clone runs the other
        ' way.
        TK_Vector2d_2 = TK_Vector2d_2.RotateBy(Math.PI / 2)
        TK_Vector2d_2 = TK_Vector2d_2.MultiplyBy(TK_SubPolyLen)
        TK_LinePt2 = New Point2d(TK_StartPoint.X + TK_Vector2d_2.X, TK_StartPoint.Y + TK_Vector2d_2.Y)

        ToeKickPath.AddVertexAt(ToeKickPath.NumberOfVertices, TK_LinePt2, 0, 0, 0)

        'Draw top of toe kick polyline
        TK_LineVector_2 = TK_StartPoint.GetVectorTo(MainPath_ToeKick.StartPoint)
        TK_Vector2d_2 = TK_LineVector_2.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        TK_Vector2d_2 = TK_Vector2d_2.MultiplyBy(1 / TK_Vector2d_2.Length)
        TK_Vector2d_2 = TK_Vector2d_2.MultiplyBy(ToeKickHeight)
        TK_LinePt2 = New Point2d(TK_LinePt2.X + TK_Vector2d_2.X, TK_LinePt2.Y + TK_Vector2d_2.Y)

        ToeKickPath.AddVertexAt(ToeKickPath.NumberOfVertices, TK_LinePt2, 0, 0, 0)

        ToeKickPath.ReverseCurve()

        ToeKickPath.Thickness = -PPH

        AddHMIToolPath(ToeKickPath, layername, BTR2, newDB, newBTR, newLT)

    End Sub

    ''' <summary>
    ''' Keeps the first two comma fields, then the text inside the first pair of double quotes, so
    ''' "A12,B",x gives A12,B. Input without a comma or a quote makes the indexing throw.
    ''' </summary>
    Private Sub AddVeneerMatchPointData(ByVal VMText As String, ByVal layername As String, ByRef BTR2 As BlockTableRecord, ByRef newDB As Database, ByRef newBTR As BlockTableRecord, ByRef newLT As LayerTable)

        Dim VMText_Text As New DBText

        VMText = VMText.Split(",")(0) & "," & VMText.Split(",")(1)
        VMText = VMText.Split("""")(1)

        'Add Layer if it does not exist.
        If LT.Has(layername) = False Then
            Dim newLayer As New LayerTableRecord
            newLayer.Name = layername
            LT.Add(newLayer)
            Trans.AddNewlyCreatedDBObject(newLayer, True)
        End If

        VMText_Text.Layer = layername
        ' The text is tiny, hidden and at the origin, because it carries data rather than a
        ' visible label.
        VMText_Text.Height = 0.001
        VMText_Text.TextString = VMText
        VMText_Text.Visible = False

        'lets place the mtext line at ucs origin but will need to modify location of ribbing lines that coorispond to this
        VMText_Text.Position = New Point3d(0.0, 0.0, 0.0)

        'Add entity to the model space
        BTR.AppendEntity(VMText_Text) 'add text to model space block
        Trans.AddNewlyCreatedDBObject(VMText_Text, True)

        '********************Add Block to new drawing ********************

        'Add Layer if it does not exist.
        If newLT.Has(layername) = False Then
            Dim mapping As New IdMapping
            Dim objIdColl As New ObjectIdCollection
            Dim LayInDB As LayerTableRecord

            LayInDB = CType(LT(layername).GetObject(OpenMode.ForRead), LayerTableRecord)

            objIdColl.Add(LayInDB.ObjectId)

            ' The layer record is cloned into newDB first so the copied entity finds a layer of
            ' the same name there.
            newDB.WblockCloneObjects(objIdColl, newLT.ObjectId, mapping, DuplicateRecordCloning.Replace, False)
        End If

        'Copy object to new downstream drawing
        Dim mapping2 As New IdMapping
        Dim objIdColl2 As New ObjectIdCollection

        objIdColl2.Add(VMText_Text.ObjectId)

        ' The copy goes to newBTR. The source entity is erased right after, so only newDB keeps
        ' the text.
        newDB.WblockCloneObjects(objIdColl2, newBTR.ObjectId, mapping2, DuplicateRecordCloning.Replace, False)

        'erase dbtext entity from original drawing
        VMText_Text.Erase()

        '*********************END COPY TO NEW DRAWING******************

    End Sub

    ''' <summary>
    ''' Appends retPline to the source model space, copies it with its layer into newBTR, then
    ''' erases the source one. retPline must not already belong to a database.
    ''' </summary>
    Private Sub AddHMIToolPath(ByRef retPline As Polyline, ByVal layername As String, ByRef BTR2 As BlockTableRecord, ByRef newDB As Database, ByRef newBTR As BlockTableRecord, ByRef newLT As LayerTable)

        'Copy Filled Entity
        'Set XDATA for HMI
        Dim NewLayer_HMI As LayerTableRecord
        Dim Line_HMI As Polyline

        'Setup Xdat
        Dim XDataAppName = "ZALRELIO_PREDEF"
        Dim XData_Code As Integer = 1001
        Dim XData_TypeCode As Integer = 1000


        Dim XDataAppTable As RegAppTable = Trans.GetObject(DB.RegAppTableId, OpenMode.ForRead)
        If XDataAppTable.Has(XDataAppName) = False Then
            XDataAppTable.UpgradeOpen()
            Dim XDataAppTableRec As New RegAppTableRecord
            XDataAppTableRec.Name = XDataAppName
            XDataAppTable.Add(XDataAppTableRec)
            Trans.AddNewlyCreatedDBObject(XDataAppTableRec, True)
        End If

        'Add Layer if it does not exist.
        If LT.Has(layername) = False Then
            NewLayer_HMI = New LayerTableRecord
            NewLayer_HMI.Name = layername
            LT.Add(NewLayer_HMI)
            Trans.AddNewlyCreatedDBObject(NewLayer_HMI, True)
        End If

        '*****Set Xdata for TPD******
        Dim resBuf_TPD As New ResultBuffer( _
        New TypedValue(XData_Code, XDataAppName), _
        New TypedValue(XData_TypeCode, "PD"))

        'Set Xdata
        retPline.XData = resBuf_TPD
        resBuf_TPD.Dispose()
        'Add entity to the model space
        retPline.Layer = layername
        ' The path is appended to the class field BTR, not to BTR2.
        BTR.AppendEntity(retPline) 'add polyline to model space block
        Trans.AddNewlyCreatedDBObject(retPline, True)
        '*******Add Tool Path to New Drawing

        Line_HMI = retPline

        'Add Layer if it does not exist.
        If newLT.Has(layername) = False Then
            Dim mapping As New IdMapping
            Dim objIdColl As New ObjectIdCollection
            Dim LayInDB As LayerTableRecord

            LayInDB = CType(LT(layername).GetObject(OpenMode.ForRead), LayerTableRecord)

            objIdColl.Add(LayInDB.ObjectId)

            newDB.WblockCloneObjects(objIdColl, newLT.ObjectId, mapping, DuplicateRecordCloning.Replace, False)
        End If

        'Copy object to new downstream drawing
        Dim mapping2 As New IdMapping
        Dim objIdColl2 As New ObjectIdCollection

        objIdColl2.Add(retPline.ObjectId)

        newDB.WblockCloneObjects(objIdColl2, newBTR.ObjectId, mapping2, DuplicateRecordCloning.Replace, False)

        ' Line_HMI is the same object as retPline. Erasing it after the clone leaves only the copy
        ' in newDB.
        Line_HMI.Erase()

    End Sub

#End Region

End Class
