' Class form of one face record: index, height, area, bounds, edge count and normal, with the
' SharedEdges collection held by reference.
Imports Autodesk.AutoCAD.Geometry

Public Class FaceInfo
    Public Property FaceInx As Integer
    Public Property FaceZ As Double
    Public Property Area As Double
    Public Property BndBox As BoundBlock3d
    Public Property NumOfEdges As Integer
    Public Property MinPt As Point3d
    Public Property MaxPt As Point3d
    Public Property FaceNormal As Vector3d
    Public Property SharedEdges As Collection
End Class
