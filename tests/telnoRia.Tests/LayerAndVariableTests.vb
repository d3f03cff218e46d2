Imports telnoRia
Imports Xunit

<Collection("Database")>
Public Class LayerAndVariableTests

    Private ReadOnly Db As DatabaseFixture

    Public Sub New(fixture As DatabaseFixture)
        Db = fixture
        Db.Errors.TakeAll()
    End Sub

    ''' <summary>
    ''' Braced "B" form, the same shape as every GUID these tests store.
    ''' </summary>
    Private Function NewGuid() As String
        Return Guid.NewGuid().ToString("B")
    End Function

    <Fact>
    Public Sub StoresAndReloadsTheLayerLists()
        ' Priorities run against insertion order, with CUT 2 before PROFILE 1, so the reload must
        ' reorder them.
        For Each p In {(2L, "CUT"), (1L, "PROFILE")}
            Db.Data.InsertNewOutsideLayer(New OutsideLayer With {.OutsideLayerGUID = NewGuid(), .LayerName = Db.RunTag & p.Item2, .Priority = p.Item1})
            Db.Data.InsertNewInsideLayer(New InsideLayer With {.InsideLayerGUID = NewGuid(), .LayerName = Db.RunTag & p.Item2, .Priority = p.Item1})
        Next
        Db.Data.InsertNewExcludedeLayer(New ExcLayer With {.ExcLayerGUID = NewGuid(), .LayerName = Db.RunTag & "DIM"})
        Db.Errors.AssertNone()

        ' The lists asserted on below are the ones these loads fill.
        Assert.True(Db.Data.Ancillary_List_Functions_LoadOutsideLayers().ReturnStatus)
        Assert.True(Db.Data.Ancillary_List_Functions_LoadInsideLayers().ReturnStatus)
        Assert.True(Db.Data.Ancillary_List_Functions_LoadExcludeLayers().ReturnStatus)
        ' Outside and inside layers come by priority.
        Assert.Equal({Db.RunTag & "PROFILE", Db.RunTag & "CUT"}, Db.Data.Entity_List_OutsideLayers.Select(Function(l) l.LayerName).Where(Function(n) n.StartsWith(Db.RunTag)).ToArray())
        Assert.Equal({Db.RunTag & "PROFILE", Db.RunTag & "CUT"}, Db.Data.Entity_List_InsideLayers.Select(Function(l) l.LayerName).Where(Function(n) n.StartsWith(Db.RunTag)).ToArray())
        Assert.Single(Db.Data.Entity_List_ExcludeLayers.Where(Function(l) l.LayerName = Db.RunTag & "DIM"))
        Db.Errors.AssertNone()
    End Sub

    <Fact>
    Public Sub SavesLayersAddedToTheListAndEditsOfLoadedOnes()
        Dim added As New OutsideLayer With {.OutsideLayerGUID = NewGuid(), .LayerName = Db.RunTag & "ADDED", .Priority = 7}
        ' The layer is only added to the list; SaveChanges is what stores it, with no insert call.
        Db.Data.Entity_List_OutsideLayers.Add(added, True)
        Db.Data.SaveChanges("test")
        ' Reloading shows the layer came back from the table with its priority of 7.
        Db.Data.Ancillary_List_Functions_LoadOutsideLayers()
        Dim loaded = Db.Data.Entity_List_OutsideLayers.Single(Function(l) l.LayerName = Db.RunTag & "ADDED")
        Assert.Equal(7L, loaded.Priority)

        ' Editing the loaded entity and saving is enough; the raw query confirms that the new name
        ' is in the row.
        loaded.LayerName = Db.RunTag & "RENAMED"
        Db.Data.SaveChanges("test")
        Assert.Equal(Db.RunTag & "RENAMED", Db.Execute("SELECT LayerName FROM OutsideLayer WHERE OutsideLayerGUID = @p0", added.OutsideLayerGUID))
        Db.Errors.AssertNone()
    End Sub

    <Fact>
    Public Sub AnEditOfALayerDeletedElsewhereIsReportedAndUndone()
        Dim layer As New OutsideLayer With {.OutsideLayerGUID = NewGuid(), .LayerName = Db.RunTag & "GONE", .Priority = 7}
        Db.Data.Entity_List_OutsideLayers.Add(layer, True)
        Db.Data.SaveChanges("test")
        ' The row is deleted with SQL, out of view of the data layer, so the edit saved next
        ' targets a missing row.
        Db.Execute("DELETE FROM OutsideLayer WHERE OutsideLayerGUID = @p0", layer.OutsideLayerGUID)
        layer.LayerName = Db.RunTag & "EDITED"
        Db.Data.SaveChanges("test")
        Assert.Contains("DbUpdateConcurrencyException", Db.Errors.TakeAll())
        ' Besides logging the exception, the save puts the in-memory name back to its stored
        ' value.
        Assert.Equal(Db.RunTag & "GONE", layer.LayerName)
    End Sub

    <Fact>
    Public Sub AnAuditRecordTakenOffTheListOnlyStaysInTheDatabase()
        Dim text As String = Db.RunTag & "AUDIT"
        ' Inserted with SQL, so the row exists before the list is built around the loaded entity.
        Db.Execute("INSERT INTO AuditTrail (AuditText) VALUES (@p0)", text)
        Dim item = bsGlobals.AutomationDB.AuditTrails.ToList().Single(Function(a) a.AuditText = text)
        Dim list As New AuditTrail_List(New List(Of AuditTrail) From {item})
        ' Removing with False takes the item off the list only; after SaveChanges the row count is
        ' still 1.
        list.Remove(item, False)
        Db.Data.SaveChanges("test")
        Assert.Equal(1L, CLng(Db.Execute("SELECT COUNT(*) FROM AuditTrail WHERE AuditText = @p0", text)))
    End Sub

    <Fact>
    Public Sub ALayerStoredTwiceIsReportedAndKeptOnce()
        Dim layer As New ExcLayer With {.ExcLayerGUID = NewGuid(), .LayerName = Db.RunTag & "TWICE"}
        Db.Data.InsertNewExcludedeLayer(layer)
        ' The second insert of the same GUID fails and is logged under the method's name; the
        ' reload shows one row.
        Db.Data.InsertNewExcludedeLayer(layer)
        ' TakeAll returns and empties the logged error, so no AssertNone follows.
        Assert.Contains("InsertNewExcludedeLayer", Db.Errors.TakeAll())
        Db.Data.Ancillary_List_Functions_LoadExcludeLayers()
        Assert.Single(Db.Data.Entity_List_ExcludeLayers.Where(Function(l) l.LayerName = layer.LayerName))
    End Sub

    <Fact>
    Public Sub StoresTaggedVariablesOfAPart()
        Dim part = NewGuid()
        ' The first two variables carry an empty formula; only AREA has one, which is checked
        ' below.
        For Each v In {("EDGE", "1", ""), ("GRAIN", "H", ""), ("AREA", "600", "X*Y")}
            Db.Data.TagVar_Functions_InsertNewTaggedVar(New TagVar With {.TaggedVarGUID = NewGuid(), .PartGUId = part, .VarName = v.Item1, .VarValue = v.Item2, .VarFormula = v.Item3})
        Next
        Dim vars = Db.Data.TagVar_Functions_GetTaggedVarsByPart(part)
        Assert.Equal({"AREA", "EDGE", "GRAIN"}, vars.Select(Function(v) v.VarName).OrderBy(Function(n) n).ToArray())
        Assert.Equal("X*Y", vars.First(Function(v) v.VarName = "AREA").VarFormula)
        Assert.True(Db.Data.TagVar_Functions_GetVarsByPartAndName(part, "GRAIN").ReturnValueBoolean)
        Assert.False(Db.Data.TagVar_Functions_GetVarsByPartAndName(part, "COLOR").ReturnValueBoolean)
        ' A part with no variables gives an empty list, not Nothing.
        Assert.Empty(Db.Data.TagVar_Functions_GetTaggedVarsByPart(NewGuid()))
        Db.Errors.AssertNone()
    End Sub

    <Fact>
    Public Sub DynamicVariablesAreFoundByJobAndName()
        Dim job = NewGuid()
        For Each v In {("WIDTH", "30"), ("HEIGHT", "34.5")}
            Db.Data.DynVar_Functions_Insert_New_DynVar(New DynVar With {.DynGUID = NewGuid(), .JobGUID = job, .DynVarName = v.Item1, .VarValue = v.Item2})
        Next
        ' Sorted as strings: "30" comes before "34.5" because '0' sorts before '4'.
        Assert.Equal({"30", "34.5"}, Db.Data.DynVar_Functions_GetDynVarsByJobGUID(job).Select(Function(v) v.VarValue).OrderBy(Function(x) x).ToArray())
        Assert.True(Db.Data.DynVar_Functions_DoesVarExistByJobAndName(job, "HEIGHT").ReturnValueBoolean)
        Assert.False(Db.Data.DynVar_Functions_DoesVarExistByJobAndName(job, "COLOR").ReturnValueBoolean)
        Db.Errors.AssertNone()
    End Sub

    <Fact>
    Public Sub UpdatesDynamicAndTaggedVariables()
        ' Neither variable needs a real job or part row; fresh GUIDs are enough.
        Dim dynVar As New DynVar With {.DynGUID = NewGuid(), .JobGUID = NewGuid(), .DynVarName = "WIDTH", .VarValue = "30"}
        Dim tagVar As New TagVar With {.TaggedVarGUID = NewGuid(), .PartGUId = NewGuid(), .VarName = "EDGE", .VarValue = "1"}
        Db.Data.DynVar_Functions_Insert_New_DynVar(dynVar)
        Db.Data.TagVar_Functions_InsertNewTaggedVar(tagVar)
        dynVar.VarValue = "36"
        tagVar.VarValue = "2"
        ' Each update reports one row changed, and the raw queries confirm the new values.
        Assert.Equal(1, Db.Data.DynVar_Functions_Update_DynVar(dynVar).ReturnInteger)
        Assert.Equal(1, Db.Data.TagVar_Functions_UpdateTaggedVars(tagVar).ReturnInteger)
        Assert.Equal("36", Db.Execute("SELECT VarValue FROM DynVar WHERE DynGUID = @p0", dynVar.DynGUID))
        Assert.Equal("2", Db.Execute("SELECT VarValue FROM TagVar WHERE TaggedVarGUID = @p0", tagVar.TaggedVarGUID))
        Db.Errors.AssertNone()
    End Sub

    <Fact>
    Public Sub SortsDynamicVariablesBySortIDInTheOrderAskedFor()
        ' An in-memory list with SortIDs 1, 3, 2; no database is touched.
        Dim list As New DynVar_List(New List(Of DynVar) From {New DynVar With {.DynVarName = "WIDTH", .SortID = 1},
            New DynVar With {.DynVarName = "HEIGHT", .SortID = 3}, New DynVar With {.DynVarName = "DEPTH", .SortID = 2}})
        ' DES orders by SortID 3, 2, 1, giving HEIGHT, DEPTH, WIDTH; ASC then reverses that order.
        list.SortMe(DynVar_List.SortFields.SortID, DynVar_List.SortOrderEnum.DES)
        Assert.Equal({"HEIGHT", "DEPTH", "WIDTH"}, list.Select(Function(v) v.DynVarName).ToArray())
        list.SortMe(DynVar_List.SortFields.SortID, DynVar_List.SortOrderEnum.ASC)
        Assert.Equal({"WIDTH", "DEPTH", "HEIGHT"}, list.Select(Function(v) v.DynVarName).ToArray())
        Db.Errors.AssertNone()
    End Sub

End Class
