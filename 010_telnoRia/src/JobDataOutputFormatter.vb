Option Compare Text

Public Class JobDataOutputFormatter
    Dim singlePartsList As New List(Of NestedPartRecord)
    Dim jobData As JobData
    Dim jobRecord As JobRecord
    ''' <summary>
    ''' Set once by the constructor; it picks the sheet numbering in OutputSheets unless the job
    ''' keeps persisted sheet numbers.
    ''' </summary>
    Dim IsContinuousJobId As Boolean
    Dim priorSheetName As String = ""
    ''' <summary>
    ''' Counts label copies per PassedPartName across every sheet and material this instance
    ''' outputs; nothing clears it between calls.
    ''' </summary>
    Dim runningTotalDictionary As New Dictionary(Of String, Integer)
    Dim codesingleTotalDictionary As New Dictionary(Of String, Integer)
    ''' <summary>
    ''' Every output call goes to each of these formatters, in the order they were added.
    ''' </summary>
    Dim FormatterList As New List(Of IJobDataFormatter)
    Sub New(ContinuousJobId As Boolean)
        IsContinuousJobId = ContinuousJobId
    End Sub
    Public Sub AddFormatter(formatter As IJobDataFormatter)
        FormatterList.Add(formatter)
    End Sub
    Public Sub OutputJobData(ByRef jobResults As JobData)
        Try


            jobRecord = jobResults.JobRecord
            jobData = jobResults
            ' Streams are opened before any data is sent, and the Finally block closes them even
            ' when an exception leaves the method.
            For Each jobFormatter As IJobDataFormatter In FormatterList
                jobFormatter.OpenStream()
            Next

            If Not jobResults.NestedJobResults Is Nothing Then
                For Each jobFormatter In FormatterList
                    ' A failing formatter is skipped silently here so the other formatters still
                    ' get the data.
                    Try
                        jobFormatter.AddJobData(jobRecord)
                    Catch ex As Exception

                    End Try
                Next
                For Each nestedMaterialEntity In jobResults.NestedJobResults.Materials
                    For Each jobFormatter In FormatterList
                        Try
                            jobFormatter.AddMaterialData(jobRecord, nestedMaterialEntity)
                        Catch ex As Exception

                        End Try
                    Next
                    For Each stock In nestedMaterialEntity.Stocks
                        OutputSheets(stock, nestedMaterialEntity)
                    Next
                    ' IR stocks are written after the regular stocks, so their sheets and parts
                    ' follow them in the output and in the running totals.
                    For Each stock In nestedMaterialEntity.IRStocks
                        OutputSheets(stock, nestedMaterialEntity)
                    Next
                    OutputScrap(nestedMaterialEntity.Material)

                Next
            End If

            For Each sawedPart In jobResults.SawParts
                ' List.Find gives Nothing when no job material has the part's MaterialID, and that
                ' Nothing is passed on to the formatters.
                Dim material As Material = jobResults.JobMaterials.Find(Function(f) f.MaterialID = sawedPart.MaterialID)
                For Each jobFormatter In FormatterList
                    ' Unlike the calls above, this call has no per-formatter Try, so an exception
                    ' ends the output after the streams are closed.
                    jobFormatter.AddSawPartData(jobRecord, material, sawedPart)
                Next
            Next
        Finally
            For Each jobFormatter As IJobDataFormatter In FormatterList
                jobFormatter.CloseStream()
            Next
        End Try

    End Sub
    Private Sub OutputSheets(ByRef stock As NestedStock, ByRef material As NestedMaterial)
        Dim quantityTypeUsed = stock.StockUsed
        For i = 0 To stock.NestedQty - 1
            Dim sheetCounter
            ' Persisted sheet numbers take precedence over continuous numbering; only without
            ' either does the layout mode pick the counter.
            If IsContinuousJobId = True And Not jobRecord.SheetNumberPersist Then
                sheetCounter = stock.ContinuousJobIDIndex
            ElseIf jobRecord.SheetNumberPersist Then
                sheetCounter = stock.SheetNumberPersistIndex
            ElseIf Not jobRecord.RepeatedLayout Then
                sheetCounter = stock.CNCFileCounterIndex
            Else
                sheetCounter = stock.TotalSheetCountIndex
            End If


            ' With a repeated layout each copy of the sheet gets its own sheet data; otherwise
            ' only the first copy (i = 0) does, though parts are still written for every copy.
            If jobRecord.RepeatedLayout Or ((Not jobRecord.RepeatedLayout) And i = 0) Then
                For Each jobFormatter As IJobDataFormatter In FormatterList
                    Try
                        jobFormatter.AddSheetData(jobRecord, stock, i)
                    Catch ex As Exception

                    End Try
                Next
            End If
            ' The sheet number is the chosen base plus the copy index: base 5 with NestedQty 3
            ' gives sheets 5, 6 and 7.
            OutputParts(stock, material, i, sheetCounter + i)
        Next

    End Sub
    Private Sub OutputParts(ByRef stock As NestedStock, ByRef Material As NestedMaterial, repeatedIndex As Integer, sheetCntr As Integer)

        Dim partCntr = 1
        ' Each copy of the sheet has its own NC file name; the formatters get it without
        ' extension.
        Dim fileBaseName = System.IO.Path.GetFileNameWithoutExtension(stock.NCCodeFileName(repeatedIndex))

        For Each formatter In FormatterList
            ' Formatters in unique mode get one record per distinct part, and the counter jumps by
            ' the part's quantity on the sheet: quantities 3 and 2 give counters 1 and 4.
            If formatter.GetPartOutputType() = IJobDataFormatter.PartOutputEnum.unique Then
                partCntr = 1
                For Each uniquePart In stock.UniquePartDictionary.Values.ToList
                    Try
                        'performs the loop once for each part on a unique sheet.  Typically only 1 sheet is output for a unique sheet pattern
                        formatter.AddPartData(jobRecord, uniquePart, fileBaseName, sheetCntr, partCntr)
                    Catch ex As Exception

                    End Try
                    partCntr += uniquePart.QtyOnSheet
                Next
            End If
        Next
        partCntr = 1
        'then output additional unique parts
        For Each part In stock.Parts
            ' A part may print several labels; each copy bumps the running total and the part
            ' counter once.
            Dim multiplier = GetLabelMultiplier(part)
            For i = 1 To multiplier
                If runningTotalDictionary.ContainsKey(part.PassedPartName) Then
                    runningTotalDictionary(part.PassedPartName) += 1
                Else
                    runningTotalDictionary.Add(part.PassedPartName, 1)
                End If
                part.RunningTotal = runningTotalDictionary(part.PassedPartName)
                For Each formatter In FormatterList
                    ' Only formatters whose output type is 0 get the per-copy records.
                    If formatter.GetPartOutputType() = 0 Then
                        Try
                            formatter.AddPartData(jobRecord, part, fileBaseName, sheetCntr, partCntr)
                        Catch ex As Exception

                        End Try
                    End If

                Next
                partCntr += 1
            Next
        Next

    End Sub


    Private Sub OutputScrap(ByRef materialEntity As Material)
        Try
            ' A blank distance is written back to the material as "1" before it is read.
            If materialEntity.ScrapCutDistFromPart.ToString.Trim = "" Then materialEntity.ScrapCutDistFromPart = "1"
            Dim scrapCutDist As Double = materialEntity.ScrapCutDistFromPart
            ' A copy of the scrap list is reversed, so the job's list keeps its order.
            Dim scraps = jobData.ScrapList.ToList()
            scraps.Reverse()
            Dim CTR = 1
            For Each scrap In scraps
                ' Option Compare Text makes this material code match ignore case.
                If scrap.OriginalMaterialCode = materialEntity.MatCode Then
                    For Each formatter In FormatterList
                        Try
                            formatter.AddScrapData(jobRecord, scrap, materialEntity, CTR)
                        Catch ex As Exception

                        End Try
                    Next
                End If
                ' The counter advances for every scrap, matching or not, so the number is the
                ' scrap's place in the reversed full list: with three scraps, the last one in the
                ' job list gets 1.
                CTR += 1
            Next
        Catch ex As Exception
            ' Errors are logged through the global handler instead of being rethrown, so output
            ' goes on with the next material.
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Sub
    Private Sub OutputSingleParts()
        jobData.CodeSingleParts.Sort(Function(x As CodeSinglePartRecord, y As CodeSinglePartRecord)
                                         Return (x.Material.MatCode).CompareTo(y.Material.MatCode)
                                     End Function
         )

        For i = 0 To jobData.CodeSingleParts.Count - 1
            Dim row = jobData.CodeSingleParts(i)
            ' Each row yields Qty times its label multiplier copies: Qty 2 with multiplier 3 gives
            ' six.
            Dim multiplier = (row.Qty * GetLabelMultiplier(row))
            For j As Integer = 0 To multiplier - 1

                If codesingleTotalDictionary.ContainsKey(row.PassedPartName) Then
                    codesingleTotalDictionary(row.PassedPartName) += 1
                Else
                    codesingleTotalDictionary.Add(row.PassedPartName, 1)
                End If
                row.RunningTotal = codesingleTotalDictionary(row.PassedPartName)
                ' The running total counts every copy, but only rows whose Backside is "2" or "4"
                ' reach the formatters.
                If row.Backside = "2" Or row.Backside = "4" Then
                    For Each formatter In FormatterList
                        formatter.AddCodeSingleData(jobRecord, row)
                    Next
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Returns 1 unless the length check passes and LabelInfo6 starts with the marker; then the two
    ''' characters after the marker, spaces removed, decide the result.
    ''' </summary>
    Private Function GetLabelMultiplier(part As PartRecord) As Integer
        If part.LabelInfo2.ToString.Length > 4 Then
            If Mid(part.LabelInfo6.ToString, 1, 4) = "&$~&" Then
                Dim multiplierText As String = Mid(part.LabelInfo6.ToString, 5, 2)
                multiplierText = multiplierText.Replace(" ", "")
                multiplierText = multiplierText.Trim
                ' A single digit is padded and returned as a number: "7" becomes "07", which
                ' returns 7, and "0" becomes "00", which returns 1. Any text whose length is not 1
                ' after the spaces are removed gives 1.
                If Len(multiplierText) = 1 Then
                    multiplierText = "0" & multiplierText
                    If multiplierText = "0" Or multiplierText = "00" Then
                        Return 1
                    Else
                        Return multiplierText
                    End If
                Else
                    Return 1
                End If
            Else
                Return 1
            End If
        Else
            Return 1
        End If
    End Function

End Class
