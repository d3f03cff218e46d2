' Carries per-feature flags, a solid transform, a layer name and a solid-id map as settable
' properties; OptimizingSolids stays Nothing until a caller assigns a dictionary.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

Public Class FeatureInfo
    Public Property OnTop() As Boolean

    Public Property TouchesTop() As Boolean

    Public Property TouchesBottom() As Boolean

    Public Property Solid_Matrix() As Matrix3d

    Public Property CutPlaneLayerName() As String

    Public Property IsOptimized() As Boolean

    Public Property OptimizingSolids() As Dictionary(Of ObjectId, ObjectId)

End Class
