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
        ' The work folder by its Windows name: its files land as files of that literal name in a fresh folder made the
        ' current one (README, "Paths").
        Const work As String = "C:\zalrelio_work"
        Dim keep As String = Environment.CurrentDirectory
        Environment.CurrentDirectory = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "drareDex.Tests-" & Guid.NewGuid().ToString("N"))).FullName
        Try
            IO.Directory.CreateDirectory(work & "\Queues\Out")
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
            Assert.Equal(id & "," & code & ",3", IO.File.ReadAllText(work & "\Queues\Out\ScrapCreated.lst").Trim())
        Finally
            Environment.CurrentDirectory = keep
        End Try
    End Sub

End Class
