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

End Class
