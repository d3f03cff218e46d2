Imports drareDex
Imports Microsoft.Win32
Imports Xunit

Public Class ScrapTests

    ''' <summary>
    ''' An offcut of a sheet goes into the scrap inventory of 010's database (db/start-db.sh),
    ''' priced by its share of the sheet's area.
    ''' </summary>
    <Fact>
    Public Sub ScrapInventoryAdder_AddsPricedScrapRecord()
        Dim work As String = IO.Path.Combine(IO.Path.GetTempPath(), "drareDex.Tests-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(IO.Path.Combine(work, "Queues", "Out"))
        Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SuppressErrorDialogs", "1")
        Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOWorkLoc", work)
        Dim data As New telnoRia.clsInterface(False, False, "telnoRia", True)
        Dim code As String = "SC-" & Guid.NewGuid().ToString("N").Substring(0, 8)
        data.Material_Function_Insert_Material(New telnoRia.Material With {.MatCode = code, .MatDesc = "scrap of " & code, .Thickness = "0.75", .XDim = "100", .YDim = "50", .Cost = "80"})

        Dim id As Integer = New ScrapInventoryAdder(data).AddScrapToInventory(
            New ScrapInventoryRequest With {.MatCode = code, .OriginalMatCode = code, .Xval = 20, .Yval = 25, .Qty = 1, .Priority = 2, .SheetIndex = 3})

        Assert.True(id > 0)
        Dim scrap = Assert.Single(data.GetAllScrapByMaterialCode(code))
        Assert.Equal(CLng(id), scrap.ScrapID)
        Assert.Equal(8D, CDec(scrap.Cost))
        Assert.Equal(20D, CDec(scrap.XDim))
        Assert.Equal(id & "," & code & ",3", IO.File.ReadAllText(IO.Path.Combine(work, "Queues", "Out", "ScrapCreated.lst")).Trim())
    End Sub

End Class
