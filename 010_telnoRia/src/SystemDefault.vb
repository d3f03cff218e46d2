' Holds one record of application-wide settings as typed properties and supplies, for most of
' them, a matching function with a trailing underscore that turns an untyped Object into that
' property's type. Each conversion checks the argument's exact runtime type against Boolean,
' String, Short, Integer and Long, casts it with the VB conversion for the target type, and
' returns a fixed default for Nothing or any other type. The functions only return values and
' never assign a property, so the caller stores the result. VerifyNullValues is a separate pass
' that replaces Nothing in the reference and nullable properties with blanks, zeros, False or the
' current time, so it belongs after the properties are filled and before code reads them as
' non-null. Option Compare Text makes this file's string comparisons, including the Select Case in
' ShapeDone_, ignore case.
Option Compare Text

Imports System.IO

''' <summary>
''' Derives from clsReturnValueBase and adds no fields beyond the properties and backing fields
''' below, so all per-record state lives in those members.
''' </summary>
Public Class SystemDefault
    Inherits clsReturnValueBase
    ''' <summary>
    ''' A plain Long, so it starts at 0 and can never be Nothing; VerifyNullValues therefore skips
    ''' it, and SysPrefID_ returns a non-nullable Long to match.
    ''' </summary>
    Public Property SysPrefID As Long
    Public Property AcadLoc As String
    Public Property ZalrelioLoc As String
    Public Property KnwDwgDir As String
    Public Property DOITFileDir As String
    Public Property GCodeFileDir As String
    Public Property DefaultSCNDir As String
    Public Property DefaultDWGDir As String
    Public Property DefaultDXFDir As String
    Public Property OutsideNestLayers As String
    Public Property DOITLayers As String
    Public Property StartPointShiftLayers As String
    Public Property M2CPath As String
    Public Property M2CVersion As String
    Public Property M2CFullVersion As String
    Public Property DataBasePath As String
    Public Property LabelFile As String
    Public Property SmallArea As String
    Public Property GCodeExt As String
    ''' <summary>
    ''' This and every other property declared As Boolean rather than Nullable start as False and
    ''' cannot hold Nothing, which is why VerifyNullValues lists none of them. Their conversion
    ''' functions still return Nullable(Of Boolean), but that result always carries a value.
    ''' </summary>
    Public Property IsOldFormat As Boolean
    Public Property ScrapManagement As Boolean
    Public Property WmfFile As Boolean
    Public Property RenameLayers As Boolean
    ''' <summary>
    ''' Nullable, so it reads Nothing until assigned; VerifyNullValues turns Nothing into 0, the
    ''' same value MeasurementSystem_ gives for Nothing or non-numeric text.
    ''' </summary>
    Public Property MeasurementSystem As Nullable(Of Integer)
    Public Property DefaultMaterial As String
    Public Property DefaultInQueue As String
    Public Property DefaultOutQueue As String
    Public Property DefaultStaticQueue As String
    Public Property DefaultQty As Nullable(Of Integer)
    ''' <summary>
    ''' The five NameSpace values are treated alike: nullable integers that VerifyNullValues sets to
    ''' 0 when unset, each with a conversion function of identical shape.
    ''' </summary>
    Public Property NameSpace1 As Nullable(Of Integer)
    Public Property NameSpace2 As Nullable(Of Integer)
    Public Property NameSpace3 As Nullable(Of Integer)
    Public Property NameSpace4 As Nullable(Of Integer)
    Public Property NameSpace5 As Nullable(Of Integer)
    ''' <summary>
    ''' A three-state flag until VerifyNullValues collapses Nothing to False; after that pass,
    ''' HasValue is True for this and UseDelimiter.
    ''' </summary>
    Public Property AxesIdentifier As Nullable(Of Boolean)
    Public Property UseDelimiter As Nullable(Of Boolean)
    ''' <summary>
    ''' DelimiterStandard holds a number and DelimiterOther holds text. Both get neutral values from
    ''' VerifyNullValues (0 and "") when they were never set.
    ''' </summary>
    Public Property DelimiterStandard As Nullable(Of Integer)
    Public Property DelimiterOther As String
    Public Property MatAttrib1 As String
    Public Property MatAttrib2 As String
    Public Property MatAttrib3 As String
    Public Property MatAttrib4 As String
    Public Property MatAttrib5 As String
    Public Property MatAttrib6 As String
    Public Property MatAttrib7 As String
    Public Property MatAttrib8 As String
    Public Property MatAttrib9 As String
    Public Property MatAttrib10 As String
    ''' <summary>
    ''' Non-nullable, like the other Boolean flags from here down to CodeSingleOutput, so a freshly
    ''' constructed instance reports False for each of them.
    ''' </summary>
    Public Property TurnOffThoughtBubbleHelp As Boolean
    Public Property ShapeDoneFolder As String
    Public Property ShapeDone As Boolean
    Public Property AutoNestPartsPath As String
    Public Property OutsideLayerPrefix As Boolean
    Public Property EnableTiaraSS As Boolean
    Public Property EnableMaterialHandling As Boolean
    Public Property EnableGCodeScanning As Boolean
    Public Property DefaultPrinter As String
    Public Property AutoPrintLimitCheckRpt As Boolean
    Public Property IncludeDynVars As Boolean
    Public Property EnablePartPreview As Boolean
    ''' <summary>
    ''' Nullable(Of Long). VerifyNullValues writes 0L here, so the assigned value is already a Long
    ''' and needs no widening.
    ''' </summary>
    Public Property MatDescCode As Nullable(Of Long)
    ''' <summary>
    ''' These six nullable Long values (WindowWidth through PAGMaterials) all fall back to 0 in
    ''' VerifyNullValues and in their conversion functions. A reader must therefore treat 0 as "not
    ''' set" as well as a real zero.
    ''' </summary>
    Public Property WindowWidth As Nullable(Of Long)
    Public Property WindowHeight As Nullable(Of Long)
    Public Property lvJobsHeight As Nullable(Of Long)
    Public Property dgPartsHeight As Nullable(Of Long)
    Public Property SplitContainerDistance As Nullable(Of Long)
    Public Property PAGMaterials As Nullable(Of Long)
    Public Property ContinuousJobId As Boolean
    Public Property SubfolderCodeSingleDWGs As Boolean
    Public Property SubfolderLabels As Boolean
    Public Property SubfolderNestedDWGS As Boolean
    Public Property SubfolderReports As Boolean
    Public Property DefaultImpWizard As String
    Public Property ShowPartProperties As Boolean
    Public Property TouchNPrintLabel As String
    Public Property DefMatNewMaterials As String
    ''' <summary>
    ''' The lock state is spread over RecordLocked, LockedBy and LockedAtTimeStamp. Only the last
    ''' two are normalized by VerifyNullValues, because a plain Boolean cannot be Nothing.
    ''' </summary>
    Public Property RecordLocked As Boolean
    Public Property LockedBy As String
    ''' <summary>
    ''' Nullable DateTime. VerifyNullValues fills a missing value with Now, so after that pass a
    ''' record that was never locked carries the time of the pass. Its conversion counterpart,
    ''' LockedAtTime_, returns a String, not a DateTime.
    ''' </summary>
    Public Property LockedAtTimeStamp As Nullable(Of DateTime)
    ''' <summary>
    ''' A Byte array that VerifyNullValues leaves alone, so it can still be Nothing after that pass.
    ''' RowRevision_ returns a String rather than a Byte().
    ''' </summary>
    Public Property RowRevision As Byte()
    Public Property ManagedRecordLocking As Boolean
    Public Property ShowLimitCheckDialog As Boolean
    Public Property DefaultMultiPostDir As String
    ''' <summary>
    ''' A plain Integer, so an unset instance reads 0, whereas CodeSingleOutput_ returns -1 when
    ''' given Nothing. The two defaults differ.
    ''' </summary>
    Public Property CodeSingleOutput As Integer

    ''' <summary>
    ''' Walks the string, nullable-number and nullable-Boolean properties in declaration order and
    ''' replaces each Nothing with "", 0 or False, leaving set values untouched. A second call
    ''' changes nothing further. Because it is declared Shadows rather than Overrides, only a call
    ''' made through a SystemDefault-typed reference runs this body.
    ''' </summary>
    Public Shadows Sub VerifyNullValues()

        ' Each line assigns only when the value is Nothing, so an empty string already stored
        ' stays empty and a non-empty one is kept as it is.
        If AcadLoc Is Nothing Then AcadLoc = ""
        If ZalrelioLoc Is Nothing Then ZalrelioLoc = ""
        If KnwDwgDir Is Nothing Then KnwDwgDir = ""
        If DOITFileDir Is Nothing Then DOITFileDir = ""
        If GCodeFileDir Is Nothing Then GCodeFileDir = ""
        If DefaultSCNDir Is Nothing Then DefaultSCNDir = ""
        If DefaultDWGDir Is Nothing Then DefaultDWGDir = ""
        If DefaultDXFDir Is Nothing Then DefaultDXFDir = ""
        If OutsideNestLayers Is Nothing Then OutsideNestLayers = ""
        If DOITLayers Is Nothing Then DOITLayers = ""
        If StartPointShiftLayers Is Nothing Then StartPointShiftLayers = ""
        If M2CPath Is Nothing Then M2CPath = ""
        If M2CVersion Is Nothing Then M2CVersion = ""
        If M2CFullVersion Is Nothing Then M2CFullVersion = ""
        If DataBasePath Is Nothing Then DataBasePath = ""
        If LabelFile Is Nothing Then LabelFile = ""
        If SmallArea Is Nothing Then SmallArea = ""
        If GCodeExt Is Nothing Then GCodeExt = ""
        ' Nullable numbers get 0 instead of staying Nothing; for example, an unset
        ' MeasurementSystem becomes 0 with HasValue True afterwards.
        If MeasurementSystem Is Nothing Then MeasurementSystem = 0
        If DefaultMaterial Is Nothing Then DefaultMaterial = ""
        If DefaultInQueue Is Nothing Then DefaultInQueue = ""
        If DefaultOutQueue Is Nothing Then DefaultOutQueue = ""
        If DefaultStaticQueue Is Nothing Then DefaultStaticQueue = ""
        If DefaultQty Is Nothing Then DefaultQty = 0
        If NameSpace1 Is Nothing Then NameSpace1 = 0
        If NameSpace2 Is Nothing Then NameSpace2 = 0
        If NameSpace3 Is Nothing Then NameSpace3 = 0
        If NameSpace4 Is Nothing Then NameSpace4 = 0
        If NameSpace5 Is Nothing Then NameSpace5 = 0
        ' Nothing becomes False here, so code that later tests AxesIdentifier.Value no longer
        ' needs a HasValue check.
        If AxesIdentifier Is Nothing Then AxesIdentifier = False
        If UseDelimiter Is Nothing Then UseDelimiter = False
        If DelimiterStandard Is Nothing Then DelimiterStandard = 0
        If DelimiterOther Is Nothing Then DelimiterOther = ""
        If MatAttrib1 Is Nothing Then MatAttrib1 = ""
        If MatAttrib2 Is Nothing Then MatAttrib2 = ""
        If MatAttrib3 Is Nothing Then MatAttrib3 = ""
        If MatAttrib4 Is Nothing Then MatAttrib4 = ""
        If MatAttrib5 Is Nothing Then MatAttrib5 = ""
        If MatAttrib6 Is Nothing Then MatAttrib6 = ""
        If MatAttrib7 Is Nothing Then MatAttrib7 = ""
        If MatAttrib8 Is Nothing Then MatAttrib8 = ""
        If MatAttrib9 Is Nothing Then MatAttrib9 = ""
        If MatAttrib10 Is Nothing Then MatAttrib10 = ""
        If ShapeDoneFolder Is Nothing Then ShapeDoneFolder = ""
        If AutoNestPartsPath Is Nothing Then AutoNestPartsPath = ""
        If DefaultPrinter Is Nothing Then DefaultPrinter = ""
        ' The 0L literal matches Nullable(Of Long) directly, and the same form is used for the
        ' remaining Long-valued layout settings below.
        If MatDescCode Is Nothing Then MatDescCode = 0L
        If WindowWidth Is Nothing Then WindowWidth = 0L
        If WindowHeight Is Nothing Then WindowHeight = 0L
        If lvJobsHeight Is Nothing Then lvJobsHeight = 0L
        If dgPartsHeight Is Nothing Then dgPartsHeight = 0L
        If SplitContainerDistance Is Nothing Then SplitContainerDistance = 0L
        If PAGMaterials Is Nothing Then PAGMaterials = 0L
        If DefaultImpWizard Is Nothing Then DefaultImpWizard = ""
        If TouchNPrintLabel Is Nothing Then TouchNPrintLabel = ""
        If DefMatNewMaterials Is Nothing Then DefMatNewMaterials = ""
        ' Pairs with LockedBy_, which also yields "" for a missing owner.
        If LockedBy Is Nothing Then LockedBy = ""
        ' Now() is local machine time taken at the moment of the pass. It is written only when the
        ' value was Nothing, so repeated passes keep the first timestamp.
        If LockedAtTimeStamp Is Nothing Then LockedAtTimeStamp = Now()
    End Sub

    ''' <summary>
    ''' The constructor sets nothing, so every auto-property starts at its type default: Nothing for
    ''' strings, arrays and nullables, False for Booleans, and 0 for SysPrefID and CodeSingleOutput.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Backing fields for the nine explicit properties below. VerifyNullValues touches none of
    ''' them, so the String ones (_AcadPrinter, _AddPart_LastPath, _BatchJobFolderGUID) start as
    ''' Nothing and stay so until set.
    ''' </summary>
    Private _AcadPrinter As String
    Private _AcadVersion As Integer
    Private _AddPart_LastPath As String
    ''' <summary>
    ''' A Byte, so any value assigned through AddPart_LastType must fit 0 to 255, or the caller's
    ''' conversion fails before the setter runs.
    ''' </summary>
    Private _AddPart_LastType As Byte
    Private _BatchJobFolderGUID As String
    Private _DeletedMaterialId As Long
    Private _LanguageId As Integer
    Private _FileDia As Integer
    Private _CmdDia As Integer

    ''' <summary>
    ''' The getter and setter pass the value through with no validation or change notification, so
    ''' this behaves exactly like the auto-properties above. The same holds for the other eight
    ''' explicit properties.
    ''' </summary>
    Public Property AcadPrinter As String
        Get
            Return _AcadPrinter
        End Get
        Set(value As String)
            _AcadPrinter = value
        End Set
    End Property
    ''' <summary>
    ''' Starts at 0. No underscore conversion function for this property or the other explicit
    ''' properties exists in this class.
    ''' </summary>
    Public Property AcadVersion As Integer
        Get
            Return _AcadVersion
        End Get
        Set(value As Integer)
            _AcadVersion = value
        End Set
    End Property

    ''' <summary>
    ''' Holds Nothing until first assigned, since no default is set and VerifyNullValues does not
    ''' cover it.
    ''' </summary>
    Public Property AddPart_LastPath As String
        Get
            Return _AddPart_LastPath
        End Get
        Set(value As String)
            _AddPart_LastPath = value
        End Set
    End Property

    ''' <summary>
    ''' Paired with AddPart_LastPath. The two are separate fields, and nothing here keeps them in
    ''' step.
    ''' </summary>
    Public Property AddPart_LastType As Byte
        Get
            Return _AddPart_LastType
        End Get
        Set(value As Byte)
            _AddPart_LastType = value
        End Set
    End Property


    ''' <summary>
    ''' Stored as a String, not a Guid, so no format check is made when it is assigned.
    ''' </summary>
    Public Property BatchJobFolderGUID As String
        Get
            Return _BatchJobFolderGUID
        End Get
        Set(value As String)
            _BatchJobFolderGUID = value
        End Set
    End Property
    ''' <summary>
    ''' A Long starting at 0. Nothing here resets it after use.
    ''' </summary>
    Public Property DeletedMaterialId() As Long
        Get
            Return _DeletedMaterialId
        End Get
        Set(value As Long)
            _DeletedMaterialId = value
        End Set
    End Property
    ''' <summary>
    ''' Starts at 0 when never assigned.
    ''' </summary>
    Public Property LanguageId() As Integer
        Get
            Return _LanguageId
        End Get
        Set(value As Integer)
            _LanguageId = value
        End Set
    End Property

    ''' <summary>
    ''' An Integer starting at 0, with no range enforced by the setter.
    ''' </summary>
    Public Property FileDia() As Integer
        Get
            Return _FileDia
        End Get
        Set(value As Integer)
            _FileDia = value
        End Set
    End Property

    ''' <summary>
    ''' Like FileDia, an unchecked Integer starting at 0.
    ''' </summary>
    Public Property CmdDia() As Integer
        Get
            Return _CmdDia
        End Get
        Set(value As Integer)
            _CmdDia = value
        End Set
    End Property

#Region "Conversions functions to test values for SysDefault"

    ''' <summary>
    ''' Converts with CLng. Nothing or an unmatched type such as DBNull or Double gives 0, True
    ''' gives -1 and False gives 0 under VB rules, and "42" gives 42. Text that isn't numeric, such
    ''' as "abc", makes CLng throw InvalidCastException, because no IsNumeric check guards the
    ''' String branch here.
    ''' </summary>
    Public Function SysPrefID_(Optional objSourceData As Object = Nothing) As Long
        Dim tempData As Long = 0
        ' The explicit Nothing branch must come first, because GetType on Nothing would throw
        ' NullReferenceException in the tests that follow.
        If objSourceData Is Nothing Then
            tempData = 0
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CLng(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CLng(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CLng(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CLng(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CLng(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CLng(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' String conversion pattern used by most text settings: Nothing gives "", True gives "True",
    ''' Integer 5 gives "5", Long -7 gives "-7", and a String is returned unchanged, including any
    ''' surrounding spaces. Any other type, for example DBNull or Double, gives "".
    ''' </summary>
    Public Function AcadLoc_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = ""
        If objSourceData Is Nothing Then
            tempData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' Same pattern as AcadLoc_. Calling it with no argument returns "", because the Optional
    ''' parameter defaults to Nothing.
    ''' </summary>
    Public Function ZalrelioLoc_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = ""
        If objSourceData Is Nothing Then
            tempData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' The text is not checked as a path: a string naming a folder that does not exist is returned
    ''' as given, unlike DefaultMultiPostDir_, which tests the directory.
    ''' </summary>
    Public Function KnwDwgDir_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = ""
        If objSourceData Is Nothing Then
            tempData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' A Char or Byte argument is none of the five tested types, so it yields "" rather than its
    ''' text.
    ''' </summary>
    Public Function DOITFileDir_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = ""
        If objSourceData Is Nothing Then
            tempData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' The exact type match means a UShort 3 gives "" while a Short 3 gives "3".
    ''' </summary>
    Public Function GCodeFileDir_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = ""
        If objSourceData Is Nothing Then
            tempData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' String input is returned as is; no trimming or case change happens, so " X " stays padded.
    ''' </summary>
    Public Function DefaultSCNDir_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = ""
        If objSourceData Is Nothing Then
            tempData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' A Short 12 becomes "12" through CStr. No padding or formatting is added.
    ''' </summary>
    Public Function DefaultDWGDir_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = ""
        If objSourceData Is Nothing Then
            tempData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' A Date argument is not among the tested types and gives "", even though CStr could have
    ''' formatted it.
    ''' </summary>
    Public Function DefaultDXFDir_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = ""
        If objSourceData Is Nothing Then
            tempData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        End If
        Return tempData
    End Function
    ''' <summary>
    ''' The layer list is kept as one string; this function neither splits nor validates separators
    ''' inside it.
    ''' </summary>
    Public Function OutsideNestLayers_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = ""
        If objSourceData Is Nothing Then
            tempData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' Same as OutsideNestLayers_: the value passes through whole when it is a String, and becomes
    ''' "" for Nothing or an untested type.
    ''' </summary>
    Public Function DOITLayers_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = ""
        If objSourceData Is Nothing Then
            tempData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' Boolean True gives "True", which is then stored like any layer text; nothing here rejects
    ''' non-layer values.
    ''' </summary>
    Public Function StartPointShiftLayers_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = ""
        If objSourceData Is Nothing Then
            tempData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' Returns the given path text unchanged. No existence check is made, so callers that open it
    ''' must handle a missing path themselves.
    ''' </summary>
    Public Function M2CPath_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = ""
        If objSourceData Is Nothing Then
            tempData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' An Integer 7 gives "7", but a Double 7.1 gives "", because Double is not a tested type.
    ''' </summary>
    Public Function M2CVersion_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = ""
        If objSourceData Is Nothing Then
            tempData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' Text passes through unchanged, so comparing it with M2CVersion is left to the caller.
    ''' </summary>
    Public Function M2CFullVersion_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = ""
        If objSourceData Is Nothing Then
            tempData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' A String path is returned exactly, and Nothing or DBNull gives "", so a blank result cannot
    ''' tell an absent value from an empty one.
    ''' </summary>
    Public Function DataBasePath_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = ""
        If objSourceData Is Nothing Then
            tempData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' Follows the shared text pattern; a Long 0 gives "0", not "".
    ''' </summary>
    Public Function LabelFile_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = ""
        If objSourceData Is Nothing Then
            tempData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' Kept as text even though numbers are accepted: Integer 250 gives "250", while Double 0.5 and
    ''' Decimal values give "".
    ''' </summary>
    Public Function SmallArea_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = ""
        If objSourceData Is Nothing Then
            tempData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' The extension text is not normalized; no dot is added or removed, so "nc" and ".nc" stay
    ''' distinct.
    ''' </summary>
    Public Function GCodeExt_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = ""
        If objSourceData Is Nothing Then
            tempData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' Boolean conversion pattern: Nothing or an untested type gives False, numbers give False for
    ''' 0 and True for anything else (-1, 2), and text "True" or "1" gives True. Text such as "yes"
    ''' makes CBool throw InvalidCastException. The Boolean is widened to a Nullable that always has
    ''' a value.
    ''' </summary>
    Public Function IsOldFormat_(Optional objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim tempData As Boolean = False
        If objSourceData Is Nothing Then
            tempData = False
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        End If
        Return (tempData)
    End Function

    ''' <summary>
    ''' A Long 0 gives False and a Long 5 gives True, since CBool treats any non-zero number as
    ''' True.
    ''' </summary>
    Public Function ScrapManagement_(Optional objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim tempData As Boolean = False
        If objSourceData Is Nothing Then
            tempData = False
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        End If
        Return (tempData)
    End Function

    ''' <summary>
    ''' The text "0" is parsed as a number by CBool and gives False; "False" gives False as well.
    ''' </summary>
    Public Function WmfFile_(Optional objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim tempData As Boolean = False
        If objSourceData Is Nothing Then
            tempData = False
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        End If
        Return (tempData)
    End Function

    ''' <summary>
    ''' A DBNull argument matches no test and returns False, the same as Nothing.
    ''' </summary>
    Public Function RenameLayers_(Optional objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim tempData As Boolean = False
        If objSourceData Is Nothing Then
            tempData = False
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        End If
        Return (tempData)
    End Function

    ''' <summary>
    ''' Integer conversion with a guard: a String reaches CInt only when IsNumeric accepts it, so
    ''' "metric" gives 0 instead of throwing. True gives -1, Short 2 gives 2, and a Long above the
    ''' Integer range such as 3000000000 makes CInt throw OverflowException.
    ''' </summary>
    Public Function MeasurementSystem_(Optional objSourceData As Object = Nothing) As Nullable(Of Integer)
        Dim tempData As Integer = 0
        If objSourceData Is Nothing Then
            tempData = 0
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CInt(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            ' CInt rounds fractional text to the nearest even integer on a tie: "2.5" gives 2 and
            ' "3.5" gives 4.
            If IsNumeric(objSourceData) Then
                tempData = CInt(objSourceData)
            Else
                tempData = 0
            End If
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CInt(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CInt(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CInt(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CInt(objSourceData)
        End If
        Return (tempData)
    End Function

    ''' <summary>
    ''' Shared text pattern; a numeric id passed as Integer 17 comes back as "17".
    ''' </summary>
    Public Function DefaultMaterial_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = ""
        If objSourceData Is Nothing Then
            tempData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' Queue text passes through unchanged when given as a String and becomes "" for Nothing or
    ''' DBNull.
    ''' </summary>
    Public Function DefaultInQueue_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = ""
        If objSourceData Is Nothing Then
            tempData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' Same behavior as DefaultInQueue_; Boolean False gives the text "False".
    ''' </summary>
    Public Function DefaultOutQueue_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = ""
        If objSourceData Is Nothing Then
            tempData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' Identical in shape to the other queue conversions; an untested type such as Decimal yields
    ''' "".
    ''' </summary>
    Public Function DefaultStaticQueue_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = ""
        If objSourceData Is Nothing Then
            tempData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' "10" gives 10 and an empty string gives 0, because IsNumeric rejects it before CInt runs. A
    ''' negative quantity such as Integer -3 is returned as -3; no range check applies.
    ''' </summary>
    Public Function DefaultQty_(Optional objSourceData As Object = Nothing) As Nullable(Of Integer)
        Dim tempData As Integer = 0
        If objSourceData Is Nothing Then
            tempData = 0
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CInt(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            If IsNumeric(objSourceData) Then
                tempData = CInt(objSourceData)
            Else
                tempData = 0
            End If
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CInt(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CInt(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CInt(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CInt(objSourceData)
        End If
        Return (tempData)
    End Function

    ''' <summary>
    ''' "12" gives 12. Nothing, non-numeric text and untested types all give 0, the same value
    ''' VerifyNullValues uses for this property.
    ''' </summary>
    Public Function NameSpace1_(Optional objSourceData As Object = Nothing) As Nullable(Of Integer)
        Dim tempData As Integer = 0
        If objSourceData Is Nothing Then
            tempData = 0
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CInt(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            If IsNumeric(objSourceData) Then
                tempData = CInt(objSourceData)
            Else
                tempData = 0
            End If
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CInt(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CInt(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CInt(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CInt(objSourceData)
        End If
        Return (tempData)
    End Function

    ''' <summary>
    ''' A Short 4 widens to 4 through CInt without loss, as every Short does.
    ''' </summary>
    Public Function NameSpace2_(Optional objSourceData As Object = Nothing) As Nullable(Of Integer)
        Dim tempData As Integer = 0
        If objSourceData Is Nothing Then
            tempData = 0
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CInt(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            If IsNumeric(objSourceData) Then
                tempData = CInt(objSourceData)
            Else
                tempData = 0
            End If
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CInt(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CInt(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CInt(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CInt(objSourceData)
        End If
        Return (tempData)
    End Function

    ''' <summary>
    ''' A Decimal argument matches none of the tests and returns 0, even when it holds a whole
    ''' number such as 8.
    ''' </summary>
    Public Function NameSpace3_(Optional objSourceData As Object = Nothing) As Nullable(Of Integer)
        Dim tempData As Integer = 0
        If objSourceData Is Nothing Then
            tempData = 0
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CInt(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            If IsNumeric(objSourceData) Then
                tempData = CInt(objSourceData)
            Else
                tempData = 0
            End If
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CInt(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CInt(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CInt(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CInt(objSourceData)
        End If
        Return (tempData)
    End Function

    ''' <summary>
    ''' Boolean True becomes -1 through CInt, so a flag passed by mistake produces a negative number
    ''' rather than 1.
    ''' </summary>
    Public Function NameSpace4_(Optional objSourceData As Object = Nothing) As Nullable(Of Integer)
        Dim tempData As Integer = 0
        If objSourceData Is Nothing Then
            tempData = 0
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CInt(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            If IsNumeric(objSourceData) Then
                tempData = CInt(objSourceData)
            Else
                tempData = 0
            End If
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CInt(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CInt(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CInt(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CInt(objSourceData)
        End If
        Return (tempData)
    End Function

    ''' <summary>
    ''' Numeric text with a fraction is rounded: "4.6" gives 5 after the IsNumeric check passes.
    ''' </summary>
    Public Function NameSpace5_(Optional objSourceData As Object = Nothing) As Nullable(Of Integer)
        Dim tempData As Integer = 0
        If objSourceData Is Nothing Then
            tempData = 0
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CInt(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            If IsNumeric(objSourceData) Then
                tempData = CInt(objSourceData)
            Else
                tempData = 0
            End If
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CInt(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CInt(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CInt(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CInt(objSourceData)
        End If
        Return (tempData)
    End Function

    ''' <summary>
    ''' "1" gives True and "0" gives False via CBool's numeric parsing; text that is neither numeric
    ''' nor a Boolean word makes CBool throw.
    ''' </summary>
    Public Function AxesIdentifier_(Optional objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim tempData As Boolean = False
        If objSourceData Is Nothing Then
            tempData = False
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        End If
        Return (tempData)
    End Function

    ''' <summary>
    ''' Same Boolean pattern; an Integer -1 gives True, like any non-zero number.
    ''' </summary>
    Public Function UseDelimiter_(Optional objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim tempData As Boolean = False
        If objSourceData Is Nothing Then
            tempData = False
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        End If
        Return (tempData)
    End Function

    ''' <summary>
    ''' Numeric text goes through the IsNumeric guard, so "x" gives 0; a Long outside the Integer
    ''' range makes CInt throw.
    ''' </summary>
    Public Function DelimiterStandard_(Optional objSourceData As Object = Nothing) As Nullable(Of Integer)
        Dim tempData As Integer = 0
        If objSourceData Is Nothing Then
            tempData = 0
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CInt(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            If IsNumeric(objSourceData) Then
                tempData = CInt(objSourceData)
            Else
                tempData = 0
            End If
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CInt(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CInt(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CInt(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CInt(objSourceData)
        End If
        Return (tempData)
    End Function

    ''' <summary>
    ''' The delimiter must arrive as a String: ";" gives ";", but a Char ";"c is not a String and
    ''' gives "".
    ''' </summary>
    Public Function DelimiterOther_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = ""
        If objSourceData Is Nothing Then
            tempData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' Shared text pattern. The ten MatAttrib conversions have identical bodies, so a change to one
    ''' usually needs repeating in the other nine.
    ''' </summary>
    Public Function MatAttrib1_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = ""
        If objSourceData Is Nothing Then
            tempData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' Integer 3 gives "3". Nothing, DBNull and other untested types give "".
    ''' </summary>
    Public Function MatAttrib2_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = ""
        If objSourceData Is Nothing Then
            tempData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' String input is returned unchanged, including empty text.
    ''' </summary>
    Public Function MatAttrib3_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = ""
        If objSourceData Is Nothing Then
            tempData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' A Boolean True argument produces the word "True" as the attribute text.
    ''' </summary>
    Public Function MatAttrib4_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = ""
        If objSourceData Is Nothing Then
            tempData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' Same shape as MatAttrib1_; a Double attribute value gives "" because Double is not tested.
    ''' </summary>
    Public Function MatAttrib5_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = ""
        If objSourceData Is Nothing Then
            tempData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' A Long 100 gives "100" through CStr.
    ''' </summary>
    Public Function MatAttrib6_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = ""
        If objSourceData Is Nothing Then
            tempData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' No trimming: " red " keeps its spaces.
    ''' </summary>
    Public Function MatAttrib7_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = ""
        If objSourceData Is Nothing Then
            tempData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' Nothing gives "", as does calling it with no argument.
    ''' </summary>
    Public Function MatAttrib8_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = ""
        If objSourceData Is Nothing Then
            tempData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' A Short -1 gives "-1".
    ''' </summary>
    Public Function MatAttrib9_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = ""
        If objSourceData Is Nothing Then
            tempData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' Identical to the other MatAttrib conversions; DBNull gives "".
    ''' </summary>
    Public Function MatAttrib10_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = ""
        If objSourceData Is Nothing Then
            tempData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' Boolean pattern: 0 gives False, any other number gives True, and unparseable text throws
    ''' InvalidCastException from CBool.
    ''' </summary>
    Public Function TurnOffThoughtBubbleHelp_(Optional objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim tempData As Boolean = False
        If objSourceData Is Nothing Then
            tempData = False
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        End If
        Return (tempData)
    End Function

    ''' <summary>
    ''' Folder text is returned unchanged and not checked for existence.
    ''' </summary>
    Public Function ShapeDoneFolder_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = ""
        If objSourceData Is Nothing Then
            tempData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' Unlike the other Boolean conversions, text is never passed to CBool. Only "1", after
    ''' trimming, gives True, and any other text, including "True" and "yes", gives False without
    ''' throwing. Numbers still go through CBool, so a Short 2 gives True.
    ''' </summary>
    Public Function ShapeDone_(Optional objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim tempData As Boolean = False
        If objSourceData Is Nothing Then
            tempData = False
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            ' CStr followed by ToString returns the same text, and Trim then strips surrounding
            ' whitespace, so " 1 " matches "1" and gives True.
            Select Case (CStr(objSourceData)).ToString.Trim
                Case ("1")
                    tempData = True
                ' The "0" case and Case Else both yield False, so "0" needs no separate handling
                ' beyond readability.
                Case ("0")
                    tempData = False
                Case Else
                    tempData = False
            End Select
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        End If
        Return (tempData)
    End Function

    ''' <summary>
    ''' Path text passes through unchanged; an Integer is turned into its digits, for example 5
    ''' gives "5".
    ''' </summary>
    Public Function AutoNestPartsPath_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = ""
        If objSourceData Is Nothing Then
            tempData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' Text "1" gives True through CBool's numeric parsing; text such as "on" throws
    ''' InvalidCastException.
    ''' </summary>
    Public Function OutsideLayerPrefix_(Optional objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim tempData As Boolean = False
        If objSourceData Is Nothing Then
            tempData = False
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        End If
        Return (tempData)
    End Function

    ''' <summary>
    ''' A Long 0 gives False and any other Long gives True.
    ''' </summary>
    Public Function EnableTiaraSS_(Optional objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim tempData As Boolean = False
        If objSourceData Is Nothing Then
            tempData = False
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        End If
        Return (tempData)
    End Function

    ''' <summary>
    ''' Same Boolean pattern; DBNull gives False.
    ''' </summary>
    Public Function EnableMaterialHandling_(Optional objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim tempData As Boolean = False
        If objSourceData Is Nothing Then
            tempData = False
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        End If
        Return (tempData)
    End Function

    ''' <summary>
    ''' Nothing gives False, and the Nullable result always has a value.
    ''' </summary>
    Public Function EnableGCodeScanning_(Optional objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim tempData As Boolean = False
        If objSourceData Is Nothing Then
            tempData = False
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        End If
        Return (tempData)
    End Function

    ''' <summary>
    ''' The printer name is kept exactly as given; Nothing or an untested type gives "".
    ''' </summary>
    Public Function DefaultPrinter_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = ""
        If objSourceData Is Nothing Then
            tempData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' Integer 1 gives True and Integer 0 gives False.
    ''' </summary>
    Public Function AutoPrintLimitCheckRpt_(Optional objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim tempData As Boolean = False
        If objSourceData Is Nothing Then
            tempData = False
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        End If
        Return (tempData)
    End Function

    ''' <summary>
    ''' Boolean input is returned as is; the text "False" parses to False.
    ''' </summary>
    Public Function IncludeDynVars_(Optional objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim tempData As Boolean = False
        If objSourceData Is Nothing Then
            tempData = False
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        End If
        Return (tempData)
    End Function

    ''' <summary>
    ''' Any non-zero Short gives True.
    ''' </summary>
    Public Function EnablePartPreview_(Optional objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim tempData As Boolean = False
        If objSourceData Is Nothing Then
            tempData = False
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        End If
        Return (tempData)
    End Function

    ''' <summary>
    ''' Long conversion with a string guard: "9999999999" gives 9999999999 without overflow because
    ''' the target is Long, non-numeric text gives 0, and True gives -1.
    ''' </summary>
    Public Function MatDescCode_(Optional objSourceData As Object = Nothing) As Nullable(Of Long)
        Dim tempData As Long = 0
        If objSourceData Is Nothing Then
            tempData = 0
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CLng(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            ' IsNumeric runs before CLng so that text such as "n/a" yields 0 instead of throwing.
            If IsNumeric(objSourceData) Then
                tempData = CLng(objSourceData)
            Else
                tempData = 0
            End If
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CLng(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CLng(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CLng(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CLng(objSourceData)
        End If
        ' The plain Long is widened to Nullable(Of Long), so the result always has a value and is
        ' never Nothing.
        Return tempData
    End Function

    ''' <summary>
    ''' "1024" gives 1024; an untested type such as Double 1024.0 gives 0.
    ''' </summary>
    Public Function WindowWidth_(Optional objSourceData As Object = Nothing) As Nullable(Of Long)
        Dim tempData As Long = 0
        If objSourceData Is Nothing Then
            tempData = 0
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CLng(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            If IsNumeric(objSourceData) Then
                tempData = CLng(objSourceData)
            Else
                tempData = 0
            End If
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CLng(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CLng(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CLng(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CLng(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' Same shape as WindowWidth_; negative text such as "-5" passes IsNumeric and comes back as
    ''' -5.
    ''' </summary>
    Public Function WindowHeight_(Optional objSourceData As Object = Nothing) As Nullable(Of Long)
        Dim tempData As Long = 0
        If objSourceData Is Nothing Then
            tempData = 0
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CLng(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            If IsNumeric(objSourceData) Then
                tempData = CLng(objSourceData)
            Else
                tempData = 0
            End If
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CLng(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CLng(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CLng(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CLng(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' Numeric text with a fraction is rounded by CLng, for example "300.5" gives 300.
    ''' </summary>
    Public Function lvJobsHeight_(Optional objSourceData As Object = Nothing) As Nullable(Of Long)
        Dim tempData As Long = 0
        If objSourceData Is Nothing Then
            tempData = 0
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CLng(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            If IsNumeric(objSourceData) Then
                tempData = CLng(objSourceData)
            Else
                tempData = 0
            End If
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CLng(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CLng(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CLng(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CLng(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' Integer 250 widens to 250; Nothing gives 0.
    ''' </summary>
    Public Function dgPartsHeight_(Optional objSourceData As Object = Nothing) As Nullable(Of Long)
        Dim tempData As Long = 0
        If objSourceData Is Nothing Then
            tempData = 0
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CLng(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            If IsNumeric(objSourceData) Then
                tempData = CLng(objSourceData)
            Else
                tempData = 0
            End If
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CLng(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CLng(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CLng(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CLng(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' Non-numeric text gives 0, matching the value VerifyNullValues uses for an unset distance.
    ''' </summary>
    Public Function SplitContainerDistance_(Optional objSourceData As Object = Nothing) As Nullable(Of Long)
        Dim tempData As Long = 0
        If objSourceData Is Nothing Then
            tempData = 0
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CLng(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            If IsNumeric(objSourceData) Then
                tempData = CLng(objSourceData)
            Else
                tempData = 0
            End If
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CLng(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CLng(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CLng(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CLng(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' True gives -1 and False gives 0, as with every CLng conversion here.
    ''' </summary>
    Public Function PAGMaterials_(Optional objSourceData As Object = Nothing) As Nullable(Of Long)
        Dim tempData As Long = 0
        If objSourceData Is Nothing Then
            tempData = 0
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CLng(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            If IsNumeric(objSourceData) Then
                tempData = CLng(objSourceData)
            Else
                tempData = 0
            End If
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CLng(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CLng(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CLng(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CLng(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' Boolean pattern: Nothing or DBNull gives False, and unparseable text throws from CBool.
    ''' </summary>
    Public Function ContinuousJobId_(Optional objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim tempData As Boolean = False
        If objSourceData Is Nothing Then
            tempData = False
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        End If
        Return (tempData)
    End Function

    ''' <summary>
    ''' Text "1" gives True, and text "0" or "False" gives False.
    ''' </summary>
    Public Function SubfolderCodeSingleDWGs_(Optional objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim tempData As Boolean = False
        If objSourceData Is Nothing Then
            tempData = False
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        End If
        Return (tempData)
    End Function

    ''' <summary>
    ''' Identical in shape to SubfolderCodeSingleDWGs_; any non-zero Long gives True.
    ''' </summary>
    Public Function SubfolderLabels_(Optional objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim tempData As Boolean = False
        If objSourceData Is Nothing Then
            tempData = False
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        End If
        Return (tempData)
    End Function

    ''' <summary>
    ''' Same Boolean pattern; a Short 0 gives False.
    ''' </summary>
    Public Function SubfolderNestedDWGS_(Optional objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim tempData As Boolean = False
        If objSourceData Is Nothing Then
            tempData = False
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        End If
        Return (tempData)
    End Function

    ''' <summary>
    ''' Same Boolean pattern; a Decimal argument is untested and returns False.
    ''' </summary>
    Public Function SubfolderReports_(Optional objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim tempData As Boolean = False
        If objSourceData Is Nothing Then
            tempData = False
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        End If
        Return (tempData)
    End Function

    ''' <summary>
    ''' Text passes through unchanged; Nothing gives "".
    ''' </summary>
    Public Function DefaultImpWizard_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = ""
        If objSourceData Is Nothing Then
            tempData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' Integer -1 gives True, like any non-zero number.
    ''' </summary>
    Public Function ShowPartProperties_(Optional objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim tempData As Boolean = False
        If objSourceData Is Nothing Then
            tempData = False
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        End If
        Return (tempData)
    End Function

    ''' <summary>
    ''' Label text is returned unchanged. An Integer label id gives its digits.
    ''' </summary>
    Public Function TouchNPrintLabel_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = ""
        If objSourceData Is Nothing Then
            tempData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' Same text pattern; Boolean False gives the text "False".
    ''' </summary>
    Public Function DefMatNewMaterials_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = ""
        If objSourceData Is Nothing Then
            tempData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' Numbers give False only for 0, and text must be numeric or a Boolean word, or CBool throws.
    ''' </summary>
    Public Function RecordLocked_(Optional objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim tempData As Boolean = False
        If objSourceData Is Nothing Then
            tempData = False
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        End If
        Return (tempData)
    End Function

    ''' <summary>
    ''' Like the other text conversions, Nothing and unmatched types such as DBNull give "", so a
    ''' missing owner reads as blank.
    ''' </summary>
    Public Function LockedBy_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = ""
        If objSourceData Is Nothing Then
            tempData = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' Returns text rather than a date. The starting value is CStr(False), so Nothing and every
    ''' untested type, including a DateTime argument, give the text "False"; a String is returned
    ''' unchanged.
    ''' </summary>
    Public Function LockedAtTime_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = CStr(False)
        If objSourceData Is Nothing Then
            tempData = CStr(False)
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' Returns text with the same CStr(False) default as LockedAtTime_. A Byte() argument matches
    ''' none of the tested types and therefore yields "False".
    ''' </summary>
    Public Function RowRevision_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = CStr(False)
        If objSourceData Is Nothing Then
            tempData = CStr(False)
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CStr(objSourceData)
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' Boolean pattern: Integer 1 gives True, Integer 0 gives False, and Nothing gives False.
    ''' </summary>
    Public Function ManagedRecordLocking_(Optional objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim tempData As Boolean = False
        If objSourceData Is Nothing Then
            tempData = False
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        End If
        Return (tempData)
    End Function

    ''' <summary>
    ''' Same Boolean pattern; text "True" or "1" gives True, and text that is neither numeric nor a
    ''' Boolean word throws InvalidCastException.
    ''' </summary>
    Public Function ShowLimitCheckDlg_(Optional objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim tempData As Boolean = False
        If objSourceData Is Nothing Then
            tempData = False
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CBool(objSourceData)
        End If
        Return (tempData)
    End Function

    ''' <summary>
    ''' The only conversion that checks the file system. A String is kept only if Directory.Exists
    ''' finds that folder at the moment of the call. A missing folder, an empty or malformed path,
    ''' Nothing, or any non-String type falls back to the fixed default path, so the result is never
    ''' "".
    ''' </summary>
    Public Function DefaultMultiPostDir_(Optional objSourceData As Object = Nothing) As String
        Dim tempData As String = "C:\Router-CIM\Automation\MultiPost"
        If objSourceData Is Nothing Then
            tempData = "C:\Router-CIM\Automation\MultiPost"
        ElseIf objSourceData.GetType Is GetType(String) Then
            ' Directory.Exists returns False rather than throwing for invalid paths or folders the
            ' process cannot see, which sends those cases to the default as well.
            If Directory.Exists(CStr(objSourceData)) Then
                tempData = CStr(objSourceData)
            Else
                tempData = "C:\Router-CIM\Automation\MultiPost"
            End If
        Else
            tempData = "C:\Router-CIM\Automation\MultiPost"
        End If
        Return tempData
    End Function

    ''' <summary>
    ''' Unlike the other Integer conversions, Nothing gives -1 while untested types keep the
    ''' starting 0. Boolean True also gives -1 through CInt, so True and Nothing cannot be told
    ''' apart. Strings go to CInt without an IsNumeric guard, so "3" gives 3 and "abc" throws
    ''' InvalidCastException.
    ''' </summary>
    Public Function CodeSingleOutput_(Optional objSourceData As Object = Nothing) As Nullable(Of Integer)
        Dim tempData As Integer = 0
        If objSourceData Is Nothing Then
            ' -1 is used only for the Nothing case; DBNull matches no branch and returns 0.
            tempData = -1
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            tempData = CInt(objSourceData)
        ElseIf objSourceData.GetType Is GetType(String) Then
            tempData = CInt(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Short) Then
            tempData = CInt(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Integer) Then
            tempData = CInt(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CInt(objSourceData)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            tempData = CInt(objSourceData)
        End If
        Return (tempData)
    End Function

#End Region
End Class
