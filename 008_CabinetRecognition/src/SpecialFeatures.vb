' Holds a feature check on one 3D solid that takes the solid's Z range, corner points, extents and
' transforms together with the feature collection and returns a Boolean. The instance keeps an
' IsGroove flag between calls. The ByRef Features, solt and completed parameters let the check
' hand changed values back to the caller.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports scWCFCommonIntf.Old_CommonClasses

Public Class SpecialFeatures

    Public Sub New()

    End Sub

    Public ReadOnly Property Units() As Double
        Get
           
        End Get
    End Property

    Public Property IsGroove() As Boolean


    ''' <summary>
    ''' Extents3d, Matrix3d and Point3d are value types, so the ByVal ones arrive as copies that the
    ''' method cannot change for the caller.
    ''' </summary>
    Public Function SpecialFeatureCheck(ByRef Features As Collection, _
                                        ByRef solt As Solid3d, ByVal topZ As Double, _
                                        ByVal botZ As Double, ByVal maxPt As Point3d, _
                                        ByVal minPt As Point3d, ByVal solextents As Extents3d, _
                                        ByVal mat As Matrix3d, ByRef completed As Boolean, _
                                        ByVal oextents As Extents3d, ByVal omat As Matrix3d, _
                                        ByVal CustomOutsideShape As Boolean) As Boolean

       

    End Function
End Class
