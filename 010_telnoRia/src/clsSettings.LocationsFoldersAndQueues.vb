' Exposes the application's settings as properties backed by values under the current user's
' registry key, with a few cached read-only paths built from those values. Most read-write
' properties read the registry on every get and refresh a backing field, so the registry, not the
' field, holds the current value. Several getters also write a default back to the registry the
' first time they find no stored value. The cached read-only paths are built once and then keep
' that value, so a later registry write is not seen through them. Option Compare Text makes the
' string "=" tests here case-insensitive, so "TRUE" and "True" compare equal.
Option Compare Text

Imports System.ComponentModel
Imports System.Xml.Serialization
Imports Microsoft.Win32
Imports telnoRia.bsGlobals

Partial Public Class clsSettings
    Implements INotifyPropertyChanged

#Region "zalrelio Work and Folders"

    ''' <summary>
    ''' Channel address for the named pipe. The getter never reads the registry; it only checks the
    ''' backing field. If the field is empty (or Nothing, which VB treats as equal to ""), it writes
    ''' the default pipe address to the registry and caches it, so later gets return that address
    ''' without touching the registry again.
    ''' </summary>
    Public Property wcf_ACADASSEM_Channel As String
        Get
            If _wcf_ACADASSEM_Channel = "" Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\WCF-Channels", "ACADASSEM", "net.pipe://localhost/ACADAssem/123456789")
                _wcf_ACADASSEM_Channel = "net.pipe://localhost/ACADAssem/123456789"
            End If
            Return _wcf_ACADASSEM_Channel
        End Get
        Set(value As String)
            ' The setter writes the registry first and then the field, so the getter returns the
            ' new value at once and does not overwrite it with the default.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\WCF-Channels", "ACADASSEM", value)
            _wcf_ACADASSEM_Channel = value
        End Set
    End Property

#End Region

#Region "Developer Settings"

    Public Property DeveloperAccessCode As String
        Get
            ' "-1" is a sentinel returned when the value is absent from the key. A stored "-1" is
            ' treated the same way.
            _DeveloperAccessCode = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "DeveloperAccessCode", "-1")
            If _DeveloperAccessCode = "-1" Then
                ' On first read, "0" is written back, so the value exists in the registry from
                ' then on. For example, with no stored value this returns "0"; with "1234" stored
                ' it returns "1234".
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "DeveloperAccessCode", "0")
                _DeveloperAccessCode = "0"
            End If
            Return _DeveloperAccessCode
        End Get
        Set(value As String)
            ' The kind is given explicitly here, so the value is always stored as REG_SZ text,
            ' even if it looks numeric.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "DeveloperAccessCode", value, RegistryValueKind.String)
            _DeveloperAccessCode = value
        End Set
    End Property
#End Region

#Region "Obsolete"
    ''' <summary>
    ''' Declares the Second shift subfolder
    ''' </summary>
    ''' <returns>String</returns>
    Public Property SecondShift As String
        Get
            ' Read fresh on each get with "" as the default. The setter below updates only the
            ' registry, so the field changes only when the getter runs.
            _SecondShift = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SecondShift", "")
            Return _SecondShift
        End Get
        Set(value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SecondShift", value)
        End Set
    End Property
#End Region

    Public Property JobFinishedDelay As Integer
        Get
            Dim returnValue As Double
            ' The registry value is read into a Double with 9999 as the "missing" sentinel. A
            ' value that is actually stored as 9999 is treated as missing too and is replaced by
            ' 3000.
            returnValue = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "JobFinishedDelay", 9999)
            If returnValue = 9999 Then
                ' Writes the default as an Integer, so the registry stores it as a DWORD. For
                ' example, on first use this writes 3000 and returns 3000.
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "JobFinishedDelay", 3000)
                returnValue = 3000
            End If
            ' The Double is narrowed to the Integer return type implicitly, which works because
            ' this code relies on implicit conversions.
            Return returnValue
        End Get
        Set(value As Integer)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "JobFinishedDelay", value)
        End Set
    End Property

#Region "PN Cost Settings"
    Public Property AdditionnalHeadCuttingUnitCost As Decimal
        Get
            Dim returnValue As Decimal
            ' Same sentinel pattern as JobFinishedDelay, with 9999 meaning "not stored".
            ' Registry.SetValue stores non-integer numbers such as Decimal and Double as their
            ' text form, so this getter converts that text back to Decimal on each read.
            returnValue = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "pn_AdditionnalHeadCuttingUnitCost", 9999)
            If returnValue = 9999 Then
                ' The default is passed as a Double literal and therefore lands in the registry as
                ' text. The next line converts the same literal to Decimal for the first return.
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "pn_AdditionnalHeadCuttingUnitCost", 0.000124)
                returnValue = 0.000124
            End If
            Return returnValue
        End Get
        Set(value As Decimal)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "pn_AdditionnalHeadCuttingUnitCost", value)
        End Set
    End Property

    Public Property MaterialUnitCost As Decimal
        Get
            Dim returnValue As Decimal
            ' Same pattern as the other cost settings: read with sentinel 9999, and on first read
            ' write the default and return it as a Decimal.
            returnValue = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "pn_MaterialUnitCost", 9999)
            If returnValue = 9999 Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "pn_MaterialUnitCost", 0.00018)
                returnValue = 0.00018D
            End If
            Return returnValue
        End Get
        Set(value As Decimal)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "pn_MaterialUnitCost", value)
        End Set
    End Property

    Public Property CuttingUnitCost As Decimal
        Get
            Dim returnValue As Decimal
            ' Read with sentinel 9999. A missing value becomes 0.0003, which is written to the
            ' registry and returned as a Decimal.
            returnValue = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "pn_CuttingUnitCost", 9999)
            If returnValue = 9999 Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "pn_CuttingUnitCost", 0.0003)
                returnValue = 0.0003D
            End If
            Return returnValue
        End Get
        Set(value As Decimal)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "pn_CuttingUnitCost", value)
        End Set
    End Property

    Public Property PowernestProcessingTime As Integer
        Get
            Dim returnValue As Integer
            ' Integer setting using the 9999 sentinel. On first read 30 is written as a DWORD and
            ' returned, and later reads return whatever is stored.
            returnValue = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "pn_ProcessingTime", 9999)
            If returnValue = 9999 Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "pn_ProcessingTime", 30)
                returnValue = 30
            End If
            Return returnValue
        End Get
        Set(value As Integer)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "pn_ProcessingTime", value)
        End Set
    End Property
#End Region

    ''' <summary>
    ''' XmlIgnore keeps XmlSerializer from writing this property, so the registry is its only store.
    ''' </summary>
    <XmlIgnore()>
    Public Property SpecifyRemoteLockHost As Boolean
        Get
            Dim retVal As Boolean = False
            ' The flag is stored as the text "0" or "1". Only "1" gives True; "0", any other text,
            ' or an absent value (default "0") gives False.
            _SpecifyRemoteLockHost = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SpecifyRemoteLockHost", "0")
            If _SpecifyRemoteLockHost = "0" Then
                retVal = False
            ElseIf _SpecifyRemoteLockHost = "1" Then
                retVal = True
            Else
                retVal = False
            End If
            Return retVal
        End Get
        Set(value As Boolean)
            ' The setter stores "1" or "0" as text rather than a Boolean, so the getter's "1" test
            ' matches what is written here. The backing field is not updated by the setter.
            If value = True Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SpecifyRemoteLockHost", "1")
            Else
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SpecifyRemoteLockHost", "0")
            End If
        End Set
    End Property

    <XmlIgnore()>
    Public Property RemoteLockHost As String
        Get
            _RemoteLockHost = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "RemoteLockHost", "")
            Return _RemoteLockHost
        End Get
        Set(value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "RemoteLockHost", value)
        End Set
    End Property

    Public Property PartCutOrder As PartCutOrderEnum
        Get
            ' The getter assigns to the property's own name, which sets its return value. The
            ' stored integer (default 0 when absent) is converted implicitly to the enum.
            PartCutOrder = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "PartCutOrder", 0)
        End Get
        Set(value As PartCutOrderEnum)
            ' The enum's numeric value is passed to Enum.Parse as a numeric string and the result
            ' is converted back to Integer. The setting is therefore stored as a DWORD number; for
            ' example, a member with value 2 is written as 2.
            Dim intvalue As Integer = [Enum].Parse(GetType(PartCutOrderEnum), CInt(value))
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "PartCutOrder", intvalue)
        End Set
    End Property

    <XmlIgnore()>
    Public Property ZALRELIOSerial As String
        Get
            ' Read fresh each time with "" as the default. The setter writes both the registry and
            ' the field. XmlIgnore keeps the serial out of XML serialization.
            _ZALRELIOSerial = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOSerial", "")
            Return _ZALRELIOSerial
        End Get
        Set(value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOSerial", value)
            _ZALRELIOSerial = value
        End Set
    End Property

    <XmlIgnore()>
    Public Property ApplicationGUID As String
        Get
            ' Same read-through pattern as the serial: each get reloads from the registry, and an
            ' absent value gives "".
            _ApplicationGUID = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ApplicationGUID", "")
            Return _ApplicationGUID
        End Get
        Set(value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ApplicationGUID", value)
            _ApplicationGUID = value
        End Set
    End Property

    Public Property SQLServerInstance As String
        Get
            ' Read-through setting with "" as the default. This and the following string settings
            ' all follow the same pattern: get reloads the field from the registry, and set writes
            ' the registry and then the field.
            _SQLServerInstance = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SQLServerInstance", "")
            Return _SQLServerInstance
        End Get
        Set(value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SQLServerInstance", value)
            _SQLServerInstance = value
        End Set
    End Property

    Public Property Os_Arc As String
        Get
            _Os_Arc = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "Os_Arc", "")
            Return _Os_Arc
        End Get
        Set(value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "Os_Arc", value)
            _Os_Arc = value
        End Set
    End Property

    Public Property ANESTLoc As String
        Get
            _ANESTLoc = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ANESTLoc", "")
            Return _ANESTLoc
        End Get
        Set(value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ANESTLoc", value)
            _ANESTLoc = value
        End Set
    End Property

    Public Property NCPSerial As String
        Get
            _NCPSerial = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "NCPSerial", "")
            Return _NCPSerial
        End Get
        Set(value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "NCPSerial", value)
            _NCPSerial = value
        End Set
    End Property

    Public Property ZALRELIOShellHandlerLocation As String
        Get
            _ZALRELIOShellHandlerLocation = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOShellHandlerLocation", "")
            Return _ZALRELIOShellHandlerLocation
        End Get
        Set(value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOShellHandlerLocation", value)
            _ZALRELIOShellHandlerLocation = value
        End Set
    End Property

    Public Property LoadStartupDWGbyLine As String
        Get
            _LoadStartupDWGbyLine = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LoadStartupDWGbyLine", "")
            Return _LoadStartupDWGbyLine
        End Get
        Set(value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LoadStartupDWGbyLine", value)
            _LoadStartupDWGbyLine = value
        End Set
    End Property

    Public Property NCVarLocation As String
        Get
            _NCVarLocation = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "NCVarLocation", "")
            Return _NCVarLocation
        End Get
        Set(value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "NCVarLocation", value)
            _NCVarLocation = value
        End Set
    End Property

    Public Property AnestAcadLocation As String
        Get
            ' Unlike most paths here, this one has a non-empty default folder when the value is
            ' absent. That default is only returned; it is not written back to the registry.
            _AnestAcadLocation = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AnestAcadLocation", "C:\Router-CIM\Acad")
            Return _AnestAcadLocation
        End Get
        Set(value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AnestAcadLocation", value)
            _AnestAcadLocation = value
        End Set
    End Property

    Public Property NewWMF As String
        Get
            _NewWMF = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "NewWMF", "")
            Return _NewWMF
        End Get
        Set(value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "NewWMF", value)
            _NewWMF = value
        End Set
    End Property

    Public Property CommandFormat As String
        Get
            _CommandFormat = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CommandFormat", "")
            Return _CommandFormat
        End Get
        Set(value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CommandFormat", value)
            _CommandFormat = value
        End Set
    End Property

    Public Property LettereaseLocation As String
        Get
            ' The default folder is returned when the value is absent but is not stored.
            _LettereaseLocation = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LettereaseLocation", "C:\LE16")
            Return _LettereaseLocation
        End Get
        Set(value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LettereaseLocation", value)
            _LettereaseLocation = value
        End Set
    End Property

    Public Property EchoLevel As String
        Get
            ' Stored as free text with default "1,2". No parsing happens here, so callers
            ' interpret the comma-separated form.
            _EchoLevel = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "EchoLevel", "1,2")
            Return _EchoLevel
        End Get
        Set(value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "EchoLevel", value)
            _EchoLevel = value
        End Set
    End Property

    Public Property GarbageCleanupLevel As String
        Get
            ' Text setting with default "1". It is returned as a string, not converted to a
            ' number.
            _GarbageCleanupLevel = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "GarbageCleanupLevel", "1")
            Return _GarbageCleanupLevel
        End Get
        Set(value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "GarbageCleanupLevel", value)
            _GarbageCleanupLevel = value
        End Set
    End Property

    Public Property SilentRunning As String
        Get
            ' Default "off". Because of Option Compare Text, callers comparing with "=" in this
            ' class treat "OFF" and "off" the same.
            _SilentRunning = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SilentRunning", "off")
            Return _SilentRunning
        End Get
        Set(value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SilentRunning", value)
            _SilentRunning = value
        End Set
    End Property

    Public Property zalrelio_work_root As String

        Get
            ' Besides returning the work root, this refreshes _zalrelio_work_root, which the PAGImport
            ' default depends on.
            _zalrelio_work_root = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOWorkLoc", "C:\zalrelio_work")
            Return _zalrelio_work_root
        End Get
        Set(value As String)
            ' Also sets the field, so RCIMPAGImportFolder's default reflects the new root
            ' immediately after a set.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOWorkLoc", value)
            _zalrelio_work_root = value
        End Set
    End Property

#Region "Folders and Locations"

    Public Property AppRoot As String

        Get
            ' Reads the "AppFolder" value, which RCIMROOT and RCIMROOT_Slash also read. Because
            ' those two cache on first use, a value set here is not seen through them once they
            ' have been read.
            _AppRoot = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AppFolder", "C:\Router-CIM")
            Return _AppRoot
        End Get
        Set(value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AppFolder", value)
            _AppRoot = value
        End Set
    End Property

    Public Property RCIMPAGImportFolder As String
        Get
            ' The default is built from _zalrelio_work_root, which is filled only by the
            ' zalrelio_work_root getter or setter. Read or set zalrelio_work_root first, or the default
            ' becomes just "\PAGImport".
            _RCIMPAGImportFolder = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "PAGImport", _zalrelio_work_root + "\PAGImport")
            Return _RCIMPAGImportFolder
        End Get
        Set(value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "PAGImport", value)
            _RCIMPAGImportFolder = value
        End Set
    End Property

    Public Property CSVImportFolder As String
        Get
            _CSVImportFolder = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CSVImportFolder", "")
            Return _CSVImportFolder
        End Get
        Set(value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CSVImportFolder", value)
            _CSVImportFolder = value
        End Set
    End Property

    <XmlIgnore()>
    Public Property CurrentVersionYear As String
        Get
            ' Returns only the backing field. The setter writes the registry under the name
            ' "CurrentAppVersion", but nothing here reads that value back.
            Return _CurrentVersionYear
        End Get
        Set(value As String)
            _CurrentVersionYear = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CurrentAppVersion", value)
        End Set
    End Property

    <XmlIgnore()>
    Public Property LastPAGImportLocation As String
        Get
            Return _LastPAGImportLocation
        End Get
        Set(value As String)
            ' The field is set first and then written to the FileDiagLocations subkey. The getter
            ' returns the field only, so a new instance starts without a value until this setter
            ' runs.
            _LastPAGImportLocation = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\FileDiagLocations", "LastPAGImportLocation", _LastPAGImportLocation)
        End Set
    End Property

    <XmlIgnore()>
    Public Property ApplicationFullPath As String
        Get
            Return _ApplicationFullPath
        End Get
        Set(value As String)
            ' Same write-only pattern: the registry receives the path, while the getter serves
            ' just the field.
            _ApplicationFullPath = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ApplicationFullPath", value)
        End Set
    End Property
#Region "Queues"

    ''' <summary>
    ''' The four queue paths are built once from ZALRELIOWorkLoc and cached. A later change to
    ''' ZALRELIOWorkLoc is not seen until the field is emptied. Forward slashes are normalised, e.g.
    ''' "C:/zalrelio_work" becomes "C:\zalrelio_work\queues\in". An empty ZALRELIOWorkLoc gives "\queues\in" at
    ''' the drive root.
    ''' </summary>
    Public ReadOnly Property sDefaultInQueue() As String
        Get
            If _sDefaultInQueue.Length = 0 Then
                _sDefaultInQueue = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOWorkLoc", "") & "\queues\in"
                _sDefaultInQueue = _sDefaultInQueue.Replace("/", "\")
            End If
            Return _sDefaultInQueue
        End Get
    End Property

    ''' <summary>
    ''' Gets the path th the Async Queue
    ''' </summary>
    Public ReadOnly Property sDefaultAsyncQueue As String
        Get
            If _sDefaultAsyncQueue.Length = 0 Then
                ' Built once from ZALRELIOWorkLoc in the same way as sDefaultInQueue. ZALRELIOWork
                ' creates the In, Out and Static folders but not this Async folder.
                _sDefaultAsyncQueue = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOWorkLoc", "") & "\queues\Async"
                _sDefaultAsyncQueue = _sDefaultAsyncQueue.Replace("/", "\")
            End If
            Return _sDefaultAsyncQueue


        End Get
    End Property

    Public ReadOnly Property sDefaultOutQueue As String
        Get
            If _sDefaultOutQueue.Length = 0 Then
                ' Cached like the in-queue path. The lowercase "queues\out" names the same folder
                ' as ZALRELIOWork's "Queues\Out" because Windows paths are case-insensitive.
                _sDefaultOutQueue = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOWorkLoc", "") & "\queues\out"
                _sDefaultOutQueue = _sDefaultOutQueue.Replace("/", "\")
            End If
            Return _sDefaultOutQueue
        End Get
    End Property

    Public ReadOnly Property sDefaultStaticQueue As String
        Get
            If _sDefaultStaticQueue.Length = 0 Then
                ' Built and cached the same way. For example, a stored value of "D:/work" gives
                ' "D:\work\queues\static".
                _sDefaultStaticQueue = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOWorkLoc", "") & "\queues\static"
                _sDefaultStaticQueue = _sDefaultStaticQueue.Replace("/", "\")
            End If
            Return _sDefaultStaticQueue
        End Get
    End Property

#End Region

    Public ReadOnly Property ZALRELIOWorkFolder As String
        Get
            ' Checks for the folder and creates it on every read, not only on the first one. This
            ' property never reads the registry and returns only the backing field.
            If My.Computer.FileSystem.DirectoryExists(_sZALRELIOWorkFolder) = False Then
                My.Computer.FileSystem.CreateDirectory(_sZALRELIOWorkFolder)
            End If
            Return _sZALRELIOWorkFolder
        End Get
    End Property

    Public ReadOnly Property AUTOROOT As String
        Get
            If _AUTOROOT.Length = 0 Then
                ' Built from RCIMROOT, which is already normalised to backslashes, and then joined
                ' with a forward slash. The result mixes separators, e.g. "D:\App" becomes
                ' "D:\App/Automation", which Windows accepts.
                _AUTOROOT = RCIMROOT & "/Automation"
            End If
            Return _AUTOROOT
        End Get
    End Property

    Public ReadOnly Property MTNESTROOT As String
        Get
            If _MTNESTROOT.Length = 0 Then
                ' Cached on first read with backslashes normalised. If the value is absent, the
                ' default folder is used.
                _MTNESTROOT = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "MultiThreadNestRoot", "C:\Router-CIM\JITNestEngine")
                _MTNESTROOT = _MTNESTROOT.Replace("/", "\")
            End If
            Return _MTNESTROOT
        End Get
    End Property

    Public ReadOnly Property RCIMROOT As String
        Get
            If _RCIMROOT.Length = 0 Then
                ' Cached copy of the "AppFolder" value using backslashes. If the value is absent,
                ' the default folder is used, so this is non-empty even on a fresh profile.
                _RCIMROOT = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AppFolder", "C:\Router-CIM")
                _RCIMROOT = _RCIMROOT.Replace("/", "\")
            End If
            Return _RCIMROOT
        End Get
    End Property

    Public ReadOnly Property RCIMROOT_Slash As String
        Get
            If _RCIMROOT_Slash.Length = 0 Then
                ' The same "AppFolder" value converted to forward slashes, e.g. "C:\X\Y" becomes
                ' "C:/X/Y". Its default is "", so with no stored value this returns "" while
                ' RCIMROOT returns its default folder.
                _RCIMROOT_Slash = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AppFolder", "")
                _RCIMROOT_Slash = _RCIMROOT_Slash.Replace("\", "/")
            End If
            Return _RCIMROOT_Slash
        End Get
    End Property

    Public ReadOnly Property ZALRELIOWorkDerived As String
        Get
            ' Reads ZALRELIOWorkLoc without filling the ZALRELIOWork cache and without creating any folders.
            If _ZALRELIOWork.Length = 0 Then
                Return CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOWorkLoc", "")).Replace("/", "\")
            End If
            ' Once ZALRELIOWork has filled its cache, this returns that cached value, so both
            ' properties agree from then on.
            Return _ZALRELIOWork
        End Get
    End Property

    Public ReadOnly Property ZALRELIOWork As String

        Get
            ' The first read loads ZALRELIOWorkLoc, normalises slashes and caches the result.
            ' Later reads return the cache without touching the registry or the disk.
            If _ZALRELIOWork.Length = 0 Then
                _ZALRELIOWork = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOWorkLoc", "")
                _ZALRELIOWork = _ZALRELIOWork.Replace("/", "\")
                ' The subfolders are created only when "Queues" itself is missing. If "Queues"
                ' exists but, say, "Queues\In" does not, nothing is created. An empty work
                ' location makes these paths start at the current drive's root.
                If My.Computer.FileSystem.DirectoryExists(_ZALRELIOWork & "\Queues") = False Then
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

    Public Property DeletePRN As Boolean
        Get
            Dim originalValue As Boolean = True
            ' The getter reads only the field, never the registry. "1", "True" (as the setter
            ' stores it) and "99" mean True; anything else, including Nothing, means False.
            If _deletePRN = "99" Then
                originalValue = True
            ElseIf _deletePRN = "1" OrElse _deletePRN = "True" Then
                originalValue = True
            Else
                originalValue = False
            End If
            Return originalValue
        End Get
        Set(value As Boolean)
            ' The Boolean goes to the registry as its text form ("True" or "False").
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "DeletePRN", value)
            ' The field is set to "1" or "0" rather than the registry text, so the getter, which
            ' reads only the field, reflects the change at once.
            _deletePRN = If(value, "1", "0")
        End Set
    End Property
End Class
