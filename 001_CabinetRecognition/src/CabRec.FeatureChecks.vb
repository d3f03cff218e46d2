Option Explicit On
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.BoundaryRepresentation

Imports System.Math

Imports System.Runtime.InteropServices

Imports System.Collections.ObjectModel

Imports drareDex.ServiceInterface
Imports drareDex.DataService
Imports drareDex.AutoCAD


Imports Vroni.Classes.Utility
Imports VroniLib

Partial Public Class CabRec

#Region "Variables"   

#End Region

    ''' <summary>
    ''' Sets Info.TouchesTop and Info.TouchesBottom for sol by checking it against solids already
    ''' sorted into the three collections. Two Z values count as level when they differ by less than
    ''' 0.001.
    ''' </summary>
    Private Function FeatureInfoCheck(ByVal TouchesTop As Boolean, ByVal TouchesBot As Boolean, ByVal sol As Solid3d, ByRef Info As FeatureInfo, ByRef TopTouchingCollection As Dictionary(Of ObjectId, Integer), _
                                     ByRef BottomTouchingCollection As Dictionary(Of ObjectId, Integer), ByRef NoTopOrBottomCollection As Dictionary(Of ObjectId, Integer)) As Boolean


        Dim solBig As Solid3d

        Dim error_ As Boolean

        error_ = False


        '****************************************************************************CHECK FOR OTHER PARTS STILL TOUCHING IT****************************************************************************

        '****************************************** - Check Top Touching **********************************************

        '*** Check if sol touches top***
        If TouchesTop Then
            If TopTouchingCollection.ContainsKey(sol.ObjectId) Then
                Info.TouchesTop = True
                '*** If solid touches bottom as well, check it against the bottom touching objects in the collection
                If TouchesBot And BottomTouchingCollection.Count > 0 Then
                    For Each kvp As KeyValuePair(Of ObjectId, Integer) In BottomTouchingCollection
                        solBig = Trans.GetObject(kvp.Key, OpenMode.ForRead)
                        '*** Check if the longest object in the DIR of the thickness also has a feature that is above it in the same direction as the first object's thickness
                        '*** If the solid IS above it at ANY point then the solid touches the bottom as well
                        If Abs(solBig.GeometricExtents.MaxPoint.Z - sol.GeometricExtents.MinPoint.Z) < 0.001 Then
                            If SupportFunctions.IsFeatureContainedInFeature(solBig, sol, sol.GeometricExtents.MaxPoint.Z) Then
                                Info.TouchesBottom = True
                                Exit For
                            Else
                                Info.TouchesBottom = False
                            End If
                        End If
                    Next
                Else
                    Info.TouchesBottom = False
                End If
            End If
        End If

        '****************************************** - Check Bottom Touching **********************************************

        '*** Check if sol touches bottom***
        If TouchesBot Then
            ' When TopTouchingCollection is empty this block is skipped and Info.TouchesBottom
            ' keeps its earlier value.
            If BottomTouchingCollection.ContainsKey(sol.ObjectId) And TopTouchingCollection.Count > 0 Then
                Info.TouchesBottom = True
                '*** Check it against the top touching objects in the collection
                For Each kvp As KeyValuePair(Of ObjectId, Integer) In TopTouchingCollection
                    solBig = Trans.GetObject(kvp.Key, OpenMode.ForRead)
                    '*** Check if the longest object in the DIR of the thickness also has a feature that is below it in the same direction as the first object's thickness
                    '*** If the solid IS below it at ANY point then the solid touches the top as well
                    If Abs(solBig.GeometricExtents.MinPoint.Z - sol.GeometricExtents.MaxPoint.Z) < 0.001 Then
                        If SupportFunctions.IsFeatureContainedInFeature(solBig, sol, sol.GeometricExtents.MaxPoint.Z) Then
                            Info.TouchesTop = True
                            Exit For
                        Else
                            Info.TouchesTop = False
                        End If
                    End If
                Next
            End If
        End If


        '****************************************************************************CHECK FOR OTHER PARTS STILL TOUCHING IT****************************************************************************
        If NoTopOrBottomCollection.ContainsKey(sol.ObjectId) Then
            If TouchesTop Then
                For Each kvp As KeyValuePair(Of ObjectId, Integer) In TopTouchingCollection
                    solBig = Trans.GetObject(kvp.Key, OpenMode.ForRead)
                    '*** Check if the longest object in the DIR of the thickness also has a feature that is below it in the same direction as the first object's thickness
                    '*** If the solid IS below it at ANY point then the solid touches the top as well
                    If Abs(solBig.GeometricExtents.MinPoint.Z - sol.GeometricExtents.MaxPoint.Z) < 0.001 Then
                        If SupportFunctions.IsFeatureContainedInFeature(solBig, sol, sol.GeometricExtents.MaxPoint.Z) Then
                            Info.TouchesTop = True
                            Exit For
                        Else
                            Info.TouchesTop = False
                        End If
                    End If
                Next
                If Info.TouchesTop Then
                    '*** If it does, add it to the top touching objects
                    TopTouchingCollection.Add(sol.ObjectId, TopTouchingCollection.Count)
                    error_ = True
                End If
            End If
            If TouchesBot Then
                '***Check all current parts in the bottom dictionary to see if they touch anything
                For Each kvp As KeyValuePair(Of ObjectId, Integer) In BottomTouchingCollection
                    solBig = Trans.GetObject(kvp.Key, OpenMode.ForRead)
                    '*** Check if the longest object in the DIR of the thickness also has a feature that is above it in the same direction as the first object's thickness
                    '*** If the solid IS above it at ANY point then the solid touches the bottom as well
                    If Abs(solBig.GeometricExtents.MaxPoint.Z - sol.GeometricExtents.MinPoint.Z) < 0.001 Then
                        If SupportFunctions.IsFeatureContainedInFeature(solBig, sol, sol.GeometricExtents.MaxPoint.Z) Then
                            Info.TouchesBottom = True
                            Exit For
                        Else
                            Info.TouchesBottom = False
                        End If
                    End If
                Next
                If Info.TouchesBottom Then
                    '*** If it does, add it to the bottom touching objects
                    BottomTouchingCollection.Add(sol.ObjectId, BottomTouchingCollection.Count)
                    error_ = True
                End If
            End If
            If Info.TouchesTop Or Info.TouchesBottom Then
                ' A solid leaves NoTopOrBottomCollection only after it has joined the top or
                ' bottom collection, so it is moved and never listed in both.
                NoTopOrBottomCollection.Remove(sol.ObjectId)
            End If
        End If

        ' True only when sol was moved from NoTopOrBottomCollection into the top or bottom
        ' collection during this call. All three dictionaries are changed in place.
        Return error_
    End Function

    Private Function AllHolesCheck(ByRef oSol As Solid3d, ByRef newSolIDs() As ObjectId, ByRef newSolCnt As Double) As Boolean
        Dim solBrep As Brep
        Dim face As Face
        Dim bBlock As BoundBlock3d = Nothing
        Dim allLoops As Boolean

        Dim unitTol As Double = 1.0
        Dim TempList As New List(Of ObjectId)
        Dim i As Integer

        Dim TEMP_newSolids As New List(Of ObjectId)

        Dim IDstoCheck() As ObjectId = Nothing
        Dim solsToCheck() As Solid3d = Nothing
        Dim UBound_IDs As Integer = 0

        Dim ZeroTol As Double = 1.0

        Dim cSol As Solid3d
        Dim copySol As Solid3d

        ' ZeroTol = 10^-(Decs-1). For Decs = 4 it is 0.001, and for Decs of 1 or less it stays
        ' 1.0.
        For i = 1 To Settings.Decs - 1
            ZeroTol = ZeroTol * 0.1
        Next

        '*** Change the tolerance for the face checks depending on metric or imperial units
        Settings.Measurement = CInt(Core.Application.GetSystemVariable("MEASUREMENT"))
        If Settings.Measurement = MeasureSetting.Metric Then
            unitTol = 1.0
        ElseIf Settings.Measurement = MeasureSetting.Imperial Then
            ' The flat-face tolerance is ZeroTol * unitTol. With Decs = 4 this is 0.001 for metric
            ' or 0.0254 for imperial. Any other MEASUREMENT value keeps unitTol at 1.0.
            unitTol = 25.4
        End If
        '*** Make a copy of the solid for testing
        copySol = CType(oSol.Clone, Solid3d)
        '*** Get the brep
        solBrep = New Brep(copySol)

        '*** Use a new brep block to work with the solid. This ensures disposal.
        Using solBrep
            ' More than one complex means the solid is made of separate lumps. The unsplit clone
            ' is appended first, so IDstoCheck holds the whole clone followed by its pieces, and
            ' each one is tested.
            If solBrep.Complexes.Count > 1 Then
                '*** If the solid is not a contiguous solid, separate the pieces and add them to a collection
                '*** Be sure to plunk the finished version into the database and the BTR

                BTR.AppendEntity(copySol)
                Trans.AddNewlyCreatedDBObject(copySol, True)

                ReDim Preserve IDstoCheck(UBound_IDs)
                IDstoCheck(UBound_IDs) = copySol.ObjectId
                UBound_IDs += 1

                '*** Separate the bodies off the solid
                solsToCheck = copySol.SeparateBody

                '*** Read through the separated solids and if they have volume, add them to the Database & BTR
                For solIndex As Integer = 0 To UBound(solsToCheck)
                    Dim solid3Dd As Solid3d = solsToCheck(solIndex)
                    Dim solPass As Boolean = True
                    Try
                        ' Pieces under 0.000001 cubic units are treated as flat and dropped. They
                        ' were never added to the database, so they are disposed here.
                        If solid3Dd.MassProperties.Volume < 0.000001 Then
                            solPass = False
                        End If
                    Catch ex As System.Exception
                        '*** If a flat object crashes a mass properties, you can't use it
                        solPass = False
                    End Try

                    '*** Exclude solids with no volume
                    If solPass Then
                        BTR.AppendEntity(solid3Dd)
                        Trans.AddNewlyCreatedDBObject(solid3Dd, True)

                        ReDim Preserve IDstoCheck(UBound_IDs)
                        IDstoCheck(UBound_IDs) = solid3Dd.ObjectId
                        UBound_IDs += 1
                    Else
                        solid3Dd.Dispose()
                    End If

                Next
            Else
                '*** If the solid is just the original, add it to the Database & BTR
                BTR.AppendEntity(copySol)
                Trans.AddNewlyCreatedDBObject(copySol, True)

                ReDim Preserve IDstoCheck(UBound_IDs)
                IDstoCheck(UBound_IDs) = copySol.ObjectId
                UBound_IDs += 1
            End If
        End Using

        For Each solID As ObjectId In IDstoCheck
            '*** Get the solids from the databse and check them for holes in faces
            '*** Open the solid from the database
            cSol = Trans.GetObject(solID, OpenMode.ForRead)

            '*** Get the brep
            solBrep = New Brep(cSol)

            '*** Use a new brep block to work with the solid. This ensures disposal.
            Using solBrep
                ' A face counts as flat only when its Z extent is under ZeroTol * unitTol. Only
                ' faces parallel to the XY plane are tested, and vertical faces never fail the
                ' check.
                For Each face In solBrep.Faces
                    '*** The face is the potentially problematic object
                    Using face
                        Try
                            ' allLoops is reset for every face. A face that is not flat, or one
                            ' whose test throws, leaves it True. Only a flat face with a loop of
                            ' more than one edge makes it False and ends the scan.
                            allLoops = True
                            '*** Get the boundblock of the face
                            bBlock = face.BoundBlock

                            '*** Check to make sure the face is flat
                            If Abs(bBlock.GetMaximumPoint.Z - bBlock.GetMinimumPoint.Z) < ZeroTol * unitTol Then
                                '*** Get the loops for the face
                                For Each faceLoop As BoundaryLoop In face.Loops
                                    Using faceLoop
                                        ' Only exterior and interior loops are tested, and other
                                        ' loop types are ignored. A loop with a single edge is a
                                        ' closed curve such as a circle.
                                        If faceLoop.LoopType = LoopType.LoopExterior Or faceLoop.LoopType = LoopType.LoopInterior Then
                                            '*** If the loop is an exterior or interior loop, check if it only has one edge
                                            '*** If it does, there is an arc there
                                            If faceLoop.Edges.Count <> 1 Then
                                                allLoops = False
                                                Exit For
                                            End If
                                        End If
                                    End Using
                                Next

                                If allLoops = False Then
                                    Exit For
                                End If
                            End If
                        Catch ex As System.Exception
                        End Try
                    End Using
                Next
                '*** If all of the loops were loops with 1 edge, a broken down solid is also created from it
                If allLoops Then
                    ' newSolCnt is a Double used as the next free index. The array grows by one
                    ' and is passed ByRef, so the caller sees each accepted piece. Accepted pieces
                    ' stay in the database.
                    ReDim Preserve newSolIDs(CType(newSolCnt, Integer))
                    newSolIDs(CType(newSolCnt, Integer)) = cSol.ObjectId
                    newSolCnt += 1
                Else
                    TempList.Add(solID)
                End If
            End Using
        Next

        If TempList.Count > 0 Then
            If TempList.Count > 1 Then
                '*** If the list is more than 1 item, union it back together. Otherwise, use the first item
                '*** Open the original solid for writing
                copySol = Trans.GetObject(TempList(0), OpenMode.ForWrite)
                ' Every piece that failed the hole test is united into the first one, leaving a
                ' single solid.
                For i = 1 To TempList.Count - 1
                    '*** Open all other objects for writing
                    cSol = Trans.GetObject(TempList(i), OpenMode.ForWrite)
                    '*** Create a union between the solids
                    copySol.BooleanOperation(BooleanOperationType.BoolUnite, cSol)
                    cSol.Erase()
                Next
            Else
                '*** There was only one solid, so get it from the version in the drawing
                copySol = Trans.GetObject(TempList(0), OpenMode.ForWrite)
            End If
            ' Through ByRef, oSol is replaced with a clone of the united result that is not in the
            ' database. The database copy is erased next.
            oSol = CType(copySol.Clone, Solid3d)
            '*** Delete it from the screen
            If Not IsNothing(copySol) Then
                copySol.Erase()
                If Not copySol.IsDisposed Then
                    copySol.Dispose()
                End If
            End If
        Else
            ' True means every piece had only single-edge loops on its flat faces. In that case
            ' oSol is left unchanged.
            Return True
        End If

        ' False means oSol now holds the leftover solid whose faces did not pass.
        Return False
    End Function


    ''' <summary>
    ''' Returns True when Solid_1 sits directly on Solid_2 and the bottom face of Solid_1 and the
    ''' top face of Solid_2 have nearly equal area. When the two are not level, the function reaches
    ''' its end without a Return and yields Nothing.
    ''' </summary>
    Private Function CheckSolidFaceAreas(ByVal Solid_1 As Solid3d, ByVal Solid_2 As Solid3d)
        Dim solBrep As Brep
        Dim face As Face
        Dim extBlock1 As Extents3d
        Dim extBlock2 As Extents3d
        Dim bBlock As BoundBlock3d = Nothing
        Dim area1 As Double
        Dim area2 As Double

        Dim ZeroTol As Double = 1.0

        For p = 1 To Settings.Decs - 1
            ZeroTol = ZeroTol * 0.1
        Next


        extBlock1 = Solid_1.GeometricExtents
        extBlock2 = Solid_2.GeometricExtents

        If Abs(extBlock1.MinPoint.Z - extBlock2.MaxPoint.Z) < ZeroTol * Units Then
            '*** Get the brep
            solBrep = New Brep(Solid_1)

            '*** Use a new brep block to work with the solid. This ensures disposal.
            Using solBrep
                For Each face In solBrep.Faces
                    '*** The face is the potentially problematic object
                    Using face
                        ' Only BoundaryRepresentation exceptions are swallowed here, and any other
                        ' exception leaves the function.
                        Try

                            '*** Get the boundblock of the face
                            bBlock = face.BoundBlock

                            '*** Check to make sure the face is flat
                            If Abs(bBlock.GetMaximumPoint.Z - bBlock.GetMinimumPoint.Z) < ZeroTol * Units Then
                                ' This takes the first flat face lying at Solid_1's lowest Z,
                                ' which is its bottom face. If no such face is found, area1 stays
                                ' 0.
                                If Abs(bBlock.GetMinimumPoint.Z - extBlock1.MinPoint.Z) < ZeroTol * Units Then
                                    '*** If the face is in the right place, find the area
                                    area1 = face.GetArea
                                    Exit For
                                End If
                            End If
                        Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                        End Try
                    End Using
                Next
            End Using

            '*** Get the brep
            solBrep = New Brep(Solid_2)

            '*** Use a new brep block to work with the solid. This ensures disposal.
            Using solBrep
                For Each face In solBrep.Faces
                    '*** The face is the potentially problematic object
                    Using face
                        Try

                            '*** Get the boundblock of the face
                            bBlock = face.BoundBlock

                            '*** Check to make sure the face is flat
                            If Abs(bBlock.GetMaximumPoint.Z - bBlock.GetMinimumPoint.Z) < ZeroTol * Units Then
                                ' A flat face at Solid_2's highest Z is its top face. If none is
                                ' found, area2 stays 0.
                                If Abs(bBlock.GetMinimumPoint.Z - extBlock2.MaxPoint.Z) < ZeroTol * Units Then
                                    '*** If the face is in the right place, find the area
                                    area2 = face.GetArea
                                    Exit For
                                End If
                            End If
                        Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                        End Try
                    End Using
                Next
            End Using

            ' Areas are compared with the same tolerance used for lengths. With ZeroTol 0.001 and
            ' Units 1, areas of 12.0 and 12.0008 match. Only the first matching face of each solid
            ' is measured.
            If Abs(area2 - area1) < ZeroTol * Units Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

    '*** This is used to create a solid that has a large face bumping onto the next solid
    Private Sub CreateNewSolid(ByVal newSolIDs() As ObjectId, ByVal CurrentIndex As Integer, ByRef sol As Solid3d)
        Dim solBig As Solid3d
        Dim extBlock1 As Extents3d
        Dim solExtBlock1 As Extents3d
        Dim bBlock As BoundBlock3d = Nothing
        Dim otherFaceCnt As Integer = 0
        Dim otherFaceCnt_2 As Integer = 0
        Dim thereAreFaces As Boolean = False
        Dim thereAreFaces_2 As Boolean = False

        solExtBlock1 = sol.GeometricExtents

        Dim ZeroTol As Double = 1.0
        For p = 1 To Settings.Decs - 1
            ZeroTol = ZeroTol * 0.1
        Next

        '*** First check all solids before this one for an identical thickness
        For i = CurrentIndex - 1 To 0 Step -1

            solBig = Trans.GetObject(newSolIDs(i), OpenMode.ForWrite)
            '*** Find the minimum value of the newsolid's thickness
            extBlock1 = solBig.GeometricExtents


            If Abs(extBlock1.MinPoint.Z - solExtBlock1.MaxPoint.Z) < ZeroTol * Units Then
                Exit For
            End If

        Next

        ' Tested again because the loop can end without a match, which leaves extBlock1 and solBig
        ' holding index 0.
        If Abs(extBlock1.MinPoint.Z - solExtBlock1.MaxPoint.Z) < ZeroTol * Units Then
            Dim solBrep As Brep
            Dim face As Face
            solBrep = New Brep(solBig)

            Using solBrep
                For Each face In solBrep.Faces
                    Using face
                        Try
                            '*** Get the boundblock of the face
                            bBlock = face.BoundBlock
                            '*** Check to make sure the face is flat
                            If Abs(bBlock.GetMaximumPoint.Z - bBlock.GetMinimumPoint.Z) < ZeroTol * Units Then
                                ' On solBig, a flat face at the height of sol's top is solBig's
                                ' bottom face.
                                If Abs(bBlock.GetMinimumPoint.Z - solExtBlock1.MaxPoint.Z) < ZeroTol * Units Then
                                    Dim tempBlock As New Extents3d(bBlock.GetMinimumPoint, bBlock.GetMaximumPoint)
                                    thereAreFaces = True
                                    Exit For
                                End If
                            End If
                            ' otherFaceCnt ends as the position of the matched face in enumeration
                            ' order. It counts every earlier face that did not throw.
                            otherFaceCnt += 1
                        Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                        End Try
                    End Using

                Next
            End Using

            solBrep = New Brep(sol)

            Using solBrep
                For Each face In solBrep.Faces
                    Using face
                        Try
                            '*** Get the boundblock of the face
                            bBlock = face.BoundBlock
                            '*** Check to make sure the face is flat
                            If Abs(bBlock.GetMaximumPoint.Z - bBlock.GetMinimumPoint.Z) < ZeroTol * Units Then
                                ' On sol, the same test picks out its top face.
                                If Abs(bBlock.GetMinimumPoint.Z - solExtBlock1.MaxPoint.Z) < ZeroTol * Units Then
                                    Dim tempBlock As New Extents3d(bBlock.GetMinimumPoint, bBlock.GetMaximumPoint)
                                    thereAreFaces_2 = True
                                    Exit For
                                End If
                            End If
                            otherFaceCnt_2 += 1
                        Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                        End Try
                    End Using

                Next

            End Using

            If thereAreFaces And thereAreFaces_2 Then
                ' Clones are passed, together with the position of each matched face.
                If Me.FireRaysBetweenSolids(CType(sol.Clone, Solid3d), otherFaceCnt_2, CType(solBig.Clone, Solid3d), otherFaceCnt) Then
                    '*** Extrude a face up 
                    Me.ExtrudeSolidFace(sol, Abs(extBlock1.MaxPoint.Z - solExtBlock1.MaxPoint.Z), True)
                End If
            End If
        End If


    End Sub

End Class
