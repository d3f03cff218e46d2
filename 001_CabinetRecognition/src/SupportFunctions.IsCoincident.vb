' Decides whether a polyline lies on a profile polyline when both are projected to the profile's
' Z. It rejects degenerate inputs and accepts near-identical shapes at once. Otherwise it filters
' by the centers of the bounding boxes and walks the line's segments, counting those whose start,
' midpoint and end all sit on the profile. Before the walk it passes the line and the midpoint of
' its first segment to NewStartPoint, so the vertices read in the loop are those after that call.
' A thickness comparison is the final gate.
Option Explicit On
Option Strict On

Imports System.Math
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports SolidApp = Autodesk.AutoCAD.ApplicationServices.Application
Imports Autodesk.AutoCAD.GraphicsInterface
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.Windows
Imports System.Drawing.Color
Imports rColor = Autodesk.AutoCAD.Colors.Color
Imports vbCon = Microsoft.VisualBasic.Constants
Imports vbStr = Microsoft.VisualBasic.Strings
Imports vbCnv = Microsoft.VisualBasic.Conversion
Imports vbIntr = Microsoft.VisualBasic.Interaction
Imports vbMB = Microsoft.VisualBasic.MsgBoxStyle
Imports System.Drawing
Imports CSExtensions
Imports SystemExtension.ExtensionClass

Partial Module SupportFunctions

#Region "Part 4"
#Region "Partial 15"
    Public Function IsCoincident(ProfilePL As Autodesk.AutoCAD.DatabaseServices.Polyline, pline As Autodesk.AutoCAD.DatabaseServices.Polyline) As Boolean
        ' A zero-length line, or a closed one with no area, is never treated as coincident.
        If pline.Length < 0.001 Or (pline.Closed And pline.Area < 0.001) Then Return False
        If ProfilePL.Length < 0.001 Or (ProfilePL.Closed And ProfilePL.Area < 0.001) Then Return False
        Dim b1 As Extents3d = ProfilePL.Bounds.Value
        Dim b2 As Extents3d = pline.Bounds.Value
        ' Fast path: the lengths agree within 0.001, the vertex counts are equal and both extents
        ' corners match, so the shapes are taken as the same.
        If Abs(ProfilePL.Length - pline.Length) < 0.001 And ProfilePL.NumberOfVertices = pline.NumberOfVertices Then
            If b1.MaxPoint.DistanceTo(b2.MaxPoint) < 0.001 And
                b1.MinPoint.DistanceTo(b2.MinPoint) < 0.001 Then Return True
        End If
        Dim centerOfPanel As New Point3d((b1.MinPoint.X + b1.MaxPoint.X) / 2, (b1.MinPoint.Y + b1.MaxPoint.Y) / 2, 0)
        Dim centerOfLine As New Point3d((b2.MinPoint.X + b2.MaxPoint.X) / 2, (b2.MinPoint.Y + b2.MaxPoint.Y) / 2, 0)
        ' And binds tighter than Or, so this passes when either center lies strictly inside the
        ' other box. A horizontal line from (0,5) to (10,5) has MinY = MaxY = 5, so no point can
        ' be strictly inside its box in Y, and only the second clause can pass.
        If (centerOfPanel.X > b2.MinPoint.X) And (centerOfPanel.X < b2.MaxPoint.X) And
            (centerOfPanel.Y > b2.MinPoint.Y) And (centerOfPanel.Y < b2.MaxPoint.Y) Or
            (centerOfLine.X > b1.MinPoint.X) And (centerOfLine.X < b1.MaxPoint.X) And
            (centerOfLine.Y > b1.MinPoint.Y) And (centerOfLine.Y < b1.MaxPoint.Y) Then

        Else
            Return False
        End If
        Try
            Dim Elev As Double = ProfilePL.Elevation
            Dim Elev2 As Double = pline.Elevation
            ' Every test point is moved to this Z, so a difference in Z alone does not prevent a
            ' match.
            Dim zAxe As Double = ProfilePL.GetPoint3dAt(0).Z ' Correct Z position of section
            Dim i As Integer = 0
            Dim closed As Boolean = pline.Closed
            Dim pt1, pt2, SPoint, EPoint, pt3 As Point3d
            Dim dist1, dist2, avgDist As Double
            Dim coinEndCount As Integer = 0
            Dim endOfPline As Boolean = False
            pt1 = pline.GetPoint3dAt(0)
            dist1 = pline.GetDistAtPoint(pt1)
            pt2 = pline.GetPoint3dAt(1)
            dist2 = pline.GetDistAtPoint(pt2)
            ' For a first segment whose ends lie at distances 0 and 10, this gives 5. A result
            ' near zero skips the NewStartPoint call.
            avgDist = (dist1 + dist2) / 2
            If Abs(avgDist) > 0.0001 Then
                pt3 = pline.GetPointAtDist(avgDist)
                NewStartPoint(pline, pt3)
            End If

            Do
                Dim last As Boolean = False
                pt1 = pline.GetPoint3dAt(i)
                dist1 = pline.GetDistAtPoint(pt1)
                pt1 = New Point3d(pt1.X, pt1.Y, zAxe)

                SPoint = ProfilePL.GetClosestPointTo(pt1, False)

                ' A closed line wraps from its last vertex back to vertex 0. An open line ends on
                ' the segment into its final vertex.
                If closed And i + 1 > pline.NumberOfVertices - 1 Then
                    pt2 = pline.GetPoint3dAt(0)
                    last = True
                Else
                    pt2 = pline.GetPoint3dAt(i + 1)
                    If Not closed And i + 1 = pline.NumberOfVertices - 1 Then
                        last = True
                    End If
                End If
                ' Get distance to pt2
                dist2 = pline.GetDistAtPoint(pt2)
                pt2 = New Point3d(pt2.X, pt2.Y, zAxe)

                ' Segments of zero length are skipped.
                If pt1.DistanceTo(pt2) > 0.001 Then
                    ' A distance near zero means pt2 is the start point on the closing segment.
                    ' Using the full length keeps the midpoint on that segment: for length 40 with
                    ' the last vertex at 30, the midpoint falls at 35.
                    If dist2 < 0.0001 Then dist2 = pline.Length
                    ' Get closestpoint of Pt2 on profile
                    EPoint = ProfilePL.GetClosestPointTo(pt2, False)

                    avgDist = (dist1 + dist2) / 2
                    ' Get coincident point with profile
                    ' 1. Get point on cabinet profile
                    pt3 = pline.GetPointAtDist(avgDist)
                    pt3 = New Point3d(pt3.X, pt3.Y, zAxe)
                    ' 2. Get coincident point on cabinet profile
                    Dim pt4 As Point3d = ProfilePL.GetClosestPointTo(pt3, False)

                    ' A segment counts only when its start, midpoint and end each lie within
                    ' 0.0001 of their closest point on the profile.
                    If pt1.DistanceTo(SPoint) < 0.0001 And pt3.DistanceTo(pt4) < 0.0001 Then
                        If pt2.DistanceTo(EPoint) < 0.0001 Then

                            coinEndCount += 1
                            ' test if distance is equal for next vertex
                            pt2.DistanceTo(pline.EndPoint)

                        End If
                    End If
                End If
                If last Then
                    endOfPline = True
                Else
                    i += 1
                End If
            Loop Until endOfPline
            ' At least one segment must lie fully on the profile.
            If coinEndCount = 0 Then
                Return False ' No end point on cabinet profile coincide with pline start/endpoint
            End If
            ' Thicknesses are compared by magnitude. A difference above 0.001 rejects the pair
            ' only when the line is thicker than the profile.
            If Abs(Abs(pline.Thickness) - Abs(ProfilePL.Thickness)) > 0.001 Then
                If Abs(pline.Thickness) > Abs(ProfilePL.Thickness) Then
                    Return False
                End If
            End If
        Catch ex As System.Exception
            ' Any exception is reported to the user, and the pair is treated as not coincident.
            MsgBox("Exception. CabRec.IsCoincident: " & ex.Message, vbMB.Critical, "Solid-CIM 3D")
            Return False
        End Try
        Return True
    End Function
#End Region
#End Region

End Module
