Imports Microsoft.Win32
Imports Xunit
Imports scWCFCommonIntf

Public Class clsCommonSettingsTests
    Implements IDisposable

    Private Const SCIM_KEY As String = "HKEY_CURRENT_USER\SOFTWARE\BRAVINOR.COM\Applications\Solid-CIM3D"
    Private Const DB_KEY As String = "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager"
    Private ReadOnly _kept As New List(Of Tuple(Of String, String, Object))

    ''' <summary>The values these tests set are put back as they were afterwards.</summary>
    Public Sub New()
        For Each k In {SCIM_KEY, DB_KEY}
            For Each v In {"ACAD1", "ACAD3", "CurrentAcadPath", "AutocadFileNames", "DebugMode", "SCIMNamedPipeGateWay", "WCFFlagFileName", "dbActiveDatabase"}
                _kept.Add(Tuple.Create(k, v, Registry.GetValue(k, v, Nothing)))
            Next
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each t In _kept
            If t.Item3 IsNot Nothing Then
                Registry.SetValue(t.Item1, t.Item2, t.Item3)
            Else
                Using k = Registry.CurrentUser.OpenSubKey(t.Item1.Substring("HKEY_CURRENT_USER\".Length), True)
                    If k IsNot Nothing Then k.DeleteValue(t.Item2, False)
                End Using
            End If
        Next
    End Sub

    ''' <summary>The settings program keeps the AutoCAD paths under the Solid-CIM3D key; the add-ins read them from there.</summary>
    <Fact>
    Public Sub ReadsTheAutoCADPathsTheSettingsProgramKeeps()
        Registry.SetValue(SCIM_KEY, "ACAD1", "/opt/acad/2023/acad.exe")
        Registry.SetValue(SCIM_KEY, "ACAD3", "/opt/acad/2025/acad.exe")
        Registry.SetValue(SCIM_KEY, "CurrentAcadPath", Registry.GetValue(SCIM_KEY, "ACAD1", ""))
        Registry.SetValue(SCIM_KEY, "AutocadFileNames", "acad.exe,acadm.exe")
        Dim s As New clsCommonSettings
        Assert.Equal("/opt/acad/2023/acad.exe", s.CurrentAcadPath)
        Assert.Equal("/opt/acad/2025/acad.exe", s.ACAD3)
        Assert.Equal({"acad.exe", "acadm.exe"}, s.AutocadFileNames.ToArray)
        Assert.False(s.NoWCF)
    End Sub

    ''' <summary>The client's fallback sets CurrentAcadPath; the next run starts from the path it chose.</summary>
    <Fact>
    Public Sub APathAClientChoosesIsReadByTheNextInstance()
        Dim s As New clsCommonSettings
        s.CurrentAcadPath = "/opt/acad/2024/acad.exe"
        s.DebugMode = False
        Dim t As New clsCommonSettings
        Assert.Equal("/opt/acad/2024/acad.exe", t.CurrentAcadPath)
        Assert.False(t.DebugMode)
    End Sub

    ''' <summary>
    ''' The channel the client writes to the flag file becomes the pipe it calls; the gateway and the
    ''' flag file come from settings, so both ends can be pointed at this machine.
    ''' </summary>
    <Fact>
    Public Sub TheRunChannelMovesThePipeURLUnderTheGatewaySet()
        Assert.EndsWith("/PipeReverse", New clsCommonSettings().SCIMPipeURL)
        Registry.SetValue(SCIM_KEY, "SCIMNamedPipeGateWay", "/tmp")
        Registry.SetValue(SCIM_KEY, "WCFFlagFileName", "/tmp/scim/StartWCFServer.txt")
        Dim s As New clsCommonSettings
        s.SCIMTempPipeChannel = "1234"
        Assert.Equal("/tmp/1234", s.SCIMPipeURL)
        Assert.Equal("/tmp/scim/StartWCFServer.txt", s.WCFFlagFileName)
    End Sub

    ''' <summary>The database manager keeps the active database; 006 looks its connection string up by that name.</summary>
    <Fact>
    Public Sub ReadsTheActiveDatabaseTheDatabaseManagerKeeps()
        Registry.SetValue(DB_KEY, "dbActiveDatabase", "Shop1")
        Assert.Equal("Shop1", New clsCommonSettings().CurrentlyActiveDatabase)
    End Sub

    ''' <summary>The contract must load as a WCF service contract for the ChannelFactory client.</summary>
    <Fact>
    Public Sub TheContractIsAValidWCFContract()
        Dim cd = System.ServiceModel.Description.ContractDescription.GetContract(GetType(interSCIM__AutoCad_WCF_API))
        Assert.Contains(cd.Operations, Function(o) o.Name = "ActiveDocSendCommand")
        Assert.Contains(cd.Operations, Function(o) o.Name = "AttemptContact")
    End Sub

End Class
