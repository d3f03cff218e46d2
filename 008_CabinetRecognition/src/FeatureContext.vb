' Carries the working state of one feature pass: the solid in use (Solc), its top and bottom
' heights, bounding points and extents, a transform and flags. OriginalSolid and OriginalMat sit
' alongside Solc and Mat. Every member is an auto-property with no checks.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

Public Class FeatureContext
    Public Property Solc As Solid3d
    Public Property TopZ As Double
    Public Property BotZ As Double
    Public Property MaxPt As Point3d
    Public Property MinPt As Point3d
    Public Property SolExtents As Extents3d
    Public Property Mat As Matrix3d
    Public Property Completed As Boolean
    Public Property CutPlaneLayerName As String
    Public Property CustomOutsideShape As Boolean
    Public Property PartExtents As Extents3d
    Public Property IsGroove As Boolean
    Public Property OriginalSolid As Solid3d
    Public Property OriginalMat As Matrix3d
    Public Property FeatInFeat As Boolean
    Public Property Info As FeatureInfo
End Class
