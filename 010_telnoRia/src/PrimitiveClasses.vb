''' <summary>
''' Defines plain data-holder classes that keep each value in a private field and expose it through
''' a matching Get/Set property, with no checks, conversion or side effects. None has a constructor,
''' base class or method, so a new instance starts with every String as Nothing, every Boolean as
''' False, the Integer as 0 and every Nullable field empty, and each value stays that way until a
''' caller sets it. Some classes share identical member names and types: the two limit-checker
''' result classes, and the three log-entry result classes. They are still separate types with no
''' shared base or interface, so moving data between them means copying property by property. Many
''' values that look numeric, such as limits, sheet sizes, prices and quantities, are held as
''' String, and reading code must parse them.
''' </summary>
Public Class sp_LabelConfiguration_GetConfigByConfigGUID_Result
    ''' <summary>
    ''' PrimGUID is a String, not a Guid, so any text is stored unchanged, including Nothing or text
    ''' that is not a valid GUID.
    ''' </summary>
    Private _PrimGUID As String
    ''' <summary>
    ''' This property has no access modifier, and inside a class VB makes it Public, as it does for
    ''' every property in this file.
    ''' </summary>
    Property PrimGUID As String
        Get
            Return _PrimGUID
        End Get
        Set(value As String)
            _PrimGUID = value
        End Set
    End Property

    ''' <summary>
    ''' Each Enabled flag is an independent Boolean with no link to its matching template property,
    ''' so a flag can be True while that template is still Nothing; callers must check both.
    ''' </summary>
    Private _SingleLabelEnabled As Boolean
    Property SingleLabelEnabled As Boolean
        Get
            Return _SingleLabelEnabled
        End Get
        Set(value As Boolean)
            _SingleLabelEnabled = value
        End Set
    End Property

    Private _SheetLabelEnabled As Boolean
    Property SheetLabelEnabled As Boolean
        Get
            Return _SheetLabelEnabled
        End Get
        Set(value As Boolean)
            _SheetLabelEnabled = value
        End Set
    End Property

    Private _PartLabelEnabled As Boolean
    Property PartLabelEnabled As Boolean
        Get
            Return _PartLabelEnabled
        End Get
        Set(value As Boolean)
            _PartLabelEnabled = value
        End Set
    End Property

    Private _ScrapLabelEnabled As Boolean
    Property ScrapLabelEnabled As Boolean
        Get
            Return _ScrapLabelEnabled
        End Get
        Set(value As Boolean)
            _ScrapLabelEnabled = value
        End Set
    End Property

    Private _MaterialLabelEnabled As Boolean
    Property MaterialLabelEnabled As Boolean
        Get
            Return _MaterialLabelEnabled
        End Get
        Set(value As Boolean)
            _MaterialLabelEnabled = value
        End Set
    End Property

    Private _JobLabelEnabled As Boolean
    Property JobLabelEnabled As Boolean
        Get
            Return _JobLabelEnabled
        End Get
        Set(value As Boolean)
            _JobLabelEnabled = value
        End Set
    End Property

    Private _NcCodeLabelEnabled As Boolean
    Property NcCodeLabelEnabled As Boolean
        Get
            Return _NcCodeLabelEnabled
        End Get
        Set(value As Boolean)
            _NcCodeLabelEnabled = value
        End Set
    End Property

    Private _BorderEnabled As Boolean
    Property BorderEnabled As Boolean
        Get
            Return _BorderEnabled
        End Get
        Set(value As Boolean)
            _BorderEnabled = value
        End Set
    End Property

    ''' <summary>
    ''' LabelImage is a Boolean flag, not image data, and nothing here requires LabelImageDPI or
    ''' ImageFormat to be set when it is True.
    ''' </summary>
    Private _LabelImage As Boolean
    Property LabelImage As Boolean
        Get
            Return _LabelImage
        End Get
        Set(value As Boolean)
            _LabelImage = value
        End Set
    End Property

    ''' <summary>
    ''' The value defaults to 0 when never assigned and has no range check, so zero or negative
    ''' values pass through to any code that scales by it.
    ''' </summary>
    Private _LabelImageDPI As Integer
    Property LabelImageDPI As Integer
        Get
            Return _LabelImageDPI
        End Get
        Set(value As Integer)
            _LabelImageDPI = value
        End Set
    End Property

    Private _LabelPrint As Boolean
    Property LabelPrint As Boolean
        Get
            Return _LabelPrint
        End Get
        Set(value As Boolean)
            _LabelPrint = value
        End Set
    End Property

    Private _LabelPrinter As String
    Property LabelPrinter As String
        Get
            Return _LabelPrinter
        End Get
        Set(value As String)
            _LabelPrinter = value
        End Set
    End Property

    ''' <summary>
    ''' This is held as String while LabelImageDPI is an Integer, so comparing the two requires an
    ''' explicit conversion by the caller.
    ''' </summary>
    Private _LabelPrinterResolution As String
    Property LabelPrinterResolution As String
        Get
            Return _LabelPrinterResolution
        End Get
        Set(value As String)
            _LabelPrinterResolution = value
        End Set
    End Property

    ''' <summary>
    ''' Each template property stores its text exactly as assigned; how that text is interpreted is
    ''' left entirely to the code that reads it.
    ''' </summary>
    Private _SheetLabelTemplate As String
    Property SheetLabelTemplate As String
        Get
            Return _SheetLabelTemplate
        End Get
        Set(value As String)
            _SheetLabelTemplate = value
        End Set
    End Property

    Private _NCCodeLabelTemplate As String
    Property NCCodeLabelTemplate As String
        Get
            Return _NCCodeLabelTemplate
        End Get
        Set(value As String)
            _NCCodeLabelTemplate = value
        End Set
    End Property

    Private _MaterialLabelTemplate As String
    Property MaterialLabelTemplate As String
        Get
            Return _MaterialLabelTemplate
        End Get
        Set(value As String)
            _MaterialLabelTemplate = value
        End Set
    End Property

    Private _JobLabelTemplate As String
    Property JobLabelTemplate As String
        Get
            Return _JobLabelTemplate
        End Get
        Set(value As String)
            _JobLabelTemplate = value
        End Set
    End Property

    Private _ScrapLabelTemplate As String
    Property ScrapLabelTemplate As String
        Get
            Return _ScrapLabelTemplate
        End Get
        Set(value As String)
            _ScrapLabelTemplate = value
        End Set
    End Property

    Private _PartLabelTemplate As String
    Property PartLabelTemplate As String
        Get
            Return _PartLabelTemplate
        End Get
        Set(value As String)
            _PartLabelTemplate = value
        End Set
    End Property

    ''' <summary>
    ''' This is free text with no format validation, so any pattern it is expected to follow is
    ''' enforced, if at all, by the code that consumes it.
    ''' </summary>
    Private _PartLabelNamingScheme As String
    Property PartLabelNamingScheme As String
        Get
            Return _PartLabelNamingScheme
        End Get
        Set(value As String)
            _PartLabelNamingScheme = value
        End Set
    End Property

    Private _ImageFormat As String
    Property ImageFormat As String
        Get
            Return _ImageFormat
        End Get
        Set(value As String)
            _ImageFormat = value
        End Set
    End Property

    ''' <summary>
    ''' Name is an ordinary settable String with no uniqueness rule, so two instances may carry the
    ''' same Name.
    ''' </summary>
    Private _Name As String
    Property Name As String
        Get
            Return _Name
        End Get
        Set(value As String)
            _Name = value
        End Set
    End Property

End Class
''' <summary>
''' This class has the same seven String properties as sp_LimitCheckerResults_SelectRow_Result, but
''' the two types are unrelated, so neither can be assigned to a variable of the other.
''' </summary>
Public Class sp_LimitCheckerResults_SelectAll_Result
    Private _LimitGUID As String
    Property LimitGUID As String
        Get
            Return _LimitGUID
        End Get
        Set(value As String)
            _LimitGUID = value
        End Set
    End Property

    Private _CodeFile As String
    Property CodeFile As String
        Get
            Return _CodeFile
        End Get
        Set(value As String)
            _CodeFile = value
        End Set
    End Property

    ''' <summary>
    ''' LineNum is a String, so sorting by it compares text: "10" comes before "9" unless the caller
    ''' converts to a number first.
    ''' </summary>
    Private _LineNum As String
    Property LineNum As String
        Get
            Return _LineNum
        End Get
        Set(value As String)
            _LineNum = value
        End Set
    End Property

    Private _Axis As String
    Property Axis As String
        Get
            Return _Axis
        End Get
        Set(value As String)
            _Axis = value
        End Set
    End Property

    ''' <summary>
    ''' EffectiveValue, LowerLimit and UpperLimit are Strings, so a text comparison gives wrong
    ''' range results; for example, "100" sorts below "20". Parsing also depends on culture: "1,5"
    ''' read with the invariant culture becomes 15, because the comma is taken as a group separator.
    ''' </summary>
    Private _EffectiveValue As String
    Property EffectiveValue As String
        Get
            Return _EffectiveValue
        End Get
        Set(value As String)
            _EffectiveValue = value
        End Set
    End Property

    Private _LowerLimit As String
    Property LowerLimit As String
        Get
            Return _LowerLimit
        End Get
        Set(value As String)
            _LowerLimit = value
        End Set
    End Property

    Private _UpperLimit As String
    Property UpperLimit As String
        Get
            Return _UpperLimit
        End Get
        Set(value As String)
            _UpperLimit = value
        End Set
    End Property

End Class
''' <summary>
''' This mirrors sp_LimitCheckerResults_SelectAll_Result member for member; a change to one shape
''' must be repeated here to keep them alike.
''' </summary>
Public Class sp_LimitCheckerResults_SelectRow_Result
    Private _LimitGUID As String
    Property LimitGUID As String
        Get
            Return _LimitGUID
        End Get
        Set(value As String)
            _LimitGUID = value
        End Set
    End Property

    Private _CodeFile As String
    Property CodeFile As String
        Get
            Return _CodeFile
        End Get
        Set(value As String)
            _CodeFile = value
        End Set
    End Property

    Private _LineNum As String
    Property LineNum As String
        Get
            Return _LineNum
        End Get
        Set(value As String)
            _LineNum = value
        End Set
    End Property

    Private _Axis As String
    Property Axis As String
        Get
            Return _Axis
        End Get
        Set(value As String)
            _Axis = value
        End Set
    End Property

    Private _EffectiveValue As String
    Property EffectiveValue As String
        Get
            Return _EffectiveValue
        End Get
        Set(value As String)
            _EffectiveValue = value
        End Set
    End Property

    Private _LowerLimit As String
    Property LowerLimit As String
        Get
            Return _LowerLimit
        End Get
        Set(value As String)
            _LowerLimit = value
        End Set
    End Property

    Private _UpperLimit As String
    Property UpperLimit As String
        Get
            Return _UpperLimit
        End Get
        Set(value As String)
            _UpperLimit = value
        End Set
    End Property

End Class
''' <summary>
''' This class shares its five members with the two LogEntry result classes below, and each of the
''' three is a distinct type.
''' </summary>
Public Class sp_LogEntries_SelectByJob_Result
    Private _LogGUID As String
    Property LogGUID As String
        Get
            Return _LogGUID
        End Get
        Set(value As String)
            _LogGUID = value
        End Set
    End Property

    Private _JobGUID As String
    Property JobGUID As String
        Get
            Return _JobGUID
        End Get
        Set(value As String)
            _JobGUID = value
        End Set
    End Property

    ''' <summary>
    ''' Using Nullable(Of Integer) lets a missing log type be told apart from 0. Reading Value while
    ''' HasValue is False throws InvalidOperationException, whereas GetValueOrDefault returns 0.
    ''' </summary>
    Private _LogType As System.Nullable(Of Integer)
    Property LogType As System.Nullable(Of Integer)
        Get
            Return _LogType
        End Get
        Set(value As System.Nullable(Of Integer))
            _LogType = value
        End Set
    End Property

    ''' <summary>
    ''' When empty, GetValueOrDefault yields Date.MinValue, which would sort before every real
    ''' entry, so check HasValue before sorting or formatting.
    ''' </summary>
    Private _LogDate As System.Nullable(Of Date)
    Property LogDate As System.Nullable(Of Date)
        Get
            Return _LogDate
        End Get
        Set(value As System.Nullable(Of Date))
            _LogDate = value
        End Set
    End Property

    ''' <summary>
    ''' LogText is Nothing until set, so string operations on it need a null check first.
    ''' </summary>
    Private _LogText As String
    Property LogText As String
        Get
            Return _LogText
        End Get
        Set(value As String)
            _LogText = value
        End Set
    End Property

End Class
''' <summary>
''' This has the same members and types as sp_LogEntries_SelectByJob_Result; the Nullable rules for
''' LogType and LogDate apply here too.
''' </summary>
Public Class sp_LogEntry_SelectAll_Result
    Private _LogGUID As String
    Property LogGUID As String
        Get
            Return _LogGUID
        End Get
        Set(value As String)
            _LogGUID = value
        End Set
    End Property

    Private _JobGUID As String
    Property JobGUID As String
        Get
            Return _JobGUID
        End Get
        Set(value As String)
            _JobGUID = value
        End Set
    End Property

    Private _LogType As System.Nullable(Of Integer)
    Property LogType As System.Nullable(Of Integer)
        Get
            Return _LogType
        End Get
        Set(value As System.Nullable(Of Integer))
            _LogType = value
        End Set
    End Property

    Private _LogDate As System.Nullable(Of Date)
    Property LogDate As System.Nullable(Of Date)
        Get
            Return _LogDate
        End Get
        Set(value As System.Nullable(Of Date))
            _LogDate = value
        End Set
    End Property

    Private _LogText As String
    Property LogText As String
        Get
            Return _LogText
        End Get
        Set(value As String)
            _LogText = value
        End Set
    End Property

End Class
''' <summary>
''' This is the third class with the log-entry shape; its LogType and LogDate also start empty
''' rather than at 0 or Date.MinValue.
''' </summary>
Public Class sp_LogEntry_SelectRow_Result
    Private _LogGUID As String
    Property LogGUID As String
        Get
            Return _LogGUID
        End Get
        Set(value As String)
            _LogGUID = value
        End Set
    End Property

    Private _JobGUID As String
    Property JobGUID As String
        Get
            Return _JobGUID
        End Get
        Set(value As String)
            _JobGUID = value
        End Set
    End Property

    Private _LogType As System.Nullable(Of Integer)
    Property LogType As System.Nullable(Of Integer)
        Get
            Return _LogType
        End Get
        Set(value As System.Nullable(Of Integer))
            _LogType = value
        End Set
    End Property

    Private _LogDate As System.Nullable(Of Date)
    Property LogDate As System.Nullable(Of Date)
        Get
            Return _LogDate
        End Get
        Set(value As System.Nullable(Of Date))
            _LogDate = value
        End Set
    End Property

    Private _LogText As String
    Property LogText As String
        Get
            Return _LogText
        End Get
        Set(value As String)
            _LogText = value
        End Set
    End Property

End Class
''' <summary>
''' All sixteen properties here are Strings, including sizes, trims, price and quantity, so no value
''' is checked as numeric on assignment.
''' </summary>
Public Class sp_Materials_Ardis_Export_Result
    Private _SheetMat As String
    Property SheetMat As String
        Get
            Return _SheetMat
        End Get
        Set(value As String)
            _SheetMat = value
        End Set
    End Property

    Private _SheetRef As String
    Property SheetRef As String
        Get
            Return _SheetRef
        End Get
        Set(value As String)
            _SheetRef = value
        End Set
    End Property

    ''' <summary>
    ''' SheetThick, SheetW and SheetL are text. With Option Strict On, multiplying two of them, for
    ''' example to get an area, does not compile until each is converted to a number.
    ''' </summary>
    Private _SheetThick As String
    Property SheetThick As String
        Get
            Return _SheetThick
        End Get
        Set(value As String)
            _SheetThick = value
        End Set
    End Property

    ''' <summary>
    ''' SheetrestmL has its counterpart SheetrestmW declared last in the class, and nothing ties the
    ''' two together.
    ''' </summary>
    Private _SheetrestmL As String
    Property SheetrestmL As String
        Get
            Return _SheetrestmL
        End Get
        Set(value As String)
            _SheetrestmL = value
        End Set
    End Property

    Private _SheetW As String
    Property SheetW As String
        Get
            Return _SheetW
        End Get
        Set(value As String)
            _SheetW = value
        End Set
    End Property

    Private _SheetL As String
    Property SheetL As String
        Get
            Return _SheetL
        End Get
        Set(value As String)
            _SheetL = value
        End Set
    End Property

    ''' <summary>
    ''' SheetRef1 is a separate String from SheetRef, and no code here copies or compares one with
    ''' the other.
    ''' </summary>
    Private _SheetRef1 As String
    Property SheetRef1 As String
        Get
            Return _SheetRef1
        End Get
        Set(value As String)
            _SheetRef1 = value
        End Set
    End Property

    Private _SheetRemark As String
    Property SheetRemark As String
        Get
            Return _SheetRemark
        End Get
        Set(value As String)
            _SheetRemark = value
        End Set
    End Property

    ''' <summary>
    ''' Each of the four trim-minimum values is set independently per side. The bottom one is
    ''' spelled SheettrimMinBottom with a lowercase t, and case-sensitive name lookups such as
    ''' default reflection must use that exact spelling.
    ''' </summary>
    Private _SheetTrimMinLeft As String
    Property SheetTrimMinLeft As String
        Get
            Return _SheetTrimMinLeft
        End Get
        Set(value As String)
            _SheetTrimMinLeft = value
        End Set
    End Property

    Private _SheetTrimMinRight As String
    Property SheetTrimMinRight As String
        Get
            Return _SheetTrimMinRight
        End Get
        Set(value As String)
            _SheetTrimMinRight = value
        End Set
    End Property

    Private _SheetTrimMinUpper As String
    Property SheetTrimMinUpper As String
        Get
            Return _SheetTrimMinUpper
        End Get
        Set(value As String)
            _SheetTrimMinUpper = value
        End Set
    End Property

    Private _SheettrimMinBottom As String
    Property SheettrimMinBottom As String
        Get
            Return _SheettrimMinBottom
        End Get
        Set(value As String)
            _SheettrimMinBottom = value
        End Set
    End Property

    ''' <summary>
    ''' SheetPrice and SheetQty are Strings, so computing a total means parsing both; an unset value
    ''' is Nothing, which a numeric parse rejects.
    ''' </summary>
    Private _SheetPrice As String
    Property SheetPrice As String
        Get
            Return _SheetPrice
        End Get
        Set(value As String)
            _SheetPrice = value
        End Set
    End Property

    Private _SheetQty As String
    Property SheetQty As String
        Get
            Return _SheetQty
        End Get
        Set(value As String)
            _SheetQty = value
        End Set
    End Property

    ''' <summary>
    ''' SheetPri is a separate property from SheetPrice, and both are stored independently with no
    ''' relation enforced here.
    ''' </summary>
    Private _SheetPri As String
    Property SheetPri As String
        Get
            Return _SheetPri
        End Get
        Set(value As String)
            _SheetPri = value
        End Set
    End Property

    ''' <summary>
    ''' This is paired by name with SheetrestmL; both are unvalidated Strings that default to
    ''' Nothing.
    ''' </summary>
    Private _SheetrestmW As String
    Property SheetrestmW As String
        Get
            Return _SheetrestmW
        End Get
        Set(value As String)
            _SheetrestmW = value
        End Set
    End Property

End Class
