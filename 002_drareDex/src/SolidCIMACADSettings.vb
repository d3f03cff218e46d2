' Exposes per-user application settings, most of them read from one registry key when an instance
' is created and cached in private fields. Field initializers run top to bottom, so the values
' built from others, the flag file path and the pipe URL, depend on the fields declared above
' them. Some setters write back to the registry, some change only the cached field, and a few
' getters seed the registry with a default when a value is missing. Most getters return what was
' cached at construction, so registry changes made elsewhere appear only in a new instance;
' AutocadFileNames rereads on each call.
Imports System.Xml
Imports System.Xml.Schema
Imports System.Management
Imports Microsoft.Win32

Public Class SolidCIMACADSettings

    ''' <summary>
    ''' Root working folder under the shared documents folder. It is declared first because the flag
    ''' file path below is built from it through the SCIMWorkFolder property.
    ''' </summary>
    Private _SCIMWorkFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments) & "\BraviNor.Com\Solid-CIM3D"
    ''' <summary>
    ''' Zero means the interval has not been loaded yet; GetIntervalTimer fills it on first use.
    ''' </summary>
    Private _getIntervalTimer As Integer = 0
    ''' <summary>
    ''' Built once at construction, so changing SCIMWorkFolder later does not move this path.
    ''' </summary>
    Private _WCFFlagFileName As String = SCIMWorkFolder & "\StartWCFServer.txt"
    ''' <summary>
    ''' One list object reused by the AutocadFileNames getter, which clears and refills it on each
    ''' call.
    ''' </summary>
    Private _AutocadFileNames As New List(Of String)


    ''' <summary>
    ''' Each of these reads a named value under the same per-user key. Registry.GetValue returns the
    ''' given default when the value name is missing, and Nothing when the key itself does not
    ''' exist.
    ''' </summary>
    Private _ACAD2016 As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "ACAD2016", ""))
    Private _ACAD2017 As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "ACAD2017", ""))
    Private _ACAD2018 As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "ACAD2018", ""))
    Private _ACAD2019 As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "ACAD2019", ""))
    Private _CurrentAcadPath As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "CurrentAcadPath", ""))
    ''' <summary>
    ''' Kept as text; DebugMode treats only "1" as on, and the default "0" applies when the value is
    ''' absent.
    ''' </summary>
    Private _DebugMode As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "DebugMode", "0"))
    Private _DBSettingsSchemaLocation As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "DBSettingsSchemaLocation", ""))
    Private _DBSettingsXMLLocation As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "DBSettingsXMLLocation", ""))
    Private _StandAloneVersion As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "StandAlone", "0"))

    ''' <summary>
    ''' Gateway part of the pipe address, with a local named-pipe default. It must be initialized
    ''' before _SCIMPipeURL, which joins the gateway and the channel with a slash.
    ''' </summary>
    Private _SCIMNamedPipeGateWay As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "SCIMNamedPipeGateWay", "net.pipe://localhost"))
    Private _SCIMNamedPipeChannel As String = "PipeReverse"
    Private _SCIMPipeURL As String = SCIMNamedPipeGateWay & "/" & SCIMNamedPipeChannel

    ''' <summary>
    ''' Empty until SCIMTempPipeChannel is set, which then rebuilds the pipe URL.
    ''' </summary>
    Private _SCIMTempPipeChannel As String = ""
    Private _NoWCF As Boolean = False
    ''' <summary>
    ''' The getter reflects the text loaded at construction, and only "1" reads as True. The setter
    ''' writes "1" or "0" to the registry without touching the cached text, so the new value is seen
    ''' by instances created afterwards.
    ''' </summary>
    Public Property StandAloneVersion() As Boolean
        Get
            If _StandAloneVersion <> "1" Then Return False Else Return True
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "StandAlone", "1")

            Else
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "StandAlone", "0")
            End If
        End Set
    End Property
    ''' <summary>
    ''' When no location is cached, checks two fixed install paths in order and takes the first file
    ''' that exists. It writes that path to the registry and the cache, so the search runs only
    ''' once. If neither file exists, the blank value is returned and the check repeats on the next
    ''' call.
    ''' </summary>
    Public Property DBSettingsXMLLocation() As String
        Get
            If String.IsNullOrWhiteSpace(_DBSettingsXMLLocation) Then
                If My.Computer.FileSystem.FileExists("C:\zalrelio_work\Automation\bin\DBSettings.xml") Then
                    Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "DBSettingsXMLLocation", "C:\zalrelio_work\Automation\bin\DBSettings.xml")
                    _DBSettingsXMLLocation = "C:\zalrelio_work\Automation\bin\DBSettings.xml"
                    Return _DBSettingsXMLLocation
                ElseIf My.Computer.FileSystem.FileExists("C:\Router-CIM\Automation\bin\DBSettings.xml") Then
                    Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "DBSettingsXMLLocation", "C:\Router-CIM\Automation\bin\DBSettings.xml")
                    _DBSettingsXMLLocation = "C:\Router-CIM\Automation\bin\DBSettings.xml"
                    Return _DBSettingsXMLLocation
                Else
                    Return _DBSettingsXMLLocation
                End If

            Else
                Return _DBSettingsXMLLocation
            End If

        End Get
        Set(ByVal Value As String)
            ' Changes only the cached path; the registry keeps its previous value.
            _DBSettingsXMLLocation = Value
        End Set
    End Property
    ''' <summary>
    ''' Same lookup as DBSettingsXMLLocation, but for the schema file. The first of two fixed paths
    ''' that exists is persisted and cached; otherwise the blank value comes back.
    ''' </summary>
    Public Property DBSettingsSchemaLocation() As String
        Get
            If String.IsNullOrWhiteSpace(_DBSettingsSchemaLocation) Then
                If My.Computer.FileSystem.FileExists("C:\zalrelio_work\Automation\bin\DBSettings.xsd") Then
                    Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "DBSettingsSchemaLocation", "C:\zalrelio_work\Automation\bin\DBSettings.xsd")
                    _DBSettingsSchemaLocation = "C:\zalrelio_work\Automation\bin\DBSettings.xsd"
                    Return _DBSettingsSchemaLocation
                ElseIf My.Computer.FileSystem.FileExists("C:\Router-CIM\Automation\bin\DBSettings.xsd") Then
                    Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "DBSettingsSchemaLocation", "C:\Router-CIM\Automation\bin\DBSettings.xsd")
                    _DBSettingsSchemaLocation = "C:\Router-CIM\Automation\bin\DBSettings.xsd"
                    Return _DBSettingsSchemaLocation
                Else
                    Return _DBSettingsSchemaLocation
                End If

            Else
                Return _DBSettingsSchemaLocation
            End If

        End Get
        Set(ByVal Value As String)
            ' Cached only, not written to the registry.
            _DBSettingsSchemaLocation = Value
        End Set
    End Property


    ''' <summary>
    ''' Only the text "1" reads as True; "0", blank or any other text reads as False. The setter
    ''' persists "1" or "0" but leaves the cached text unchanged.
    ''' </summary>
    Public Property DebugMode() As Boolean
        Get
            If _DebugMode <> "1" Then Return False Else Return True
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "DebugMode", "1")
            Else
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "DebugMode", "0")
            End If

        End Set
    End Property
    ''' <summary>
    ''' The setter writes the registry first and then the cache, so both hold the same path
    ''' afterwards.
    ''' </summary>
    Public Property CurrentAcadPath() As String
        Get
            Return _CurrentAcadPath
        End Get
        Set(ByVal Value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "CurrentAcadPath", Value)
            _CurrentAcadPath = Value
        End Set
    End Property


    ''' <summary>
    ''' Each per-version path property returns its cached text. When set, it updates both the cache
    ''' and the registry value of the same name.
    ''' </summary>
    Public Property ACAD2016() As String
        Get
            Return _ACAD2016
        End Get

        Set(ByVal Value As String)
            _ACAD2016 = Value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "ACAD2016", Value)

        End Set
    End Property
    Public Property ACAD2017() As String
        Get
            Return _ACAD2017
        End Get

        Set(ByVal Value As String)
            _ACAD2017 = Value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "ACAD2017", Value)
        End Set
    End Property
    Public Property ACAD2018() As String
        Get
            Return _ACAD2018
        End Get

        Set(ByVal Value As String)
            _ACAD2018 = Value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "ACAD2018", Value)
        End Set
    End Property

    Public Property ACAD2019() As String
        Get
            Return _ACAD2019
        End Get

        Set(ByVal Value As String)
            _ACAD2019 = Value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "ACAD2019", Value)
        End Set
    End Property
    ''' <summary>
    ''' Access point for global get system interval.
    ''' </summary>
    ''' <returns>Integer</returns>
    ''' <remarks>Default value is 1000 milliseconds</remarks>
    Public ReadOnly Property GetIntervalTimer() As Integer
        Get
            ' Reads the delay once and keeps it. CInt converts the stored text, so the default
            ' "1000" yields 1000, and non-numeric text throws. A stored 0 leaves the sentinel in
            ' place, so the registry is read again on every call.
            If _getIntervalTimer = 0 Then _getIntervalTimer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "WCFHostStartDelay", "1000"))
            Return _getIntervalTimer
        End Get
    End Property

    Public Property AutocadFileNames() As List(Of String)
        Get
            ' Reread on every call. "0" is the default that marks a missing value, and a missing
            ' key gives Nothing.
            Dim fileNamesDat As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "AutocadFileNames", "0"))
            If fileNamesDat Is Nothing OrElse fileNamesDat = "0" Then
                ' Seeds the registry with two default executable names and reads them back, so the
                ' list below is built from what was actually stored.
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "AutocadFileNames", "acad.exe,acadm.exe")
                fileNamesDat = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "AutocadFileNames", "0"))
            End If
            ' Splits on comma with no trimming. For example, "a.exe, b.exe" gives "a.exe" and "
            ' b.exe", and a trailing comma adds an empty entry.
            Dim fl() As String = fileNamesDat.Split(Chr(44))
            ' The same list object is returned each time, so a caller holding a list from an
            ' earlier call sees it refilled in place.
            _AutocadFileNames.Clear()
            For Each fileNam As String In fl

                _AutocadFileNames.Add(fileNam)

            Next
            Return _AutocadFileNames
        End Get
        Set(ByVal Value As List(Of String))

        End Set
    End Property
    ''' <summary>
    ''' The backing field starts False, and no member here assigns it.
    ''' </summary>
    Public ReadOnly Property NoWCF() As Boolean
        Get
            Return _NoWCF

        End Get

    End Property
    Public Property WCFFlagFileName() As String
        Get
            Return _WCFFlagFileName
        End Get
        Set(ByVal Value As String)
            _WCFFlagFileName = Value
        End Set
    End Property

    Public Property SCIMNamedPipeGateWay() As String
        Get
            Return _SCIMNamedPipeGateWay
        End Get
        Set(value As String)
            _SCIMNamedPipeGateWay = value
        End Set
    End Property

    Public Property SCIMNamedPipeChannel() As String
        Get
            Return _SCIMNamedPipeChannel
        End Get
        Set(value As String)
            _SCIMNamedPipeChannel = value
        End Set
    End Property
    ''' <summary>
    ''' Initialized from the gateway and the channel; setting the URL directly does not change
    ''' either part.
    ''' </summary>
    Public Property SCIMPipeURL() As String
        Get
            Return _SCIMPipeURL
        End Get
        Set(value As String)
            _SCIMPipeURL = value
        End Set
    End Property
    ''' <summary>
    ''' Setting a temporary channel stores it and rebuilds the URL from the current gateway. For
    ''' example, gateway G and channel T give "G/T". The base channel field is left as it was.
    ''' </summary>
    Public Property SCIMTempPipeChannel() As String
        Get
            Return _SCIMTempPipeChannel
        End Get
        Set(value As String)
            _SCIMTempPipeChannel = value
            SCIMPipeURL = value
            SCIMPipeURL = SCIMNamedPipeGateWay & "/" & SCIMTempPipeChannel
        End Set
    End Property

    ''' <summary>
    ''' Changing the folder does not rebuild WCFFlagFileName, which was fixed at construction.
    ''' </summary>
    Public Property SCIMWorkFolder() As String
        Get
            Return _SCIMWorkFolder
        End Get
        Set(value As String)
            _SCIMWorkFolder = value
        End Set
    End Property

End Class
