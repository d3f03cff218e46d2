' Gathers geometry helpers built on the AutoCAD API: plane math on points, angles, bulges and
' arcs; conversions among polylines, circles, ellipses and boundary loops; tests on solid faces,
' edges, extents and points; and routines that order, extend or trim feature collections. As a
' Module, its members are called without an instance and it declares no fields of its own. Many
' helpers take ByRef arguments, so a Polyline, Collection or array passed in may be replaced or
' reordered for the caller.
Imports System.Math
Imports Autodesk.AutoCAD.ApplicationServices
Imports scGeneralFunctions
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.BoundaryRepresentation


Module SupportFunctions

    Sub Initialize(ByRef ent As Entity)

    End Sub

    ''' <summary>
    ''' ByRef lets the callee swap the caller's Ellipse reference, while the result comes back as
    ''' the returned Polyline.
    ''' </summary>
    Function EllipseToPline(ByRef Ellipse As Ellipse) As Polyline

    End Function

    Public Function Radians(ByVal Dgrs As Double) As Double


    End Function
   

    ''' <summary>
    ''' By the formula below, a semicircle (included angle pi) has bulge tan(pi/4) = 1, a quarter
    ''' circle tan(pi/8) ≈ 0.414 and a straight segment 0; a negative bulge marks a clockwise arc.
    ''' </summary>
    Function Bulge3pts(ByVal pt1() As Double, ByVal pt2() As Double, ByVal pt3() As Double) As Double

        ' Bulge = tan(included_Angle/4)
        ' INCLUDED_ANGLE = {Atn[(y3-yc)/(x3-xc)] - Atn[(y1-yc)/(x1-xc)]}MOD2PI

       
    End Function

    ''' <summary>
    ''' Distance and GeoDistance share this four-coordinate signature, as do Angle2Points and
    ''' GeoAngle2Points; they are separate functions, so changing one does not change its twin.
    ''' </summary>
    Public Function Distance(ByVal X1 As Double, ByVal Y1 As Double, _
                             ByVal X2 As Double, ByVal Y2 As Double) As Double


    End Function

    Public Function Angle2Points(ByVal x1 As Double, ByVal y1 As Double, _
                                 ByVal X2 As Double, ByVal Y2 As Double) As Double

       
    End Function


    ''' <summary>
    ''' Curves is ByRef, so the callee can replace the caller's collection; ForOutside is False when
    ''' omitted.
    ''' </summary>
    Public Function ConvertLoopToEntity(ByRef Curves As Collection, ByVal plane As Plane, Optional ByVal ForOutside As Boolean = False) As Entity

        ' A fresh local collection is created on each call.
        Dim OCurves As New Collection


        Dim center As Point3d
   
    End Function

    Public Function GetMidPointofLongestSegment(ByRef Pline As Polyline) As Point3d

    End Function


    ''' <summary>
    ''' The Polyline is ByRef and nothing is returned, so any change comes back through the argument
    ''' itself.
    ''' </summary>
    Sub NewStartPoint(ByRef Pline As Polyline, ByVal ipt As Point3d)

    End Sub

    ''' <summary>
    ''' minpt and maxpt are passed ByRef as outputs, and the callee can also read their incoming
    ''' values.
    ''' </summary>
    Sub GetMinMaxOfLoop(ByRef lp As BoundaryLoop, ByRef minpt As Point3d, _
                        ByRef maxpt As Point3d)
       
    End Sub

    ''' <summary>
    ''' normal and PointOnPlane together define the plane that NewPoint is tested against.
    ''' </summary>
    Function IsPointOnPlane(ByVal normal As Vector3d, ByVal PointOnPlane As Point3d, _
                            ByVal NewPoint As Point3d) As Boolean

    End Function

    ''' <summary>
    ''' OtherFaces defaults to Nothing and AnyEdge to False; DoFacesShareEdge takes the same
    ''' optional pair but returns a Collection instead of a Boolean.
    ''' </summary>
    Function DoFacesSharePoint(ByVal sol As Solid3d, ByVal FaceIndex As Integer, _
                               ByVal FaceIndex2 As Integer, Optional ByVal OtherFaces As Collection = Nothing, _
                               Optional ByVal AnyEdge As Boolean = False) As Boolean

    End Function

    Function ArePointsSimilar(ByVal Pt1 As Point3d, ByVal Pt2 As Point3d, ByVal tol As Double) As Boolean
    End Function

    Function DoFacesShareEdge(ByVal sol As Solid3d, ByVal FaceIndex As Integer, ByVal FaceIndex2 As Integer, Optional ByVal OtherFaces As Collection = Nothing, Optional ByVal AnyEdge As Boolean = False) As Collection
    End Function


    Public Function Geonormarc(ByVal ang As Double) As Double


    End Function

    Public Function GeoPolar(ByVal x As Double, ByVal y As Double, ByVal Angle As Double, _
                             ByVal Dist As Double) As Array


        ' Arr(1) declares two elements, indexes 0 and 1, because a VB array bound gives the upper
        ' index, not the count; the untyped Array return leaves callers to index it as Object.
        Dim Arr(1) As Double

    End Function

    Public Function GeoAngle2Points(ByVal x1 As Double, ByVal y1 As Double, _
                                 ByVal X2 As Double, ByVal Y2 As Double) As Double

    End Function

    Function GeoFind_Arc_Center(ByVal bulge As Double, _
                       ByVal startpoint() As Double, _
                       ByVal endpoint() As Double) As Double()

    End Function

    Function GeoDistance(ByVal X1 As Double, ByVal Y1 As Double, _
                            ByVal X2 As Double, ByVal Y2 As Double) As Double


    End Function

    ''' <summary>
    ''' ByVal, unlike the ByRef Polyline helpers around it, so the callee cannot replace the
    ''' caller's reference; the reversed shape comes back as the return value.
    ''' </summary>
    Function PlineReverseDirection(ByVal Pline As Polyline) As Polyline

    End Function

    ''' <summary>
    ''' Solid_Midpoint is Optional ByRef with default Nothing, which for the Point3d structure means
    ''' its default value, not a null reference.
    ''' </summary>
    Sub MakePlineInCCWDir(ByRef pline As Polyline, Optional ByRef Solid_Midpoint As Point3d = Nothing)
    End Sub

    Function PlineDirection(ByRef Pts As Point3dCollection, ByRef Bulges As DoubleCollection) As Double

    End Function

    ''' <summary>
    ''' Both polylines are ByRef, so either one can be modified or replaced for the caller.
    ''' </summary>
    Sub PolylineJoin2D(ByRef oPline As Polyline, ByRef aPline As Polyline)


    End Sub

    Function EdgOnCurve(ByVal edg As Edge, ByRef tcurve As Curve, ByVal mat As Matrix3d) As Boolean

    End Function

    Function FceOnCurve(ByRef BndBox As BoundBlock3d, ByRef tcurve As Curve) As Boolean

    End Function

    Function ConvertToMeasure(ByVal dist As Double) As Double

    End Function

    Function extendpt3D(ByVal pt As Point3d, _
                        ByVal refpt As Point3d, ByVal dist As Double) As Point3d

    End Function

    Function ConvertPlineToCircle(ByVal pline As Polyline) As Circle


    End Function

    Function ConvertCircleToPline(ByVal circ As Circle) As Polyline


    End Function

    ''' <summary>
    ''' OneWay is False when omitted.
    ''' </summary>
    Function ShareExtents(ByVal extents1 As Extents3d, ByVal extents2 As Extents3d, Optional ByVal OneWay As Boolean = False) As Boolean

    End Function

    Function IsFeatureContainedInFeature(ByVal TopSolid As Solid3d, ByVal BottomSolid As Solid3d, ByVal ZLevel As Double) As Boolean


    End Function
    Function IsCoincident(ByVal ProfilePL As Polyline, ByVal pline As Polyline) As Boolean
        
    End Function

    ''' <summary>
    ''' IsProfile is ByRef, giving the caller a second result beside the returned Entity;
    ''' SideProfile is Nothing when omitted.
    ''' </summary>
    Function ExtendCutOutUsingProfile(ByVal ent As Entity, ByVal cornerradius As Double, ByVal chamferwidth As Double, ByRef IsProfile As Boolean, Optional ByVal SideProfile As Entity = Nothing) As Entity


    End Function

    ''' <summary>
    ''' FromPocket is False when omitted.
    ''' </summary>
    Function ExtendCutOutUsingEntity(ByVal ent As Entity, ByVal ExtensionEntity As Entity, ByVal extension As Double, Optional ByVal FromPocket As Boolean = False) As Entity

     
    End Function

    ''' <summary>
    ''' Features is ByRef; HMICornerNotch is False when omitted.
    ''' </summary>
    Sub TrimToeKicksWithOutside(ByRef Features As Collection, ByVal mat As Matrix3d, ByVal HMIApp As Boolean, Optional ByVal HMICornerNotch As Boolean = False)
      

    End Sub

    Public Function GetAngleBetweenEdges(ByVal edg1 As Edge, ByVal edg2 As Edge) As Double


    End Function


    ''' <summary>
    ''' The Boolean result is separate from Curves, which is ByRef and so can be changed for the
    ''' caller.
    ''' </summary>
    Function OrderEdges(ByRef Curves As Collection) As Boolean

    End Function

    ''' <summary>
    ''' Each o-prefixed ByVal input (oextents, olength, owidth, oheight, otopZ, obotZ, othickness,
    ''' omat) has a ByRef counterpart with the same name minus the prefix, so the callee returns its
    ''' results through those. maxpt, minpt, CutPlaneLayerName, IsGroove and the optional tmat are
    ''' further ByRef outputs.
    ''' </summary>
    Sub DefineFourAxis(ByRef solt As Solid3d, ByVal oextents As Extents3d, _
                       ByVal olength As Double, ByVal owidth As Double, _
                       ByVal oheight As Double, ByVal otopZ As Double, ByVal obotZ As Double, _
                       ByVal othickness As Double, ByVal omat As Matrix3d, ByRef extents As Extents3d, _
                       ByRef length As Double, ByRef width As Double, ByRef height As Double, _
                       ByRef topZ As Double, ByRef botZ As Double, ByRef thickness As Double, _
                       ByRef mat As Matrix3d, ByRef maxpt As Point3d, ByRef minpt As Point3d, _
                       ByRef CutPlaneLayerName As String, ByVal Flipped As Boolean, _
                       ByRef IsGroove As Boolean, Optional ByRef tmat As Matrix3d = Nothing)


    End Sub

    Public Sub EnableSecondShifts()

      

    End Sub

    ''' <summary>
    ''' The ID array is ByRef, so the callee can reorder its elements or replace the array;
    ''' OutsideIntersectingFeatureCount also comes back through ByRef.
    ''' </summary>
    Public Sub OrderSolids(ByRef BoolSolIDs() As ObjectId, ByVal BoolSolCnt As Integer, ByRef OutsideIntersectingFeatureCount As Integer, ByVal Check As Integer)


    End Sub

    Public Function IsPointInside(ByVal pline As Polyline, ByVal point As Point3d) As Boolean

    End Function


    Public Sub OrderFeatures(ByRef EntityInformation As Collection)

    End Sub

    Public Function IsFeatureTouchingOutsideShape(ByRef solt As Solid3d) As Boolean


    End Function

    ''' <summary>
    ''' There are two overloads: this one takes a feature collection and a transform, and the next
    ''' takes a single Polyline; the compiler chooses by argument types.
    ''' </summary>
    Public Function IsPolylineSelfIntersecting(ByRef Features As Collection, ByVal omat As Matrix3d) As Boolean


    End Function

    Public Function IsPolylineSelfIntersecting(ByRef OriginalPolyline As Polyline) As Boolean

    End Function

    ''' <summary>
    ''' There is no As clause, so the return type is Object, which depends on Option Strict being
    ''' off.
    ''' </summary>
    Public Function GetSolidInfo(ByVal sol As Solid3d)


    End Function
    Public Sub ExtendPolylineToOutsideProfile(ByVal poly As Polyline)


    End Sub

    ''' <summary>
    ''' The Boolean result is separate from pline, which is ByRef; pln2 supplies the plane.
    ''' </summary>
    Public Function ExtendOpenGeometry(ByRef pline As Polyline, ByVal ExtensionDistance As Double, ByVal pln2 As Plane) As Boolean


    End Function

  
End Module
