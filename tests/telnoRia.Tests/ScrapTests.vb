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
        Assert.True(ids(0) > 0 AndAlso ids(1) > ids(0) AndAlso ids(2) > ids(1), String.Join(",", ids))

        Dim ofPlywood = Db.Data.GetAllScrapByMaterialIDList(plywood.MaterialID)
        Assert.Equal({ids(0), ids(1)}, ofPlywood.Select(Function(s) s.ScrapID).ToArray())
        Assert.Equal({"40", "30"}, ofPlywood.Select(Function(s) s.XDim).ToArray())
        Assert.Equal(2, ofPlywood(1).Qty)

        Dim ofMdf = Db.Data.GetAllScrapByMaterialCode(mdf.MatCode)
        Assert.Equal(ids(2), Assert.Single(ofMdf).ScrapID)
        Db.Errors.AssertNone()
    End Sub

    <Fact>
    Public Sub AMaterialWithoutScrapGivesAnEmptyList()
        Dim list = Db.Data.GetAllScrapByMaterialCode(Db.RunTag & "-none")
        Assert.NotNull(list)
        Assert.Empty(list)
        Db.Errors.AssertNone()
    End Sub

End Class
