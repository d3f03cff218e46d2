Imports Xunit

''' <summary>
''' 001's SetDocActive waits until AutoCAD is quiescent, which it learns from the Editor events that
''' PRELOADSCIM subscribes to with command-center monitoring on, then makes the first document active.
''' </summary>
Public Class SetDocActiveTests

    <Fact>
    Public Sub AfterPreloadScim_SetDocActiveRunsToItsEndAndActivatesTheFirstDocument()
        Using acad As New AcadProcess("PRELOADSCIM", "NEW .", "SetDocActive", "(getvar ""DWGNAME"")")
            Assert.True(Wait.Until(Function() acad.Output.Contains("""Drawing1.dwg"""), 30000), acad.Output)
        End Using
    End Sub

End Class
