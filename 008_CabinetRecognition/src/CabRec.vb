' Holds the state of one recognition run: option flags and paths, collections used for export,
' stock names, grain directions, labels and text-block fields, the part list (CabAssembly of
' CabPart), its materials (CabMaterials), a FeatureContext, and nested structures for geometry and
' report records. Every property is a plain get/set over a private field with no checks. A
' returned Collection or assembly is therefore the same instance the class holds, and changes made
' through it are seen by every reader. No field has an initializer, so collections stay Nothing
' until assigned.
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Bridge = Autodesk.AutoCAD.BoundaryRepresentation.Bridge
Imports Autodesk.AutoCAD.DatabaseServices.LayerStateManager
Imports drareDex
Imports CydemexServiceConnect
Imports System.Windows.Forms

Public Class CabRec

    Dim sSymbolQualifiedFileName As String
    Dim bIsAppearanceRecSettingsCurrent As Boolean
    ''' <summary>
    ''' The Collection fields are untyped VB Collections indexed from 1, so readers must cast their
    ''' items, and any structures stored in them are boxed copies.
    ''' </summary>
    Dim colAppearance As Collection
    Dim idVisualStyle As ObjectId
    Dim sCYDEMEX_Version As String
    Dim colExportArgs As Collection
    Dim colStockNames As Collection
    Dim colGrainDirections As Collection
    Dim colLabels As Collection
    Dim colTextBlockFields As Collection
    ''' <summary>
    ''' Exposed as a Friend field rather than a property, so code in the same assembly reads and
    ''' replaces it directly.
    ''' </summary>
    Friend FeatCtxt As FeatureContext
    Dim bIsInCYDEMEXConnect As Boolean
    Dim IsSolidWorksSinglePart As Boolean
    Dim tblPrevious As Table
    Dim PreviousLayerStates As Collection

    Dim iLWDisplay As Integer
    Dim tblCurrent As Table
    Dim iPartGroupNumber As Integer
    ''' <summary>
    ''' Reached through CabAsmbly; the CabAssembly indexer throws for indexes outside 0 to Count-1,
    ''' and its Dispose clears the list.
    ''' </summary>
    Dim cabCollection As CabAssembly
    ''' <summary>
    ''' CabMaterials applies the same index checks; its Move rejects a ToIndex equal to Count, while
    ''' Insert accepts it.
    ''' </summary>
    Dim CMs As CabMaterials
    Dim bMergeExportFiles As Boolean
    Dim sJobDir As String
    Dim AutoUpdate As Boolean
    Dim bAutoReverse As Boolean
    Dim TogglePanl As Boolean
    Dim bCabAsmblyComplete As Boolean
    Dim HasBiscuitFeat As Boolean
    Dim sFromInventor As String
    Dim boolExtNestSymbolFound As Boolean

    Property SymbolQualifiedFileName As String
        Get
            Return sSymbolQualifiedFileName
        End Get
        Set(ByVal value As String)
            sSymbolQualifiedFileName = value
        End Set
    End Property
    Property IsAppearanceRecSettingsCurrent As Boolean
        Get
            Return bIsAppearanceRecSettingsCurrent
        End Get
        Set(ByVal value As Boolean)
            bIsAppearanceRecSettingsCurrent = value
        End Set
    End Property
    Property AppearanceCol As Collection
        Get
            Return colAppearance
        End Get
        Set(ByVal value As Collection)
            colAppearance = value
        End Set
    End Property
    Property VisualStyleID As ObjectId
        Get
            Return idVisualStyle
        End Get
        Set(ByVal value As ObjectId)
            idVisualStyle = value
        End Set
    End Property
    Property CYDEMEX_Version As String
        Get
            Return sCYDEMEX_Version
        End Get
        Set(ByVal value As String)
            sCYDEMEX_Version = value
        End Set
    End Property
    Property ExportArgs As Collection
        Get
            Return colExportArgs
        End Get
        Set(ByVal value As Collection)
            colExportArgs = value
        End Set
    End Property
    Property StockNames As Collection
        Get
            Return colStockNames
        End Get
        Set(ByVal value As Collection)
            colStockNames = value
        End Set
    End Property
    Property GrainDirections As Collection
        Get
            Return colGrainDirections
        End Get
        Set(ByVal value As Collection)
            colGrainDirections = value
        End Set
    End Property
    Property Labels As Collection
        Get
            Return colLabels
        End Get
        Set(ByVal value As Collection)
            colLabels = value
        End Set
    End Property
    Property TextBlockFields As Collection
        Get
            Return colTextBlockFields
        End Get
        Set(ByVal value As Collection)
            colTextBlockFields = value
        End Set
    End Property

    Property IsInCydemexConnect As Boolean
        Get
            Return bIsInCYDEMEXConnect
        End Get
        Set(ByVal value As Boolean)
            bIsInCYDEMEXConnect = value
        End Set
    End Property
    Property SolidWorksSinglePart As Boolean
        Get
            Return IsSolidWorksSinglePart
        End Get
        Set(ByVal value As Boolean)
            IsSolidWorksSinglePart = value
        End Set
    End Property

    Property PreviousTable As Table
        Get
            Return tblPrevious
        End Get
        Set(ByVal value As Table)
            tblPrevious = value
        End Set
    End Property


    Property LayerStates As Collection
        Get
            Return PreviousLayerStates
        End Get
        Set(ByVal value As Collection)
            PreviousLayerStates = value
        End Set
    End Property

    Property LWDisplay As Integer
        Get
            Return iLWDisplay
        End Get
        Set(ByVal value As Integer)
            iLWDisplay = value
        End Set
    End Property
    Property CurrentTable As Table
        Get
            Return tblCurrent
        End Get
        Set(ByVal value As Table)
            tblCurrent = value
        End Set
    End Property
    Property PartGroupNumber As Integer
        Get
            Return iPartGroupNumber
        End Get
        Set(ByVal value As Integer)
            iPartGroupNumber = value
        End Set
    End Property
    Property CabAsmbly As CabAssembly
        Get
            Return cabCollection
        End Get
        Set(ByVal value As CabAssembly)
            cabCollection = value
        End Set
    End Property
    Property CabMats As CabMaterials
        Get
            Return CMs
        End Get
        Set(ByVal value As CabMaterials)
            CMs = value
        End Set
    End Property
    Property MergeExportFiles As Boolean
        Get
            Return bMergeExportFiles
        End Get
        Set(ByVal value As Boolean)
            bMergeExportFiles = value
        End Set
    End Property

    Property JobDir As String
        Get
            Return sJobDir
        End Get
        Set(ByVal value As String)
            sJobDir = value
        End Set
    End Property

    Property AutoUpdateCheck As Boolean
        Get
            Return AutoUpdate
        End Get
        Set(ByVal value As Boolean)
            AutoUpdate = value
        End Set
    End Property

    Property AutoReverseRequired As Boolean
        Get
            Return bAutoReverse
        End Get
        Set(ByVal value As Boolean)
            bAutoReverse = value
        End Set
    End Property


    Property TogglePanelization As Boolean
        Get
            Return TogglePanl
        End Get
        Set(ByVal value As Boolean)
            TogglePanl = value
        End Set
    End Property
    Property HasBiscuitFeature As Boolean
        Get
            Return HasBiscuitFeat
        End Get
        Set(ByVal value As Boolean)
            HasBiscuitFeat = value
        End Set
    End Property

    Property FromInventor As String
        Get
            Return sFromInventor
        End Get
        Set(ByVal value As String)
            sFromInventor = value
        End Set
    End Property


    Property ExtendedNestSymbolFound As Boolean
        Get
            Return boolExtNestSymbolFound
        End Get
        Set(ByVal value As Boolean)
            boolExtNestSymbolFound = value
        End Set
    End Property

    ''' <summary>
    ''' T/F part has been exploded from its original dimension
    ''' </summary>
    Property EXPANDED As Boolean

    ''' <summary>
    ''' Private, so only code inside CabRec can build these options; the text settings are kept as
    ''' strings.
    ''' </summary>
    Private Structure CabRec_ExportDrawingOptions
        Dim IsOn As Boolean
        Dim TextHeight As Double
        Dim TextStyle As String
        Dim TextLocation As String
        Dim TextAlignment As String
    End Structure

    ''' <summary>
    ''' Diameter, CenterPoint and Extents are stored independently, and nothing here recomputes one
    ''' from another.
    ''' </summary>
    Structure CircleType
        Dim Diameter As Double
        Dim CenterPoint As Point3d
        Dim Extents As Extents3d
    End Structure
    ''' <summary>
    ''' NumberOfVertices is a separate count, and nothing keeps it equal to Points.Count. Points
    ''' and Bulges are Nothing in a default value.
    ''' </summary>
    Structure PolylineType
        Dim NumberOfVertices As Integer
        Dim Points As Point3dCollection
        Dim Bulges As DoubleCollection
        Dim Closed As Boolean
    End Structure
    ''' <summary>
    ''' Type is free text rather than an enum, so comparisons depend on exact spelling.
    ''' </summary>
    Structure FeatureEntity
        Dim Type As String
        Dim Angle As Double
        Dim Radius As Double
        Dim Length As Double
        Dim LastEntity As Boolean
    End Structure

    ''' <summary>
    ''' EntityList is Nothing in a default value, so a new List must be assigned before items are
    ''' added.
    ''' </summary>
    Structure OutsideFeature
        Public Name As String
        Dim EntityList As List(Of CabRec.FeatureEntity)
    End Structure

    ''' <summary>
    ''' Copying this structure copies the Entity reference, not the entity, so two copies point at
    ''' the same drawing object.
    ''' </summary>
    Structure EntityInfo
        Dim TouchesTop As Boolean
        Dim TouchesBottom As Boolean
        Dim FeatInFeatOffset As Double
        Dim EntityType As String
        Dim Depth As Double
        Dim Entity As Entity
        Dim HoleType As String
        Dim Angle As Double
        Dim SolidExtents As Extents3d
    End Structure

    ''' <summary>
    ''' Nests CircleType and PolylineType by value; copying a ReportingData copies those structs,
    ''' but the Points and Bulges collections inside PolylineInfo stay shared.
    ''' </summary>
    Structure ReportingData
        Dim Layer As String
        Dim Area As Double
        Dim Type As String
        Dim CircleInfo As CircleType
        Dim PolylineInfo As PolylineType
        Dim Distance As Double
    End Structure

    ''' <summary>
    ''' Pairs a layer name with its off flag. When kept in an untyped Collection it is boxed, so
    ''' editing a retrieved copy leaves the stored item unchanged.
    ''' </summary>
    Structure LayerState
        Public LayerName As String
        Public LayerIsOff As Boolean
    End Structure
    Private Structure CabRec_EdgeBand
        Dim Type As String
        Dim Appearance As String
        Dim Offset As Double
        Dim Description As String
        Dim TotalLength As Double
        Dim RefPt3D As Point3d
    End Structure

    ''' <summary>
    ''' Gathers measurements for one solid. Its fields mirror CabPart properties under other
    ''' spellings (TopLoopCnt and TopLoopCount, BotfceIndex and BotFceIndex, thickness and
    ''' Thickness), so a search by one spelling misses the other.
    ''' </summary>
    Structure CabFeatures
        Public Result As Integer
        ''' <summary>
        ''' Plane is a reference type, so copying CabFeatures shares the plane objects instead of
        ''' duplicating them.
        ''' </summary>
        Public TopFcePlane As Autodesk.AutoCAD.Geometry.Plane
        Public BotFcePlane As Autodesk.AutoCAD.Geometry.Plane
        Public TopFceIndex As Integer
        Public BotfceIndex As Integer
        Public OriginToFlatMat As Autodesk.AutoCAD.Geometry.Matrix3d
        Public TopLoopCnt As Integer
        Public BotLoopCnt As Integer
        Public TopFeatCnt As Integer
        Public BotFeatCnt As Integer
        Public SideFeatCnt As Integer
        Public ThruFeatCnt As Integer
        Public TopEntCol As Collection
        Public BotEntCol As Collection
        Public thickness As Double
        Public TopPerimeter As Double
        Public BotPerimeter As Double
        Public TopArea As Double
        Public BotArea As Double
        Public Centroid As Point3d
        Public Volume As Double
        Public Extents As Extents3d
        Public MomentsOfInertia As Autodesk.AutoCAD.Geometry.Vector3d
        Public Features As Collection
        Public lngSideVector As Autodesk.AutoCAD.Geometry.Vector3d
        Public XAxisAngle As Double
        Public HasEdgeBands As Boolean
        Public EdgeBandCol As Collection
        Public Flipped As Boolean
        Public RotFcePlane As Autodesk.AutoCAD.Geometry.Plane
        Public FlattenedWithXAxisSymbol As Boolean
    End Structure

    ''' <summary>
    ''' Has the same members as the FaceInfo class, but as a private value type; assigning one
    ''' copies every field except the SharedEdges collection, which stays shared.
    ''' </summary>
    Private Structure FaceInxZ
        Public FaceInx As Integer
        Public FaceZ As Double
        Public Area As Double
        Public BndBox As BoundBlock3d
        Public NumOfEdges As Integer
        Public minpt As Point3d
        Public maxpt As Point3d
        Public FaceNormal As Vector3d
        Public SharedEdges As Collection
    End Structure

    Private Structure FacePlaneNormals
        Public Normal As Vector3d
        Public Minpt As Point3d
        Public Maxpt As Point3d
        Public DistanceFromOrigPlane As Double
    End Structure

    ''' <summary>
    ''' DepthDir and ToolDir are plain Integers, with no enum restricting their values.
    ''' </summary>
    Private Structure FeatureLoop
        Public FaceInx As Integer
        Public LoopInx As Integer
        Public FaceZ As Double
        Public DepthZ As Double
        Public depth As Double
        Public DepthDir As Integer
        Public ToolDir As Integer
        Public isHole As Boolean
        Public HoleTyp As String
        Public sinkAngle As Double
        Public minpt As Point3d
        Public maxpt As Point3d
        Public Exterior As Boolean 'this loop is not closed
    End Structure
    Private Structure PocketScrew
        Public Len As Double
        Public Pt As Point3d
        ''' <summary>
        ''' XD and YD are both Double, because the As clause applies to every name in the
        ''' declaration.
        ''' </summary>
        Public XD, YD As Double
    End Structure

    ''' <summary>
    ''' loopTyp uses LoopType from the boundary-representation API, and pln is a Plane reference, so
    ''' copies of a TaperData share it.
    ''' </summary>
    Private Structure TaperData
        Public pt1 As Point3d
        Public pt2 As Point3d
        Public ang As Double
        Public depth As Double
        Public wid As Double
        Public loopTyp As LoopType
        Public taperUp As Boolean
        Public pln As Autodesk.AutoCAD.Geometry.Plane
        Public elev As Double
        Public Bulge As Double
    End Structure

    ''' <summary>
    ''' One material line for reporting; MaterialID is the drawing object id, while Index is a
    ''' separate integer that the structure does not tie to any list position.
    ''' </summary>
    Structure MaterialRow
        Public Index As Integer
        Public Name As String
        Public Thickness As Double
        Public MaterialID As Autodesk.AutoCAD.DatabaseServices.ObjectId
        Public PartQty As Integer
    End Structure

    ''' <summary>
    ''' HasBackSide is a String here but a Boolean on CabPart, so values must be converted between
    ''' them. The Label and TextBlockFields arrays are Nothing until they are dimensioned or
    ''' assigned, and Part holds a reference to the CabPart, not a copy.
    ''' </summary>
    Structure PartRow
        Public Index As Integer
        Public Name As String
        Public Description As String
        Public Material As String
        Public Quantity As Integer
        Public HasBackSide As String
        Public GroupName As String
        Public Part As CabPart
        Public StockName As String
        Public GroupNumber As Integer
        ''' <summary>
        ''' DupIndices is a VB Collection, so its items are read starting at index 1.
        ''' </summary>
        Public DupIndices As Collection
        Public Label() As String
        Public TextBlockFields() As String
    End Structure

    ''' <summary>
    ''' Holds two faces of one solid (SolidId), each stored as an index with its normal and plane,
    ''' plus the endpoints of a bottom edge. ExtraFaces is Nothing in a default value and must be
    ''' created before use.
    ''' </summary>
    Structure MiterFeatureInfo
        Public SolidId As ObjectId
        Public Angle As Double
        Public Face1 As Integer
        Public Face1_Normal As Vector3d
        Public Face1_Plane As Autodesk.AutoCAD.Geometry.Plane
        Public Face2 As Integer
        Public Face2_Normal As Vector3d
        Public Face2_Plane As Autodesk.AutoCAD.Geometry.Plane
        Public Depth As Double
        Public Width As Double
        Public BottomEdge_Pt1 As Point3d
        Public BottomEdge_Pt2 As Point3d
        Public ExtraFaces As List(Of Integer)
        Public FeatureType As String  'either "End Miter" or "Simple Miter"
    End Structure

    ''' <summary>
    ''' Coordinates are kept as separate X, Y and Z Doubles rather than a Point3d, so a Point3d must
    ''' be built from them for geometry calls.
    ''' </summary>
    Structure InventorData
        Public AssemblyName As String
        Public PartName As String
        Public CenterOfMassX As Double
        Public CenterOfMassY As Double
        Public CenterOfMassZ As Double
        Public MaterialName As String
        Public PointOnFaceX As Double
        Public PointOnFaceY As Double
        Public PointOnFaceZ As Double
    End Structure
End Class
