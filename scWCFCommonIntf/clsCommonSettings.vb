Imports Microsoft.Win32

''' <summary>
''' The connection settings the add-ins and the plug-in share: where AutoCAD is (CurrentAcadPath,
''' ACAD1/2/3 and AutocadFileNames, kept by the settings program under the Solid-CIM3D key), the
''' pipe the remote-control server listens on, and the active database (kept by the database
''' manager). Each instance reads the registry once, at construction.
''' </summary>
Public Class clsCommonSettings

    Private Const SCIM_KEY As String = "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D"
    Private Const DBMANAGER_KEY As String = "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager"

    Private _SCIMWorkFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments) & "\BraviNor.Com\Solid-CIM3D"
    Private _WCFFlagFileName As String = CStr(Registry.GetValue(SCIM_KEY, "WCFFlagFileName", _SCIMWorkFolder & "\StartWCFServer.txt"))
    Private _AutocadFileNames As New List(Of String)

    Private _ACAD1 As String = CStr(Registry.GetValue(SCIM_KEY, "ACAD1", ""))
    Private _ACAD2 As String = CStr(Registry.GetValue(SCIM_KEY, "ACAD2", ""))
    Private _ACAD3 As String = CStr(Registry.GetValue(SCIM_KEY, "ACAD3", ""))
    Private _CurrentAcadPath As String = CStr(Registry.GetValue(SCIM_KEY, "CurrentAcadPath", ""))
    Private _DebugMode As String = CStr(Registry.GetValue(SCIM_KEY, "DebugMode", "0"))
    Private _StandAloneVersion As String = CStr(Registry.GetValue(SCIM_KEY, "StandAlone", "0"))

    Private _SCIMNamedPipeGateWay As String = CStr(Registry.GetValue(SCIM_KEY, "SCIMNamedPipeGateWay", "net.pipe://localhost"))
    Private _SCIMNamedPipeChannel As String = "PipeReverse"
    Private _SCIMPipeURL As String = _SCIMNamedPipeGateWay & "/" & _SCIMNamedPipeChannel
    Private _SCIMTempPipeChannel As String = ""
    Private _NoWCF As Boolean = False

    Public Property StandAloneVersion() As Boolean
        Get
            If _StandAloneVersion <> "1" Then Return False Else Return True
        End Get
        Set(ByVal value As Boolean)
            _StandAloneVersion = If(value, "1", "0")
            Registry.SetValue(SCIM_KEY, "StandAlone", _StandAloneVersion)
        End Set
    End Property

    Public Property DebugMode() As Boolean
        Get
            If _DebugMode <> "1" Then Return False Else Return True
        End Get
        Set(ByVal value As Boolean)
            _DebugMode = If(value, "1", "0")
            Registry.SetValue(SCIM_KEY, "DebugMode", _DebugMode)
        End Set
    End Property

    Public Property CurrentAcadPath() As String
        Get
            Return _CurrentAcadPath
        End Get
        Set(ByVal Value As String)
            Registry.SetValue(SCIM_KEY, "CurrentAcadPath", Value)
            _CurrentAcadPath = Value
        End Set
    End Property

    Public Property ACAD1() As String
        Get
            Return _ACAD1
        End Get
        Set(ByVal Value As String)
            _ACAD1 = Value
            Registry.SetValue(SCIM_KEY, "ACAD1", Value)
        End Set
    End Property

    Public Property ACAD2() As String
        Get
            Return _ACAD2
        End Get
        Set(ByVal Value As String)
            _ACAD2 = Value
            Registry.SetValue(SCIM_KEY, "ACAD2", Value)
        End Set
    End Property

    Public Property ACAD3() As String
        Get
            Return _ACAD3
        End Get
        Set(ByVal Value As String)
            _ACAD3 = Value
            Registry.SetValue(SCIM_KEY, "ACAD3", Value)
        End Set
    End Property

    ''' <summary>
    ''' The program file names searched for under Program Files\Autodesk, kept comma separated;
    ''' "acad.exe,acadm.exe" is written when none is kept.
    ''' </summary>
    Public ReadOnly Property AutocadFileNames() As List(Of String)
        Get
            Dim fileNamesDat As String = CStr(Registry.GetValue(SCIM_KEY, "AutocadFileNames", "0"))
            If fileNamesDat Is Nothing OrElse fileNamesDat = "0" Then
                Registry.SetValue(SCIM_KEY, "AutocadFileNames", "acad.exe,acadm.exe")
                fileNamesDat = "acad.exe,acadm.exe"
            End If
            _AutocadFileNames.Clear()
            For Each fileNam As String In fileNamesDat.Split(Chr(44))
                _AutocadFileNames.Add(fileNam)
            Next
            Return _AutocadFileNames
        End Get
    End Property

    Public ReadOnly Property NoWCF() As Boolean
        Get
            Return _NoWCF
        End Get
    End Property

    ''' <summary>
    ''' The file the client writes the pipe channel of this run into before starting AutoCAD.
    ''' </summary>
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

    Public Property SCIMPipeURL() As String
        Get
            Return _SCIMPipeURL
        End Get
        Set(value As String)
            _SCIMPipeURL = value
        End Set
    End Property

    ''' <summary>
    ''' Setting the channel of this run moves SCIMPipeURL onto it.
    ''' </summary>
    Public Property SCIMTempPipeChannel() As String
        Get
            Return _SCIMTempPipeChannel
        End Get
        Set(value As String)
            _SCIMTempPipeChannel = value
            SCIMPipeURL = SCIMNamedPipeGateWay & "/" & _SCIMTempPipeChannel
        End Set
    End Property

    Public Property SCIMWorkFolder() As String
        Get
            Return _SCIMWorkFolder
        End Get
        Set(value As String)
            _SCIMWorkFolder = value
        End Set
    End Property

    ''' <summary>
    ''' The database the database manager made active; its connection string is kept under
    ''' DBManager\ConnectionStrings by this name.
    ''' </summary>
    Public Property CurrentlyActiveDatabase As String
        Get
            Return CStr(Registry.GetValue(DBMANAGER_KEY, "dbActiveDatabase", ""))
        End Get
        Set(value As String)
            Registry.SetValue(DBMANAGER_KEY, "dbActiveDatabase", value)
        End Set
    End Property

End Class
