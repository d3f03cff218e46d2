Imports drareDex
Imports Microsoft.Win32
Imports Xunit

Public Class ScrapRedirectTests

    ''' <summary>
    ''' A material set to put its offcuts into another material's inventory, with the axes swapped:
    ''' the offcut is stored under the other material, turned.
    ''' </summary>
    <Fact>
    Public Sub RedirectedScrapIsSwappedAsItsOwnMaterialSays()
        ' Written under the current user's key before the data interface is created, as in the
        ' other database tests.
        Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SuppressErrorDialogs", "1")
        Dim data As New telnoRia.clsInterface(False, False, "telnoRia", True)
        ' A random tag keeps the material codes unique in a shared database, so Assert.Single
        ' finds only this test's offcut.
        Dim tag As String = Guid.NewGuid().ToString("N").Substring(0, 8)
        data.Material_Function_Insert_Material(New telnoRia.Material With {.MatCode = "TO-" & tag, .MatDesc = "to " & tag, .Thickness = "0.75", .XDim = "100", .YDim = "50", .Cost = "80"})
        ' FROM- sends its offcuts to TO-'s inventory, with X and Y swapped.
        data.Material_Function_Insert_Material(New telnoRia.Material With {.MatCode = "FROM-" & tag, .MatDesc = "from " & tag, .Thickness = "0.75", .XDim = "100", .YDim = "50", .Cost = "80",
            .InventoryToDiffMat = True, .InventoryScrapDiffMat = "TO-" & tag, .InventoryToDiffMat_SwapAxis = True})

        ' The request names FROM- as its material, with an offcut of 20 by 25.
        Call New ScrapInventoryAdder(data).AddScrapToInventory(
            New ScrapInventoryRequest With {.MatCode = "FROM-" & tag, .OriginalMatCode = "FROM-" & tag, .Xval = 20, .Yval = 25, .Qty = 1, .Priority = 1})

        Dim scrap = Assert.Single(data.GetAllScrapByMaterialCode("TO-" & tag))
        ' Stored under TO- as 25 by 20, because of the swap set on FROM-.
        Assert.Equal({25D, 20D}, {CDec(scrap.XDim), CDec(scrap.YDim)})
    End Sub

End Class
