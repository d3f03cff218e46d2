Option Strict On
Option Explicit On
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
''' <summary>
''' Per-part results of recognition. Dispose only sets the flag, and no member is released.
''' </summary>
Public Class CabPart

    Implements IDisposable
    ' Variable to track the object disposed state
    Private Disposed As Boolean

    ' Implement IDisposable
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.Disposed Then
        End If
        Me.Disposed = True
    End Sub

    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        ' This object will be cleaned up by the Dispose method.
        ' Therefore, you should call GC.SupressFinalize to
        ' take this object off the finalization queue
        ' and prevent finalization code for this object
        ' from executing a second time.
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' The only property with an initial value. A displacement by the zero vector is the identity,
    ''' so an unplaced part stays where it is.
    ''' </summary>
    Property PartDisplacementMatrix As Matrix3d = Matrix3d.Displacement(New Autodesk.AutoCAD.Geometry.Vector3d)
    Property PartPrefixOverride As String
    ''' <summary>
    ''' AssignedPartNumber and GroupNumber default to 0, so 0 cannot be told apart from unset.
    ''' </summary>
    Property AssignedPartNumber As Integer
    Property PreLayFlatOriginToFlatMat As Matrix3d
    Property OriginToFlatMat As Matrix3d
    ''' <summary>
    ''' EdgeBandCol, FeatureCenters, RotFcePlane and the outside point and bulge collections start
    ''' as Nothing. Check them before use.
    ''' </summary>
    Property EdgeBandCol As Collection
    Property HasEdgeBands As Boolean
    Property HasExtendedNestSymbolOnSide As Boolean
    Property HasExtendedNestSymbolOnTop As Boolean
    Property GrainDirection As Double
    Property StockName As String

    ''' <summary>
    ''' These hold strings, not ObjectId values.
    ''' </summary>
    Property HCabAsmSolid As String
    Property HTopHatch As String
    Property HBottomHatch As String
    ''' <summary>
    ''' Group number of the part
    ''' </summary>
    Property GroupNumber As Integer

    ''' <summary>
    ''' Returns the cabinet rec feature index of the top face
    ''' </summary>
    Property TopFceIndex As Integer

    ''' <summary>
    ''' Returns the cabinet rec feature index of the bottom face
    ''' </summary>
    Property BotFceIndex As Integer

    Dim sName As String
    ''' <summary>
    ''' Returns part name of the part object
    ''' </summary>
    Property Name As String
    ''' <summary>
    ''' MaterialIndex and MaterialID both refer to the material, but nothing here keeps them
    ''' consistent.
    ''' </summary>
    Property MaterialIndex As Integer
    Property Centroid As Point3d

    ''' <summary>
    ''' Returns the perimeter of the cabinet rec top face
    ''' </summary>
    Property TopPerimeter As Double

    ''' <summary>
    ''' Returns the perimeter of the cabinet rec bottom face
    ''' </summary>
    Property BotPerimeter As Double

    ''' <summary>
    ''' Returns the number of loops in the part top face
    ''' </summary>
    Property TopLoopCount As Integer

    ''' <summary>
    ''' Returns the number of loops in the part bottom face
    ''' </summary>
    Property BotLoopCount As Integer
    ''' <summary>
    ''' Volume, areas and perimeters are stored values. They are not recomputed from Extents.
    ''' </summary>
    Property Volume As Double

    ''' <summary>
    ''' Returns the flag indicating whether the back face exists
    ''' </summary>
    Property HasBackSide As Boolean
    ''' <summary>
    ''' Quantity starts at 0, not 1, until set.
    ''' </summary>
    Property Quantity As Integer
    Property Extents As Extents3d
    Property MomentsOfInertia As Autodesk.AutoCAD.Geometry.Vector3d
    Property TopArea As Double
    Property BotArea As Double
    ''' <summary>
    ''' Kept per part, separate from CabMaterial.Thickness, and nothing syncs the two.
    ''' </summary>
    Property Thickness As Double

    ''' <summary>
    ''' Returns the part fabrication file name minus path
    ''' </summary>
    Property Code As String

    ''' <summary>
    ''' Total number of features on the top face
    ''' </summary>
    Property TopFeatureCount As Integer

    ''' <summary>
    ''' Total number of features on the bottom face
    ''' </summary>
    Property BotFeatureCount As Integer

    ''' <summary>
    ''' Total number of thru features on the edges of the part
    ''' </summary>
    Property ThruFeatureCount As Integer

    ''' <summary>
    ''' Total number of features on the side faces
    ''' </summary>
    Property SideFeatureCount As Integer

    ''' <summary>
    ''' Direction of the longest side vector
    ''' </summary>
    Property LngSideVector As Autodesk.AutoCAD.Geometry.Vector3d

    ''' <summary>
    ''' Flag signifying whether the part belongs to an Inventor assembly
    ''' </summary>
    Property InventorPart As Boolean
    ''' <summary>
    ''' An ObjectId is only valid for the drawing it came from.
    ''' </summary>
    Property MaterialID As Autodesk.AutoCAD.DatabaseServices.ObjectId
    Property FeatureCenters As Collection

    ''' <summary>
    ''' Returns the current top face plane
    ''' </summary>
    Property RotFcePlane As Autodesk.AutoCAD.Geometry.Plane
    Property HasBiscuitFeature As Boolean
    Property HasXAxisSymbol As Boolean
    Property HasBottomSymbol As Boolean
    Property FlattenedWithXAxisSymbol As Boolean

    ''' <summary>
    ''' Returns the outside point collection defining the outside shape of the part.
    ''' </summary>
    ''' <returns>Point3DCollection</returns>
    Property OutsidePointsCol As Autodesk.AutoCAD.Geometry.Point3dCollection

    ''' <summary>
    ''' Returns a collection of outside shape bulges.
    ''' </summary>
    ''' <returns>DoubleCollection</returns>
    Property OutsideBulgeCol As Autodesk.AutoCAD.Geometry.DoubleCollection
End Class
