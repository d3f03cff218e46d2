''' <summary>
''' Builds one scrap inventory record from a request and inserts it through the data interface
''' passed to the constructor, which both methods share. The cost is the source material's cost
''' scaled by the scrap's share of the material's area. AddScrapToInventory asks
''' IsMaterialScrapRedirected whether scrap of that material is stored under a different material
''' code. If so, it uses that code and may swap the X and Y dimensions. After the insert, it appends
''' a line holding the new ID to a queue file.
''' </summary>
Public Class ScrapInventoryAdder
    Private DbData As telnoRia.clsInterface

    Public Sub New(ByVal data As telnoRia.clsInterface)
        DbData = data
    End Sub

    ''' <summary>
    ''' Inserts one scrap record and returns its new ID, or 0 when a step throws. A failure
    ''' writing the queue line does not change the returned ID.
    ''' </summary>
    Public Function AddScrapToInventory(ByVal inventoryRequest As ScrapInventoryRequest) As Integer
        Dim bScrapDiffMat As Boolean = False


        '**** Scrap Price Info *****
        Dim scrapTotalCost As Double = 0.0
        Dim scrapXDim As Double = 0.0
        Dim scrapYDim As Double = 0.0
        ' This lookup is outside the Try, so an exception here reaches the caller instead of
        ' returning 0.
        Dim oScrapMat As telnoRia.Material = DbData.Material_Function_GetEntity_Using_MatCode(inventoryRequest.MatCode)
        Dim materialArea As Double = 0.0
        ' The area stays 0 unless all three fields are numeric, and a zero area leaves the cost at
        ' 0.
        If IsNumeric(oScrapMat.XDim) AndAlso IsNumeric(oScrapMat.YDim) AndAlso IsNumeric(oScrapMat.Cost) Then
            materialArea = oScrapMat.XDim * oScrapMat.YDim
        End If

        Try

            scrapYDim = inventoryRequest.Yval
            scrapXDim = inventoryRequest.Xval
            If materialArea <> 0 Then
                ' For example, a 24 x 48 scrap of a 48 x 96 sheet costing 100 gives 1152 / 4608 =
                ' 0.25, so the cost is 25.
                scrapTotalCost = (scrapXDim * scrapYDim / materialArea) * oScrapMat.Cost
            End If
            Dim ScrapMatID As Long = DbData.Material_Function_Return_MaterialID_from_MatCode(inventoryRequest.MatCode)
            Dim redirectedMat As telnoRia.Material = IsMaterialScrapRedirected(ScrapMatID)
            ' A MaterialID of -1 is the marker for no redirect.
            If redirectedMat.MaterialID > -1 Then
                bScrapDiffMat = True
                ScrapMatID = redirectedMat.MaterialID
                ' This overwrites the caller's request object, so OriginalMatCode is what keeps
                ' the source code for the queue line.
                inventoryRequest.MatCode = redirectedMat.MatCode
            End If
            Dim newScrap As New telnoRia.Scrap
            'if the material is redirected. put it in the new scrap record
            With newScrap
                .MaterialID = DbData.Material_Function_Return_MaterialID_from_MatCode(inventoryRequest.MatCode)
                .MaterialCode = inventoryRequest.MatCode
                .Cost = telnoRia.FormatHelper.PadToDecimalPlaces(CStr(scrapTotalCost), 2)
                .Description = ""
                .Priority = CInt(inventoryRequest.Priority)
                .Qty = CInt(inventoryRequest.Qty)
                ' Only an exact -1.0 selects stock type 3.
                If inventoryRequest.Cond = -1.0 Then
                    'Tag to scrap approval
                    .StockType = "3"
                Else
                    .StockType = "0"
                End If
                If bScrapDiffMat Then
                    ' The swap flag comes from the source material, not from the redirect target.
                    If oScrapMat.InventoryToDiffMat_SwapAxis Then
                        Dim swapDim As Double = scrapXDim
                        scrapXDim = scrapYDim
                        scrapYDim = swapDim
                    End If
                End If
                .XDim = telnoRia.FormatHelper.PadToDecimalPlaces(CStr(CDec(scrapXDim)), 4)
                .YDim = telnoRia.FormatHelper.PadToDecimalPlaces(CStr(CDec(scrapYDim)), 4)
            End With

            Dim newScrapId As Int64 = DbData.InsertScrapReturnID(newScrap)

            ' The work location is read from a current-user registry value, with an empty string
            ' as the default.
            Dim wrkloc As Object = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOWorkLoc", "")
            Try
                If My.Computer.FileSystem.DirectoryExists(wrkloc & "\Queues\Out") Then
                    ' Opens the file in append mode, writing one line per scrap: the ID, the
                    ' original material code and the sheet index.
                    Using oSw As New IO.StreamWriter(wrkloc & "\Queues\Out\ScrapCreated.lst", True)
                        oSw.WriteLine(newScrapId & "," & inventoryRequest.OriginalMatCode & "," & inventoryRequest.SheetIndex.ToString)
                    End Using
                End If
            Catch queueEx As Exception
                System.Diagnostics.Trace.TraceError("ScrapCreated.lst write failed for scrap " & newScrapId & ": " & queueEx.Message)
            End Try

            ' CInt throws for IDs beyond the Integer range, and the outer Catch then returns 0.
            Return CInt(newScrapId)
        Catch ex As Exception

        End Try
        Return 0
    End Function
    Private Function IsMaterialScrapRedirected(ByVal nMaterialID As Long) As telnoRia.Material
        IsMaterialScrapRedirected = New telnoRia.Material
        ' The -1 ID is returned whenever no redirect applies or the Try below throws first.
        IsMaterialScrapRedirected.MaterialID = -1
        Dim scrapMat As telnoRia.Material = DbData.Material_Function_GetEntity_Using_MaterialID(nMaterialID)

        Try
            If scrapMat.MatCode IsNot Nothing Then
                If scrapMat.MaterialID > -1 Then
                    ' AndAlso skips the Length check when InventoryToDiffMat is false.
                    If scrapMat.InventoryToDiffMat AndAlso scrapMat.InventoryScrapDiffMat.Length > 0 Then
                        IsMaterialScrapRedirected = DbData.Material_Function_GetEntity_Using_MatCode(scrapMat.InventoryScrapDiffMat)
                    End If
                End If
            End If
        Catch ex As Exception

        End Try

    End Function

End Class
