' Keeps the application's user settings as named values under one HKEY_CURRENT_USER registry key
' and its WCF-Channels and FileDiagLocations subkeys. Many properties read the registry on every
' get, copy the result into a backing field and write straight through on set, so a value changed
' by another process or instance is seen on the next read. Several numeric getters pass 9999 as
' the read default, treat it as missing, and write a fixed default back. The queue and root path
' properties instead compute once, cache in a field and normalise slashes, and ZALRELIOWork
' creates the queue folders that the sDefault paths point to.
Imports System.Xml.Serialization
Imports System.ComponentModel
Imports System.IO
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Reflection.MethodBase

Partial Public Class clsSettings
    Implements INotifyPropertyChanged




    ''' <summary>
    ''' The getter never reads the registry. It returns the field, and only when that field is empty
    ''' does it write the default pipe address to the WCF-Channels subkey and cache it. VB compares
    ''' Nothing as equal to "", so an unset field also takes this path.
    ''' </summary>
    Public Property wcf_ACADASSEM_Channel As String
        Get
            If _wcf_ACADASSEM_Channel = "" Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\WCF-Channels", "ACADASSEM", "net.pipe://localhost/ACADAssem/123456789")
                _wcf_ACADASSEM_Channel = "net.pipe://localhost/ACADAssem/123456789"
            End If
            Return _wcf_ACADASSEM_Channel
        End Get
        Set(value As String)
            ' The setter writes the registry before the field. Setting "" makes the next get
            ' replace it with the default address.
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\WCF-Channels", "ACADASSEM", value)
            _wcf_ACADASSEM_Channel = value
        End Set
    End Property

    Public Property DeveloperAccessCode() As String
        Get
            ' The stored code is read first and compared as text with the "-1" read default.
            _DeveloperAccessCode = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "DeveloperAccessCode", "-1"), String)
            ' Only a missing value name yields the "-1" default. When the whole key is absent,
            ' Registry.GetValue returns Nothing, which fails this test and is returned unchanged.
            ' A stored "-1" is also rewritten to "0".
            If _DeveloperAccessCode = "-1" Then  ' Code doesn't exist in registry
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "DeveloperAccessCode", "0")
                _DeveloperAccessCode = "0"
            End If
            Return _DeveloperAccessCode
        End Get

        Set(ByVal value As String)
            ' RegistryValueKind.String is forced, so even numeric-looking codes are stored as
            ' REG_SZ and compare as text in the getter.
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "DeveloperAccessCode", value, RegistryValueKind.String)
            _DeveloperAccessCode = value
        End Set
    End Property

    ''' <summary>
    ''' A missing value reads as "". The setter leaves the field alone, which does no harm because
    ''' the getter overwrites the field on every read.
    ''' </summary>
    Public Property SecondShift() As String
        Get
            _SecondShift = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SecondShift", ""), String)
            Return _SecondShift
        End Get

        Set(ByVal value As String)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SecondShift", value)
        End Set
    End Property

    Public Property JobFinishedDelay() As Integer
        Get
            Dim delayValue As Double
            ' The setter stores an Integer, which Registry.SetValue writes as a DWORD. It comes
            ' back boxed and widens to Double without loss.
            delayValue = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "JobFinishedDelay", 9999), Double)
            ' A stored 9999 cannot be told apart from a missing value and is overwritten with
            ' 3000. Example: with no JobFinishedDelay value, the first get writes 3000 and returns
            ' 3000, and later gets read 3000 directly.
            If delayValue = 9999 Then  ' Setting doesn't exist in registry
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "JobFinishedDelay", 3000)
                delayValue = 3000
            End If
            ' Conversion from Double to Integer rounds to nearest with ties to even, so a stored
            ' text value of 2500.5 returns 2500.
            Return CType(delayValue, Integer)
        End Get
        Set(ByVal value As Integer)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "JobFinishedDelay", value)
        End Set
    End Property


    ''' <summary>
    ''' Registry.SetValue stores Double and Decimal values as REG_SZ text through ToString, so the
    ''' getter's CType parses that text back into a Decimal. Both conversions follow the current
    ''' culture.
    ''' </summary>
    Public Property AdditionnalHeadCuttingUnitCost() As Decimal
        Get
            Dim pn_AdditionnalHeadCuttingUnitCost As Decimal
            pn_AdditionnalHeadCuttingUnitCost = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "pn_AdditionnalHeadCuttingUnitCost", 9999), Decimal)
            If pn_AdditionnalHeadCuttingUnitCost = 9999 Then  ' Setting doesn't exist in registry
                ' The value written here and the value returned are the same 0.000124.
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "pn_AdditionnalHeadCuttingUnitCost", 0.000124)
                pn_AdditionnalHeadCuttingUnitCost = 0.000124
            End If
            Return pn_AdditionnalHeadCuttingUnitCost
        End Get
        Set(ByVal value As Decimal)
            ' No range check is made. Writing exactly 9999 makes the next get replace the value
            ' with 0.000124.
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "pn_AdditionnalHeadCuttingUnitCost", value)
        End Set
    End Property

    Public Property MaterialUnitCost() As Decimal
        Get
            Dim pn_MaterialUnitCost As Decimal
            pn_MaterialUnitCost = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "pn_MaterialUnitCost", 9999), Decimal)
            ' Example: with pn_MaterialUnitCost absent, GetValue returns 9999, so the getter
            ' writes 0.00018 as text and returns 0.00018. A later get parses the stored text back
            ' to the same Decimal.
            If pn_MaterialUnitCost = 9999 Then  ' Setting doesn't exist in registry
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "pn_MaterialUnitCost", 0.00018)
                pn_MaterialUnitCost = 0.00018
            End If
            Return pn_MaterialUnitCost
        End Get
        Set(ByVal value As Decimal)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "pn_MaterialUnitCost", value)
        End Set
    End Property


    ''' <summary>
    ''' The registry value name is pn_CuttingUnitCost, not the property name. Use that name when
    ''' inspecting or seeding the registry by hand.
    ''' </summary>
    Public Property CuttingUnitCost() As Decimal
        Get
            Dim pn_CuttingUnitCost As Decimal
            pn_CuttingUnitCost = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "pn_CuttingUnitCost", 9999), Decimal)
            ' This uses the same missing-value handling as the other costs, with 0.0003 as the
            ' persisted default.
            If pn_CuttingUnitCost = 9999 Then  ' Setting doesn't exist in registry
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "pn_CuttingUnitCost", 0.0003)
                pn_CuttingUnitCost = 0.0003
            End If
            Return pn_CuttingUnitCost
        End Get
        Set(ByVal value As Decimal)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "pn_CuttingUnitCost", value)
        End Set
    End Property

    ''' <summary>
    ''' Here too the value name differs from the property name (pn_ProcessingTime). The default 30
    ''' is an Integer, so it is written as a DWORD and read back without loss.
    ''' </summary>
    Public Property PowernestProcessingTime() As Integer
        Get
            Dim pn_ProcessingTime As Integer
            pn_ProcessingTime = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "pn_ProcessingTime", 9999), Integer)
            ' A stored 9999 resets to 30, just like a missing value.
            If pn_ProcessingTime = 9999 Then  ' Setting doesn't exist in registry
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "pn_ProcessingTime", 30)
                pn_ProcessingTime = 30
            End If
            Return pn_ProcessingTime
        End Get
        Set(ByVal value As Integer)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "pn_ProcessingTime", value)
        End Set
    End Property

    ''' <summary>
    ''' XmlIgnore keeps this property out of XmlSerializer output, so it exists only in the
    ''' registry. It is stored as the text "1" or "0", not as a DWORD.
    ''' </summary>
    <XmlIgnore()> Public Property SpecifyRemoteLockHost As Boolean
        Get
            Dim rtn As Boolean
            rtn = False
            _SpecifyRemoteLockHost = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SpecifyRemoteLockHost", "0"), String)
            ' Only the exact text "1" means True. "0", a missing value (read default "0"), Nothing
            ' from an absent key and any other text all give False.
            If _SpecifyRemoteLockHost = "0" Then
                rtn = False
            ElseIf _SpecifyRemoteLockHost = "1" Then
                rtn = True
            Else
                rtn = False
            End If
            Return rtn
        End Get

        Set(value As Boolean)
            ' True maps to "1" and False to "0", the only two texts the getter tells apart.
            Dim rtn As String = "1"
            If value = False Then rtn = "0"
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SpecifyRemoteLockHost", rtn)
        End Set
    End Property

    ''' <summary>
    ''' A missing value reads as "". The setter skips the field because the getter re-reads it
    ''' anyway.
    ''' </summary>
    <XmlIgnore()> Public Property RemoteLockHost As String
        Get
            _RemoteLockHost = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "RemoteLockHost", ""), String)
            Return _RemoteLockHost
        End Get

        Set(value As String)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "RemoteLockHost", value)
        End Set
    End Property

    ''' <summary>
    ''' The enum is kept as its underlying Integer in a DWORD. A missing value reads as 0 and is
    ''' converted implicitly to the enum value 0.
    ''' </summary>
    Public Property PartCutOrder() As clsGlobalEnums.PartCutOrderEnum
        Get
            Return CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "PartCutOrder", 0), Integer)
        End Get

        Set(value As clsGlobalEnums.PartCutOrderEnum)
            ' Parsing the enum and converting it to Integer yields its numeric value. For a member
            ' with value 2, the registry receives the DWORD 2.
            Dim val As Integer = CType([Enum].Parse(GetType(clsGlobalEnums.PartCutOrderEnum), value), Integer)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "PartCutOrder", val)
        End Set
    End Property

    ''' <summary>
    ''' XmlIgnore keeps the serial out of serialized settings. Get and set go straight to the
    ''' registry and refresh the field.
    ''' </summary>
    <XmlIgnore()> Public Property ZALRELIOSerial As String
        Get
            _ZALRELIOSerial = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOSerial", ""), String)
            Return _ZALRELIOSerial
        End Get

        Set(value As String)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOSerial", value)
            _ZALRELIOSerial = value
        End Set
    End Property
    ''' <summary>
    ''' This follows the same registry-backed pattern as the serial. It is excluded from
    ''' XmlSerializer output and returns "" when the value is missing.
    ''' </summary>
    <XmlIgnore()> Public Property ApplicationGUID As String
        Get
            _ApplicationGUID = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ApplicationGUID", ""), String)
            Return _ApplicationGUID
        End Get

        Set(value As String)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ApplicationGUID", value)
            _ApplicationGUID = value
        End Set
    End Property


    ''' <summary>
    ''' A missing value reads as "", while an absent key gives Nothing. Callers have to handle both.
    ''' </summary>
    Public Property SQLServerInstance As String
        Get
            _SQLServerInstance = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SQLServerInstance", ""), String)
            Return _SQLServerInstance
        End Get

        Set(value As String)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SQLServerInstance", value)
            _SQLServerInstance = value
        End Set
    End Property

    ''' <summary>
    ''' This is a plain pass-through: every get re-reads, and every set writes and then caches. The
    ''' next several string settings follow the same shape, with "" as the missing-value default.
    ''' </summary>
    Public Property Os_Arc As String
        Get
            _Os_Arc = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "Os_Arc", ""), String)
            Return _Os_Arc
        End Get

        Set(value As String)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "Os_Arc", value)
            _Os_Arc = value
        End Set
    End Property

    Public Property ANESTLoc As String
        Get
            _ANESTLoc = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ANESTLoc", ""), String)
            Return _ANESTLoc
        End Get

        Set(value As String)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ANESTLoc", value)
            _ANESTLoc = value
        End Set
    End Property

    Public Property NCPSerial As String
        Get
            _NCPSerial = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "NCPSerial", ""), String)
            Return _NCPSerial
        End Get

        Set(value As String)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "NCPSerial", value)
            _NCPSerial = value
        End Set
    End Property

    Public Property ZALRELIOShellHandlerLocation As String
        Get
            _ZALRELIOShellHandlerLocation = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOShellHandlerLocation", ""), String)
            Return _ZALRELIOShellHandlerLocation
        End Get

        Set(value As String)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOShellHandlerLocation", value)
            _ZALRELIOShellHandlerLocation = value
        End Set
    End Property

    Public Property LoadStartupDWGbyLine As String
        Get
            _LoadStartupDWGbyLine = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LoadStartupDWGbyLine", ""), String)
            Return _LoadStartupDWGbyLine
        End Get

        Set(value As String)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LoadStartupDWGbyLine", value)
            _LoadStartupDWGbyLine = value
        End Set
    End Property
    Public Property NCVarLocation As String
        Get
            _NCVarLocation = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "NCVarLocation", ""), String)
            Return _NCVarLocation
        End Get

        Set(value As String)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "NCVarLocation", value)
            _NCVarLocation = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike its neighbours, a missing value yields a fixed folder default. That default is
    ''' returned but not written back to the registry.
    ''' </summary>
    Public Property AnestAcadLocation As String
        Get
            _AnestAcadLocation = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AnestAcadLocation", "C:\Router-CIM\Acad"), String)
            Return _AnestAcadLocation
        End Get

        Set(value As String)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AnestAcadLocation", value)
            _AnestAcadLocation = value
        End Set
    End Property
    Public Property NewWMF() As String
        Get
            _NewWMF = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "NewWMF", ""), String)
            Return _NewWMF
        End Get

        Set(ByVal value As String)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "NewWMF", value)
            _NewWMF = value
        End Set
    End Property

    Public Property CommandFormat() As String
        Get
            _CommandFormat = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CommandFormat", ""), String)
            Return _CommandFormat
        End Get

        Set(ByVal value As String)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CommandFormat", value)
            _CommandFormat = value
        End Set
    End Property

    ''' <summary>
    ''' This also has a fixed folder default that is returned without being persisted.
    ''' </summary>
    Public Property LettereaseLocation As String
        Get
            _LettereaseLocation = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LettereaseLocation", "C:\LE16"), String)
            Return _LettereaseLocation
        End Get

        Set(ByVal value As String)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LettereaseLocation", value)
            _LettereaseLocation = value
        End Set
    End Property

    ''' <summary>
    ''' The default "1,2" is returned as raw text. No splitting or validation happens here.
    ''' </summary>
    Public Property EchoLevel() As String
        Get
            _EchoLevel = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "EchoLevel", "1,2"), String)
            Return _EchoLevel
        End Get

        Set(ByVal value As String)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "EchoLevel", value)
            _EchoLevel = value
        End Set
    End Property

    ''' <summary>
    ''' The value is returned as text with default "1". Any numeric conversion is left to the
    ''' caller.
    ''' </summary>
    Public Property GarbageCleanupLevel() As String
        Get
            _GarbageCleanupLevel = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "GarbageCleanupLevel", "1"), String)
            Return _GarbageCleanupLevel
        End Get

        Set(ByVal value As String)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "GarbageCleanupLevel", value)
            _GarbageCleanupLevel = value
        End Set
    End Property

    ''' <summary>
    ''' The default "off" is text, not a Boolean. The setter stores whatever string it is given.
    ''' </summary>
    Public Property SilentRunning() As String
        Get
            _SilentRunning = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SilentRunning", "off"), String)
            Return _SilentRunning
        End Get

        Set(ByVal value As String)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SilentRunning", value)
            _SilentRunning = value
        End Set
    End Property

    Public Property zalrelio_work_root() As String
        Get
            ' zalrelio_work_root reads and writes ZALRELIOWorkLoc, the same value that the cached queue
            ' and work paths read.
            _zalrelio_work_root = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOWorkLoc", "C:\zalrelio_work"), String)
            Return _zalrelio_work_root
        End Get

        Set(ByVal value As String)
            ' The assignment also fills _zalrelio_work_root, which RCIMPAGImportFolder uses as its
            ' default prefix. The cached queue paths and _ZALRELIOWork are not cleared, so they
            ' keep the location read when they were first filled.
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOWorkLoc", value)
            _zalrelio_work_root = value
        End Set
    End Property

    ''' <summary>
    ''' AppRoot reads the same AppFolder value as RCIMROOT but re-reads it every time. RCIMROOT
    ''' caches its first result, so once RCIMROOT, RCIMROOT_Slash or AUTOROOT are filled they do not
    ''' see a set made here.
    ''' </summary>
    Public Property AppRoot() As String
        Get
            _AppRoot = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AppFolder", "C:\Router-CIM"), String)
            Return _AppRoot
        End Get

        Set(ByVal value As String)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AppFolder", value)
            _AppRoot = value
        End Set
    End Property

#Region " ZALRELIO Archive "

    Public Property RCIMPAGImportFolder As String
        Get
            ' The default is built from the _zalrelio_work_root field, which is filled only after
            ' zalrelio_work_root has been read or set on this instance. Example: after zalrelio_work_root
            ' returns "C:\zalrelio_work", a missing PAGImport value yields "C:\zalrelio_work\PAGImport";
            ' before that it yields "\PAGImport".
            _RCIMPAGImportFolder = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "PAGImport", _zalrelio_work_root & "\PAGImport"), String)
            Return _RCIMPAGImportFolder
        End Get

        Set(value As String)
            ' Once a PAGImport value exists in the registry, the work-root default in the getter
            ' is never consulted again.
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "PAGImport", value)
            _RCIMPAGImportFolder = value
        End Set
    End Property

    ''' <summary>
    ''' There is no default folder, so a missing value reads as "".
    ''' </summary>
    Public Property CSVImportFolder As String
        Get
            _CSVImportFolder = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CSVImportFolder", ""), String)
            Return _CSVImportFolder
        End Get

        Set(value As String)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CSVImportFolder", value)
            _CSVImportFolder = value
        End Set
    End Property
#End Region
    ''' <summary>
    ''' The getter returns only the in-memory field and never reads the registry. The setter stores
    ''' the value under the differently named CurrentAppVersion.
    ''' </summary>
    <XmlIgnore()> Public Property CurrentVersionYear() As String
        Get
            Return _CurrentVersionYear
        End Get

        Set(ByVal Value As String)
            _CurrentVersionYear = Value
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CurrentAppVersion", Value)
        End Set
    End Property

    ''' <summary>
    ''' This is stored in the FileDiagLocations subkey, not the main key. As with
    ''' CurrentVersionYear, reads come only from the field.
    ''' </summary>
    <XmlIgnore()> Public Property LastPAGImportLocation() As String
        Get
            Return _LastPAGImportLocation
        End Get

        Set(ByVal Value As String)
            _LastPAGImportLocation = Value
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\FileDiagLocations", "LastPAGImportLocation", _LastPAGImportLocation)
        End Set
    End Property

    ''' <summary>
    ''' Reads use the field alone, so until this is set the getter returns whatever the field was
    ''' initialised to. The setter writes to the registry and the field.
    ''' </summary>
    <XmlIgnore()> Public Property ApplicationFullPath() As String
        Get
            Return _ApplicationFullPath
        End Get

        Set(ByVal Value As String)
            _ApplicationFullPath = Value
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ApplicationFullPath", Value)

        End Set
    End Property

#Region " Queues "

    ''' <summary>
    ''' The path is computed once from ZALRELIOWorkLoc and cached. Because the test reads Length,
    ''' the field has to start as an empty string rather than Nothing, and the path is never
    ''' recomputed after the root changes.
    ''' </summary>
    Public ReadOnly Property sDefaultInQueue As String
        Get
            ' The suffix is always appended, so the cached value is never empty after the first
            ' read. Even the "\queues\in" result from a missing root stays cached for the life of
            ' the instance.
            If _sDefaultInQueue.Length = 0 Then
                ' Concatenation turns a Nothing result into "". With ZALRELIOWorkLoc "C:/zalrelio_work"
                ' this gives "C:\zalrelio_work\queues\in"; with no value at all it gives "\queues\in".
                _sDefaultInQueue = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOWorkLoc", "") & "\queues\in"
                _sDefaultInQueue = _sDefaultInQueue.Replace("/", "\")
            End If
            Return _sDefaultInQueue
        End Get
    End Property

    Public ReadOnly Property sDefaultAsyncQueue As String
        Get
            If _sDefaultAsyncQueue.Length = 0 Then
                ' The Async folder is not among the folders ZALRELIOWork creates.
                _sDefaultAsyncQueue = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOWorkLoc", "") & "\queues\Async"
                _sDefaultAsyncQueue = _sDefaultAsyncQueue.Replace("/", "\")
            End If
            Return _sDefaultAsyncQueue
        End Get
    End Property

    ''' <summary>
    ''' Windows paths ignore case, so queues\out names the same folder that ZALRELIOWork creates as
    ''' Queues\Out.
    ''' </summary>
    Public ReadOnly Property sDefaultOutQueue As String
        Get
            If _sDefaultOutQueue.Length = 0 Then
                _sDefaultOutQueue = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOWorkLoc", "") & "\queues\out"
                _sDefaultOutQueue = _sDefaultOutQueue.Replace("/", "\")
            End If
            Return _sDefaultOutQueue
        End Get
    End Property

    ''' <summary>
    ''' The derivation is the same. With ZALRELIOWorkLoc set to "D:\work", this caches
    ''' "D:\work\queues\static".
    ''' </summary>
    Public ReadOnly Property sDefaultStaticQueue As String
        Get
            If _sDefaultStaticQueue.Length = 0 Then
                _sDefaultStaticQueue = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOWorkLoc", "") & "\queues\static"
                _sDefaultStaticQueue = _sDefaultStaticQueue.Replace("/", "\")
            End If
            Return _sDefaultStaticQueue
        End Get
    End Property

#End Region

#Region " ZALRELIO Work "


    ''' <summary>
    ''' Every read checks for the folder and creates it when absent, so the returned path exists
    ''' when the getter returns. My.Computer.FileSystem.CreateDirectory also creates any missing
    ''' parent folders.
    ''' </summary>
    Public ReadOnly Property ZALRELIOWorkFolder() As String
        Get
            If Not My.Computer.FileSystem.DirectoryExists(_sZALRELIOWorkFolder) Then
                My.Computer.FileSystem.CreateDirectory(_sZALRELIOWorkFolder)
            End If
            Return _sZALRELIOWorkFolder
        End Get
    End Property
    ''' <summary>
    ''' The path is built on first read from RCIMROOT, which is itself cached. With RCIMROOT
    ''' "C:\App", the result is "C:\App/Automation", mixing separators that Windows file APIs
    ''' accept.
    ''' </summary>
    Public ReadOnly Property AUTOROOT() As String
        Get
            If _AUTOROOT.Length = 0 Then
                _AUTOROOT = Me.RCIMROOT & "/Automation"
            End If
            Return _AUTOROOT
        End Get


    End Property

    ' registry setting to support locating different versioned servers.
    Public ReadOnly Property MTNESTROOT() As String
        Get
            ' The value is cached after the first read. A missing value gives the fixed engine
            ' folder default, and any forward slashes become backslashes.
            If _MTNESTROOT.Length = 0 Then
                _MTNESTROOT = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "MultiThreadNestRoot", "C:\Router-CIM\JITNestEngine"), String)
                _MTNESTROOT = _MTNESTROOT.Replace("/", "\")
            End If
            Return _MTNESTROOT
        End Get
    End Property
    Public ReadOnly Property RCIMROOT() As String
        Get
            ' This reads the same AppFolder value as AppRoot but caches it. The fixed default
            ' applies when the value is missing.
            If _RCIMROOT.Length = 0 Then
                _RCIMROOT = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AppFolder", "C:\Router-CIM"), String)
                _RCIMROOT = _RCIMROOT.Replace("/", "\")
            End If
            Return _RCIMROOT
        End Get
    End Property

    Public ReadOnly Property RCIMROOT_Slash() As String
        Get
            ' Unlike RCIMROOT, the read default is "". With no AppFolder value the cache stays
            ' empty and the registry is read again on each call. Example: "C:\App\Data" becomes
            ' "C:/App/Data".
            If _RCIMROOT_Slash.Length = 0 Then
                _RCIMROOT_Slash = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AppFolder", ""), String)
                _RCIMROOT_Slash = _RCIMROOT_Slash.Replace("\", "/")
            End If
            Return _RCIMROOT_Slash
        End Get
    End Property
    Public ReadOnly Property ZALRELIOWorkDerived() As String
        Get
            ' This reads the ZALRELIOWork cache without filling it and without creating any folders.
            If _ZALRELIOWork.Length = 0 Then
                ' Until ZALRELIOWork has filled the cache, each call re-reads and normalises the
                ' registry value, so it tracks changes up to that point.
                Return CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOWorkLoc", ""), String).Replace("/", "\")
            End If
            Return _ZALRELIOWork
        End Get
    End Property
    ''' <summary>
    ''' Fills the _ZALRELIOWork cache that ZALRELIOWorkDerived reads; ZALRELIOWorkDerived does not fill it, so
    ''' the folder creation below runs on the first read of this getter.
    ''' </summary>
    Public ReadOnly Property ZALRELIOWork() As String
        Get
            ' An empty or missing ZALRELIOWorkLoc value leaves the cache empty. This block then
            ' runs again on every read, and the folders are created as \Queues under the current
            ' drive's root.
            If _ZALRELIOWork.Length = 0 Then
                _ZALRELIOWork = CType(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOWorkLoc", ""), String)
                _ZALRELIOWork = _ZALRELIOWork.Replace("/", "\")
                ' Only the Queues folder is tested. When it already exists, the In, Out and Static
                ' folders are not checked.
                If Not My.Computer.FileSystem.DirectoryExists(_ZALRELIOWork & "\Queues") Then
                    My.Computer.FileSystem.CreateDirectory(_ZALRELIOWork & "\Queues")
                    My.Computer.FileSystem.CreateDirectory(_ZALRELIOWork & "\Queues\In")
                    My.Computer.FileSystem.CreateDirectory(_ZALRELIOWork & "\Queues\Out")
                    My.Computer.FileSystem.CreateDirectory(_ZALRELIOWork & "\Queues\Static")
                End If
            End If
            Return _ZALRELIOWork
        End Get
    End Property
#End Region

#Region " Nesting "

    Public Property DeletePRN() As Boolean
        Get
            ' The getter reads only the in-memory field, which a new instance loads from the
            ' registry. "99", "1" and "True" (as the setter stores it) count as True.
            Dim rtn As Boolean = True

            If _deletePRN = "99" Then
                rtn = True
            ElseIf _deletePRN = "1" OrElse _deletePRN = "True" Then
                rtn = True
            Else
                rtn = False
            End If
            Return rtn

        End Get
        Set(ByVal Value As Boolean)
            ' My.Computer.Registry.SetValue receives a Boolean, which is neither an Int32 nor a
            ' string type, so it is stored as its ToString text.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "DeletePRN", Value)
            ' The field holds "1" or "0" instead, and within one instance the getter answers from
            ' these. "0", or any text other than "99", "1" or "True", gives False.
            _deletePRN = If(Value, "1", "0")
        End Set
    End Property
#End Region

End Class
