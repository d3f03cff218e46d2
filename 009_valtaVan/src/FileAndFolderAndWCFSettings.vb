' Keeps user preferences in the current user's registry settings key and exposes them as typed
' properties. FileAndFolderSettings reads every value once, when the object is created, into
' private fields. Each getter then works from its cached field, and each setter writes both the
' registry and the field so the two stay in step. Some getters repair a missing or sentinel value
' on first read by writing a default back to the registry. WCFSettings holds the named-pipe
' address pieces and the start-flag file paths, and composes the pipe URL from a gateway and a
' channel. Its NoWCF flag is the only value here that is re-read from the registry on every get.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Microsoft.Win32

''' <summary>
''' Bindable settings object. The twelve Retain flags raise PropertyChanged when set. The interval,
''' prompt, import-wizard and path-limit setters persist their values without raising it, so a bound
''' view does not refresh for those.
''' </summary>
Public Class FileAndFolderSettings
    Implements INotifyPropertyChanged
    'fields that relate to file dialogs "retain chosen folder"
    Private _RetainAnestPartsFolder As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainAnestPartsFolder", "1")
    Private _RetainAnestTasksFolder As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainAnestTasksFolder", "1")
    Private _RetainCodeSingleFolder As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainCodeSingleFolder", "1")
    Private _RetainLabelFolder As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainLabelFolder", "1")
    Private _RetainLabelFiles As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainLabelFiles", "1")
    Private _RetainMiscFolder As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainMiscFolder", "1")
    Private _RetainNestedDWGFolder As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainNestedDWGFolder", "1")
    Private _RetainScheduleFiles As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainScheduleFiles", "1")
    Private _RetainTouchPrintFiles As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainTouchPrintFiles", "1")
    Private _RetainRCCutLog As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainRCCutLog", "1")
    Private _RetainWMFFolder As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainWMFFolder", "1")
    ''' <summary>
    ''' Declared last but read only by RetainSimulationFolder, so the order of these fields has no
    ''' effect.
    ''' </summary>
    Private _RetainSimulationFolder As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainSimulationFolder", "1")

    'fields that relate to job screen locked job query and other interval stuff
    Private _LockedJobQueryInterval As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LockedJobQueryInterval", -1)
    ''' <summary>
    ''' Stored as an integer 0 or 1, with -1 as the unset marker; the Boolean property below maps
    ''' it.
    ''' </summary>
    Private _DontPromptToKillExistingAutoCADs As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "DontPromptToKillExistingAutoCADs", -1)

    'fields that relate to import wizard options
    Private _ImportWizardSavedFormatExcel As Object = If(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ImportWizardSavedFormatExcel", "SOLID-CIM3D"), "SOLID-CIM3D").ToString
    Private _ImportWizardSavedFormatCSV As Object = If(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ImportWizardSavedFormatCSV", "SOLID-CIM3D"), "SOLID-CIM3D").ToString
    Private _ImportWizardSavedFormatSelGo As Object = If(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ImportWizardSavedFormatSelGo", "SOLID-CIM3D"), "SOLID-CIM3D").ToString
    ''' <summary>
    ''' Same fallback pattern as the saved formats, with a template job name as the default.
    ''' </summary>
    Private _ImportWizardTemplateJob As Object = If(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ImportWizardTemplateJob", "CABINETS_1"), "CABINETS_1").ToString

    'fields that relate to RCCutFiles
    Private _PathToPartLengthLimit As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "PathToPartLengthLimit", -99)

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Each Retain setter passes the property name explicitly, so CallerMemberName only supplies
    ''' the name when the argument is left out.
    ''' </summary>
    Private Sub NotifyPropertyChanged(<CallerMemberName> Optional propertyName As String = Nothing)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The getter writes 1500 to the registry the first time it sees the -1 marker, turning the
    ''' default into a stored value. Any other number, including 0 or a negative one, is returned
    ''' unchanged. Example: on first use, the read sees -1, writes 1500 and returns 1500; later
    ''' reads skip the write.
    ''' </summary>
    Public Property LockedJobQueryInterval() As Integer
        Get
            If _LockedJobQueryInterval = -1 Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LockedJobQueryInterval", 1500)
                _LockedJobQueryInterval = 1500
            End If
            Return _LockedJobQueryInterval
        End Get
        Set(ByVal value As Integer)
            ' The registry is written before the field, so if SetValue throws, the cached value
            ' keeps its old setting.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LockedJobQueryInterval", value)
            _LockedJobQueryInterval = value
        End Set
    End Property

    ''' <summary>
    ''' Maps the integer field to a Boolean: 1 is True, and 0 or any other value is False. Only -1
    ''' causes 0 to be written back. A stored 5 reads as False but stays 5 in the registry until the
    ''' setter runs.
    ''' </summary>
    Public Property DontPromptToKillExistingAutoCADs() As Boolean
        Get
            Dim RV As Boolean = False
            If _DontPromptToKillExistingAutoCADs = -1 Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "DontPromptToKillExistingAutoCADs", 0)
                _DontPromptToKillExistingAutoCADs = 0
                RV = False
            ElseIf _DontPromptToKillExistingAutoCADs = 1 Then
                RV = True
            ElseIf _DontPromptToKillExistingAutoCADs = 0 Then
                RV = False
            Else
                'some kind of error, just default
                RV = False
            End If
            Return RV
        End Get
        Set(ByVal value As Boolean)
            ' The setter normalises to exactly 1 or 0 in both the registry and the field,
            ' replacing any other stored integer.
            If value = True Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "DontPromptToKillExistingAutoCADs", 1)
                _DontPromptToKillExistingAutoCADs = 1
            Else
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "DontPromptToKillExistingAutoCADs", 0)
                _DontPromptToKillExistingAutoCADs = 0
            End If
        End Set
    End Property


    ''' <summary>
    ''' Strict text match: only "1" gives True and only "0" gives False. Any other text, such as
    ''' "true" or an empty value, lands in the fallback branch and also gives False, and nothing is
    ''' written back.
    ''' </summary>
    Public Property RetainAnestPartsFolder() As Boolean
        Get
            If _RetainAnestPartsFolder = "1" Then
                Return True
            ElseIf _RetainAnestPartsFolder = "0" Then
                Return False
            Else
                'some kind of error, just default
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            ' The field is updated before the registry write, and the notification is raised last,
            ' so handlers that read the property see the new value. If SetValue throws, the field
            ' has already changed and the event is skipped.
            If value = True Then
                _RetainAnestPartsFolder = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainAnestPartsFolder", "1")
            Else
                _RetainAnestPartsFolder = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainAnestPartsFolder", "0")
            End If
            ' Raised on every set, even when the value is unchanged.
            NotifyPropertyChanged("RetainAnestPartsFolder")
        End Set
    End Property


    ''' <summary>
    ''' Same "1"/"0" text mapping as RetainAnestPartsFolder. The registry value name, the field and
    ''' the notification string must all match the property name for persistence and bindings to
    ''' line up.
    ''' </summary>
    Public Property RetainAnestTasksFolder() As Boolean
        Get
            If _RetainAnestTasksFolder = "1" Then
                Return True
            ElseIf _RetainAnestTasksFolder = "0" Then
                Return False
            Else
                'some kind of error, just default
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                _RetainAnestTasksFolder = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainAnestTasksFolder", "1")
            Else
                _RetainAnestTasksFolder = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainAnestTasksFolder", "0")
            End If
            NotifyPropertyChanged("RetainAnestTasksFolder")
        End Set
    End Property

    ''' <summary>
    ''' Same mapping and defaults; reads and writes only its own value name.
    ''' </summary>
    Public Property RetainCodeSingleFolder() As Boolean
        Get
            If _RetainCodeSingleFolder = "1" Then
                Return True
            ElseIf _RetainCodeSingleFolder = "0" Then
                Return False
            Else
                'some kind of error, just default
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                _RetainCodeSingleFolder = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainCodeSingleFolder", "1")
            Else
                _RetainCodeSingleFolder = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainCodeSingleFolder", "0")
            End If
            NotifyPropertyChanged("RetainCodeSingleFolder")
        End Set
    End Property

    ''' <summary>
    ''' Same pattern; a stored value other than "1" or "0" reads as False until the setter
    ''' overwrites it.
    ''' </summary>
    Public Property RetainLabelFolder() As Boolean
        Get
            If _RetainLabelFolder = "1" Then
                Return True
            ElseIf _RetainLabelFolder = "0" Then
                Return False
            Else
                'some kind of error, just default
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                _RetainLabelFolder = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainLabelFolder", "1")
            Else
                _RetainLabelFolder = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainLabelFolder", "0")
            End If
            NotifyPropertyChanged("RetainLabelFolder")
        End Set
    End Property

    ''' <summary>
    ''' Reads its own field, whatever order the fields are declared in; the default is still "1".
    ''' </summary>
    Public Property RetainSimulationFolder() As Boolean
        Get
            If _RetainSimulationFolder = "1" Then
                Return True
            ElseIf _RetainSimulationFolder = "0" Then
                Return False
            Else
                'some kind of error, just default
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                _RetainSimulationFolder = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainSimulationFolder", "1")
            Else
                _RetainSimulationFolder = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainSimulationFolder", "0")
            End If
            NotifyPropertyChanged("RetainSimulationFolder")
        End Set
    End Property


    ''' <summary>
    ''' A files flag rather than a folder flag, but stored under the same key with the same "1"
    ''' default and mapping.
    ''' </summary>
    Public Property RetainLabelFiles() As Boolean
        Get
            If _RetainLabelFiles = "1" Then
                Return True
            ElseIf _RetainLabelFiles = "0" Then
                Return False
            Else
                'some kind of error, just default
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                _RetainLabelFiles = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainLabelFiles", "1")
            Else
                _RetainLabelFiles = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainLabelFiles", "0")
            End If
            NotifyPropertyChanged("RetainLabelFiles")
        End Set
    End Property


    ''' <summary>
    ''' Same pattern: the field is changed first, then the registry, then the notification.
    ''' </summary>
    Public Property RetainMiscFolder() As Boolean
        Get
            If _RetainMiscFolder = "1" Then
                Return True
            ElseIf _RetainMiscFolder = "0" Then
                Return False
            Else
                'some kind of error, just default
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                _RetainMiscFolder = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainMiscFolder", "1")
            Else
                _RetainMiscFolder = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainMiscFolder", "0")
            End If
            NotifyPropertyChanged("RetainMiscFolder")
        End Set
    End Property

    ''' <summary>
    ''' Same "1"/"0" mapping; the notification name must match the property name exactly for
    ''' bindings to refresh.
    ''' </summary>
    Public Property RetainNestedDWGFolder() As Boolean
        Get
            If _RetainNestedDWGFolder = "1" Then
                Return True
            ElseIf _RetainNestedDWGFolder = "0" Then
                Return False
            Else
                'some kind of error, just default
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                _RetainNestedDWGFolder = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainNestedDWGFolder", "1")
            Else
                _RetainNestedDWGFolder = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainNestedDWGFolder", "0")
            End If
            NotifyPropertyChanged("RetainNestedDWGFolder")
        End Set
    End Property

    ''' <summary>
    ''' Same pattern; an empty string or Nothing in the field yields False.
    ''' </summary>
    Public Property RetainScheduleFiles() As Boolean
        Get
            If _RetainScheduleFiles = "1" Then
                Return True
            ElseIf _RetainScheduleFiles = "0" Then
                Return False
            Else
                'some kind of error, just default
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                _RetainScheduleFiles = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainScheduleFiles", "1")
            Else
                _RetainScheduleFiles = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainScheduleFiles", "0")
            End If
            NotifyPropertyChanged("RetainScheduleFiles")
        End Set
    End Property

    ''' <summary>
    ''' Same pattern with its own registry value name.
    ''' </summary>
    Public Property RetainTouchPrintFiles() As Boolean
        Get
            If _RetainTouchPrintFiles = "1" Then
                Return True
            ElseIf _RetainTouchPrintFiles = "0" Then
                Return False
            Else
                'some kind of error, just default
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                _RetainTouchPrintFiles = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainTouchPrintFiles", "1")
            Else
                _RetainTouchPrintFiles = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainTouchPrintFiles", "0")
            End If
            NotifyPropertyChanged("RetainTouchPrintFiles")
        End Set
    End Property

    ''' <summary>
    ''' Same pattern; setting False writes "0" rather than deleting the value, so later reads take
    ''' the "0" branch.
    ''' </summary>
    Public Property RetainRCCutLog() As Boolean
        Get
            If _RetainRCCutLog = "1" Then
                Return True
            ElseIf _RetainRCCutLog = "0" Then
                Return False
            Else
                'some kind of error, just default
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                _RetainRCCutLog = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainRCCutLog", "1")
            Else
                _RetainRCCutLog = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainRCCutLog", "0")
            End If
            NotifyPropertyChanged("RetainRCCutLog")
        End Set
    End Property

    ''' <summary>
    ''' Same pattern with its own registry value name.
    ''' </summary>
    Public Property RetainWMFFolder() As Boolean
        Get
            If _RetainWMFFolder = "1" Then
                Return True
            ElseIf _RetainWMFFolder = "0" Then
                Return False
            Else
                'some kind of error, just default
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                _RetainWMFFolder = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainWMFFolder", "1")
            Else
                _RetainWMFFolder = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainWMFFolder", "0")
            End If
            NotifyPropertyChanged("RetainWMFFolder")
        End Set
    End Property

    ''' <summary>
    ''' Untyped (Object) property. Whatever is assigned is written to the registry as given, so the
    ''' registry value kind follows the runtime type of value. The getter hands back the cached
    ''' object and does not re-read the registry.
    ''' </summary>
    Public Property ImportWizardSavedFormatExcel()
        Get
            Return _ImportWizardSavedFormatExcel
        End Get
        Set(ByVal value)
            ' The registry is written first, so the field changes only if the write succeeds.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ImportWizardSavedFormatExcel", value)
            _ImportWizardSavedFormatExcel = value
        End Set
    End Property

    ''' <summary>
    ''' Same write-then-cache behaviour as the Excel format, under its own value name.
    ''' </summary>
    Public Property ImportWizardSavedFormatCSV()
        Get
            Return _ImportWizardSavedFormatCSV
        End Get
        Set(ByVal value)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ImportWizardSavedFormatCSV", value)
            _ImportWizardSavedFormatCSV = value
        End Set
    End Property

    ''' <summary>
    ''' Same write-then-cache behaviour, under its own value name.
    ''' </summary>
    Public Property ImportWizardSavedFormatSelGo()
        Get
            Return _ImportWizardSavedFormatSelGo
        End Get
        Set(ByVal value)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ImportWizardSavedFormatSelGo", value)
            _ImportWizardSavedFormatSelGo = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the template job name used by the import wizard; it persists the same way as the saved
    ''' formats.
    ''' </summary>
    Public Property ImportWizardTemplateJob()
        Get
            Return _ImportWizardTemplateJob
        End Get
        Set(ByVal value)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ImportWizardTemplateJob", value)
            _ImportWizardTemplateJob = value
        End Set
    End Property

    ''' <summary>
    ''' The getter treats both -99 (the unset marker) and 80 as values to replace: it writes 256 and
    ''' returns it. Example: a stored 80 returns 256 and the registry then holds 256, while a stored
    ''' 300 is returned as is. So assigning 80 through the setter reads back as 256.
    ''' </summary>
    Public Property PathToPartLengthLimit() As Integer
        Get
            If (_PathToPartLengthLimit = -99) Or (_PathToPartLengthLimit = 80) Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "PathToPartLengthLimit", 256)
                _PathToPartLengthLimit = 256
            End If
            Return _PathToPartLengthLimit

        End Get
        Set(ByVal value As Integer)
            'now set value
            _PathToPartLengthLimit = value
            ' Here the field is set before the registry write, the reverse order from the
            ' LockedJobQueryInterval setter.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "PathToPartLengthLimit", value)
        End Set
    End Property

End Class
''' <summary>
''' Holds named-pipe addressing and start-flag file paths for a connection to ZALRELIO. Only NoWCF
''' and the gateway are persisted; the channel, URL, temporary channel and flag paths live only in
''' memory.
''' </summary>
Public Class WCFSettings
    'environment settings
    Private _ZALRELIONamedPipeGateWay As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIONamedPipeGateWay", "net.pipe://localhost/zalrelio")
    Private _ZALRELIONamedPipeChannel As String = "PipeReverse"
    ''' <summary>
    ''' Field initialisers run top to bottom, so both values read here are already set. Reading
    ''' through the gateway property means an empty stored gateway is repaired in the registry
    ''' during construction. Example: gateway G plus channel PipeReverse gives G/PipeReverse.
    ''' </summary>
    Private _ZALRELIOPipeURL As String = ZALRELIONamedPipeGateWay & "/" & ZALRELIONamedPipeChannel
    Private _ZALRELIOTempPipeChannel As String = ""
    Private _WCFFlagFileName As String = ""
    Private _WCFFlagDiagFileName As String = ""
    Private _NoWCF As Boolean = False

    ''' <summary>
    ''' Only the flag file paths depend on the folder. The pipe fields have already been set by
    ''' their initialisers before this body runs, so the folder has no effect on the URL.
    ''' </summary>
    Public Sub New(ZALRELIOWorkFolder$)
        _WCFFlagFileName = ZALRELIOWorkFolder & "\StartWCFServer.txt"
        _WCFFlagDiagFileName = ZALRELIOWorkFolder & "\1StartWCFServer.txt"
    End Sub

    ''' <summary>
    ''' Set this flag to start ZALRELIO in "no WCF" mode.
    ''' </summary>
    Public Property NoWCF() As Boolean
        Get
            'only turn on if value found =="1"
            If CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "NoWCF", "0")) = "1" Then
                ' Reads the registry on every get instead of using the cached field, so the field
                ' only mirrors the last read or write. A DWORD 1 also converts through CStr to "1"
                ' and counts as on.
                _NoWCF = True
            Else
                _NoWCF = False
            End If
            Return _NoWCF
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                ' Stored as the string "1" or "0", which the getter's comparison accepts.
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "NoWCF", "1")
            Else
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "NoWCF", "0")
            End If
            _NoWCF = value
        End Set
    End Property

    ''' <summary>
    ''' Initialised from the constructor's folder; the setter replaces the path in memory only.
    ''' </summary>
    Public Property WCFFlagFileName() As String
        Get
            Return _WCFFlagFileName
        End Get
        Set(ByVal value As String)
            _WCFFlagFileName = value
        End Set
    End Property

    ''' <summary>
    ''' Same as WCFFlagFileName, holding the second flag file path built by the constructor.
    ''' </summary>
    Public Property WCFFlagDiagFileName() As String
        Get
            Return _WCFFlagDiagFileName
        End Get
        Set(ByVal value As String)
            _WCFFlagDiagFileName = value
        End Set
    End Property
    'local settings

#Region "WCF information"

    ''' <summary>
    ''' An empty or missing stored gateway is replaced by the default and written back when read. In
    ''' Visual Basic, Nothing compares equal to "", so a missing key is handled here too.
    ''' </summary>
    Public Property ZALRELIONamedPipeGateWay() As String
        Get
            If _ZALRELIONamedPipeGateWay = "" Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIONamedPipeGateWay", "net.pipe://localhost/zalrelio")
                _ZALRELIONamedPipeGateWay = "net.pipe://localhost/zalrelio"
            End If
            Return _ZALRELIONamedPipeGateWay
        End Get
        Set(ByVal value As String)
            'now set value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIONamedPipeGateWay", value)
            ' Changing the gateway does not rebuild ZALRELIOPipeURL. Only setting ZALRELIOTempPipeChannel
            ' does.
            _ZALRELIONamedPipeGateWay = value
        End Set
    End Property


    ''' <summary>
    ''' The channel starts as PipeReverse; setting it leaves ZALRELIOPipeURL unchanged.
    ''' </summary>
    Public Property ZALRELIONamedPipeChannel() As String
        Get
            Return _ZALRELIONamedPipeChannel
        End Get
        Set(ByVal value As String)
            _ZALRELIONamedPipeChannel = value
        End Set
    End Property

    ''' <summary>
    ''' Assigning the URL directly overrides the composed value, and nothing keeps it in step with
    ''' the gateway or channel afterwards.
    ''' </summary>
    Public Property ZALRELIOPipeURL() As String
        Get
            Return _ZALRELIOPipeURL
        End Get
        Set(ByVal value As String)
            _ZALRELIOPipeURL = value
        End Set
    End Property

    'in the worker class, a WCF connection is established. That one uses ZALRELIOPipeURL to connect. The worker calls things
    'in the ZALRELIO to get information something that should be very quick. This are very small connections
    'and if one hangs, there is no issue. The temp pipe is to contact ZALRELIO that it should end that WCF instance.
    Public Property ZALRELIOTempPipeChannel() As String
        Get
            Return _ZALRELIOTempPipeChannel
        End Get
        Set(ByVal value As String)
            ' Stores the channel first, because the URL is then rebuilt by reading it back through
            ' the property, together with the current gateway (read through its getter, so an
            ' empty gateway is repaired first). Example: gateway G and channel x42 give G/x42.
            _ZALRELIOTempPipeChannel = value
            ZALRELIOPipeURL = value
            ZALRELIOPipeURL = ZALRELIONamedPipeGateWay & "/" & ZALRELIOTempPipeChannel
        End Set
    End Property

#End Region

End Class
