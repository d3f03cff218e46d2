Imports telnoRia
Imports Xunit

<Collection("Database")>
Public Class ScrapTests

    Private ReadOnly Db As DatabaseFixture

    Public Sub New(fixture As DatabaseFixture)
        Db = fixture
        Db.Errors.TakeAll()
    End Sub

    Private Function NewMaterial(code As String) As Material
        ' The insert result is not checked; the material is read back by code, so the returned
        ' object carries the MaterialID the database gave it.
        Db.Data.Material_Function_Insert_Material(New Material With {.MatCode = code, .MatDesc = "scrap test " & code, .Thickness = "0.5"})
        Return Db.Data.Material_Function_GetEntity_Using_MatCode(code)
    End Function

    <Fact>
    Public Sub InsertsScrapAndListsItByMaterial()
        Dim plywood = NewMaterial(Db.RunTag & "-PLY")
        Dim mdf = NewMaterial(Db.RunTag & "-MDF")
        Dim ids As New List(Of Long)
        For Each s In {New Scrap With {.MaterialID = plywood.MaterialID, .MaterialCode = plywood.MatCode, .XDim = "40", .YDim = "20", .Qty = 1},
                       New Scrap With {.MaterialID = plywood.MaterialID, .MaterialCode = plywood.MatCode, .XDim = "30", .YDim = "25", .Qty = 2},
                       New Scrap With {.MaterialID = mdf.MaterialID, .MaterialCode = mdf.MatCode, .XDim = "60", .YDim = "10", .Qty = 1}}
            ids.Add(Db.Data.InsertScrapReturnID(s))
        Next
        ' Each insert returns a new id, positive and rising in insertion order; the ids are shown
        ' if this check fails.
        Assert.True(ids(0) > 0 AndAlso ids(1) > ids(0) AndAlso ids(2) > ids(1), String.Join(",", ids))

        ' Only the two plywood pieces come back, in id order, so the 40 by 20 piece is first.
        Dim ofPlywood = Db.Data.GetAllScrapByMaterialIDList(plywood.MaterialID)
        Assert.Equal({ids(0), ids(1)}, ofPlywood.Select(Function(s) s.ScrapID).ToArray())
        Assert.Equal({"40", "30"}, ofPlywood.Select(Function(s) s.XDim).ToArray())
        ' The second plywood piece keeps its quantity of 2.
        Assert.Equal(2, ofPlywood(1).Qty)

        Dim ofMdf = Db.Data.GetAllScrapByMaterialCode(mdf.MatCode)
        ' The MDF list, looked up by code, holds only its one piece.
        Assert.Equal(ids(2), Assert.Single(ofMdf).ScrapID)
        Db.Errors.AssertNone()
    End Sub

    <Fact>
    Public Sub AMaterialWithoutScrapGivesAnEmptyList()
        Dim list = Db.Data.GetAllScrapByMaterialCode(Db.RunTag & "-none")
        ' An unknown code gives an empty list, not Nothing.
        Assert.NotNull(list)
        Assert.Empty(list)
        Db.Errors.AssertNone()
    End Sub

    <Fact>
    Public Sub ReadsUpdatesCountsAndHoldsScrap()
        Dim mat = NewMaterial(Db.RunTag & "-HOLD")
        Dim id = Db.Data.InsertScrapReturnID(New Scrap With {.MaterialID = mat.MaterialID, .MaterialCode = mat.MatCode, .XDim = "40", .YDim = "20", .Qty = 1, .StockType = "0"})
        ' A second piece with StockType "1" lets the count below tell stock types apart.
        Db.Data.InsertScrapReturnID(New Scrap With {.MaterialID = mat.MaterialID, .MaterialCode = mat.MatCode, .XDim = "96", .YDim = "24", .Qty = 1, .StockType = "1"})
        Assert.Equal("40", Db.Data.GetScrapData(CInt(id)).XDim)
        ' -1 matches no piece, so the status is False.
        Assert.False(Db.Data.GetScrapData(-1).ReturnStatus)

        ' UpdateScrap writes the piece it is given through its procedure.
        Dim edit As New Scrap With {.ScrapID = id, .MaterialID = mat.MaterialID, .MaterialCode = mat.MatCode, .XDim = "40", .YDim = "18", .Qty = 4, .StockType = "0"}
        Assert.Equal(1, Db.Data.UpdateScrap(edit).ReturnInteger)
        Assert.Equal("18", Db.Execute("SELECT YDim FROM Scrap WHERE ScrapID = @p0", id))
        ' Only the StockType "0" piece is counted, so the "1" piece is left out.
        Assert.Equal(1, Db.Data.CountScrapByMaterialID(mat.MaterialID, False, "0").ReturnValueInteger)

        ' A piece on hold is not offered to a job run until it is made available again.
        Assert.True(Db.Data.Scrap_Function_Set_On_Hold(id).ReturnStatus)
        ' With one of the two pieces on hold, the job-run list holds one; after the release it
        ' holds both again.
        Assert.Single(Db.Data.GetAllScrapByMaterialID_ForJobRun(mat.MaterialID))
        Assert.True(Db.Data.Scrap_Function_Make_Available(id).ReturnStatus)
        Assert.Equal(2, Db.Data.GetAllScrapByMaterialID_ForJobRun(mat.MaterialID).Count)
        Db.Errors.AssertNone()
    End Sub

End Class
