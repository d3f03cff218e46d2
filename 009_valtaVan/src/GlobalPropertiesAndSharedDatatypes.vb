' Provides a lazily cached lookup of the application folder from the current user's registry, plus
' plain data holders shared across the program. The module's two properties each read the
' AppFolder value under a fixed HKEY_CURRENT_USER key. Each normalizes the path separators, one to
' backslashes and one to forward slashes, and keeps the result in its own Friend field, whose zero
' length stands for "not loaded yet". The classes in the namespace hold no logic and only store
' what callers put in. Every default, conversion and null check is therefore left to the code that
' fills or reads them.
Imports Microsoft.Win32

Public Class clsGlobalFunctions

End Class

''' Static Class that is used for .VB file comparability
Friend Module bsGlobalProperties
    ''' <summary>
    ''' Cache for RCIMROOT, empty until first loaded. Being Friend, it can be written directly by
    ''' any code in the assembly, and a non-empty value placed here is returned as is without the
    ''' registry being read.
    ''' </summary>
    Friend _RCIMROOT As String = ""
    ''' <summary>
    ''' Separate cache for RCIMROOT_Slash; filling one cache never fills the other.
    ''' </summary>
    Friend _RCIMROOT_Slash As String = ""

    Public ReadOnly Property RCIMROOT() As String
        Get
            ' The registry is read only while the cache is empty. If the AppFolder value is
            ' absent, GetValue returns the supplied default, so the cache stays empty and every
            ' later call reads the registry again.
            If _RCIMROOT.Length = 0 Then
                _RCIMROOT = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AppFolder", "")
                ' Turns every forward slash into a backslash, so a stored "D:/Apps/Tool" is cached
                ' and returned as "D:\Apps\Tool"; a path that already uses backslashes passes
                ' through unchanged.
                _RCIMROOT = _RCIMROOT.Replace("/", "\")
                ' This value from the Win-Registry
                ' in this form: "D:\BRAVINOR.COM\Applications\ROUTER-CIM"
            End If
            Return _RCIMROOT
        End Get
    End Property

    Public ReadOnly Property RCIMROOT_Slash() As String
        Get
            ' Reads the registry on its own, independently of RCIMROOT, so the first call of each
            ' property costs one registry read.
            If _RCIMROOT_Slash.Length = 0 Then
                _RCIMROOT_Slash = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AppFolder", "")
                ' The opposite normalization: "D:\Apps\Tool" is cached and returned as
                ' "D:/Apps/Tool". The comment below shows the stored backslash form, not what this
                ' property returns.
                _RCIMROOT_Slash = _RCIMROOT_Slash.Replace("\", "/")
                ' This value from the Win-Registry
                ' in this form: "D:\BRAVINOR.COM\Applications\ROUTER-CIM"
            End If
            Return _RCIMROOT_Slash
        End Get
    End Property

End Module

Namespace ZALRELIO_Shared_Datatypes
''' <summary>
''' Carries a result back to a caller as a status flag, a message and several typed payload slots.
''' Nothing links the slots to one another, so each producer decides which ones it fills and the
''' reader must know that convention. Unset members keep their type defaults: False, 0, Nothing for
''' the strings, DataSet and byte array, and Date.MinValue for the date.
''' </summary>
Public Class ReturnValue

    '' Deal with returns from the app to systems into similar variables for returning a result.

    Private _ReturnStatus As Boolean
    Private _ReturnStatusMessage As String
    Private _ReturnValue As Int32
    ''' <summary>
    ''' The DataSet is stored and handed back by reference, not copied, so edits made through one
    ''' reference show up for every holder of this ReturnValue.
    ''' </summary>
    Private _ReturnDataset As DataSet
    Private _ReturnDateValue As Date
    Private _ReturnStringValue As String
    Private _ReturnStringValue1 As String
    Private _ReturnStringValue2 As String
    Private _ReturnStringValue3 As String
    Private _ReturnBooleanValue As Boolean
    ''' <summary>
    ''' The getter returns this same array object, so changing its bytes through the property
    ''' changes the data held here.
    ''' </summary>
    Private _ReturnByteValue() As Byte

    Public Property ReturnStatus() As Boolean
        Get
            Return _ReturnStatus
        End Get
        Set(ByVal value As Boolean)
            _ReturnStatus = value
        End Set
    End Property

    Public Property ReturnStatusMessage() As String
        Get
            Return _ReturnStatusMessage
        End Get
        Set(ByVal value As String)
            _ReturnStatusMessage = value
        End Set
    End Property

    Public Property ReturnValue() As Int32
        Get
            Return _ReturnValue
        End Get
        Set(ByVal value As Int32)
            _ReturnValue = value
        End Set
    End Property

    Public Property ReturnDataset() As DataSet
        Get
            Return _ReturnDataset
        End Get
        Set(ByVal value As DataSet)
            _ReturnDataset = value
        End Set
    End Property

    Public Property ReturnDateValue() As Date
        Get
            Return _ReturnDateValue
        End Get
        Set(ByVal value As Date)
            _ReturnDateValue = value
        End Set
    End Property

    Public Property ReturnStringValue() As String
        Get
            Return _ReturnStringValue
        End Get
        Set(ByVal value As String)
            _ReturnStringValue = value
        End Set
    End Property

    Public Property ReturnStringValue1() As String
        Get
            Return _ReturnStringValue1
        End Get
        Set(ByVal value As String)
            _ReturnStringValue1 = value
        End Set
    End Property

    Public Property ReturnStringValue2() As String
        Get
            Return _ReturnStringValue2
        End Get
        Set(ByVal value As String)
            _ReturnStringValue2 = value
        End Set
    End Property

    Public Property ReturnStringValue3() As String
        Get
            Return _ReturnStringValue3
        End Get
        Set(ByVal value As String)
            _ReturnStringValue3 = value
        End Set
    End Property

    Public Property ReturnBooleanValue() As Boolean
        Get
            Return _ReturnBooleanValue
        End Get
        Set(ByVal value As Boolean)
            _ReturnBooleanValue = value
        End Set
    End Property

    Public Property ReturnByteValue() As Byte()
        Get
            Return _ReturnByteValue
        End Get
        Set(ByVal value As Byte())
            _ReturnByteValue = value
        End Set
    End Property


End Class

'' This class is used to keep track of the files associated with Codit Single files
Public Class PartList

    ''' <summary>
    ''' Strings start as Nothing and the three flags as False. Nothing ties PartGUID to PartName or
    ''' checks the GUID text's format, so uniqueness and format are up to the callers.
    ''' </summary>
    Private _PartGUID As String
    Private _PartName As String
    Private _Nested As Boolean
    Private _CoditSingle As Boolean
    Private _Backside As Boolean

    Public Property PartGUID() As String
        Get
            Return _PartGUID
        End Get
        Set(ByVal value As String)
            _PartGUID = value
        End Set
    End Property

    Public Property PartName() As String
        Get
            Return _PartName
        End Get
        Set(ByVal value As String)
            _PartName = value
        End Set
    End Property

    Public Property Nested() As Boolean
        Get
            Return _Nested
        End Get
        Set(ByVal value As Boolean)
            _Nested = value
        End Set
    End Property

    Public Property CoditSingle() As Boolean
        Get
            Return _CoditSingle
        End Get
        Set(ByVal value As Boolean)
            _CoditSingle = value
        End Set
    End Property

    Public Property Backside() As Boolean
        Get
            Return _Backside
        End Get
        Set(ByVal value As Boolean)
            _Backside = value
        End Set
    End Property

End Class

''' <summary>
''' Uses public fields rather than properties, so assignments run no setter logic. IsText and
''' IsMText are independent flags that nothing stops from both being True, and TextString stays
''' Nothing until assigned.
''' </summary>
Public Class EntityList
    Public FileName As String
    Public BlockName As String
    Public LayerName As String
    Public IsText As Boolean
    Public IsMText As Boolean
    Public TextString As String
    Public IsErased As Boolean

End Class

Public Class TextEntity
    Private _FileName As String
    ''' <summary>
    ''' The quantity is kept as text, so any arithmetic needs the caller to parse it first.
    ''' </summary>
    Private _QTY As String
    Private _Material As String
    ''' <summary>
    ''' Starts as Nothing, so a caller must assign a list before adding items. The property hands
    ''' out this same list object, which means items added through it change this TextEntity
    ''' directly.
    ''' </summary>
    Private _EntityList As List(Of EntityList)

    Public Property FileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal value As String)
            _FileName = value
        End Set
    End Property

    Public Property QTY() As String
        Get
            Return _QTY
        End Get
        Set(ByVal value As String)
            _QTY = value
        End Set
    End Property

    Public Property Material() As String
        Get
            Return _Material
        End Get
        Set(ByVal value As String)
            _Material = value
        End Set
    End Property

    Public Property EntityList() As List(Of EntityList)
        Get
            Return _EntityList
        End Get
        Set(ByVal value As List(Of EntityList))
            _EntityList = value
        End Set
    End Property

End Class

''' <summary>
''' Every member except nIndex is a String and starts as Nothing, so readers must handle Nothing as
''' well as empty text. No value is trimmed, parsed or checked here.
''' </summary>
Public Class LabelData
    Private _nIndex As Integer
    Private _NestID As String
    Private _Quantity As String
    Private _PartName As String
    Private _NA1 As String
    Private _Size As String
    Private _Material As String
    Private _Description As String
    Private _SheetNum As String
    Private _Label1 As String
    Private _Label2 As String
    Private _Label3 As String
    Private _Label4 As String
    Private _WMFFile As String
    Private _Field13 As String
    Private _Field14 As String
    Private _Label5 As String
    Private _Label6 As String
    Private _Label7 As String
    Private _Label8 As String
    Private _CodeFileName As String
    Private _Field20 As String
    Private _Field21 As String
    Private _Field22 As String
    Private _Field23 As String
    Private _Field24 As String

    Public Property nIndex() As Integer
        Get
            Return _nIndex
        End Get
        Set(ByVal value As Integer)
            _nIndex = value
        End Set
    End Property

    Public Property NestID() As String
        Get
            Return _NestID
        End Get
        Set(ByVal value As String)
            _NestID = value
        End Set
    End Property

    Public Property Quantity() As String
        Get
            Return _Quantity
        End Get
        Set(ByVal value As String)
            _Quantity = value
        End Set
    End Property

    Public Property PartName() As String
        Get
            Return _PartName
        End Get
        Set(ByVal value As String)
            _PartName = value
        End Set
    End Property

    Public Property NA1() As String
        Get
            Return _NA1
        End Get
        Set(ByVal value As String)
            _NA1 = value
        End Set
    End Property

    Public Property Size() As String
        Get
            Return _Size
        End Get
        Set(ByVal value As String)
            _Size = value
        End Set
    End Property

    Public Property Material() As String
        Get
            Return _Material
        End Get
        Set(ByVal value As String)
            _Material = value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return _Description
        End Get
        Set(ByVal value As String)
            _Description = value
        End Set
    End Property

    Public Property SheetNum() As String
        Get
            Return _SheetNum
        End Get
        Set(ByVal value As String)
            _SheetNum = value
        End Set
    End Property

    Public Property Label1() As String
        Get
            Return _Label1
        End Get
        Set(ByVal value As String)
            _Label1 = value
        End Set
    End Property

    Public Property Label2() As String
        Get
            Return _Label2
        End Get
        Set(ByVal value As String)
            _Label2 = value
        End Set
    End Property

    Public Property Label3() As String
        Get
            Return _Label3
        End Get
        Set(ByVal value As String)
            _Label3 = value
        End Set
    End Property

    Public Property Label4() As String
        Get
            Return _Label4
        End Get
        Set(ByVal value As String)
            _Label4 = value
        End Set
    End Property

    Public Property WMFFile() As String
        Get
            Return _WMFFile
        End Get
        Set(ByVal value As String)
            _WMFFile = value
        End Set
    End Property

    Public Property Field13() As String
        Get
            Return _Field13
        End Get
        Set(ByVal value As String)
            _Field13 = value
        End Set
    End Property

    Public Property Field14() As String
        Get
            Return _Field14
        End Get
        Set(ByVal value As String)
            _Field14 = value
        End Set
    End Property

    Public Property Label5() As String
        Get
            Return _Label5
        End Get
        Set(ByVal value As String)
            _Label5 = value
        End Set
    End Property

    Public Property Label6() As String
        Get
            Return _Label6
        End Get
        Set(ByVal value As String)
            _Label6 = value
        End Set
    End Property

    Public Property Label7() As String
        Get
            Return _Label7
        End Get
        Set(ByVal value As String)
            _Label7 = value
        End Set
    End Property

    Public Property Label8() As String
        Get
            Return _Label8
        End Get
        Set(ByVal value As String)
            _Label8 = value
        End Set
    End Property

    Public Property CodeFileName() As String
        Get
            Return _CodeFileName
        End Get
        Set(ByVal value As String)
            _CodeFileName = value
        End Set
    End Property

    Public Property Field20() As String
        Get
            Return _Field20
        End Get
        Set(ByVal value As String)
            _Field20 = value
        End Set
    End Property

    Public Property Field21() As String
        Get
            Return _Field21
        End Get
        Set(ByVal value As String)
            _Field21 = value
        End Set
    End Property

    Public Property Field22() As String
        Get
            Return _Field22
        End Get
        Set(ByVal value As String)
            _Field22 = value
        End Set
    End Property

    Public Property Field23() As String
        Get
            Return _Field23
        End Get
        Set(ByVal value As String)
            _Field23 = value
        End Set
    End Property

    Public Property Field24() As String
        Get
            Return _Field24
        End Get
        Set(ByVal value As String)
            _Field24 = value
        End Set
    End Property
End Class

Public Class PartNameSectionIdentifier

    ''' <summary>
    ''' The sections are stored as Integers but exposed as Strings, so VB converts on every access.
    ''' An unset section reads as "0", and setting "7" stores 7.
    ''' </summary>
    Private _Sect1 As Integer = 0
    Private _Sect2 As Integer = 0
    Private _Sect3 As Integer = 0
    Private _Sect4 As Integer = 0
    Private _Sect5 As Integer = 0

    Public Property Sect1() As String
        Get
            Return _Sect1
        End Get
        Set(ByVal value As String)
            ' Assigning text goes through String-to-Integer conversion: "2.5" becomes 2 and "3.5"
            ' becomes 4 under banker's rounding, and text that is not a number throws
            ' InvalidCastException. The same holds for Sect2 through Sect5.
            _Sect1 = value
        End Set
    End Property

    Public Property Sect2() As String
        Get
            Return _Sect2
        End Get
        Set(ByVal value As String)
            _Sect2 = value
        End Set
    End Property

    Public Property Sect3() As String
        Get
            Return _Sect3
        End Get
        Set(ByVal value As String)
            _Sect3 = value
        End Set
    End Property

    Public Property Sect4() As String
        Get
            Return _Sect4
        End Get
        Set(ByVal value As String)
            _Sect4 = value
        End Set
    End Property

    Public Property Sect5() As String
        Get
            Return _Sect5
        End Get
        Set(ByVal value As String)
            _Sect5 = value
        End Set
    End Property
End Class
End Namespace
