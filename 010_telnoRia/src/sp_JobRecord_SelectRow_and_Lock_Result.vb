''' <summary>
''' Holds one flat record of job settings, cluster placement text and lock details as mutable
''' properties. Each property is backed by a private field of the same name with an m_ prefix. Every
''' getter returns its field as stored, and every setter overwrites it with no check, conversion,
''' event or cross-field rule, so callers fill an instance property by property and read it back in
''' any order. A new instance starts with Strings and the RowRevision array as Nothing, Booleans
''' False, Nullable members without a value and ClusterParts at 0. No member reads or writes any
''' field but its own.
''' </summary>
Public Class sp_JobRecord_SelectRow_and_Lock_Result

    ''' <summary>
    ''' JobGUID is plain text rather than System.Guid, so nothing here checks that it is a
    ''' well-formed GUID. A caller that needs a Guid must convert it, and Guid.Parse throws
    ''' FormatException on malformed text while Guid.TryParse returns False instead.
    ''' </summary>
    Public Property JobGUID() As String
        Get
            Return m_JobGUID
        End Get
        Set(value As String)
            ' VB identifiers are case-insensitive, so Value here is the setter's own parameter
            ' even though the signature spells it value. The same holds in every setter of this
            ' class that writes Value.
            m_JobGUID = Value
        End Set
    End Property
    ''' <summary>
    ''' The backing fields are private, so the properties are the only route by which other code
    ''' reads or writes these values. A String field stays Nothing until its setter runs, so calling
    ''' Length or Trim on the property first throws NullReferenceException.
    ''' </summary>
    Private m_JobGUID As String

    ''' <summary>
    ''' FolderGUID is stored independently of JobGUID, and the class never checks that both are
    ''' present or related. A half-filled instance, such as one with JobGUID set and FolderGUID
    ''' still Nothing, is accepted as is.
    ''' </summary>
    Public Property FolderGUID() As String
        Get
            Return m_FolderGUID
        End Get
        Set(value As String)
            m_FolderGUID = Value
        End Set
    End Property
    Private m_FolderGUID As String

    ''' <summary>
    ''' JobName, like every String member here, accepts any length and any characters, and Nothing
    ''' is a legal stored value.
    ''' </summary>
    Public Property JobName() As String
        Get
            Return m_JobName
        End Get
        Set(value As String)
            m_JobName = Value
        End Set
    End Property
    Private m_JobName As String

    Public Property RowHeader() As String
        Get
            Return m_RowHeader
        End Get
        Set(value As String)
            m_RowHeader = Value
        End Set
    End Property
    Private m_RowHeader As String

    ''' <summary>
    ''' Mac2CodeVersion is kept as a String. If callers compare versions as strings, the comparison
    ''' goes character by character, so "10" orders before "9".
    ''' </summary>
    Public Property Mac2CodeVersion() As String
        Get
            Return m_Mac2CodeVersion
        End Get
        Set(value As String)
            m_Mac2CodeVersion = Value
        End Set
    End Property
    Private m_Mac2CodeVersion As String

    ''' <summary>
    ''' NumOfDynamicVars is Nullable(Of Long), so an unset value reads back with HasValue False
    ''' instead of 0, and callers can tell no value from zero. Reading .Value while HasValue is
    ''' False throws InvalidOperationException, whereas GetValueOrDefault() returns 0. For example,
    ''' never set gives HasValue False and a default of 0, while set to 3 gives HasValue True and 3.
    ''' </summary>
    Public Property NumOfDynamicVars() As System.Nullable(Of Long)
        Get
            Return m_NumOfDynamicVars
        End Get
        Set(value As System.Nullable(Of Long))
            m_NumOfDynamicVars = Value
        End Set
    End Property
    Private m_NumOfDynamicVars As System.Nullable(Of Long)

    ''' <summary>
    ''' PrimaryDrawing and PrimaryPost are separate strings with no link between them, so setting
    ''' one leaves the other as it was.
    ''' </summary>
    Public Property PrimaryDrawing() As String
        Get
            Return m_PrimaryDrawing
        End Get
        Set(value As String)
            m_PrimaryDrawing = Value
        End Set
    End Property
    Private m_PrimaryDrawing As String

    Public Property PrimaryPost() As String
        Get
            Return m_PrimaryPost
        End Get
        Set(value As String)
            m_PrimaryPost = Value
        End Set
    End Property
    Private m_PrimaryPost As String

    ''' <summary>
    ''' The Secondary pair mirrors the Primary pair field for field, and the two pairs never copy
    ''' into or fall back on each other.
    ''' </summary>
    Public Property SecondaryDrawing() As String
        Get
            Return m_SecondaryDrawing
        End Get
        Set(value As String)
            m_SecondaryDrawing = Value
        End Set
    End Property
    Private m_SecondaryDrawing As String

    Public Property SecondaryPost() As String
        Get
            Return m_SecondaryPost
        End Get
        Set(value As String)
            m_SecondaryPost = Value
        End Set
    End Property
    Private m_SecondaryPost As String

    Public Property DOITFile() As String
        Get
            Return m_DOITFile
        End Get
        Set(value As String)
            m_DOITFile = Value
        End Set
    End Property
    Private m_DOITFile As String

    ''' <summary>
    ''' The property named empty is an ordinary String member like the others. Its getter returns
    ''' whatever the setter last stored, which is Nothing on a new instance.
    ''' </summary>
    Public Property empty() As String
        Get
            Return m_empty
        End Get
        Set(value As String)
            m_empty = Value
        End Set
    End Property
    Private m_empty As String

    ''' <summary>
    ''' Boolean members such as PrintNest have no unset state. A new instance reads False, so a
    ''' caller cannot later tell a stored False from one that was never assigned.
    ''' </summary>
    Public Property PrintNest() As Boolean
        Get
            Return m_PrintNest
        End Get
        Set(value As Boolean)
            m_PrintNest = Value
        End Set
    End Property
    Private m_PrintNest As Boolean

    Public Property PrintSingleParts() As Boolean
        Get
            Return m_PrintSingleParts
        End Get
        Set(value As Boolean)
            m_PrintSingleParts = Value
        End Set
    End Property
    Private m_PrintSingleParts As Boolean

    Public Property PartNameRecNum() As Boolean
        Get
            Return m_PartNameRecNum
        End Get
        Set(value As Boolean)
            m_PartNameRecNum = Value
        End Set
    End Property
    Private m_PartNameRecNum As Boolean

    ''' <summary>
    ''' MeasurementSystem is Nullable(Of Integer), which is 32-bit, unlike the Nullable(Of Long)
    ''' members. A Long above Integer.MaxValue (2,147,483,647) does not fit, and narrowing it with
    ''' CInt raises OverflowException under VB's default integer overflow checks.
    ''' </summary>
    Public Property MeasurementSystem() As System.Nullable(Of Integer)
        Get
            Return m_MeasurementSystem
        End Get
        Set(value As System.Nullable(Of Integer))
            m_MeasurementSystem = Value
        End Set
    End Property
    Private m_MeasurementSystem As System.Nullable(Of Integer)

    ''' <summary>
    ''' NCCodeExtension is stored exactly as given. The class neither adds nor strips any leading
    ''' character, case or whitespace.
    ''' </summary>
    Public Property NCCodeExtension() As String
        Get
            Return m_NCCodeExtension
        End Get
        Set(value As String)
            m_NCCodeExtension = Value
        End Set
    End Property
    Private m_NCCodeExtension As String

    ''' <summary>
    ''' PrimaryDrawingScrap and SecondaryDrawingScrap are flags with no link to the PrimaryDrawing
    ''' or SecondaryDrawing strings. Either flag may be True while its drawing string is Nothing.
    ''' </summary>
    Public Property PrimaryDrawingScrap() As Boolean
        Get
            Return m_PrimaryDrawingScrap
        End Get
        Set(value As Boolean)
            m_PrimaryDrawingScrap = Value
        End Set
    End Property
    Private m_PrimaryDrawingScrap As Boolean

    Public Property SecondaryDrawingScrap() As Boolean
        Get
            Return m_SecondaryDrawingScrap
        End Get
        Set(value As Boolean)
            m_SecondaryDrawingScrap = Value
        End Set
    End Property
    Private m_SecondaryDrawingScrap As Boolean

    ''' <summary>
    ''' DefaultACADPrinter and DefaultMaterial are free text, and nothing here checks them against
    ''' any list of valid names.
    ''' </summary>
    Public Property DefaultACADPrinter() As String
        Get
            Return m_DefaultACADPrinter
        End Get
        Set(value As String)
            m_DefaultACADPrinter = Value
        End Set
    End Property
    Private m_DefaultACADPrinter As String

    Public Property DefaultMaterial() As String
        Get
            Return m_DefaultMaterial
        End Get
        Set(value As String)
            m_DefaultMaterial = Value
        End Set
    End Property
    Private m_DefaultMaterial As String

    ''' <summary>
    ''' DateCreated and DateUpdated are stored exactly as given, including their DateTime.Kind.
    ''' Nothing here converts time zones or checks that DateUpdated is not earlier than DateCreated.
    ''' </summary>
    Public Property DateCreated() As System.Nullable(Of Date)
        Get
            Return m_DateCreated
        End Get
        Set(value As System.Nullable(Of Date))
            m_DateCreated = Value
        End Set
    End Property
    Private m_DateCreated As System.Nullable(Of Date)

    Public Property DateUpdated() As System.Nullable(Of Date)
        Get
            Return m_DateUpdated
        End Get
        Set(value As System.Nullable(Of Date))
            m_DateUpdated = Value
        End Set
    End Property
    Private m_DateUpdated As System.Nullable(Of Date)

    ''' <summary>
    ''' DefaultQty has no range check, so zero and negative values are kept. For example, setting -5
    ''' reads back as -5.
    ''' </summary>
    Public Property DefaultQty() As System.Nullable(Of Long)
        Get
            Return m_DefaultQty
        End Get
        Set(value As System.Nullable(Of Long))
            m_DefaultQty = Value
        End Set
    End Property
    Private m_DefaultQty As System.Nullable(Of Long)

    ''' <summary>
    ''' NameSpace1 through NameSpace5 are five separate Nullable(Of Long) properties with no array
    ''' behind them. Code that handles them by index must map each number to its property by hand,
    ''' and a sixth slot would need a new property and field.
    ''' </summary>
    Public Property NameSpace1() As System.Nullable(Of Long)
        Get
            Return m_NameSpace1
        End Get
        Set(value As System.Nullable(Of Long))
            m_NameSpace1 = Value
        End Set
    End Property
    Private m_NameSpace1 As System.Nullable(Of Long)

    Public Property NameSpace2() As System.Nullable(Of Long)
        Get
            Return m_NameSpace2
        End Get
        Set(value As System.Nullable(Of Long))
            m_NameSpace2 = Value
        End Set
    End Property
    Private m_NameSpace2 As System.Nullable(Of Long)

    Public Property NameSpace3() As System.Nullable(Of Long)
        Get
            Return m_NameSpace3
        End Get
        Set(value As System.Nullable(Of Long))
            m_NameSpace3 = Value
        End Set
    End Property
    Private m_NameSpace3 As System.Nullable(Of Long)

    Public Property NameSpace4() As System.Nullable(Of Long)
        Get
            Return m_NameSpace4
        End Get
        Set(value As System.Nullable(Of Long))
            m_NameSpace4 = Value
        End Set
    End Property
    Private m_NameSpace4 As System.Nullable(Of Long)

    Public Property NameSpace5() As System.Nullable(Of Long)
        Get
            Return m_NameSpace5
        End Get
        Set(value As System.Nullable(Of Long))
            m_NameSpace5 = Value
        End Set
    End Property
    Private m_NameSpace5 As System.Nullable(Of Long)

    ''' <summary>
    ''' Imported, DXFLaser, DontInventoryScrap, SaveNest and SaveAnestParts are independent flags,
    ''' and any combination of True and False is accepted.
    ''' </summary>
    Public Property Imported() As Boolean
        Get
            Return m_Imported
        End Get
        Set(value As Boolean)
            m_Imported = Value
        End Set
    End Property
    Private m_Imported As Boolean

    Public Property DXFLaser() As Boolean
        Get
            Return m_DXFLaser
        End Get
        Set(value As Boolean)
            m_DXFLaser = Value
        End Set
    End Property
    Private m_DXFLaser As Boolean

    Public Property DontInventoryScrap() As Boolean
        Get
            Return m_DontInventoryScrap
        End Get
        Set(value As Boolean)
            m_DontInventoryScrap = Value
        End Set
    End Property
    Private m_DontInventoryScrap As Boolean

    Public Property SaveNest() As Boolean
        Get
            Return m_SaveNest
        End Get
        Set(value As Boolean)
            m_SaveNest = Value
        End Set
    End Property
    Private m_SaveNest As Boolean

    Public Property SaveAnestParts() As Boolean
        Get
            Return m_SaveAnestParts
        End Get
        Set(value As Boolean)
            m_SaveAnestParts = Value
        End Set
    End Property
    Private m_SaveAnestParts As Boolean

    ''' <summary>
    ''' Delimiter strings are stored whole with no length limit, so a two-character value such as
    ''' "--" is kept as two characters. This class never splits or joins text with them.
    ''' </summary>
    Public Property Delimiter2() As String
        Get
            Return m_Delimiter2
        End Get
        Set(value As String)
            m_Delimiter2 = Value
        End Set
    End Property
    Private m_Delimiter2 As String

    Public Property Delimiter3() As String
        Get
            Return m_Delimiter3
        End Get
        Set(value As String)
            m_Delimiter3 = Value
        End Set
    End Property
    Private m_Delimiter3 As String

    Public Property Delimiter4() As String
        Get
            Return m_Delimiter4
        End Get
        Set(value As String)
            m_Delimiter4 = Value
        End Set
    End Property
    Private m_Delimiter4 As String

    Public Property Delimiter5() As String
        Get
            Return m_Delimiter5
        End Get
        Set(value As String)
            m_Delimiter5 = Value
        End Set
    End Property
    Private m_Delimiter5 As String

    ''' <summary>
    ''' The eight LabelInfo strings are independent properties, and LabelInfo5 to LabelInfo8 sit
    ''' further down the class. Code that walks all labels must name each of the eight explicitly.
    ''' </summary>
    Public Property LabelInfo1() As String
        Get
            Return m_LabelInfo1
        End Get
        Set(value As String)
            m_LabelInfo1 = Value
        End Set
    End Property
    Private m_LabelInfo1 As String

    Public Property LabelInfo2() As String
        Get
            Return m_LabelInfo2
        End Get
        Set(value As String)
            m_LabelInfo2 = Value
        End Set
    End Property
    Private m_LabelInfo2 As String

    Public Property LabelInfo3() As String
        Get
            Return m_LabelInfo3
        End Get
        Set(value As String)
            m_LabelInfo3 = Value
        End Set
    End Property
    Private m_LabelInfo3 As String

    Public Property LabelInfo4() As String
        Get
            Return m_LabelInfo4
        End Get
        Set(value As String)
            m_LabelInfo4 = Value
        End Set
    End Property
    Private m_LabelInfo4 As String

    ''' <summary>
    ''' CNCNameSpace1 to CNCNameSpace5 form a second group parallel to NameSpace1 to NameSpace5.
    ''' Setting NameSpace1 does not change CNCNameSpace1 or SPCNCNameSpace1, and the reverse also
    ''' holds.
    ''' </summary>
    Public Property CNCNameSpace1() As System.Nullable(Of Long)
        Get
            Return m_CNCNameSpace1
        End Get
        Set(value As System.Nullable(Of Long))
            m_CNCNameSpace1 = Value
        End Set
    End Property
    Private m_CNCNameSpace1 As System.Nullable(Of Long)

    Public Property CNCNameSpace2() As System.Nullable(Of Long)
        Get
            Return m_CNCNameSpace2
        End Get
        Set(value As System.Nullable(Of Long))
            m_CNCNameSpace2 = Value
        End Set
    End Property
    Private m_CNCNameSpace2 As System.Nullable(Of Long)

    Public Property CNCNameSpace3() As System.Nullable(Of Long)
        Get
            Return m_CNCNameSpace3
        End Get
        Set(value As System.Nullable(Of Long))
            m_CNCNameSpace3 = Value
        End Set
    End Property
    Private m_CNCNameSpace3 As System.Nullable(Of Long)

    Public Property CNCNameSpace4() As System.Nullable(Of Long)
        Get
            Return m_CNCNameSpace4
        End Get
        Set(value As System.Nullable(Of Long))
            m_CNCNameSpace4 = Value
        End Set
    End Property
    Private m_CNCNameSpace4 As System.Nullable(Of Long)

    Public Property CNCNameSpace5() As System.Nullable(Of Long)
        Get
            Return m_CNCNameSpace5
        End Get
        Set(value As System.Nullable(Of Long))
            m_CNCNameSpace5 = Value
        End Set
    End Property
    Private m_CNCNameSpace5 As System.Nullable(Of Long)

    ''' <summary>
    ''' JobDescription is separate from JobName, and neither is derived from the other.
    ''' </summary>
    Public Property JobDescription() As String
        Get
            Return m_JobDescription
        End Get
        Set(value As String)
            m_JobDescription = Value
        End Set
    End Property
    Private m_JobDescription As String

    ''' <summary>
    ''' SPCNCNameSpace1 to SPCNCNameSpace5 are a third parallel group of Nullable(Of Long) slots,
    ''' each unset on a new instance.
    ''' </summary>
    Public Property SPCNCNameSpace1() As System.Nullable(Of Long)
        Get
            Return m_SPCNCNameSpace1
        End Get
        Set(value As System.Nullable(Of Long))
            m_SPCNCNameSpace1 = Value
        End Set
    End Property
    Private m_SPCNCNameSpace1 As System.Nullable(Of Long)

    Public Property SPCNCNameSpace2() As System.Nullable(Of Long)
        Get
            Return m_SPCNCNameSpace2
        End Get
        Set(value As System.Nullable(Of Long))
            m_SPCNCNameSpace2 = Value
        End Set
    End Property
    Private m_SPCNCNameSpace2 As System.Nullable(Of Long)

    Public Property SPCNCNameSpace3() As System.Nullable(Of Long)
        Get
            Return m_SPCNCNameSpace3
        End Get
        Set(value As System.Nullable(Of Long))
            m_SPCNCNameSpace3 = Value
        End Set
    End Property
    Private m_SPCNCNameSpace3 As System.Nullable(Of Long)

    Public Property SPCNCNameSpace4() As System.Nullable(Of Long)
        Get
            Return m_SPCNCNameSpace4
        End Get
        Set(value As System.Nullable(Of Long))
            m_SPCNCNameSpace4 = Value
        End Set
    End Property
    Private m_SPCNCNameSpace4 As System.Nullable(Of Long)

    Public Property SPCNCNameSpace5() As System.Nullable(Of Long)
        Get
            Return m_SPCNCNameSpace5
        End Get
        Set(value As System.Nullable(Of Long))
            m_SPCNCNameSpace5 = Value
        End Set
    End Property
    Private m_SPCNCNameSpace5 As System.Nullable(Of Long)

    ''' <summary>
    ''' UsePrimaryKnowDrawing keeps this exact spelling, and any code that binds properties by name,
    ''' such as reflection or column mapping, must match it character for character.
    ''' </summary>
    Public Property UsePrimaryKnowDrawing() As Boolean
        Get
            Return m_UsePrimaryKnowDrawing
        End Get
        Set(value As Boolean)
            m_UsePrimaryKnowDrawing = Value
        End Set
    End Property
    Private m_UsePrimaryKnowDrawing As Boolean

    Public Property UsePrimaryPost() As Boolean
        Get
            Return m_UsePrimaryPost
        End Get
        Set(value As Boolean)
            m_UsePrimaryPost = Value
        End Set
    End Property
    Private m_UsePrimaryPost As Boolean

    ''' <summary>
    ''' Template, SaveGeometry, RepeatedLayout, QtyPrintLabel, PrintSingleBarCode and
    ''' UseAnestDefaults are plain flags, and none of them changes or hides any other member.
    ''' </summary>
    Public Property Template() As Boolean
        Get
            Return m_Template
        End Get
        Set(value As Boolean)
            m_Template = Value
        End Set
    End Property
    Private m_Template As Boolean

    Public Property SaveGeometry() As Boolean
        Get
            Return m_SaveGeometry
        End Get
        Set(value As Boolean)
            m_SaveGeometry = Value
        End Set
    End Property
    Private m_SaveGeometry As Boolean

    Public Property RepeatedLayout() As Boolean
        Get
            Return m_RepeatedLayout
        End Get
        Set(value As Boolean)
            m_RepeatedLayout = Value
        End Set
    End Property
    Private m_RepeatedLayout As Boolean

    Public Property QtyPrintLabel() As Boolean
        Get
            Return m_QtyPrintLabel
        End Get
        Set(value As Boolean)
            m_QtyPrintLabel = Value
        End Set
    End Property
    Private m_QtyPrintLabel As Boolean

    Public Property PrintSingleBarCode() As Boolean
        Get
            Return m_PrintSingleBarCode
        End Get
        Set(value As Boolean)
            m_PrintSingleBarCode = Value
        End Set
    End Property
    Private m_PrintSingleBarCode As Boolean

    Public Property UseAnestDefaults() As Boolean
        Get
            Return m_UseAnestDefaults
        End Get
        Set(value As Boolean)
            m_UseAnestDefaults = Value
        End Set
    End Property
    Private m_UseAnestDefaults As Boolean

    ''' <summary>
    ''' SecondShiftName is a lone String, and the class holds no matching first-shift member.
    ''' </summary>
    Public Property SecondShiftName() As String
        Get
            Return m_SecondShiftName
        End Get
        Set(value As String)
            m_SecondShiftName = Value
        End Set
    End Property
    Private m_SecondShiftName As String

    ''' <summary>
    ''' PackingDirection is a Nullable(Of Long) with no enumeration or range attached, so any 64-bit
    ''' value or no value is accepted.
    ''' </summary>
    Public Property PackingDirection() As System.Nullable(Of Long)
        Get
            Return m_PackingDirection
        End Get
        Set(value As System.Nullable(Of Long))
            m_PackingDirection = Value
        End Set
    End Property
    Private m_PackingDirection As System.Nullable(Of Long)

    ''' <summary>
    ''' NestingStart is text, so the class never interprets it as a number, a corner or a point.
    ''' </summary>
    Public Property NestingStart() As String
        Get
            Return m_NestingStart
        End Get
        Set(value As String)
            m_NestingStart = Value
        End Set
    End Property
    Private m_NestingStart As String

    ''' <summary>
    ''' LabelParts and LabelRepParts are independent flags, so both may be True at once.
    ''' </summary>
    Public Property LabelParts() As Boolean
        Get
            Return m_LabelParts
        End Get
        Set(value As Boolean)
            m_LabelParts = Value
        End Set
    End Property
    Private m_LabelParts As Boolean

    Public Property LabelRepParts() As Boolean
        Get
            Return m_LabelRepParts
        End Get
        Set(value As Boolean)
            m_LabelRepParts = Value
        End Set
    End Property
    Private m_LabelRepParts As Boolean

    ''' <summary>
    ''' LabelTextSize and SummaryTextSize hold sizes as Strings. If callers parse them, the result
    ''' depends on culture. For example, Decimal.Parse("12.5") under a culture with a comma decimal
    ''' separator treats the dot as a group separator and yields 125.
    ''' </summary>
    Public Property LabelTextSize() As String
        Get
            Return m_LabelTextSize
        End Get
        Set(value As String)
            m_LabelTextSize = Value
        End Set
    End Property
    Private m_LabelTextSize As String

    ''' <summary>
    ''' SummaryReport and CreateSummaryReport are two unrelated Boolean fields, and setting one does
    ''' not set the other.
    ''' </summary>
    Public Property SummaryReport() As Boolean
        Get
            Return m_SummaryReport
        End Get
        Set(value As Boolean)
            m_SummaryReport = Value
        End Set
    End Property
    Private m_SummaryReport As Boolean

    Public Property SummaryTextSize() As String
        Get
            Return m_SummaryTextSize
        End Get
        Set(value As String)
            m_SummaryTextSize = Value
        End Set
    End Property
    Private m_SummaryTextSize As String

    ''' <summary>
    ''' Accuracy is a whole-number Nullable(Of Long), so fractional values cannot be stored in it.
    ''' </summary>
    Public Property Accuracy() As System.Nullable(Of Long)
        Get
            Return m_Accuracy
        End Get
        Set(value As System.Nullable(Of Long))
            m_Accuracy = Value
        End Set
    End Property
    Private m_Accuracy As System.Nullable(Of Long)

    Public Property FileFormat() As String
        Get
            Return m_FileFormat
        End Get
        Set(value As String)
            m_FileFormat = Value
        End Set
    End Property
    Private m_FileFormat As String

    ''' <summary>
    ''' ShapeDone and PartShapeDone are separate flags, and neither is updated by any code in this
    ''' class.
    ''' </summary>
    Public Property ShapeDone() As Boolean
        Get
            Return m_ShapeDone
        End Get
        Set(value As Boolean)
            m_ShapeDone = Value
        End Set
    End Property
    Private m_ShapeDone As Boolean

    ''' <summary>
    ''' SheetOrgin keeps this exact spelling, which matters for any name-based binding.
    ''' </summary>
    Public Property SheetOrgin() As System.Nullable(Of Long)
        Get
            Return m_SheetOrgin
        End Get
        Set(value As System.Nullable(Of Long))
            m_SheetOrgin = Value
        End Set
    End Property
    Private m_SheetOrgin As System.Nullable(Of Long)

    Public Property PartShapeDone() As Boolean
        Get
            Return m_PartShapeDone
        End Get
        Set(value As Boolean)
            m_PartShapeDone = Value
        End Set
    End Property
    Private m_PartShapeDone As Boolean

    Public Property SheetNumberPersist() As Boolean
        Get
            Return m_SheetNumberPersist
        End Get
        Set(value As Boolean)
            m_SheetNumberPersist = Value
        End Set
    End Property
    Private m_SheetNumberPersist As Boolean

    Public Property PrintJobReports() As Boolean
        Get
            Return m_PrintJobReports
        End Get
        Set(value As Boolean)
            m_PrintJobReports = Value
        End Set
    End Property
    Private m_PrintJobReports As Boolean

    Public Property StartPointLong() As Boolean
        Get
            Return m_StartPointLong
        End Get
        Set(value As Boolean)
            m_StartPointLong = Value
        End Set
    End Property
    Private m_StartPointLong As Boolean

    ''' <summary>
    ''' Bridge is independent of BridgeWidth. Setting Bridge to False does not clear the width, and
    ''' a width can be stored while the flag is False.
    ''' </summary>
    Public Property Bridge() As Boolean
        Get
            Return m_Bridge
        End Get
        Set(value As Boolean)
            m_Bridge = Value
        End Set
    End Property
    Private m_Bridge As Boolean

    ''' <summary>
    ''' BridgeWidth, MinCornerOffset and MinAngle are Nullable(Of Decimal). Decimal keeps base-10
    ''' values exactly, so 0.1 stays 0.1 instead of the nearest binary fraction, and no unit or
    ''' range is enforced.
    ''' </summary>
    Public Property BridgeWidth() As System.Nullable(Of Decimal)
        Get
            Return m_BridgeWidth
        End Get
        Set(value As System.Nullable(Of Decimal))
            m_BridgeWidth = Value
        End Set
    End Property
    Private m_BridgeWidth As System.Nullable(Of Decimal)

    Public Property MinCornerOffset() As System.Nullable(Of Decimal)
        Get
            Return m_MinCornerOffset
        End Get
        Set(value As System.Nullable(Of Decimal))
            m_MinCornerOffset = Value
        End Set
    End Property
    Private m_MinCornerOffset As System.Nullable(Of Decimal)

    Public Property MinAngle() As System.Nullable(Of Decimal)
        Get
            Return m_MinAngle
        End Get
        Set(value As System.Nullable(Of Decimal))
            m_MinAngle = Value
        End Set
    End Property
    Private m_MinAngle As System.Nullable(Of Decimal)

    ''' <summary>
    ''' MinBridgePerPart is a whole-number count with no lower bound, and it is not checked against
    ''' Bridge or BridgeWidth.
    ''' </summary>
    Public Property MinBridgePerPart() As System.Nullable(Of Long)
        Get
            Return m_MinBridgePerPart
        End Get
        Set(value As System.Nullable(Of Long))
            m_MinBridgePerPart = Value
        End Set
    End Property
    Private m_MinBridgePerPart As System.Nullable(Of Long)

    ''' <summary>
    ''' CodeAsSinglePart, NestPart, CommonLine and NestAndCodeSinglePart are independent flags, so
    ''' the class accepts combinations such as both CodeAsSinglePart and NestAndCodeSinglePart True.
    ''' </summary>
    Public Property CodeAsSinglePart() As Boolean
        Get
            Return m_CodeAsSinglePart
        End Get
        Set(value As Boolean)
            m_CodeAsSinglePart = Value
        End Set
    End Property
    Private m_CodeAsSinglePart As Boolean

    Public Property NestPart() As Boolean
        Get
            Return m_NestPart
        End Get
        Set(value As Boolean)
            m_NestPart = Value
        End Set
    End Property
    Private m_NestPart As Boolean

    Public Property CommonLine() As Boolean
        Get
            Return m_CommonLine
        End Get
        Set(value As Boolean)
            m_CommonLine = Value
        End Set
    End Property
    Private m_CommonLine As Boolean

    Public Property NestAndCodeSinglePart() As Boolean
        Get
            Return m_NestAndCodeSinglePart
        End Get
        Set(value As Boolean)
            m_NestAndCodeSinglePart = Value
        End Set
    End Property
    Private m_NestAndCodeSinglePart As Boolean

    Public Property RenameLayers() As Boolean
        Get
            Return m_RenameLayers
        End Get
        Set(value As Boolean)
            m_RenameLayers = Value
        End Set
    End Property
    Private m_RenameLayers As Boolean

    ''' <summary>
    ''' SmallArea is a Nullable(Of Decimal) with no unit or sign check, so a negative area is stored
    ''' as given.
    ''' </summary>
    Public Property SmallArea() As System.Nullable(Of Decimal)
        Get
            Return m_SmallArea
        End Get
        Set(value As System.Nullable(Of Decimal))
            m_SmallArea = Value
        End Set
    End Property
    Private m_SmallArea As System.Nullable(Of Decimal)

    Public Property SequenceSort() As System.Nullable(Of Long)
        Get
            Return m_SequenceSort
        End Get
        Set(value As System.Nullable(Of Long))
            m_SequenceSort = Value
        End Set
    End Property
    Private m_SequenceSort As System.Nullable(Of Long)

    Public Property CreateSummaryReport() As Boolean
        Get
            Return m_CreateSummaryReport
        End Get
        Set(value As Boolean)
            m_CreateSummaryReport = Value
        End Set
    End Property
    Private m_CreateSummaryReport As Boolean

    ''' <summary>
    ''' DefaultFillerQty is separate from DefaultQty, and neither defaults from the other when
    ''' unset.
    ''' </summary>
    Public Property DefaultFillerQty() As System.Nullable(Of Long)
        Get
            Return m_DefaultFillerQty
        End Get
        Set(value As System.Nullable(Of Long))
            m_DefaultFillerQty = Value
        End Set
    End Property
    Private m_DefaultFillerQty As System.Nullable(Of Long)

    ''' <summary>
    ''' IsIrregularPart, HasBacksidePart and BacksideNesting are stored independently, so
    ''' HasBacksidePart may be False while BacksideNesting is True.
    ''' </summary>
    Public Property IsIrregularPart() As Boolean
        Get
            Return m_IsIrregularPart
        End Get
        Set(value As Boolean)
            m_IsIrregularPart = Value
        End Set
    End Property
    Private m_IsIrregularPart As Boolean

    Public Property HasBacksidePart() As Boolean
        Get
            Return m_HasBacksidePart
        End Get
        Set(value As Boolean)
            m_HasBacksidePart = Value
        End Set
    End Property
    Private m_HasBacksidePart As Boolean

    Public Property LabelInfo5() As String
        Get
            Return m_LabelInfo5
        End Get
        Set(value As String)
            m_LabelInfo5 = Value
        End Set
    End Property
    Private m_LabelInfo5 As String

    Public Property LabelInfo6() As String
        Get
            Return m_LabelInfo6
        End Get
        Set(value As String)
            m_LabelInfo6 = Value
        End Set
    End Property
    Private m_LabelInfo6 As String

    Public Property LabelInfo7() As String
        Get
            Return m_LabelInfo7
        End Get
        Set(value As String)
            m_LabelInfo7 = Value
        End Set
    End Property
    Private m_LabelInfo7 As String

    Public Property LabelInfo8() As String
        Get
            Return m_LabelInfo8
        End Get
        Set(value As String)
            m_LabelInfo8 = Value
        End Set
    End Property
    Private m_LabelInfo8 As String

    Public Property AssemblyUseMasterSettings() As Boolean
        Get
            Return m_AssemblyUseMasterSettings
        End Get
        Set(value As Boolean)
            m_AssemblyUseMasterSettings = Value
        End Set
    End Property
    Private m_AssemblyUseMasterSettings As Boolean

    ''' <summary>
    ''' NestHorzSpacing, NestVertSpacing, NestLayoutsPerRow and NestSummaryLength are numbers held
    ''' as text. If callers parse them, Integer.TryParse(" 3 ", n) accepts the surrounding spaces
    ''' and gives 3, while "3.0" fails for Integer.
    ''' </summary>
    Public Property NestHorzSpacing() As String
        Get
            Return m_NestHorzSpacing
        End Get
        Set(value As String)
            m_NestHorzSpacing = Value
        End Set
    End Property
    Private m_NestHorzSpacing As String

    Public Property NestVertSpacing() As String
        Get
            Return m_NestVertSpacing
        End Get
        Set(value As String)
            m_NestVertSpacing = Value
        End Set
    End Property
    Private m_NestVertSpacing As String

    Public Property NestLayoutsPerRow() As String
        Get
            Return m_NestLayoutsPerRow
        End Get
        Set(value As String)
            m_NestLayoutsPerRow = Value
        End Set
    End Property
    Private m_NestLayoutsPerRow As String

    Public Property NestSummaryLocation() As String
        Get
            Return m_NestSummaryLocation
        End Get
        Set(value As String)
            m_NestSummaryLocation = Value
        End Set
    End Property
    Private m_NestSummaryLocation As String

    Public Property NestSummaryLength() As String
        Get
            Return m_NestSummaryLength
        End Get
        Set(value As String)
            m_NestSummaryLength = Value
        End Set
    End Property
    Private m_NestSummaryLength As String

    Public Property OpenCartControlCBOKey() As String
        Get
            Return m_OpenCartControlCBOKey
        End Get
        Set(value As String)
            m_OpenCartControlCBOKey = Value
        End Set
    End Property
    Private m_OpenCartControlCBOKey As String

    Public Property BacksideNesting() As Boolean
        Get
            Return m_BacksideNesting
        End Get
        Set(value As Boolean)
            m_BacksideNesting = Value
        End Set
    End Property
    Private m_BacksideNesting As Boolean

    ''' <summary>
    ''' AssemblyLabelsInheritSetting is a Nullable(Of Long) rather than a Boolean, so it can carry
    ''' more than two values as well as no value, and the class restricts none of them.
    ''' </summary>
    Public Property AssemblyLabelsInheritSetting() As System.Nullable(Of Long)
        Get
            Return m_AssemblyLabelsInheritSetting
        End Get
        Set(value As System.Nullable(Of Long))
            m_AssemblyLabelsInheritSetting = Value
        End Set
    End Property
    Private m_AssemblyLabelsInheritSetting As System.Nullable(Of Long)

    ''' <summary>
    ''' IsPartMultiplierEnabled and PartMultiplier do not affect each other. With the flag False and
    ''' PartMultiplier set to 4, the multiplier still reads back as 4.
    ''' </summary>
    Public Property IsPartMultiplierEnabled() As Boolean
        Get
            Return m_IsPartMultiplierEnabled
        End Get
        Set(value As Boolean)
            m_IsPartMultiplierEnabled = Value
        End Set
    End Property
    Private m_IsPartMultiplierEnabled As Boolean

    Public Property PartMultiplier() As System.Nullable(Of Integer)
        Get
            Return m_PartMultiplier
        End Get
        Set(value As System.Nullable(Of Integer))
            m_PartMultiplier = Value
        End Set
    End Property
    Private m_PartMultiplier As System.Nullable(Of Integer)

#Region "RCPRO-466 Part number display Change"
    ''' <summary>
    ''' DisplayPoint is a Nullable(Of Integer). The #Region lines around this group only fold it in
    ''' the editor and add nothing to the compiled class.
    ''' </summary>
    Public Property DisplayPoint() As System.Nullable(Of Integer)
        Get
            Return m_DisplayPoint
        End Get
        Set(value As System.Nullable(Of Integer))
            m_DisplayPoint = value
        End Set
    End Property
    Private m_DisplayPoint As System.Nullable(Of Integer)

    ''' <summary>
    ''' IsTextDisplayLongEdge, IsTextDisplayPartRotation and IsTextDisplayReduceScale are
    ''' independent, so all three may be True together.
    ''' </summary>
    Public Property IsTextDisplayLongEdge() As Boolean
        Get
            Return m_IsTextDisplayLongEdge
        End Get
        Set(value As Boolean)
            m_IsTextDisplayLongEdge = value
        End Set
    End Property
    Private m_IsTextDisplayLongEdge As Boolean


    Public Property IsTextDisplayPartRotation() As Boolean
        Get
            Return m_IsTextDisplayPartRotation
        End Get
        Set(value As Boolean)
            m_IsTextDisplayPartRotation = value
        End Set
    End Property
    Private m_IsTextDisplayPartRotation As Boolean

    Public Property IsTextDisplayReduceScale() As Boolean
        Get
            Return m_IsTextDisplayReduceScale
        End Get
        Set(value As Boolean)
            m_IsTextDisplayReduceScale = value
        End Set
    End Property
    Private m_IsTextDisplayReduceScale As Boolean

#End Region

    ' RCPRO-323: Added in ScaleFactor Feature
    Public Property ToleranceAngle() As System.Nullable(Of Decimal)
        Get
            Return m_ToleranceAngle
        End Get
        Set(value As System.Nullable(Of Decimal))
            m_ToleranceAngle = Value
        End Set
    End Property
    Private m_ToleranceAngle As System.Nullable(Of Decimal)

    ''' <summary>
    ''' Decimal? is the same type as System.Nullable(Of Decimal) used above. VB lifts arithmetic
    ''' over nullables, so 10D times an unset LengthScaleFactor gives a Decimal? with no value
    ''' rather than 0 or 10.
    ''' </summary>
    Public Property LengthScaleFactor() As Decimal?
        Get
            Return m_LengthScaleFactor
        End Get
        Set(ByVal value As Decimal?)
            m_LengthScaleFactor = value
        End Set
    End Property
    Private m_LengthScaleFactor As Decimal?

    ''' <summary>
    ''' WidthScaleFactor is kept apart from LengthScaleFactor, so unequal pairs such as 1.5 and 2.0
    ''' are stored as given, and zero or negative factors are not rejected.
    ''' </summary>
    Public Property WidthScaleFactor() As Decimal?
        Get
            Return m_WidthScaleFactor
        End Get
        Set(ByVal value As Decimal?)
            m_WidthScaleFactor = value
        End Set
    End Property
    Private m_WidthScaleFactor As Decimal?


    ''' <summary>
    ''' AutoScaleFactor is stored alongside the other two factors and is never computed from them
    ''' here.
    ''' </summary>
    Public Property AutoScaleFactor() As Decimal?
        Get
            Return m_AutoScaleFactor
        End Get
        Set(ByVal value As Decimal?)
            m_AutoScaleFactor = value
        End Set
    End Property
    Private m_AutoScaleFactor As Decimal?


    Public Property HorizontalOnly() As Boolean
        Get
            Return m_HorizontalOnly
        End Get
        Set(ByVal value As Boolean)
            m_HorizontalOnly = value
        End Set
    End Property
    Private m_HorizontalOnly As Boolean

    'Method: "Assembly Cluster" feature - RCPRO- RCPRO-860
#Region "Assembly Cluster"
    ''' <summary>
    ''' ClusterName starts as Nothing, like the rest of the cluster strings that follow.
    ''' </summary>
    Public Property ClusterName() As String
        Get
            Return m_ClusterName
        End Get
        Set(value As String)
            m_ClusterName = Value
        End Set
    End Property
    Private m_ClusterName As String

    ''' <summary>
    ''' ClusterLocationPoint, ClusterNormalVector and ClusterRotation hold geometry as single
    ''' strings rather than numeric fields, so this class never splits, parses or validates their
    ''' contents.
    ''' </summary>
    Public Property ClusterLocationPoint() As String
        Get
            Return m_ClusterLocationPoint
        End Get
        Set(value As String)
            m_ClusterLocationPoint = Value
        End Set
    End Property
    Private m_ClusterLocationPoint As String

    Public Property ClusterNormalVector() As String
        Get
            Return m_ClusterNormalVector
        End Get
        Set(value As String)
            m_ClusterNormalVector = Value
        End Set
    End Property
    Private m_ClusterNormalVector As String

    Public Property ClusterRotation() As String
        Get
            Return m_ClusterRotation
        End Get
        Set(value As String)
            m_ClusterRotation = Value
        End Set
    End Property
    Private m_ClusterRotation As String

    ''' <summary>
    ''' ClusterExpansion1 and ClusterExpansion2 are unconstrained strings that no other member
    ''' reads.
    ''' </summary>
    Public Property ClusterExpansion1() As String
        Get
            Return m_ClusterExpansion1
        End Get
        Set(value As String)
            m_ClusterExpansion1 = Value
        End Set
    End Property
    Private m_ClusterExpansion1 As String


    Public Property ClusterExpansion2() As String
        Get
            Return m_ClusterExpansion2
        End Get
        Set(value As String)
            m_ClusterExpansion2 = Value
        End Set
    End Property
    Private m_ClusterExpansion2 As String

#End Region

    ' RCPRO-1326-CODE: SP
    Public Property RecordLocked() As Boolean
        Get
            ' RecordLocked, LockedBy and LockedAtTimeStamp are stored independently, and any
            ' combination is accepted. For example, RecordLocked can be False while LockedBy still
            ' holds a value and LockedAtTimeStamp has a date.
            Return m_RecordLocked
        End Get
        Set(value As Boolean)
            m_RecordLocked = Value
        End Set
    End Property
    Private m_RecordLocked As Boolean

    Public Property LockedBy() As String
        Get
            Return m_LockedBy
        End Get
        Set(value As String)
            m_LockedBy = Value
        End Set
    End Property
    Private m_LockedBy As String

    ''' <summary>
    ''' LockedAtTimeStamp has no value on a new instance. Check HasValue before reading .Value to
    ''' avoid InvalidOperationException.
    ''' </summary>
    Public Property LockedAtTimeStamp() As System.Nullable(Of Date)
        Get
            Return m_LockedAtTimeStamp
        End Get
        Set(value As System.Nullable(Of Date))
            m_LockedAtTimeStamp = Value
        End Set
    End Property
    Private m_LockedAtTimeStamp As System.Nullable(Of Date)

    ''' <summary>
    ''' RowRevision returns the same array it stores, with no copy, so changing an element through
    ''' any reference changes what this instance reports. VB's = is not defined for arrays and Is
    ''' compares references only, so equal contents need a check such as Enumerable.SequenceEqual.
    ''' </summary>
    Public Property RowRevision() As Byte()
        Get
            Return m_RowRevision
        End Get
        Set(value As Byte())
            m_RowRevision = Value
        End Set
    End Property
    Private m_RowRevision As Byte()

    ''' <summary>
    ''' ClusterParts is a plain Long, unlike the nullable counts above. It reads 0 on a new
    ''' instance, so an unset count and a stored 0 look the same.
    ''' </summary>
    Public Property ClusterParts() As Long
        Get
            Return m_ClusterParts
        End Get
        Set(value As Long)
            m_ClusterParts = Value
        End Set
    End Property
    Private m_ClusterParts As Long


End Class
