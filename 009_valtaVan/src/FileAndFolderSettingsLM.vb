' Keeps machine-wide options for file retention, import-wizard defaults and two job-handling
' numbers, each mirrored between a private field and a value under one HKLM registry key. Each
' field is read from the registry once, by its initializer, when an instance is created. After
' that, getters answer from the field and setters write both, so an existing instance never sees
' registry edits made elsewhere. Sentinel numbers (-1, -99) mark values that were absent, and the
' first read of such a property stores a real default back to the registry. Only the Retain
' properties raise PropertyChanged.
Option Compare Text
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Microsoft.Win32

Public Class FileAndFolderSettingsLM
    Implements INotifyPropertyChanged


    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' CallerMemberName fills propertyName with the calling member's name when the argument is
    ''' omitted. Every caller here passes the name as a literal, so that string must be kept in step
    ''' if a property is renamed.
    ''' </summary>
    Private Sub NotifyPropertyChanged(<CallerMemberName> Optional propertyName As String = Nothing)
        ' RaiseEvent is a no-op when no handler is attached, so setters work the same with or
        ' without bindings.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub


    ''' <summary>
    ''' GetValue returns the third argument when the key exists but the value does not, so a missing
    ''' flag reads as "1" (True). If the key path itself is missing it returns Nothing, which VB
    ''' compares as "", so the getter reports False. The same holds for all ten Retain fields.
    ''' </summary>
    Private _RetainAnestPartsFolder As String = Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainAnestPartsFolder", "1")
    Private _RetainAnestTasksFolder As String = Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainAnestTasksFolder", "1")
    Private _RetainCodeSingleFolder As String = Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainCodeSingleFolder", "1")
    Private _RetainLabelFolder As String = Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainLabelFolder", "1")
    Private _RetainLabelFiles As String = Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainLabelFiles", "1")
    Private _RetainMiscFolder As String = Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainMiscFolder", "1")
    Private _RetainNestedDWGFolder As String = Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainNestedDWGFolder", "1")
    Private _RetainScheduleFiles As String = Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainScheduleFiles", "1")
    Private _RetainTouchPrintFiles As String = Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainTouchPrintFiles", "1")
    Private _RetainSimulationFolder As String = Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainSimulationFolder", "1")
    ''' <summary>
    ''' -1 marks an absent value. The LockedJobQueryInterval getter replaces it with 1500.
    ''' </summary>
    Private _LockedJobQueryInterval As Integer = Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "LockedJobQueryInterval", -1)
    ''' <summary>
    ''' Same -1 sentinel; real values are the DWORDs 0 and 1 written by the setter.
    ''' </summary>
    Private _DontPromptToKillExistingAutoCADs As Integer = Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "DontPromptToKillExistingAutoCADs", -1)

    ''' <summary>
    ''' With no As clause this field is an Object holding a String. GetValue's default covers a
    ''' missing value, and If() covers the Nothing returned for a missing key, so the field is not
    ''' Nothing after construction.
    ''' </summary>
    Private _ImportWizardSavedFormatExcel = If(Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ImportWizardSavedFormatExcel", "SOLID-CIM3D"), "SOLID-CIM3D").ToString
    Private _ImportWizardSavedFormatCSV = If(Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ImportWizardSavedFormatCSV", "SOLID-CIM3D"), "SOLID-CIM3D").ToString
    Private _ImportWizardSavedFormatSelGo = If(Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ImportWizardSavedFormatSelGo", "SOLID-CIM3D"), "SOLID-CIM3D").ToString
    ''' <summary>
    ''' Same two-level fallback, with "CABINETS_1" as the default.
    ''' </summary>
    Private _ImportWizardTemplateJob = If(Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ImportWizardTemplateJob", "CABINETS_1"), "CABINETS_1").ToString

    ''' <summary>
    ''' -99 marks an absent value; the getter maps it, and also 80, to 256.
    ''' </summary>
    Private _PathToPartLengthLimit As Integer = Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "PathToPartLengthLimit", -99)



    ''' <summary>
    ''' The getter persists 1500 the first time it sees the -1 sentinel, so a plain read can write
    ''' to HKLM and throw if the process may not write there. The setter accepts any Integer;
    ''' storing -1 means the next read turns it back into 1500. Neither accessor raises
    ''' PropertyChanged.
    ''' </summary>
    Public Property LockedJobQueryInterval As Integer
        Get
            If _LockedJobQueryInterval = -1 Then
                ' Passing an Integer makes SetValue store a DWORD, which the numeric initializer
                ' reads back.
                Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "LockedJobQueryInterval", 1500)
                _LockedJobQueryInterval = 1500
            End If
            Return _LockedJobQueryInterval
        End Get
        Set(ByVal value As Integer)
            Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "LockedJobQueryInterval", value)
            _LockedJobQueryInterval = value
        End Set
    End Property
    ''' <summary>
    ''' Stored as a DWORD but exposed as a Boolean, and only a stored 1 reads True. An absent value
    ''' (-1) is rewritten as 0 in both registry and field on first read. Any other number reads
    ''' False and is left as it is: a stored 2 gives False and stays 2 until the setter runs.
    ''' </summary>
    Public Property DontPromptToKillExistingAutoCADs As Boolean
        Get
            Dim bln As Boolean = False
            If _DontPromptToKillExistingAutoCADs = -1 Then
                Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "DontPromptToKillExistingAutoCADs", 0)
                _DontPromptToKillExistingAutoCADs = 0
                bln = False
            ElseIf _DontPromptToKillExistingAutoCADs = 1 Then
                bln = True
            ElseIf _DontPromptToKillExistingAutoCADs = 0 Then
                bln = False
            Else
                bln = False
            End If
            Return bln
        End Get
        Set(ByVal value As Boolean)
            ' The setter always writes, even when the value is unchanged, and raises no
            ' PropertyChanged.
            If value = True Then
                Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "DontPromptToKillExistingAutoCADs", 1)
                _DontPromptToKillExistingAutoCADs = 1
            Else
                Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "DontPromptToKillExistingAutoCADs", 0)
                _DontPromptToKillExistingAutoCADs = 0
            End If
        End Set
    End Property
    ''' <summary>
    ''' Only the exact string "1" reads True; "0", Nothing and any other text read False. The setter
    ''' updates the field before writing the registry. If SetValue throws, the field already holds
    ''' the new value, but PropertyChanged is not raised.
    ''' </summary>
    Public Property RetainAnestPartsFolder As Boolean
        Get
            Dim bln As Boolean
            If _RetainAnestPartsFolder = "1" Then
                bln = True
            ElseIf _RetainAnestPartsFolder = "0" Then
                bln = False
            Else
                bln = False
            End If
            Return bln
        End Get
        Set(ByVal value As Boolean)
            ' The flag is written as the string "1" or "0" (REG_SZ), the form the String field's
            ' initializer reads back.
            If value = True Then
                _RetainAnestPartsFolder = "1"
                Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainAnestPartsFolder", "1")
            Else
                _RetainAnestPartsFolder = "0"
                Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainAnestPartsFolder", "0")
            End If
            ' Raised only after the registry write has succeeded.
            NotifyPropertyChanged("RetainAnestPartsFolder")
        End Set
    End Property
    ''' <summary>
    ''' Same string-flag mapping and field-then-registry order as RetainAnestPartsFolder.
    ''' </summary>
    Public Property RetainAnestTasksFolder As Boolean
        Get
            Dim bln As Boolean
            If _RetainAnestTasksFolder = "1" Then
                bln = True
            ElseIf _RetainAnestTasksFolder = "0" Then
                bln = False
            Else
                bln = False
            End If
            Return bln
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                _RetainAnestTasksFolder = "1"
                Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainAnestTasksFolder", "1")
            Else
                _RetainAnestTasksFolder = "0"
                Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainAnestTasksFolder", "0")
            End If
            NotifyPropertyChanged("RetainAnestTasksFolder")
        End Set
    End Property
    ''' <summary>
    ''' Same mapping: only "1" reads True, and a missing value defaults to "1".
    ''' </summary>
    Public Property RetainCodeSingleFolder As Boolean
        Get
            Dim bln As Boolean
            If _RetainCodeSingleFolder = "1" Then
                bln = True
            ElseIf _RetainCodeSingleFolder = "0" Then
                bln = False
            Else
                bln = False
            End If
            Return bln
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                _RetainCodeSingleFolder = "1"
                Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainCodeSingleFolder", "1")
            Else
                _RetainCodeSingleFolder = "0"
                Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainCodeSingleFolder", "0")
            End If
            NotifyPropertyChanged("RetainCodeSingleFolder")
        End Set
    End Property
    ''' <summary>
    ''' Same mapping; note that RetainLabelFiles below is a separate registry value.
    ''' </summary>
    Public Property RetainLabelFolder As Boolean
        Get
            Dim bln As Boolean
            If _RetainLabelFolder = "1" Then
                bln = True
            ElseIf _RetainLabelFolder = "0" Then
                bln = False
            Else
                bln = False
            End If
            Return bln
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                _RetainLabelFolder = "1"
                Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainLabelFolder", "1")
            Else
                _RetainLabelFolder = "0"
                Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainLabelFolder", "0")
            End If
            NotifyPropertyChanged("RetainLabelFolder")
        End Set
    End Property

    ''' <summary>
    ''' Same mapping and notification as the other Retain properties.
    ''' </summary>
    Public Property RetainSimulationFolder As Boolean
        Get
            Dim bln As Boolean
            If _RetainSimulationFolder = "1" Then
                bln = True
            ElseIf _RetainSimulationFolder = "0" Then
                bln = False
            Else
                bln = False
            End If
            Return bln
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                _RetainSimulationFolder = "1"
                Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainSimulationFolder", "1")
            Else
                _RetainSimulationFolder = "0"
                Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainSimulationFolder", "0")
            End If
            NotifyPropertyChanged("RetainSimulationFolder")
        End Set
    End Property
    ''' <summary>
    ''' Same mapping; independent of RetainLabelFolder.
    ''' </summary>
    Public Property RetainLabelFiles As Boolean
        Get
            Dim bln As Boolean
            If _RetainLabelFiles = "1" Then
                bln = True
            ElseIf _RetainLabelFiles = "0" Then
                bln = False
            Else
                bln = False
            End If
            Return bln
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                _RetainLabelFiles = "1"
                Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainLabelFiles", "1")
            Else
                _RetainLabelFiles = "0"
                Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainLabelFiles", "0")
            End If
            NotifyPropertyChanged("RetainLabelFiles")
        End Set
    End Property
    ''' <summary>
    ''' Same mapping; a missing value under an existing key reads True.
    ''' </summary>
    Public Property RetainMiscFolder As Boolean
        Get
            Dim bln As Boolean
            If _RetainMiscFolder = "1" Then
                bln = True
            ElseIf _RetainMiscFolder = "0" Then
                bln = False
            Else
                bln = False
            End If
            Return bln
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                _RetainMiscFolder = "1"
                Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainMiscFolder", "1")
            Else
                _RetainMiscFolder = "0"
                Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainMiscFolder", "0")
            End If
            NotifyPropertyChanged("RetainMiscFolder")
        End Set
    End Property
    ''' <summary>
    ''' Same mapping and field-then-registry order.
    ''' </summary>
    Public Property RetainNestedDWGFolder As Boolean
        Get
            Dim bln As Boolean
            If _RetainNestedDWGFolder = "1" Then
                bln = True
            ElseIf _RetainNestedDWGFolder = "0" Then
                bln = False
            Else
                bln = False
            End If
            Return bln
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                _RetainNestedDWGFolder = "1"
                Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainNestedDWGFolder", "1")
            Else
                _RetainNestedDWGFolder = "0"
                Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainNestedDWGFolder", "0")
            End If
            NotifyPropertyChanged("RetainNestedDWGFolder")
        End Set
    End Property
    ''' <summary>
    ''' Same mapping; the event name passed must match the property name.
    ''' </summary>
    Public Property RetainScheduleFiles As Boolean
        Get
            Dim bln As Boolean
            If _RetainScheduleFiles = "1" Then
                bln = True
            ElseIf _RetainScheduleFiles = "0" Then
                bln = False
            Else
                bln = False
            End If
            Return bln
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                _RetainScheduleFiles = "1"
                Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainScheduleFiles", "1")
            Else
                _RetainScheduleFiles = "0"
                Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainScheduleFiles", "0")
            End If
            NotifyPropertyChanged("RetainScheduleFiles")
        End Set
    End Property
    ''' <summary>
    ''' Same mapping as the other Retain properties.
    ''' </summary>
    Public Property RetainTouchPrintFiles As Boolean
        Get
            Dim bln As Boolean
            If _RetainTouchPrintFiles = "1" Then
                bln = True
            ElseIf _RetainTouchPrintFiles = "0" Then
                bln = False
            Else
                bln = False
            End If
            Return bln
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                _RetainTouchPrintFiles = "1"
                Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainTouchPrintFiles", "1")
            Else
                _RetainTouchPrintFiles = "0"
                Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "RetainTouchPrintFiles", "0")
            End If
            NotifyPropertyChanged("RetainTouchPrintFiles")
        End Set
    End Property

    ''' <summary>
    ''' The property is untyped (Object), so the setter passes whatever it gets straight to
    ''' SetValue, and the registry kind follows the runtime type. A String gives REG_SZ, an Integer
    ''' a DWORD, and Nothing makes SetValue throw before the field changes.
    ''' </summary>
    Public Property ImportWizardSavedFormatExcel
        Get

            Return _ImportWizardSavedFormatExcel
        End Get
        Set(ByVal value)
            ' Here the registry is written before the field, so a failed write leaves the cached
            ' value unchanged, the reverse order from the Retain setters.
            Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ImportWizardSavedFormatExcel", value)
            _ImportWizardSavedFormatExcel = value


        End Set
    End Property
    ''' <summary>
    ''' Same untyped pass-through as ImportWizardSavedFormatExcel, with the same "SOLID-CIM3D"
    ''' default.
    ''' </summary>
    Public Property ImportWizardSavedFormatCSV
        Get

            Return _ImportWizardSavedFormatCSV
        End Get
        Set(ByVal value)
            Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ImportWizardSavedFormatCSV", value)
            _ImportWizardSavedFormatCSV = value


        End Set
    End Property
    ''' <summary>
    ''' Same pattern; no PropertyChanged is raised by any of the four import-wizard properties.
    ''' </summary>
    Public Property ImportWizardSavedFormatSelGo
        Get

            Return _ImportWizardSavedFormatSelGo
        End Get
        Set(ByVal value)
            Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ImportWizardSavedFormatSelGo", value)
            _ImportWizardSavedFormatSelGo = value


        End Set
    End Property
    ''' <summary>
    ''' Same pattern, defaulting to "CABINETS_1".
    ''' </summary>
    Public Property ImportWizardTemplateJob
        Get

            Return _ImportWizardTemplateJob
        End Get
        Set(ByVal value)
            Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ImportWizardTemplateJob", value)
            _ImportWizardTemplateJob = value


        End Set
    End Property
    ''' <summary>
    ''' The getter treats both -99 (absent) and 80 as needing replacement, and persists and returns
    ''' 256. Example: if the registry holds 80, the first read writes 256 and returns 256. Setting
    ''' 80 later is likewise turned into 256 on the next read, so 80 cannot be kept, while any other
    ''' value, including 0 or a negative, is returned as stored.
    ''' </summary>
    Public Property PathToPartLengthLimit As Integer
        Get
            If _PathToPartLengthLimit = -99 Or _PathToPartLengthLimit = 80 Then
                Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "PathToPartLengthLimit", 256)
                _PathToPartLengthLimit = 256
            End If
            Return _PathToPartLengthLimit
        End Get
        Set(ByVal value As Integer)
            ' The field is updated before the registry here, as in the Retain setters.
            _PathToPartLengthLimit = value

            Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "PathToPartLengthLimit", value)

        End Set
    End Property

End Class
