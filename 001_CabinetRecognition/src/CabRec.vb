' Holds the working state for cabinet part recognition on the active drawing, and exposes most of
' it through plain pass-through properties. That state includes drawing handles, selection
' results, part-keyed collections, drag and pixel tracking values, and appearance settings.
' Initialize stores the host object, whose events the class can then handle. SCIMConnectPersist
' opens the active drawing under a document lock and a transaction. It finds every TEXT entity on
' one fixed layer and parses each note into a part name plus either a stock name or a grain value.
' It stores these in StockNames and GrainDirections, keyed by the upper-case part name. The
' class-level drawing fields are reassigned during that call and remain set afterwards, but the
' transaction is always disposed before the method returns.
Option Explicit On

Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports System.Runtime.InteropServices

Partial Public Class CabRec

    ''' <summary>
    ''' Declared WithEvents so that members of this partial class can attach handlers to the host's
    ''' events with Handles clauses; the field is only set by Initialize.
    ''' </summary>
    Private WithEvents SCIMHost As drareDex.SolidCIMHost
    ''' <summary>
    ''' DB, DWG and ED are reassigned from the active document on each call to SCIMConnectPersist,
    ''' so after a call they refer to whichever drawing was active at that time.
    ''' </summary>
    Private DB As Database
    Private DWG As Document
    Private ED As Editor
    ''' <summary>
    ''' The transaction is started and disposed within SCIMConnectPersist, so after that method
    ''' returns this field refers to a disposed object and must not be used to open entities.
    ''' </summary>
    Private Trans As Transaction
    ''' <summary>
    ''' Both are opened through Trans, so they are only usable while that transaction is still open.
    ''' </summary>
    Private BT As BlockTable, BTR As BlockTableRecord
    ''' <summary>
    ''' Holds the last SelectAll result; SCIMConnectPersist disposes its selection set once parsing
    ''' is done.
    ''' </summary>
    Private PSR As PromptSelectionResult
    Private PSO As PromptSelectionOptions
    Private LT As LayerTable
    Private PER As PromptEntityResult
    Private PEO As PromptEntityOptions
    Private IDS As ObjectIdCollection
    Private MV As New MVTools
    Private SpecialFeats As New SpecialFeatures
    Private _PartGroupNumber As Integer
    ''' <summary>
    ''' Starts at 0 for a new instance.
    ''' </summary>
    Private _CurrentPartAsmIndex As Integer = 0
    Private _CabAsmbly As CabAssembly
    Private _CabMats As CabMaterials
    Private _CurrentTable As Autodesk.AutoCAD.DatabaseServices.Table
    Private _PreviousTable As Table
    Private _LWDisplay As Integer
    Private _LayerStates As Collection
    Private _MergeExportFiles As Boolean
    ''' <summary>
    ''' Stays Nothing until some other member assigns it.
    ''' </summary>
    Private _InventorDataCol As Collection = Nothing
    Private _OneButton As Boolean = False
    Private _AutoUpdateCheck As Boolean = False
    Private _ProcessingMultipleSolidWorksBlocks As Boolean = False
    Private _Decs As Integer
    Private _CurrentProfileEnt As Entity
    Private _tolAchieved As Double = 0
    Private _JobDir As String
    Private _OnSide As Boolean
    Private _CutPlaneLayerName As String = ""
    Private _ZalrelioMatCodes As New Collection
    ''' <summary>
    ''' Starts False, which pairs with the empty ZalrelioMatCodes collection above.
    ''' </summary>
    Private _GotZalrelioMatCodes As Boolean = False
    Private _IsInScimConnect As Boolean = False
    Private _SolidWorksSinglePart As Boolean = False

    ''' <summary>
    ''' SCIMConnectPersist fills this with stock name strings, keyed by upper-case part name.
    ''' </summary>
    Private _StockNames As New Collection
    ''' <summary>
    ''' SCIMConnectPersist fills this with whole-number grain values stored as Double, keyed by
    ''' upper-case part name.
    ''' </summary>
    Private _GrainDirections As New Collection
    Private _Labels As New Collection
    Private _CurrentFlatEntities As Collection
    Private _CurrentHatchEntities As Collection = Nothing
    Private _CurrentSolidEntities As Collection = Nothing
    Private _ExportArgs As Collection
    Private _SCIM_Version As String = "[ Version " & CStr(My.Application.Info.Version.Major) & "." & CStr(My.Application.Info.Version.Minor) & "." & CStr(My.Application.Info.Version.Build) & " ]"
    Private _VisualStyleID As ObjectId
    Private _PageCol As Collection
    Private _LastExportDirectory As String
    Private _AdjustedTopZ As Boolean
    Private _AppearanceCol As Collection
    Private _xAxisAppearance As Settings.Appearance
    Private _TopAppearance As Settings.Appearance
    Private _BottomAppearance As Settings.Appearance
    Private _LabelAppearance As Settings.Appearance
    Private _ExtendedNestApperance As Settings.Appearance
    Private _StartPointAppearance As Settings.Appearance
    ''' <summary>
    ''' Defaults to 1.0 until it is set.
    ''' </summary>
    Public Property Units As Double = 1.0
    Private _CabRec_ExportDrawingOptions As CabRec_ExportDrawingOptions
    Public Property IsAppearanceRecSettingsCurrent() As Boolean = False
    ''' <summary>
    ''' The default is a plain string concatenation with no separator added, so it only forms a
    ''' valid path when AppFolder ends with a path separator.
    ''' </summary>
    Public Property SymbolQualifiedFileName() As String = Settings.AppFolder & "Symbols\CurrentSymbolSettings.scim"
    Private _debugcounter As Integer
    Private _DoorLatch As Boolean
    Private _Rounded As Boolean
    Private _HMIFeatureSuffix As String
    Private _AutoReverseRequired As Boolean = False
    Private _TogglePanelization As Boolean = False
    Private _FoundExtendedNestSymbol As Boolean = False

    ''' <summary>
    ''' Each string key maps to a list of lists of CabPart; the default Dictionary comparer is
    ''' case-sensitive, so keys differing only in case are separate entries.
    ''' </summary>
    Private PartRecDictionary As New System.Collections.Generic.Dictionary(Of String, System.Collections.Generic.List(Of System.Collections.Generic.List(Of CabPart)))
    ''' <summary>
    ''' Each string key maps to a list of drawing object ids; as above, keys are compared
    ''' case-sensitively.
    ''' </summary>
    Private PartSketchDictionary As New System.Collections.Generic.Dictionary(Of String, System.Collections.Generic.List(Of Autodesk.AutoCAD.DatabaseServices.ObjectId))
    Private _HasBiscuitFeature As Boolean = False
    Public Property HasBiscuitFeature As Boolean
        Get
            Return _HasBiscuitFeature
        End Get
        Set(value As Boolean)
            _HasBiscuitFeature = value
        End Set
    End Property

    Private globalfoundByAppearanceRec As Boolean
    Private globalfoundByAppearanceRecFaceInx As Integer
    Private _DRAGGING As Boolean
    Private _PTX As Integer
    Private _PTY As Integer
    Private _STARTPTX As Integer
    Private _STARTPTY As Integer
    Private _LASTPTX As Integer
    Private _LASTPTY As Integer
    Private _XPIXELSPERUNIT As Integer
    Private _LASTDIST As Double
    Private _LASTQPMODE As Integer
    Private _PartsVecCol As Collection
    Private _PartsDistCol As Collection
    Private _PartsDispCol() As Double
    Private _DRAGMAXDIST As Double
    Private _PIXELUNIT As Integer
    Private _EXPANDED As Boolean = False
    ''' <summary>
    ''' These are the standard Win32 message ids in decimal: 512, 513 and 514 are 0x200, 0x201 and
    ''' 0x202 (WM_MOUSEMOVE, WM_LBUTTONDOWN and WM_LBUTTONUP).
    ''' </summary>
    Private _WM_MOUSEMOVE As Integer = 512
    Private _WM_LBUTTONDOWN As Integer = 513
    Private _WM_LBUTTONUP As Integer = 514
    Private _ZSliceLevels As Collection

    Public Property AppearanceCol As Collection
        Get
            Return _AppearanceCol
        End Get
        Set(value As Collection)
            _AppearanceCol = value
        End Set
    End Property

    Private Property ProcessingMultipleSolidWorksBlocks As Boolean
        Get
            Return _ProcessingMultipleSolidWorksBlocks
        End Get
        Set(value As Boolean)
            _ProcessingMultipleSolidWorksBlocks = value
        End Set
    End Property

    Public Property VisualStyleID As ObjectId
        Get
            Return _VisualStyleID
        End Get
        Set(value As ObjectId)
            _VisualStyleID = value
        End Set
    End Property

    Public Property SCIM_Version As String
        Get
            Return _SCIM_Version
        End Get
        Set(value As String)
            _SCIM_Version = value
        End Set
    End Property

    Public Property ExportArgs As Collection
        Get
            Return _ExportArgs
        End Get
        Set(value As Collection)
            _ExportArgs = value
        End Set
    End Property

    Public Property StockNames As Collection
        Get
            Return _StockNames
        End Get
        Set(value As Collection)
            _StockNames = value
        End Set
    End Property

    Public Property GrainDirections As Collection
        Get
            Return _GrainDirections
        End Get
        Set(value As Collection)
            _GrainDirections = value
        End Set
    End Property

    Public Property Labels As Collection
        Get
            Return _Labels
        End Get
        Set(value As Collection)
            _Labels = value
        End Set
    End Property

    Public Property IsInScimConnect As Boolean
        Get
            Return _IsInScimConnect
        End Get
        Set(value As Boolean)
            _IsInScimConnect = value
        End Set
    End Property

    Public Property SolidWorksSinglePart As Boolean
        Get
            Return _SolidWorksSinglePart
        End Get
        Set(value As Boolean)
            _SolidWorksSinglePart = value
        End Set
    End Property

    Private Property LASTQPMODE As Integer
        Get
            Return _LASTQPMODE
        End Get
        Set(value As Integer)
            _LASTQPMODE = value
        End Set
    End Property

    Private Property LASTDIST As Double
        Get
            Return _LASTDIST
        End Get
        Set(value As Double)
            _LASTDIST = value
        End Set
    End Property

    Private Property XPIXELSPERUNIT As Integer
        Get
            Return _XPIXELSPERUNIT
        End Get
        Set(value As Integer)
            _XPIXELSPERUNIT = value
        End Set
    End Property

    Private Property DRAGGING As Boolean
        Get
            Return _DRAGGING
        End Get
        Set(value As Boolean)
            _DRAGGING = value
        End Set
    End Property

    Private Property PTX As Integer
        Get
            Return _PTX
        End Get
        Set(value As Integer)
            _PTX = value
        End Set
    End Property

    Private Property PTY As Integer
        Get
            Return _PTY
        End Get
        Set(value As Integer)
            _PTY = value
        End Set
    End Property

    Private Property STARTPTX As Integer
        Get
            Return _STARTPTX
        End Get
        Set(value As Integer)
            _STARTPTX = value
        End Set
    End Property

    Private Property STARTPTY As Integer
        Get
            Return _STARTPTY
        End Get
        Set(value As Integer)
            _STARTPTY = value
        End Set
    End Property

    Private Property LASTPTX As Integer
        Get
            Return _LASTPTX
        End Get
        Set(value As Integer)
            _LASTPTX = value
        End Set
    End Property

    Private Property LASTPTY As Integer
        Get
            Return _LASTPTY
        End Get
        Set(value As Integer)
            _LASTPTY = value
        End Set
    End Property

    Public Property PreviousTable As Table
        Get
            Return _PreviousTable
        End Get
        Set(value As Table)
            _PreviousTable = value
        End Set
    End Property

    Public Property LayerStates As Collection
        Get
            Return _LayerStates
        End Get
        Set(value As Collection)
            _LayerStates = value
        End Set
    End Property

    Private Property ZalrelioMatCodes As Collection
        Get
            Return _ZalrelioMatCodes
        End Get
        Set(value As Collection)
            _ZalrelioMatCodes = value
        End Set
    End Property

    Private Property GotZalrelioMatCodes As Boolean
        Get
            Return _GotZalrelioMatCodes
        End Get
        Set(value As Boolean)
            _GotZalrelioMatCodes = value
        End Set
    End Property

    Public Property LWDisplay As Integer
        Get
            Return _LWDisplay
        End Get
        Set(value As Integer)
            _LWDisplay = value
        End Set
    End Property

    Public Property CurrentTable As Table
        Get
            Return _CurrentTable
        End Get
        Set(value As Table)
            _CurrentTable = value
        End Set
    End Property

    Public Property PartGroupNumber As Integer
        Get
            Return _PartGroupNumber
        End Get
        Set(value As Integer)
            _PartGroupNumber = value
        End Set
    End Property

    Private Property CurrentPartAsmIndex As Integer
        Get
            Return _CurrentPartAsmIndex
        End Get
        Set(value As Integer)
            _CurrentPartAsmIndex = value
        End Set
    End Property

    Public Property CabAsmbly As CabAssembly
        Get
            Return _CabAsmbly
        End Get
        Set(value As CabAssembly)
            _CabAsmbly = value
        End Set
    End Property

    Public Property CabMats As CabMaterials
        Get
            Return _CabMats
        End Get
        Set(value As CabMaterials)
            _CabMats = value
        End Set
    End Property

    Public Property MergeExportFiles As Boolean
        Get
            Return _MergeExportFiles
        End Get
        Set(value As Boolean)
            _MergeExportFiles = value
        End Set
    End Property

    Public Property JobDir As String
        Get
            Return _JobDir
        End Get
        Set(value As String)
            _JobDir = value
        End Set
    End Property

    Private Property OnSide As Boolean
        Get
            Return _OnSide
        End Get
        Set(value As Boolean)
            _OnSide = value
        End Set
    End Property

    Private Property CutPlaneLayerName As String
        Get
            Return _CutPlaneLayerName
        End Get
        Set(value As String)
            _CutPlaneLayerName = value
        End Set
    End Property

    Public Property AutoUpdateCheck As Boolean
        Get
            Return _AutoUpdateCheck
        End Get
        Set(value As Boolean)
            _AutoUpdateCheck = value
        End Set
    End Property

    Public Property AutoReverseRequired As Boolean
        Get
            Return _AutoReverseRequired
        End Get
        Set(value As Boolean)
            _AutoReverseRequired = value
        End Set
    End Property

    Public Property TogglePanelization As Boolean
        Get
            Return _TogglePanelization
        End Get
        Set(value As Boolean)
            _TogglePanelization = value
        End Set
    End Property

    Public Property FoundExtendedNestSymbol As Boolean
        Get
            Return _FoundExtendedNestSymbol
        End Get
        Set(value As Boolean)
            _FoundExtendedNestSymbol = value
        End Set
    End Property

    ''' <summary>
    ''' The parameter is ByRef, but only the reference is stored, so the field and the caller point
    ''' to the same host object.
    ''' </summary>
    Public Sub Initialize(ByRef Host As drareDex.SolidCIMHost)
        SCIMHost = Host
    End Sub

    ''' <summary>
    ''' Reads part notes from the drawing back into StockNames and GrainDirections; each note must
    ''' contain "|Part:_" followed later by either "|Stock:_" or "|Grain:_".
    ''' </summary>
    Public Sub SCIMConnectPersist()
        ' Only text on this layer is read; notes on any other layer are ignored.
        Dim LayerName As String = "zzSCIMConnectData"
        Dim ObjIds As ObjectIdCollection
        Dim ID As ObjectId
        Dim Ent As Entity
        Dim TextStr, PartName, StockName As String
        Dim Grain As Double
        Dim StartIdx, StockIdx, GrainIdx As Integer
        Dim Values() As TypedValue
        Dim SelFilter As SelectionFilter
        Dim DocLock As DocumentLock = Nothing
        Try
            DWG = Core.Application.DocumentManager.MdiActiveDocument
            ' The lock is needed to open drawing objects when the call does not come from a
            ' registered command context; it is released in the Finally block, even on failure.
            DocLock = DWG.LockDocument(DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
            DB = DWG.Database
            ED = DWG.Editor
            Trans = DB.TransactionManager.StartTransaction()
            BT = Trans.GetObject(DB.BlockTableId, OpenMode.ForRead)
            BTR = BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)
            ' ReDim Values(1) creates two elements; group code 0 filters on entity type and group
            ' code 8 on layer name, and an entity must match both.
            ReDim Values(1)
            Values(0) = New TypedValue(0, "TEXT")
            Values(1) = New TypedValue(8, LayerName)
            SelFilter = New SelectionFilter(Values)
            ' When nothing matches, PSR.Value is Nothing and the parsing block is skipped
            ' entirely.
            PSR = ED.SelectAll(SelFilter)
            If Not IsNothing(PSR.Value) Then
                ObjIds = New ObjectIdCollection(PSR.Value.GetObjectIds())
                ' StockNames and GrainDirections are rebuilt only when at least one note is found.
                ' With no notes on the layer they keep their previous contents.
                StockNames.Clear()
                GrainDirections.Clear()
                For Each ID In ObjIds
                    Ent = Trans.GetObject(ID, OpenMode.ForRead)
                    ' Compares the runtime class name, so only single-line text objects are
                    ' parsed.
                    If Ent.GetType.Name.ToUpper = "DBTEXT" Then
                        TextStr = CType(Ent, DBText).TextString
                        ' The test looks for "Stock:_", but the index search uses "|Stock:_"; if
                        ' the pipe is missing, StockIdx is -1 and Substring throws, which the
                        ' Catch block reports.
                        If TextStr.Contains("Stock:_") Then
                            ' Example: for "X|Part:_Door1|Stock:_Oak", "|Part:_" is at 1, so
                            ' StartIdx = 8; "|Stock:_" is at 13, so PartName = Substring(8, 5) =
                            ' "Door1", and StockName = Substring(21) = "Oak".
                            StartIdx = TextStr.IndexOf("|Part:_") + 7
                            StockIdx = TextStr.IndexOf("|Stock:_")
                            PartName = TextStr.Substring(StartIdx, StockIdx - StartIdx)
                            StockName = TextStr.Substring(StockIdx + 8)
                            PartName = PartName.ToUpper
                            ' Only the first note for a part is kept and later duplicates are
                            ' skipped; VB Collection keys also ignore case, so "door1" and "DOOR1"
                            ' would collide even without ToUpper.
                            If Not StockNames.Contains(PartName) Then
                                StockNames.Add(StockName, PartName)
                            End If
                        ElseIf TextStr.Contains("Grain:_") Then
                            ' Uses the same offset arithmetic as the stock branch, with the
                            ' 8-character "|Grain:_" marker instead of "|Stock:_".
                            StartIdx = TextStr.IndexOf("|Part:_") + 7
                            GrainIdx = TextStr.IndexOf("|Grain:_")
                            PartName = TextStr.Substring(StartIdx, GrainIdx - StartIdx)
                            TextStr = TextStr.Substring(GrainIdx + 8)
                            ' CInt throws on non-numeric text and rounds fractional text to the
                            ' nearest integer (ties go to even); for example, "|Grain:_90" gives
                            ' 90.
                            Grain = CInt(TextStr)
                            PartName = PartName.ToUpper
                            If Not GrainDirections.Contains(PartName) Then
                                GrainDirections.Add(Grain, PartName)
                            End If
                        End If
                    End If
                Next
                ' Disposing the id collection does not affect the entities themselves, which stay
                ' in the drawing.
                ObjIds.Dispose()
            End If
            ' The transaction is committed even though nothing was changed, which ends it
            ' normally.
            Trans.Commit()
            Trans.Dispose()
            ' Releases the selection set returned by SelectAll once its ids have been read.
            If PSR.Value IsNot Nothing Then
                PSR.Value.Dispose()
            End If
        Catch ex As System.Exception
            ' Errors are shown to the user and not rethrown; by then the two collections may
            ' already be cleared and only partly refilled.
            MsgBox("Exception. CabRec.SCIMConnect: " & ex.Message, MsgBoxStyle.Exclamation, "Solid-CIM 3D")
        Finally
            ' On the normal path the transaction is already disposed, so the IsDisposed check
            ' prevents a second Dispose; on the error path this is where it gets released.
            If Trans IsNot Nothing AndAlso Not Trans.IsDisposed Then
                Trans.Dispose()
            End If
            ' DocLock stays Nothing if the active document could not be reached, so the check
            ' avoids a null call here.
            If DocLock IsNot Nothing Then
                DocLock.Dispose()
            End If
        End Try
    End Sub

End Class
