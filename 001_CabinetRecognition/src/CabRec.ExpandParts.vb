' Spreads out or reassembles the 3D solids in the active drawing's current space, reloads symbol
' and appearance settings, and captures a top-down preview bitmap of one solid. ExpandParts
' selects the solids, turns QPMODE off and asks for an option. Assemble and Measure call
' ExpandPartsTransform at once, while Drag hooks ExpandPartsCallBack into PreTranslateMessage so
' that the motion is handled later. The methods share state through class fields such as DWG, DB,
' ED, PSR, Trans, _EXPANDED and LASTQPMODE.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.EditorInput
Imports cimBase
Imports cimView
Imports cimInventor
Imports cimISystemIF
Imports cimSymbolDB
Imports System.Text
Imports System.ServiceModel
Imports cimIF
Imports cimBTable
Imports System.Collections.ObjectModel
Imports Autodesk.AutoCAD.Colors
Imports drareDex
Imports System.Data.OleDb
Imports System.Data
Imports Utility = Autodesk.AutoCAD.Internal.Utils
Partial Public Class CabRec

    Public Sub ExpandParts()
        Dim assemble As Boolean
        Dim filterValues(1) As Autodesk.AutoCAD.DatabaseServices.TypedValue
        ' Group code 0 matches the entity type and group code 330 matches the owner, so only
        ' solids in the current model or paper space are selected.
        filterValues(0) = New Autodesk.AutoCAD.DatabaseServices.TypedValue(0, "3DSOLID")
        filterValues(1) = New Autodesk.AutoCAD.DatabaseServices.TypedValue(330, Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Database.CurrentSpaceId)
        Dim filter As New Autodesk.AutoCAD.EditorInput.SelectionFilter(filterValues)
        Dim promptOptions As Autodesk.AutoCAD.EditorInput.PromptStringOptions = Nothing
        DWG = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        ' The lock is held for the whole routine, so the selection and any transform can write to
        ' the drawing.
        Using DWG.LockDocument(Autodesk.AutoCAD.ApplicationServices.DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
        DB = DWG.Database
        ED = DWG.Editor
        PSR = ED.SelectAll(filter)
        ' If no solid is found, nothing is prompted and QPMODE and SDI stay as they were.
        If Not IsNothing(PSR.Value) Then
            ' The saved value is restored below for Assemble and Measure; the Drag branch leaves
            ' QPMODE at 0 here.
            LASTQPMODE = CInt(Autodesk.AutoCAD.ApplicationServices.Core.Application.GetSystemVariable("QPMODE"))
            Autodesk.AutoCAD.ApplicationServices.Core.Application.SetSystemVariable("QPMODE", 0)
            ' Assemble is offered only while _EXPANDED is set.
            If _EXPANDED Then
                promptOptions = New Autodesk.AutoCAD.EditorInput.PromptStringOptions("Enter Expand Option [Assemble/Measure/Drag] <Drag>: ")
            Else
                promptOptions = New Autodesk.AutoCAD.EditorInput.PromptStringOptions("Enter Expand Option [Measure/Drag] <Drag>: ")
            End If
            promptOptions.AllowSpaces = False
            ' The input is upper-cased so that lowercase letters match, and pressing Enter gives
            ' an empty string, which falls to the Drag default.
            Dim expandOption As String = ED.GetString(promptOptions).StringResult.ToUpper()
            ExpandPartsParms()
            Dim distance, offset As Double
            Dim startPoint, endPoint As Autodesk.AutoCAD.Geometry.Point3d
            Dim viewportNumber As Integer
            Dim screenStartPoint, screenEndPoint As System.Drawing.Point
            Dim windowStartPoint, windowEndPoint As System.Windows.Point
            Dim screenStart, screenEnd As Object
            Dim pixelDistance As Integer
            Select Case expandOption
                Case "ASSEMBLE", "A"
                    DRAGGING = False
                    ' Assemble passes an offset of 0 with True, then clears _EXPANDED so that the
                    ' next prompt hides Assemble.
                    ExpandPartsTransform(0, True)
                    _EXPANDED = False
                    Autodesk.AutoCAD.ApplicationServices.Core.Application.SetSystemVariable("QPMODE", LASTQPMODE)
                    ED.WriteMessage(vbCrLf & "Assembled Parts.")
                Case "MEASURE", "M"
                    ' The drawing distance is turned into a pixel gap in the current viewport and
                    ' then divided by XPIXELSPERUNIT; with a 200 pixel gap and XPIXELSPERUNIT of
                    ' 50, the offset is 4. Math.Sign keeps the direction of a negative distance.
                    distance = ED.GetDistance("Enter Expand distance: ").Value
                    viewportNumber = Autodesk.AutoCAD.Internal.ViewUtil.GetCurrentViewportNumber()
                    startPoint = New Autodesk.AutoCAD.Geometry.Point3d(0, 0, 0)
                    endPoint = New Autodesk.AutoCAD.Geometry.Point3d(distance, 0, 0)
                    screenStart = ED.PointToScreen(startPoint, viewportNumber)
                    screenEnd = ED.PointToScreen(endPoint, viewportNumber)
                    ' On major version 19 or later the screen points are cast to
                    ' System.Windows.Point, otherwise to System.Drawing.Point; the Object
                    ' variables accept either type.
                    If Autodesk.AutoCAD.ApplicationServices.Core.Application.Version.Major >= 19 Then
                        windowStartPoint = CType(screenStart, System.Windows.Point)
                        windowEndPoint = CType(screenEnd, System.Windows.Point)
                        ' CInt rounds the fractional pixel gap to a whole number.
                        pixelDistance = CInt(Math.Abs(windowEndPoint.X - windowStartPoint.X) * Math.Sign(distance))
                    Else
                        screenStartPoint = CType(screenStart, System.Drawing.Point)
                        screenEndPoint = CType(screenEnd, System.Drawing.Point)
                        pixelDistance = Math.Abs(screenEndPoint.X - screenStartPoint.X) * Math.Sign(distance)
                    End If
                    offset = pixelDistance / XPIXELSPERUNIT
                    ' Offsets smaller than 0.01 in magnitude skip the transform, but QPMODE is
                    ' still restored.
                    If Math.Abs(offset) < 0.01 Then
                        Autodesk.AutoCAD.ApplicationServices.Core.Application.SetSystemVariable("QPMODE", LASTQPMODE)
                    Else
                        DRAGGING = False
                        ' The assemble variable is never assigned in this method, so False is
                        ' passed.
                        ExpandPartsTransform(offset, assemble)
                        Autodesk.AutoCAD.ApplicationServices.Core.Application.SetSystemVariable("QPMODE", LASTQPMODE)
                        ED.WriteMessage(vbCrLf & "Expanded Parts.")
                    End If
                Case "DRAG", "D", ""
                    ED.WriteMessage(vbCrLf & "Drag mouse [+ --> | - <--]: ")
                    ' NOMUTT is set to 1 before the message hook is attached.
                    Autodesk.AutoCAD.ApplicationServices.Core.Application.SetSystemVariable("NOMUTT", 1)
                    AddHandler Autodesk.AutoCAD.ApplicationServices.Core.Application.PreTranslateMessage, AddressOf ExpandPartsCallBack
            End Select
            ' SDI is set to 0 after every option once solids were found.
            Autodesk.AutoCAD.ApplicationServices.Core.Application.SetSystemVariable("SDI", 0)
        End If
        End Using
    End Sub

    ''' <summary>
    ''' The method opens a transaction in the Trans field and opens the block table and model space
    ''' for write into BT and BTR before RetrieveSymbolsAndAppearances runs. AppearanceCol is
    ''' replaced with an empty Collection first. IsAppearanceRecSettingsCurrent is only ever set to
    ''' True here, never cleared. The transaction is committed and then disposed.
    ''' </summary>
    Public Sub GetSymbolSettings()
        DB = Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.WorkingDatabase
        DWG = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.GetDocument(DB)
        ED = DWG.Editor
        Trans = DB.TransactionManager.StartTransaction()
        BT = CType(Trans.GetObject(DB.BlockTableId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite), Autodesk.AutoCAD.DatabaseServices.BlockTable)
        BTR = CType(BT(Autodesk.AutoCAD.DatabaseServices.BlockTableRecord.ModelSpace).GetObject(Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite), Autodesk.AutoCAD.DatabaseServices.BlockTableRecord)
        AppearanceCol = New Collection()
        RetrieveSymbolsAndAppearances()
        If Settings.AppearanceRec Then
            IsAppearanceRecSettingsCurrent = True
        End If
        Trans.Commit()
        Trans.Dispose()
    End Sub

    ''' <summary>
    ''' The method centres a top view (looking along +Z) on the XY midpoint of the solid's extents
    ''' and enlarges the width and height by 5%. For extents X 0..100 and Y 0..40, the centre is
    ''' (50,20), the width 105 and the height 42. It sets this as the editor's current view without
    ''' restoring the old one, then returns a 256 by 109 preview bitmap typed as Object.
    ''' </summary>
    Public Function CreateBitMap(ByRef sol As Autodesk.AutoCAD.DatabaseServices.Solid3d) As Object
        Dim extents As Autodesk.AutoCAD.DatabaseServices.Extents3d = sol.GeometricExtents
        Dim view As New Autodesk.AutoCAD.DatabaseServices.ViewTableRecord()
        view.CenterPoint = New Autodesk.AutoCAD.Geometry.Point2d(extents.MinPoint.X + (extents.MaxPoint.X - extents.MinPoint.X) / 2, extents.MinPoint.Y + (extents.MaxPoint.Y - extents.MinPoint.Y) / 2)
        view.Height = extents.MaxPoint.Y - extents.MinPoint.Y + (extents.MaxPoint.Y - extents.MinPoint.Y) * 0.05
        view.Width = extents.MaxPoint.X - extents.MinPoint.X + (extents.MaxPoint.X - extents.MinPoint.X) * 0.05
        view.ViewDirection = New Autodesk.AutoCAD.Geometry.Vector3d(0, 0, 1)
        ED.SetCurrentView(view)
        Dim previewImage As System.Drawing.Bitmap = DWG.CapturePreviewImage(256UI, 109UI)
        view.Dispose()
        Return previewImage
    End Function

End Class
