Imports telnoRia
Imports Xunit

<Collection("Database")>
Public Class LabelTests

    Private ReadOnly Db As DatabaseFixture

    Public Sub New(fixture As DatabaseFixture)
        Db = fixture
        Db.Errors.TakeAll()
    End Sub

    ''' <summary>
    ''' Builds a part-label configuration with a fixed DPI, image format and naming scheme; only the
    ''' name and template vary between calls.
    ''' </summary>
    Private Function NewConfig(name As String, template As String) As LabelConfiguration
        Dim config As New LabelConfiguration With {.PrimGUID = Guid.NewGuid().ToString("B"), .Name = name, .PartLabelEnabled = True,
            .PartLabelTemplate = template, .LabelImageDPI = 300, .ImageFormat = "PNG", .PartLabelNamingScheme = "{JOB}_{PART}"}
        ' The errors collected so far become the assertion's message, so a failed insert shows
        ' why.
        Assert.True(Db.Data.LabelConfiguration_InsertLabelConfiguration(config).ReturnStatus, Db.Errors.TakeAll())
        Return config
    End Function

    <Fact>
    Public Sub LoadsTheLabelCaptions()
        ' Checks only that the captions load and the container is filled; their contents are not
        ' examined.
        Assert.True(Db.Data.Ancillary_List_Functions_LoadLabelCaptions().ReturnStatus)
        Assert.NotNull(Db.Data.Container_LabelCaptions)
        Db.Errors.AssertNone()
    End Sub

    <Fact>
    Public Sub StoresLabelConfigurationsAndTheirJobs()
        Dim parts = NewConfig(Db.RunTag & " parts", "part.lbl")
        Dim sheets = NewConfig(Db.RunTag & " sheets", "sheet.lbl")
        Dim other = NewConfig(Db.RunTag & " other", "other.lbl")
        ' A changed template is stored.
        other.PartLabelTemplate = "other2.lbl"
        Assert.True(Db.Data.LabelConfiguration_UpdateLabelConfiguration(other).ReturnStatus)
        Assert.Equal("other2.lbl", Db.Data.LabelConfiguration_GetConfigByName(Db.RunTag & " other").PartLabelTemplate)
        ' A fresh GUID with no job row; two of the three configurations are linked to it, and
        ' other is left unlinked.
        Dim job = Guid.NewGuid().ToString("B")
        For Each c In {parts, sheets}
            Assert.True(Db.Data.LabelAssoc_InsertLabelAssoc(New XREF_JobRecord_LabelConfiguration With {.PrimGUID = Guid.NewGuid().ToString("B"), .JobGUID = job, .ConfigGUID = c.PrimGUID, .Active = True, .OutputTNP = False, .OutputSaw = False}).ReturnStatus)
        Next

        ' Filtered by RunTag because configurations from other runs share the table.
        Assert.Equal(3, Db.Data.LabelConfiguration_GetAllLabelConfigs().Where(Function(c) c.Name.StartsWith(Db.RunTag)).Count())
        Dim byName = Db.Data.LabelConfiguration_GetConfigByName(Db.RunTag & " sheets")
        Assert.Equal({"sheet.lbl", "PNG"}, {byName.PartLabelTemplate, byName.ImageFormat})
        Assert.Equal(300, Db.Data.LabelConfiguration_GetConfigByConfigGUID(parts.PrimGUID).LabelImageDPI)
        ' Only the two linked configurations come back, with parts before sheets.
        Assert.Equal({Db.RunTag & " parts", Db.RunTag & " sheets"}, Db.Data.LabelConfiguration_GetLabelConfigsByJobGUID(job).Select(Function(c) c.Name).ToArray())
        Assert.Equal(2, Db.Data.LabelAssoc_LabelAssocByJobGUID(job).Count)
        Db.Errors.AssertNone()
    End Sub

    <Fact>
    Public Sub AnUnknownNameOrJobFindsNothing()
        ' Each unknown name or job gives Nothing rather than an empty collection.
        Assert.Null(Db.Data.LabelConfiguration_GetConfigByName(Db.RunTag & " missing"))
        Assert.Null(Db.Data.LabelAssoc_LabelAssocByJobGUID(Guid.NewGuid().ToString("B")))
        Assert.Null(Db.Data.LabelConfiguration_GetLabelConfigsByJobGUID(Guid.NewGuid().ToString("B")))
        Db.Errors.AssertNone()
    End Sub

End Class
