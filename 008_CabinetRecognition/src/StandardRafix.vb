Imports Acge = Autodesk.AutoCAD.DatabaseServices
Imports Acad = Autodesk.AutoCAD.Geometry

Partial Public Class StandardRafix
    Implements IFeatureAlgorithm

End Class
