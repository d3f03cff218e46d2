' Plain data holders, one class per stored-procedure result set: label captions, label
' configurations, label fields, limit-checker results, log entries and material cross-references.
' Each class only stores values. Every property reads and writes a private backing field or an
' auto-implemented one, with no validation, conversion or logic linking one property to another.
' Nothing is shared between instances and no call order is needed: an object is filled by setting
' properties and then read back. Every class except spGetLabelConfigurations_Result inherits
' clsReturnValueBase, and the label-configurations region is nested inside the label-captions
' region, which is why two End Region directives follow that class.
Imports System.Data.Entity
Imports System.Data.Linq
Imports System.Data.SqlClient
Imports valtaVan.ServiceReference1
Imports Infragistics.Win.UltraWinGrid

#Region "LABEL CAPTIONS"
'GET
''' <summary>
''' Provides the result set for telnoRia.spGetLabelCaptions
''' </summary>
Public Class spGetLabelCaptions_Result
    Inherits clsReturnValueBase

    ''' <summary>
    ''' _id is the only non-string field in this class; as a Long it starts at 0, so a row whose id
    ''' was never set cannot be told apart from one whose id is 0.
    ''' </summary>
    Private _id As Long
    Private _PartName As String
    Private _PartMaterial As String
    ''' <summary>
    ''' Quantity and the three dimension fields are kept as text, so any arithmetic or ordering must
    ''' parse them first; compared as strings, "10" sorts before "9" because the first characters
    ''' '1' and '9' decide it.
    ''' </summary>
    Private _Quantity As String
    Private _XDIM As String
    Private _YDIM As String
    Private _ZDIM As String
    Private _PartDesc As String
    Private _JobInfo1 As String
    Private _JobInfo2 As String
    Private _JobInfo3 As String
    Private _JobInfo4 As String
    Private _JobInfo5 As String
    Private _JobInfo6 As String
    Private _JobInfo7 As String
    Private _JobInfo8 As String

    Public Property id() As Long
        Get
            Return _id
        End Get
        Set(ByVal Value As Long)
            ' The setter assigns lowercase "value" although the parameter is declared "Value";
            ' Visual Basic identifiers are case-insensitive, so both names refer to the same
            ' parameter and the assignment stores the incoming value.
            _id = value
        End Set
    End Property

    Public Property PartName() As String
        Get
            Return _PartName
        End Get
        Set(ByVal Value As String)
            _PartName = value
        End Set
    End Property

    Public Property PartMaterial() As String
        Get
            Return _PartMaterial
        End Get
        Set(ByVal Value As String)
            _PartMaterial = value
        End Set
    End Property

    Public Property Quantity() As String
        Get
            Return _Quantity
        End Get
        Set(ByVal Value As String)
            _Quantity = value
        End Set
    End Property

    Public Property XDIM() As String
        Get
            Return _XDIM
        End Get
        Set(ByVal Value As String)
            _XDIM = value
        End Set
    End Property

    Public Property YDIM() As String
        Get
            Return _YDIM
        End Get
        Set(ByVal Value As String)
            _YDIM = value
        End Set
    End Property

    Public Property ZDIM() As String
        Get
            Return _ZDIM
        End Get
        Set(ByVal Value As String)
            _ZDIM = value
        End Set
    End Property

    Public Property PartDesc() As String
        Get
            Return _PartDesc
        End Get
        Set(ByVal Value As String)
            _PartDesc = value
        End Set
    End Property

    ''' <summary>
    ''' JobInfo1 through JobInfo8 are independent slots with identical get/set logic; nothing here
    ''' ties them together, so adding another slot means adding both a new field and a matching
    ''' property in the same pattern.
    ''' </summary>
    Public Property JobInfo1() As String
        Get
            Return _JobInfo1
        End Get
        Set(ByVal Value As String)
            _JobInfo1 = value
        End Set
    End Property

    Public Property JobInfo2() As String
        Get
            Return _JobInfo2
        End Get
        Set(ByVal Value As String)
            _JobInfo2 = value
        End Set
    End Property

    Public Property JobInfo3() As String
        Get
            Return _JobInfo3
        End Get
        Set(ByVal Value As String)
            _JobInfo3 = value
        End Set
    End Property

    Public Property JobInfo4() As String
        Get
            Return _JobInfo4
        End Get
        Set(ByVal Value As String)
            _JobInfo4 = value
        End Set
    End Property

    Public Property JobInfo5() As String
        Get
            Return _JobInfo5
        End Get
        Set(ByVal Value As String)
            _JobInfo5 = value
        End Set
    End Property

    Public Property JobInfo6() As String
        Get
            Return _JobInfo6
        End Get
        Set(ByVal Value As String)
            _JobInfo6 = value
        End Set
    End Property

    Public Property JobInfo7() As String
        Get
            Return _JobInfo7
        End Get
        Set(ByVal Value As String)
            _JobInfo7 = value
        End Set
    End Property

    Public Property JobInfo8() As String
        Get
            Return _JobInfo8
        End Get
        Set(ByVal Value As String)
            _JobInfo8 = value
        End Set
    End Property

End Class


#Region "LABEL CONFIGURATIONS"

'GET
''' <summary>
''' Provides the result set for telnoRia.spGetLabelConfigurations
''' </summary>
Public Class spGetLabelConfigurations_Result

    ''' <summary>
    ''' Only PrimGUID has an explicit backing field; every other property in this class is
    ''' auto-implemented, so until set the Boolean flags read False, LabelImageDPI reads 0 and the
    ''' strings read Nothing.
    ''' </summary>
    Private _PrimGUID As String

    ''' <summary>
    ''' The enable flags are separate Booleans with no dependency between them, so any combination
    ''' is accepted, including all False or all True.
    ''' </summary>
    Public Property SingleLabelEnabled() As Boolean


    Public Property SheetLabelEnabled() As Boolean


    Public Property PartLabelEnabled() As Boolean


    Public Property ScrapLabelEnabled() As Boolean


    Public Property MaterialLabelEnabled() As Boolean


    Public Property JobLabelEnabled() As Boolean


    Public Property NcCodeLabelEnabled() As Boolean


    Public Property BorderEnabled() As Boolean

    ''' <summary>
    ''' The identifier is held as a plain String and is neither parsed nor checked for format, so
    ''' any text, including Nothing, is stored as given.
    ''' </summary>
    Public Property PrimGUID() As String
        Get
            Return _PrimGUID
        End Get
        Set(ByVal Value As String)
            _PrimGUID = Value
        End Set
    End Property

    Public Property LabelImage() As Boolean


    ''' <summary>
    ''' No range is enforced on the resolution; 0, negative or very large values are stored
    ''' unchanged, and an unset instance reports 0.
    ''' </summary>
    Public Property LabelImageDPI() As Integer


    Public Property LabelPrint() As Boolean


    Public Property LabelPrinter As String


    ''' <summary>
    ''' Unlike LabelImageDPI, the printer resolution is held as a String, so it has to be parsed
    ''' before it can be used in numeric calculations.
    ''' </summary>
    Public Property LabelPrinterResolution As String


    Public Property SheetLabelTemplate As String


    Public Property NCCodeLabelTemplate As String


    Public Property MaterialLabelTemplate As String


    Public Property JobLabelTemplate As String


    Public Property ScrapLabelTemplate As String


    Public Property PartLabelTemplate As String


    ''' <summary>
    ''' The naming scheme, like the template and format properties around it, is stored as raw text
    ''' and not interpreted by this class.
    ''' </summary>
    Public Property PartLabelNamingScheme As String


    Public Property ImageFormat As String


    Public Property Name As String


End Class
#End Region
#End Region


#Region "LABEL FIELDS"
''' <summary>
''' Provides the result set for telnoRia.spGetLabels
''' </summary>
Public Class spGetLabels_Result
    Inherits clsReturnValueBase

    ''' <summary>
    ''' LabelGUID and JobGUID are kept as strings, so matching a label to its job is a text
    ''' comparison done by the caller, not something this class checks.
    ''' </summary>
    Private _LabelGUID As String
    Private _JobGUID As String
    Private _LabelField1 As String
    Private _LabelField2 As String
    Private _LabelField3 As String
    Private _LabelField4 As String
    Private _LabelField5 As String
    Private _LabelField6 As String
    Private _LabelField7 As String
    Private _LabelField8 As String
    Private _LabelField9 As String
    Private _LabelField10 As String

    Public Property LabelGUID() As String
        Get
            Return _LabelGUID
        End Get
        Set(ByVal Value As String)
            _LabelGUID = Value
        End Set
    End Property

    Public Property JobGUID() As String
        Get
            Return _JobGUID
        End Get
        Set(ByVal Value As String)
            _JobGUID = Value
        End Set
    End Property

    ''' <summary>
    ''' LabelField1 through LabelField10 are ten independent text slots with identical accessors; an
    ''' unset slot reads Nothing rather than an empty string.
    ''' </summary>
    Public Property LabelField1() As String
        Get
            Return _LabelField1
        End Get
        Set(ByVal Value As String)
            _LabelField1 = Value
        End Set
    End Property

    Public Property LabelField2() As String
        Get
            Return _LabelField2
        End Get
        Set(ByVal Value As String)
            _LabelField2 = Value
        End Set
    End Property

    Public Property LabelField3() As String
        Get
            Return _LabelField3
        End Get
        Set(ByVal Value As String)
            _LabelField3 = Value
        End Set
    End Property

    Public Property LabelField4() As String
        Get
            Return _LabelField4
        End Get
        Set(ByVal Value As String)
            _LabelField4 = Value
        End Set
    End Property

    Public Property LabelField5() As String
        Get
            Return _LabelField5
        End Get
        Set(ByVal Value As String)
            _LabelField5 = Value
        End Set
    End Property

    Public Property LabelField6() As String
        Get
            Return _LabelField6
        End Get
        Set(ByVal Value As String)
            _LabelField6 = Value
        End Set
    End Property

    Public Property LabelField7() As String
        Get
            Return _LabelField7
        End Get
        Set(ByVal Value As String)
            _LabelField7 = Value
        End Set
    End Property

    Public Property LabelField8() As String
        Get
            Return _LabelField8
        End Get
        Set(ByVal Value As String)
            _LabelField8 = Value
        End Set
    End Property

    Public Property LabelField9() As String
        Get
            Return _LabelField9
        End Get
        Set(ByVal Value As String)
            _LabelField9 = Value
        End Set
    End Property

    Public Property LabelField10() As String
        Get
            Return _LabelField10
        End Get
        Set(ByVal Value As String)
            _LabelField10 = Value
        End Set
    End Property

End Class
#End Region


#Region "LIMIT CHECKER"
''' <summary>
''' Provides the result set for telnoRia.spGetLimitCheckerResults
''' </summary>
Public Class spGetLimitCheckerResults_Result
    Inherits clsReturnValueBase

    Private _LimitGUID As String
    Private _CodeFile As String
    ''' <summary>
    ''' LineNum is text, so sorting results by it orders lexically, with "100" placed before "20",
    ''' unless the caller converts it to a number first.
    ''' </summary>
    Private _LineNum As String
    Private _Axis As String
    ''' <summary>
    ''' EffectiveValue, LowerLimit and UpperLimit are all strings, so a range check needs parsed
    ''' numbers: with lower "5", upper "10" and value "7", a string comparison puts "7" above "10",
    ''' while a numeric one finds 5 &lt;= 7 &lt;= 10.
    ''' </summary>
    Private _EffectiveValue As String
    Private _LowerLimit As String
    Private _UpperLimit As String

    Public Property LimitGUID() As String
        Get
            Return _LimitGUID
        End Get
        Set(ByVal Value As String)
            _LimitGUID = Value
        End Set
    End Property

    Public Property CodeFile() As String
        Get
            Return _CodeFile
        End Get
        Set(ByVal Value As String)
            _CodeFile = Value
        End Set
    End Property

    Public Property LineNum() As String
        Get
            Return _LineNum
        End Get
        Set(ByVal Value As String)
            _LineNum = Value
        End Set
    End Property

    Public Property Axis() As String
        Get
            Return _Axis
        End Get
        Set(ByVal Value As String)
            _Axis = Value
        End Set
    End Property

    Public Property EffectiveValue() As String
        Get
            Return _EffectiveValue
        End Get
        Set(ByVal Value As String)
            _EffectiveValue = Value
        End Set
    End Property

    Public Property LowerLimit() As String
        Get
            Return _LowerLimit
        End Get
        Set(ByVal Value As String)
            _LowerLimit = Value
        End Set
    End Property

    Public Property UpperLimit() As String
        Get
            Return _UpperLimit
        End Get
        Set(ByVal Value As String)
            _UpperLimit = Value
        End Set
    End Property

End Class
#End Region


#Region "LOG"
''' <summary>
''' Provides the result set for telnoRia.spGetLogEntries
''' </summary>
Public Class spGetLogEntries_Result
    Inherits clsReturnValueBase

    Private _LogGUID As String
    Private _JobGUID As String
    ''' <summary>
    ''' LogType and LogDate are nullable, so Nothing is a valid stored state; check HasValue before
    ''' reading Value, because Value on an empty nullable throws InvalidOperationException.
    ''' </summary>
    Private _LogType As Integer?
    Private _LogDate As Date?
    Private _LogText As String

    Public Property LogGUID() As String
        Get
            Return _LogGUID
        End Get
        Set(ByVal Value As String)
            _LogGUID = Value
        End Set
    End Property

    Public Property JobGUID() As String
        Get
            Return _JobGUID
        End Get
        Set(ByVal Value As String)
            _JobGUID = Value
        End Set
    End Property

    ''' <summary>
    ''' The property type matches the nullable field exactly, so a missing log type passes through
    ''' as Nothing and is never converted to 0.
    ''' </summary>
    Public Property LogType() As Integer?
        Get
            Return _LogType
        End Get
        Set(ByVal Value As Integer?)
            _LogType = Value
        End Set
    End Property

    Public Property LogDate() As Date?
        Get
            Return _LogDate
        End Get
        Set(ByVal Value As Date?)
            _LogDate = Value
        End Set
    End Property

    Public Property LogText() As String
        Get
            Return _LogText
        End Get
        Set(ByVal Value As String)
            _LogText = Value
        End Set
    End Property

End Class
#End Region


#Region "MATERIAL CROSS REFS"

'GET
''' <summary>
''' Provides the result set for telnoRia.spGetMatCrossRefs
''' </summary>
Public Class spGetMatCrossRefs_Result
    Inherits clsReturnValueBase

    ''' <summary>
    ''' CrossRefID is a non-nullable Long and starts at 0, while MaterialID below is nullable, so a
    ''' cross-reference can exist with no material linked.
    ''' </summary>
    Private _CrossRefID As Long
    Private _MaterialID As Long?
    Private _PostFile As String
    Private _KnowDrawing As String
    Private _MatDesc As String

    Public Property CrossRefID() As Long
        Get
            Return _CrossRefID
        End Get
        Set(ByVal Value As Long)
            _CrossRefID = Value
        End Set
    End Property

    ''' <summary>
    ''' Reading MaterialID gives Nothing when no material is set; comparing it with "=" to a number
    ''' then gives Nothing rather than False, so test HasValue before comparing.
    ''' </summary>
    Public Property MaterialID() As Long?
        Get
            Return _MaterialID
        End Get
        Set(ByVal Value As Long?)
            _MaterialID = Value
        End Set
    End Property

    Public Property PostFile() As String
        Get
            Return _PostFile
        End Get
        Set(ByVal Value As String)
            _PostFile = Value
        End Set
    End Property

    Public Property KnowDrawing() As String
        Get
            Return _KnowDrawing
        End Get
        Set(ByVal Value As String)
            _KnowDrawing = Value
        End Set
    End Property

    Public Property MatDesc() As String
        Get
            Return _MatDesc
        End Get
        Set(ByVal Value As String)
            _MatDesc = Value
        End Set
    End Property

End Class
#End Region
