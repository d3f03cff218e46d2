Imports Autodesk.AutoCAD.ApplicationServices
Imports CabinetRecognition
Imports Xunit

Public Class SettingsTests

    ' The second-shift codes set the HMI names; the detectors read the ZALVEBEX/Dalnovex names.
    <Fact>
    Public Sub SecondShiftCodesReachTheDetectorSettings()
        Dim saved As String = Settings.SecondShift
        Try
            Settings.ZALVEBEXApplication = False : Settings.ZALVEBEXTrap_Part = False
            Settings.ZALVEBEX_PanelizationToggleCheck = False : Settings.ZALVEBEX_Casegoods = False : Settings.DalnovexSS = False
            Settings.SecondShift = "hmi, Trap,1937,CASE,FMN"
            SupportFunctions.EnableSecondShifts()
            Assert.True(Settings.ZALVEBEXApplication)
            Assert.True(Settings.ZALVEBEXTrap_Part)
            Assert.True(Settings.SuppressPanels)
            Assert.True(Settings.ZALVEBEX_PanelizationToggleCheck)
            Assert.True(Settings.ZALVEBEX_Casegoods)
            Assert.True(Settings.DalnovexSS)
        Finally
            Settings.SecondShift = saved
            Settings.ZALVEBEXApplication = False : Settings.ZALVEBEXTrap_Part = False
            Settings.ZALVEBEX_PanelizationToggleCheck = False : Settings.ZALVEBEX_Casegoods = False : Settings.DalnovexSS = False
        End Try
    End Sub

    ' The settings file keeps lengths in inches; a metric drawing scales them by 25.4 once, as they are loaded.
    <Fact>
    Public Sub MetricLengthsAreScaledOnceFromTheDefaultsAndFromAnOlderSettingsFile()
        Core.Application.DocumentManager.Add("")
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "scim-settings-" & Guid.NewGuid().ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(dir)
        Dim fixedDir = Settings.AppSettingsFolder
        Settings.AppSettingsFolder = dir
        Try
            ' a first start in a metric drawing, from the defaults
            SCIMSET_StandAlone.GetSolidCIMSettings()
            Dim inches As Double = Settings.Maxthickness
            IO.File.Move(dir & "Settings.xml", dir & "Inches.xml")
            Core.Application.SetSystemVariable("MEASUREMENT", 1)
            SCIMSET_StandAlone.GetSolidCIMSettings()
            Assert.Equal(inches * 25.4, Settings.Maxthickness, 6)

            ' a first start from an older install's line-based file: it is converted to Settings.xml, which the next
            ' start reads
            IO.File.Delete(dir & "Settings.xml")
            IO.File.WriteAllLines(dir & "Settings.scim", {"Solid-CIM 3D Settings File     Version: ", "6", "1.5", "0.125", "1.375",
                                  "Yes", "0.75", "0.25", "Yes", "0.5", "0.25", "0.5", "0.25", "0.1", "No", "No", "2", "No", "8", "253", "50"})
            SCIMSET_StandAlone.GetSolidCIMSettings()
            Assert.Equal(1.5 * 25.4, Settings.Maxthickness, 6)
            SCIMSET_StandAlone.GetSolidCIMSettings()
            Assert.Equal(1.5 * 25.4, Settings.Maxthickness, 6)
            Assert.Equal(0.75 * 25.4, Settings.DadoMaxWidth, 6)
        Finally
            ' the settings in inches again, as the tests after this one expect them
            Core.Application.SetSystemVariable("MEASUREMENT", 0)
            IO.File.Copy(dir & "Inches.xml", dir & "Settings.xml", True)
            SCIMSET_StandAlone.GetSolidCIMSettings()
            Settings.AppSettingsFolder = fixedDir
        End Try
    End Sub

End Class
