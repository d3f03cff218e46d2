' Groups routines that work on AutoCAD polylines for a medial-axis construction, with helpers for
' inscribed and ray-cast circles, smoothing, start points and arc centres from bulge values;
' several take the caller's BlockTableRecord and Transaction, so they run inside one open
' transaction.
Imports Autodesk.AutoCAD.EditorInput
Imports System.Math
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Geometry

Public Class MedialAxisTransform

    ''' <summary>
    ''' BTR and Trans are passed ByRef, so the method could replace the caller's variables
    ''' themselves, not only use the objects they refer to.
    ''' </summary>
    Public Function DevelopMA(Pline As Polyline, minDiameter As Double, ByRef BTR As BlockTableRecord, ByRef Trans As Transaction) As Boolean

        ' The result is set to True before the Return, so every call yields True.
        DevelopMA = True

        Return DevelopMA

    End Function

    Public Function MinimallyInscribedCircle(ByRef BTR As BlockTableRecord, ByRef Trans As Transaction, MinRad As Double, units As Double) As Double

    End Function

    Public Function GetMICDelta(ByRef BTR As BlockTableRecord, ByRef Trans As Transaction, units As Double) As Double


    End Function

    Public Function MinimallyRayCastCircle(Pline As Polyline, dir As Integer, segs As Integer, ByRef BTR As BlockTableRecord, ByRef Trans As Transaction) As Double

    End Function

    Public Function C1Continuity(Pline As Polyline, cRad As Double) As Polyline

    End Function

    Public Function GetMidPointofLongestSegment(ByRef Pline As Polyline) As Point3d


    End Function


    Public Function NewStartPoint(ePline As Polyline, ipt As Point3d) As Polyline

    End Function

    ''' <summary>
    ''' The points arrive as Double arrays, and the result is a Double array as well.
    ''' </summary>
    Public Function Find_Arc_Center(ByVal bulge As Double, startpoint As Double(), endpoint As Double()) As Double()

        ' Dim cenpt(2) gives an upper bound of 2, so the array holds three elements, indexes 0 to
        ' 2, each 0.0 until set.
        Dim cenpt(2) As Double
        Return cenpt
    End Function


    ' Normalize Bulge Angle

    Public Function normarc(ang As Double) As Double
    End Function

End Class
