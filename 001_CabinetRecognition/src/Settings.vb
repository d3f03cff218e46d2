' Keeps the program's tunable values as module-level properties with built-in defaults, and
' provides a serializer that writes a settings object to an XML file and reads it back. Module
' members exist once per process, so code anywhere reads and changes the same values without
' holding an instance. Saving makes sure the target file exists, then overwrites it with the XML
' form. Loading reads only files with an .xml extension and hands back Nothing whenever a value
' cannot be produced.
Imports System.Xml.Serialization
Imports System.Xml
Imports System.IO
Imports Microsoft.Win32
Imports CabinetRecognition.My
''' <summary>
''' Each property here is a single process-wide value, so a change made by one caller is seen by
''' every other caller from then on.
''' </summary>
Module Settings
    'Change below path based on 3rd party folders
    Public AppFolder As String = "C:\Program Files\BraviNor.com, Inc\Solid-CIM3D\"
    Public AppSettingsFolder As String = "C:\Users\Public\Documents\BraviNor.Com\Solid-CIM3D\"
    'Recognize Tab
    Public Property CubeLimit As Double = 6
    Public Property Maxthickness As Double = 1.625

    Public Property Minthickness As Double = 0.125
    Public Property DadoRectangle As Boolean = True
    Public Property DadoMaxWidth As Double = 0.75
    Public Property DadoExtension As Double = 0.25
    Public Property RabbetRectangle As Boolean = True
    Public Property RabbetMaxWidth As Double = 0.75
    Public Property RabbetExtension As Double = 0.25
    Public Property SlotMaxWidth As Double = 1
    Public Property SlotExtension As Double = 0.25
    Public Property MaxDrillDiameter As Double = 1.375
    ''' <summary>
    ''' Properties without an initializer start at the type default: 0 for numbers, False for
    ''' Boolean and Nothing for String.
    ''' </summary>
    Public Property HoleLayer As Integer
    ''' <summary>
    ''' 0.015625 is 1/64, so inch dimensions step in sixty-fourths, while metric dimensions step in
    ''' hundredths of the unit.
    ''' </summary>
    Public Property DimIncrementInch As Double = 0.015625
    Public Property DimIncrementMetric As Double = 0.01
    Public Property TrimToeKick As Boolean = False
    Public Property SuppressPanels As Boolean = True
    Public Property SuppressPartRec As Boolean = True
    Public Property DefinePocketInsideOutSide As Boolean = True
    Public Property OutSideClosedShape As Boolean = True
    Public Property OutSideOpenShape As Boolean = False
    Public Property OutSideSplitOpenShape As Boolean = False
    Public Property CutoutWidth As Boolean = False
    Public Property MinRadius As Double = 0
    Public Property CutOutExtension As Double = 0.1
    Public Property BackSideDwg As Boolean = False
    Public Property BackSideFileSeparate As Boolean = False
    Public Property IncludeOutSideWithBackSide As Boolean = False
    Public Property IncludeSideFeaturesWithBackSide As Boolean = False
    Public Property BackSideFileSuffix As String = "_Back"

    Public Property ShowResultFolder As Boolean = False
    Public Property ExportAllGeos As Boolean = False
    Public Property UseExportSettings As Boolean = False
    Public Property SuppressSolidOnExport As Boolean = False
    Public Property numOfRowsPerPage As Integer = 50
    Public Property ExportType As String = "DWG"
    Public Property JOBDirectory As String = "C:\zalrelio_work\SCIM"
    Public Property HatchColorIndex As Integer = 3
    Public Property IgnoreColorIndex As Integer = 1
    ''' <summary>
    ''' As a Byte this ranges from 0 to 255, so the default of 64 is one quarter of the full range.
    ''' </summary>
    Public Property Transparency As Byte = 64
    Public Property LegacyCSV As Boolean = False
    Public Property LayOutSpacing As Double = 2
    Public Property CreateThumbNail As Boolean = False

    ''' <summary>
    ''' The registry is read once, when the module is first used, so later edits to that value are
    ''' not seen until the process restarts. A missing value yields the empty-string default, but a
    ''' missing key makes GetValue return Nothing.
    ''' </summary>
    Public Property SecondShift As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "Second_shift", "")
    Public Property BindXREF As Boolean = False
    Public Property MultiBodyNames As Boolean = False
    Public Property MultiBodyMaterials As Boolean = False
    Public Property PersistSCIMConnect As Boolean = False

    '3D Tab
    Public Property CreatePDFCutlist As Boolean = True
    'Export Tab
    Public Property AppearanceRec As Boolean = False
    Public Property TextureOption As Boolean = False
    Public Property XSymbolDirection As Double = 0
    Public Property ShiftOutSideToZero As Boolean = False

    'Dimensioning Tab
    Public Property DisplayText As Boolean
    Public Property TextHeight As Double = 1
    Public Property TextStyle As String = "Standard"
    Public Property TextLocation As String = "Inside"
    Public Property TextAlignment As String = "Align"
    Public Property ExtendedNestOption As Boolean
    Public Property ExtendedNestLayer As String = "Outside_Nest"
    Public Property SideDetection As Boolean = True
    Public Property ExtendedNestOffset As Double = 0

    '2d Object Layer Name and Color Object
    Public Property LayerNamesAndColorsCol As Collection = New Collection

    'Part# Annotation object
    Public Property UsePartNumbers As Boolean = True
    Public Property PartNumberOnTopOnly As Boolean = False
    Public Property PartNumberPrefix As String = ""
    Public Property PartNumberTextHeight As Double = 1
    Public Property MiterExtension As Double = 0
    Public Property BevelExtension As Double = 0
    Public Property MaximumAngle As Double = 80
    Public Property MinimumAngle As Double = 10
    Public Property CornerNotchMaxArea As Double
    Public Property ZALVEBEXTrap_Part As Boolean = False
    Public Property HMILOS_Part As Boolean = False
    Public Property ZALVEBEXApplication As Boolean = False
    Public Property ZALVEBEX_PanelizationToggleCheck As Boolean = False
    Public Property RetainSketchData As Boolean = False

    Public Property ZALVEBEX_Casegoods As Boolean = False


    'Drawing Colors for ZALVEBEX
    Public Property DrillHoleColors As Collection = New Collection
    Public Property BevelColorsCol As Collection = New Collection

    'Specific Shop! single shop for now --> may have many
    Public Property ZalvovexSS As Boolean = False
    Public Property ForceBacksideToBottom As Boolean = False
    Public Property MoveBevelsToTopEdge As Boolean = False
    Public Property LorroriaSS As Boolean = False
    Public Property ThermwoodLayers As Boolean = False
    Public Property DalnovexSS As Boolean = False
    Public Property CutriteLayers As Boolean = False

    Public Property ExtendedNestSymbolOnly As Boolean = False

    Public Property Measurement As Integer
    Public Property MergeExportFiles As Boolean
    ''' <summary>
    ''' Unlike the other Collection properties, this one starts as Nothing, so it must be assigned
    ''' before any member is called on it.
    ''' </summary>
    Public Property InventorDataCol As Collection = Nothing
    Public Property OneButton As Boolean = False
    Public Property AutoUpdateCheck As Boolean = False

    Public Property Decs As Integer
    Public Property JobDir As String
    Public Property OnSide As Boolean

    Public Property CutPlaneLayerName As String = ""
    Public Property LastExportDirectory As String
    Public Property ReverseCutSide As Boolean = False
    Public Property ReverseCutSideBottom As Boolean = False
    Public Property ReverseSolids As Collection = New Collection 'Does nothing at this time but the ability to reverse face selected to bottom
    Public Property AutoReverseRequired As Boolean = False
    Public Property CurrentSymbolSettings As Collection = New Collection

    ''' <summary>
    ''' Appearance is a value type, so a copy read out of a Collection or another variable can be
    ''' edited without changing the stored item.
    ''' </summary>
    Public Structure Appearance
        Public SymType As String
        Public SymAppearance As String
        Public SymDescription As String
        Public SymLength As Double
        Public SymWidth As Double
        Public SymElementCnt As Integer
        Public SymOffset As Double
    End Structure

    ''' <summary>
    ''' Because it is Private, this structure can be used only by code inside this module.
    ''' </summary>
    Private Structure EdgeBand
        Public Type As String
        Public Appearance As String
        Public Offset As Double
        Public Description As String 'Not used
        Public TotalLength As Double
        Public RefPt3D As Autodesk.AutoCAD.Geometry.Point3d
    End Structure

End Module


''' <summary>
''' Neither method throws: a failed save is shown in a message box, and a failed read returns
''' Nothing.
''' </summary>
Public Class SettingsSerializer
    Public Sub SerializeConfiguration(sfile As String, template As SCIMSettings)
        Try
            If Not (File.Exists(sfile)) Then
                ' This creates the folder named by template.AppSettingsFolder, not the folder in
                ' sfile. If sfile points anywhere else, that folder must already exist or
                ' File.Create throws and the failure is shown.
                If Not Directory.Exists(template.AppSettingsFolder) Then
                    Directory.CreateDirectory(template.AppSettingsFolder)
                End If
                ' The stream is closed at once so its handle is released before the StreamWriter
                ' below opens the same path.
                Dim fs1 As FileStream = File.Create(sfile)
                fs1.Close()
            End If

            ' This check is false only if the file could not be made, and in that case nothing is
            ' written.
            If File.Exists(sfile) Then
                ' XmlSerializer writes the public read/write fields and properties of
                ' SCIMSettings, so members without both a getter and a setter are not saved.
                Dim xmlSerializer As XmlSerializer = New XmlSerializer(GetType(SCIMSettings))
                ' StreamWriter replaces any existing content, so after a successful save the file
                ' holds only this XML. The Using block flushes and closes the file even when
                ' Serialize throws.
                Using textWriter As TextWriter = New StreamWriter(sfile)
                    xmlSerializer.Serialize(textWriter, template)
                End Using
            End If
        Catch ex As Exception
            ' The path is part of the message so the user can tell which file failed.
            MsgBox("Settings were not saved to " & sfile & ": " & ex.Message, MsgBoxStyle.Critical, "Solid-CIM 3D")
        End Try

    End Sub
    ''' <summary>
    ''' The result is Nothing if the file is missing, if its extension is not .xml, or if its
    ''' content does not deserialize as SCIMSettings, so callers must check for Nothing before using
    ''' it.
    ''' </summary>
    Public Function DeserializeConfiguration(lfile As String) As SCIMSettings
        Dim temp As SCIMSettings = Nothing

        If File.Exists(lfile) Then

            Try
                ' ToUpper makes the check case-blind: "a.XML" and "a.xml" are both read, while
                ' "a.cfg" is skipped without being opened.
                If Path.GetExtension(lfile).ToUpper = ".XML" Then
                    Dim xmlSerializer As XmlSerializer = New XmlSerializer(GetType(SCIMSettings))
                    Using textReader As TextReader = New StreamReader(lfile)
                        temp = CType(xmlSerializer.Deserialize(textReader), SCIMSettings)
                    End Using
                End If
            Catch ex As Exception

            End Try
        End If

        ' When no attempt succeeded, temp still holds its initial Nothing.
        Return temp
    End Function

End Class
