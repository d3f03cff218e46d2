Imports System.IO
Imports Xunit
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI

Public Class CommandTests

    Private Function TempDir() As String
        Dim d = Path.Combine(Path.GetTempPath(), "scimconnect-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function

    ''' <summary>An executable standing at the path the command names; it leaves a mark when started.</summary>
    Private Function Program(dir As String, name As String) As String
        Dim marker = Path.Combine(dir, name & ".started")
        File.WriteAllText(Path.Combine(dir, name), "#!/bin/sh" & vbLf & "touch '" & marker & "'" & vbLf)
        Process.Start("chmod", "+x """ & Path.Combine(dir, name) & """").WaitForExit()
        Return marker
    End Function

    Private Shared Function Started(marker As String) As Boolean
        For i = 1 To 50
            If File.Exists(marker) Then Return True
            Threading.Thread.Sleep(100)
        Next
        Return False
    End Function

    Private Function Run(cmd As IExternalCommand, doc As Document) As Result
        Dim uiapp As New UIApplication With {.ActiveUIDocument = New UIDocument(doc)}
        Return cmd.Execute(New ExternalCommandData(uiapp), "", New ElementSet)
    End Function

    <Fact>
    Public Sub SettingsAndHelpStartWhatTheyName()
        Dim dir = TempDir() & "/"
        Dim settingsMark = Program(dir, "Solid-Cim Settings.exe")
        Dim helpMark = Program(dir, "Solid-CIM3D.chm")
        Assert.Equal(Result.Succeeded, Run(New Global.SCIMConnect.SCIMSettingsCommand With {.AppFolder = dir}, New Document("Empty")))
        Assert.True(Started(settingsMark))
        Assert.Equal(Result.Succeeded, Run(New Global.SCIMConnect.SCIMHelpCommand With {.AppFolder = dir}, New Document("Empty")))
        Assert.True(Started(helpMark))
    End Sub

    ''' <summary>
    ''' A view with no parts: the connection file gets its header only, no drawing is exported and
    ''' AutoCAD is not started.
    ''' </summary>
    <Fact>
    Public Sub ConnectOnADocumentWithNoPartsWritesOnlyTheHeader()
        Dim dir = TempDir()
        Dim doc As New Document("Empty Model")
        doc.Add(New Material With {.Name = "Maple 3/4"})
        Dim keep = Environment.CurrentDirectory
        Environment.CurrentDirectory = dir
        Try
            Assert.Equal(Result.Succeeded, Run(New Global.SCIMConnect.SCIMConnectCommand, doc))
        Finally
            Environment.CurrentDirectory = keep
        End Try
        Dim lines = File.ReadAllLines(Path.Combine(dir, "C:\zalrelio_work\temp.iscc"))
        Assert.Equal(3, lines.Length)
        Assert.Equal("C:\zalrelio_work\Empty Model.dwg", lines(1))
        Assert.Empty(Directory.GetFiles(dir, "*.dwg"))
    End Sub

    ''' <summary>
    ''' Connect on a cabinet: the parts go into the connection file and the drawing, the AutoCAD host
    ''' (started by the settings' path) inserts that drawing, and SCIMCONNECT names its solids from the
    ''' file and saves it before SCIM stops at the licence check.
    ''' </summary>
    <Fact>
    Public Sub ConnectExportsThePartsAndDrivesAutoCADToSCIMConnectOnTheDrawing()
        Dim dir = TempDir()
        Dim doc As New Document("Cabinet")
        Dim maple = doc.Add(New Material With {.Name = "Maple 3/4"})
        Dim air = doc.Add(New Material With {.Name = "Air"})
        doc.Add(New Part With {.Name = "Part", .MaterialId = maple.Id, .DX = 0.0625, .DY = 1.9375, .DZ = 2.5}).SetParameter("Mark", "Left Side")
        doc.Add(New Part With {.Name = "Part", .MaterialId = maple.Id, .X = 2.9375, .DX = 0.0625, .DY = 1.9375, .DZ = 2.5}).SetParameter("Mark", "Right Side")
        doc.Add(New Part With {.Name = "Part", .MaterialId = maple.Id, .X = 0.0625, .Z = 2.4375, .DX = 2.875, .DY = 1.9375, .DZ = 0.0625})
        doc.Add(New Part With {.Name = "Part", .MaterialId = air.Id, .X = 0.0625, .DX = 2.875, .DY = 1.8, .DZ = 0.01})
        Dim keep = Environment.CurrentDirectory
        Using acad As New AcadHost(dir)
            acad.FinishAfterLicenceCheck()
            ' SCIMCONNECT takes the file only if its unpadded minute stamp is within 1 of its own: not across a minute :09 or :59
            If Date.Now.Second > 50 Then Threading.Thread.Sleep((61 - Date.Now.Second) * 1000)
            Environment.CurrentDirectory = dir
            Try
                Assert.Equal(Result.Succeeded, Run(New Global.SCIMConnect.SCIMConnectCommand, doc))
            Finally
                Environment.CurrentDirectory = keep
            End Try
            Assert.Contains("SCIM Lock not found", acad.Output)
        End Using
        Dim lines = File.ReadAllLines(Path.Combine(dir, "C:\zalrelio_work\temp.iscc"))
        Assert.Equal({"Left Side", "Right Side", "Part_1"}, {lines(3), lines(15), lines(27)})
        ' The drawing SCIMCONNECT saved: the three solids as the export wrote them (last part first), each named
        ' after its part from the file.
        Dim names = AcadHost.XDataOfSolids(Path.Combine(dir, "C:\zalrelio_work\Cabinet.dwg"), "CREC_NAME")
        Assert.Equal({"Part_1", "Right Side", "Left Side"}, names.ToArray)
    End Sub

End Class
