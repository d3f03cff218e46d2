Imports telnoRia
Imports valtaVan.clsGlobalEnums
Imports Xunit

<Collection("Database")>
Public Class MaterialTests

    Private ReadOnly Db As DatabaseFixture
    Private ReadOnly Codes As String()
    ''' <summary>
    ''' Every material code this class creates begins with this, so the lists can be narrowed to
    ''' them.
    ''' </summary>
    Private ReadOnly Property Prefix As String
        Get
            Return Db.RunTag & "-M-"
        End Get
    End Property

    ''' <summary>Three materials whose code, description and id orders all differ.</summary>
    Public Sub New(fixture As DatabaseFixture)
        Db = fixture
        Db.Errors.TakeAll()
        ' The codes are C, A, B in insertion order, so ordered by code they come as A, B, C, which
        ' is indexes 1, 2, 0.
        Codes = {Prefix & "C", Prefix & "A", Prefix & "B"}
        ' xUnit builds a new instance for every test, so this runs each time; if the first code
        ' already exists, the three materials were inserted earlier in this run and are reused.
        If Db.Data.Material_Function_GetEntity_Using_MatCode(Codes(0)).ReturnStatus Then Return
        ' The descriptions end in 2, 3, 1, so ordered by description they come as indexes 2, 0, 1.
        Dim descs = {"m " & Db.RunTag & " 2", "m " & Db.RunTag & " 3", "m " & Db.RunTag & " 1"}
        For i = 0 To 2
            Dim mat As New Material With {.MatCode = Codes(i), .MatDesc = descs(i), .Thickness = "0.75", .XDim = "96", .YDim = "48", .Cost = "12.5"}
            Assert.True(Db.Data.Material_Function_Insert_Material(mat).ReturnStatus)
        Next
        Db.Errors.AssertNone()
    End Sub

    Private Function Ours(codesInOrder As IEnumerable(Of String)) As String()
        ' Keeps only this class's codes, in the order the query returned them.
        Return codesInOrder.Where(Function(c) c.StartsWith(Prefix)).ToArray()
    End Function

    <Fact>
    Public Sub ListsMaterialsInEachOrder()
        Assert.Equal({Codes(1), Codes(2), Codes(0)}, Ours(Db.Data.Material_Function_Get_All_Materials(enumMatSortOrder.MatCode).Select(Function(m) m.MatCode)))
        Assert.Equal({Codes(2), Codes(0), Codes(1)}, Ours(Db.Data.Material_Function_Get_All_Materials(enumMatSortOrder.MatDesc).Select(Function(m) m.MatCode)))
        ' By MaterialID the order is the insertion order C, A, B, which is Codes itself.
        Assert.Equal(Codes, Ours(Db.Data.Material_Function_Get_All_Materials(enumMatSortOrder.MatID).Select(Function(m) m.MatCode)))
        Db.Errors.AssertNone()
    End Sub

    <Fact>
    Public Sub ShortListFollowsEachSortOrder()
        Assert.Equal({Codes(1), Codes(2), Codes(0)}, Ours(Db.Data.Material_Function_Get_All_Materials_ShortList(enumMatSortOrder.MatCode).Select(Function(m) m.MatCode)))
        Assert.Equal({Codes(2), Codes(0), Codes(1)}, Ours(Db.Data.Material_Function_Get_All_Materials_ShortList(enumMatSortOrder.MatDesc).Select(Function(m) m.MatCode)))
        Dim byId = Db.Data.Material_Function_Get_All_Materials_ShortList(enumMatSortOrder.MatID).Where(Function(m) m.MatCode.StartsWith(Prefix)).ToList()
        Assert.Equal(Codes, byId.Select(Function(m) m.MatCode).ToArray())
        ' The short list still carries Thickness as inserted.
        Assert.Equal("0.75", byId(0).Thickness)
        Db.Errors.AssertNone()
    End Sub

    <Fact>
    Public Sub FindsAMaterialByCodeAndById()
        Dim byCode = Db.Data.Material_Function_GetEntity_Using_MatCode(Codes(2))
        Assert.True(byCode.ReturnStatus)
        ' XDim comes back as the "96" set in the constructor.
        Assert.Equal("96", byCode.XDim)
        ' The id from the code lookup matches the entity's MaterialID and finds the same material
        ' again.
        Dim id = Db.Data.Material_Function_Return_MaterialID_from_MatCode(Codes(2))
        Assert.Equal(byCode.MaterialID, id)
        Dim byId = Db.Data.Material_Function_GetEntity_Using_MaterialID(id)
        Assert.True(byId.ReturnStatus)
        Assert.Equal(Codes(2), byId.MatCode)
        Db.Errors.AssertNone()
    End Sub

    <Fact>
    Public Sub AnUnknownCodeIsReportedAndATakenCodeIsFound()
        Assert.False(Db.Data.Material_Function_GetEntity_Using_MatCode(Db.RunTag & "-none").ReturnStatus)
        ' An unknown code gives -1 instead of an id.
        Assert.Equal(-1L, Db.Data.Material_Function_Return_MaterialID_from_MatCode(Db.RunTag & "-none"))
        ' Padding and lower case are expected to still match a stored code.
        Assert.True(Db.Data.Material_Function_Validate_Material_Code(" " & Codes(1).ToLower() & " ").ReturnValueBoolean)
        Assert.False(Db.Data.Material_Function_Validate_Material_Code(Db.RunTag & "-none").ReturnValueBoolean)
        Db.Errors.AssertNone()
    End Sub

    <Fact>
    Public Sub UpdatesAndDeletesAMaterial()
        Dim code = Db.RunTag & "-UPD"
        ' Only the code, description and thickness are set; the other fields are left unset.
        Assert.True(Db.Data.Material_Function_Insert_Material(New Material With {.MatCode = code, .MatDesc = "m " & Db.RunTag & " upd", .Thickness = "0.75"}).ReturnStatus)
        Dim mat = Db.Data.Material_Function_GetEntity_Using_MatCode(code)
        mat.Thickness = "0.5"
        Assert.True(Db.Data.Material_Function_Update_Material_Record(mat).ReturnStatus)
        Assert.Equal("0.5", Db.Execute("SELECT Thickness FROM Material WHERE MaterialID = @p0", mat.MaterialID))
        ' An id no row has is not updated.
        Assert.False(Db.Data.Material_Function_Update_Material_Record(New Material With {.MaterialID = -5, .MatCode = code}).ReturnStatus)
        ' The failed update leaves the real material in place.
        Assert.True(Db.Data.Material_Function_DoesExist_By_Code(code))

        ' The first delete reports 1 row, and the repeat reports 0.
        Assert.Equal(1, Db.Data.Material_Function_Delete_Material(mat.MaterialID).ReturnValueInteger)
        Assert.False(Db.Data.Material_Function_DoesExist_By_Code(code))
        Assert.Equal(0, Db.Data.Material_Function_Delete_Material(mat.MaterialID).ReturnValueInteger)
        ' The edited material is still tracked as modified while its row is gone, so a later save
        ' would hit a concurrency conflict; the pending edit is dropped here.
        Db.Data.RollBackAllChanges()
        Db.Errors.AssertNone()
    End Sub

    <Fact>
    Public Sub FindsThePartsOfAMaterialByItsDescription()
        Dim job As New JobRecord(Db.Data.Container_DefaultJob, True) With {.JobName = Db.RunTag & " parts by material"}
        Assert.True(Db.Data.Job_Function_InsertNewJobRecord(job).ReturnStatus)
        ' PartMaterial holds the description of Codes(2), not a code, because parts are found by
        ' description.
        Assert.True(Db.Data.PartRecord_Function_InsertNewRecord(New PartRecord With {.PartGUID = Guid.NewGuid().ToString("B"), .JobGUID = job.JobGUID,
            .PartName = "Side", .PassedPartName = "Side", .PartNum = 1, .PartMaterial = "m " & Db.RunTag & " 1", .XDim = "30", .YDim = "20", .ZDim = "0.75", .Qty = "1"}).ReturnStatus)
        ' Assert.Single both checks that there is one match and hands it back for the name check.
        Assert.Equal("Side", Assert.Single(Db.Data.PartRecord_Function_GetAllPartsByMaterialDesc("m " & Db.RunTag & " 1")).PartName)
        ' A description no material has gives an empty list marked "NM".
        Dim none = Db.Data.PartRecord_Function_GetAllPartsByMaterialDesc(Db.RunTag & "-none")
        Assert.Empty(none)
        Assert.Equal("NM", none.ReturnStatusMessage)
        Db.Errors.AssertNone()
    End Sub

    <Fact>
    Public Sub GivesAMaterialANewGuid()
        Dim id = Db.Data.Material_Function_Return_MaterialID_from_MatCode(Codes(1))
        ' The old GUID is read straight from the table to compare after the update.
        Dim before = Db.Execute("SELECT MaterialGUID FROM Material WHERE MaterialID = @p0", id)
        ' CInt is used because the lookup returns a Long id.
        Assert.True(Db.Data.Material_Function_Update_Material_Column_MaterialGUID(CInt(id)).ReturnStatus)
        Assert.NotEqual(before, Db.Execute("SELECT MaterialGUID FROM Material WHERE MaterialID = @p0", id))
        ' An id no row has is not updated.
        Assert.False(Db.Data.Material_Function_Update_Material_Column_MaterialGUID(-5).ReturnStatus)
        Db.Errors.AssertNone()
    End Sub

    <Fact>
    Public Sub GivesEachMaterialWithoutAGuidOne()
        Dim id = Db.Data.Material_Function_Return_MaterialID_from_MatCode(Codes(2))
        Db.Data.Material_Function_Utility_CheckForMissingGUIDS()
        ' 38 is the length of a GUID in braced form: 32 hex digits, 4 hyphens and 2 braces.
        Assert.Equal(38, CStr(Db.Execute("SELECT MaterialGUID FROM Material WHERE MaterialID = @p0", id)).Length)
        Db.Errors.AssertNone()
    End Sub

    <Fact>
    Public Sub AMaterialTakenOffTheListOnlyStaysInTheDatabase()
        Dim code = Db.RunTag & "-OFF"
        Assert.True(Db.Data.Material_Function_Insert_Material(New Material With {.MatCode = code, .MatDesc = "m " & Db.RunTag & " off", .Thickness = "0.75"}).ReturnStatus)
        Dim list = Db.Data.Material_Function_Get_All_Materials(enumMatSortOrder.MatCode)
        ' Removing the material from the returned list and saving does not delete the row; the
        ' code still exists afterwards.
        list.Remove(list.Single(Function(m) m.MatCode = code))
        Db.Data.SaveChanges("test")
        Assert.True(Db.Data.Material_Function_DoesExist_By_Code(code))
        Db.Errors.AssertNone()
    End Sub

End Class
