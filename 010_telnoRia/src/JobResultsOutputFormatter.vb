' Walks a job's nesting results and passes each item to every registered IJobResultsFormatter.
' Streams are opened once. For each nested material the job header, material data, every copy of
' every sheet with its parts, and that material's scrap entries are pushed in turn, then saw parts
' follow, and a Finally closes all streams. Formatters must be added before OutputjobResults runs.
' Part running totals live in instance dictionaries that nothing here clears, so they keep
' counting across calls on the same object. Under Option Compare Text the string = tests here
' ignore case.
Option Compare Text

Public Class JobResultsOutputFormatter

    Dim singlePartsList As New List(Of NestedPartRecord)
    Dim jobResults As JobResults
    Dim jobRecord As JobRecord
    ''' <summary>
    ''' Only read in OutputSheets, where it picks which stock index starts the sheet numbering.
    ''' </summary>
    Dim IsContinuousJobId As Boolean
    Dim priorSheetName As String = ""
    ''' <summary>
    ''' Labels emitted so far per PassedPartName across every sheet and material, feeding
    ''' NestedPartRecord.RunningTotal; the default comparer makes keys case-sensitive.
    ''' </summary>
    Dim runningTotalDictionary As New Dictionary(Of String, Integer)
    ''' <summary>
    ''' Same counting as runningTotalDictionary, kept apart for code-single parts.
    ''' </summary>
    Dim codesingleTotalDictionary As New Dictionary(Of String, Integer)
    ''' <summary>
    ''' Formatters are called in the order they were added.
    ''' </summary>
    Dim FormatterList As New List(Of IJobResultsFormatter)

    Public Sub New(ContinuousJobId As Boolean)

        IsContinuousJobId = ContinuousJobId

    End Sub


    Public Sub AddFormatter(formatter As IJobResultsFormatter)
        FormatterList.Add(formatter)
    End Sub

    ''' <summary>
    ''' Per-material calls swallow a formatter's exception so the remaining formatters still run.
    ''' AddSawPartData is unguarded, so its exception leaves the method, though Finally still closes
    ''' every stream. Stocks are output before IRStocks.
    ''' </summary>
    Public Sub OutputjobResults(ByRef jobResults As JobResults)
        Try

            Me.jobRecord = jobResults.JobRecord

            Me.jobResults = jobResults

            For Each Formatter As IJobResultsFormatter In FormatterList
                Formatter.OpenStream()
            Next

            If jobResults.NestedJobResults IsNot Nothing Then

                For Each ntdMaterial As NestedMaterial In jobResults.NestedJobResults.Materials

                    For Each Formatter As IJobResultsFormatter In FormatterList
                        Try
                            Formatter.AddJobResults(jobRecord, ntdMaterial.SymFileName)

                        Catch ex As Exception

                        End Try
                    Next


                    For Each Formatter As IJobResultsFormatter In FormatterList
                        Try
                            Formatter.AddMaterialData(jobRecord, ntdMaterial)

                        Catch ex As Exception

                        End Try
                    Next

                    For Each stock As NestedStock In ntdMaterial.Stocks
                        OutputSheets(stock, ntdMaterial)
                    Next
                    For Each stock As NestedStock In ntdMaterial.IRStocks
                        OutputSheets(stock, ntdMaterial)
                    Next

                    OutputScrap(ntdMaterial.Material)
                Next
            End If

            For Each part As PartRecord In jobResults.SawParts
                ' If no job material has the part's MaterialID, Find yields the type's default,
                ' which is passed on unchecked.
                Dim TemplateMaterial As Material = jobResults.JobMaterials.Find(Function(x) x.MaterialID = part.MaterialID)

                For Each formatter As IJobResultsFormatter In FormatterList
                    formatter.AddSawPartData(jobRecord, TemplateMaterial, part)
                Next
            Next

        Finally
            For Each formatter As IJobResultsFormatter In FormatterList
                formatter.CloseStream()
            Next
        End Try
    End Sub

    Private Sub OutputSheets(ByRef stock As NestedStock, ByRef material As NestedMaterial)
        Dim stockuse As Integer = stock.StockUsed
        Dim sheetCntr As Object
        For i As Integer = 0 To stock.NestedQty - 1 'not sure why this was necessary but had to go with it since it is what was done before
            ' The starting sheet number comes from one of four stock indexes: persisted numbering
            ' wins, then continuous job IDs, then repeated layouts use the total sheet count and
            ' single layouts the CNC file counter.
            If IsContinuousJobId And jobRecord.SheetNumberPersist = False Then
                sheetCntr = stock.ContinuousJobIDIndex
            ElseIf jobRecord.SheetNumberPersist = True Then
                sheetCntr = stock.SheetNumberPersistIndex
            Else
                If jobRecord.RepeatedLayout = False Then
                    sheetCntr = stock.CNCFileCounterIndex
                Else
                    sheetCntr = stock.TotalSheetCountIndex
                End If

            End If


            ' Repeated layouts describe every copy. Otherwise only the first copy gets sheet data,
            ' while parts are still emitted for each copy.
            If jobRecord.RepeatedLayout = True Or (jobRecord.RepeatedLayout = False And i = 0) Then
                ' added try to get past exceptions for missing sheets.

                For Each Formatter As IJobResultsFormatter In FormatterList
                    Try
                        Formatter.AddSheetData(jobRecord, stock, i)

                    Catch ex As Exception

                    End Try
                Next


            End If


            ' Each copy is numbered from the chosen index, e.g. index 5 with NestedQty 3 gives
            ' sheets 5, 6 and 7.
            OutputParts(stock, material, i, sheetCntr + i)
        Next
    End Sub


    Private Sub OutputParts(ByRef stock As NestedStock, ByRef Material As NestedMaterial, repeatedIndex As Integer, sheetCntr As Integer)
        Dim partsCtr As Integer = 1
        ' repeatedIndex selects this copy's NC file, whose bare name labels its parts.
        Dim Sheetname = System.IO.Path.GetFileNameWithoutExtension(stock.NCCodeFileName(repeatedIndex))
        For Each formatter As IJobResultsFormatter In FormatterList
            ' Unique formatters get one call per distinct part. Their counter is the part's first
            ' position on the sheet, e.g. QtyOnSheet 2 then 3 gives counters 1 and 3. It restarts
            ' for each such formatter.
            If formatter.GetPartOutputType = IJobResultsFormatter.PartOutputEnum.unique Then
                partsCtr = 1
                For Each part As NestedPartRecord In stock.UniquePartDictionary.Values.ToList
                    Try
                        formatter.AddPartData(jobRecord, part, Sheetname, sheetCntr, partsCtr)

                    Catch ex As Exception

                    End Try
                    partsCtr += part.QtyOnSheet
                Next
            End If
        Next

        ' Individual formatters get one call per label: each part repeats GetLabelMultiplier
        ' times, and the counter rises by one per label.
        partsCtr = 1
        For Each part As NestedPartRecord In stock.Parts
            For Multiplier As Integer = 1 To GetLabelMultiplier(part)
                If runningTotalDictionary.ContainsKey(part.PassedPartName) Then
                    runningTotalDictionary(part.PassedPartName) += 1
                Else
                    runningTotalDictionary.Add(part.PassedPartName, 1)
                End If
                ' Set before the formatter calls so they see this label's count, e.g. the third
                ' label of a name anywhere in the run carries 3.
                part.RunningTotal = runningTotalDictionary(part.PassedPartName)

                For Each Formatter As IJobResultsFormatter In FormatterList
                    If Formatter.GetPartOutputType = IJobResultsFormatter.PartOutputEnum.individual Then
                        Try
                            Formatter.AddPartData(jobRecord, part, Sheetname, sheetCntr, partsCtr)

                        Catch ex As Exception

                        End Try
                    End If
                Next

                partsCtr += 1
            Next
        Next

    End Sub

    Private Sub OutputScrap(ByRef materialEntity As Material)
        Dim scraplist As Object
        Dim distance As Double
        Dim scrapcounter As Object


        Try

            ' A blank cut distance is replaced by "1" on the material itself; a non-numeric value
            ' throws, is reported and skips all scrap for this material.
            If materialEntity.ScrapCutDistFromPart.ToString.Trim = "" Then
                materialEntity.ScrapCutDistFromPart = "1"
            End If
            distance = CDbl(materialEntity.ScrapCutDistFromPart)

            If jobResults.ScrapList IsNot Nothing Then
                ' Reversing a copy leaves jobResults.ScrapList in its original order.
                scraplist = New System.Collections.ArrayList(jobResults.ScrapList)
                scraplist.Reverse()
                scrapcounter = 1

                For Each scrapentry As Object In scraplist
                    If scrapentry.OriginalMaterialCode = materialEntity.MatCode Then
                        For Each Formatter As IJobResultsFormatter In FormatterList
                            Try
                                Formatter.AddScrapData(jobRecord, scrapentry, materialEntity, scrapcounter)
                            Catch ex As Exception

                            End Try
                        Next
                    End If
                    ' Advances for every entry, not just matches, so a match's number is its
                    ' position in the reversed list, e.g. matches at positions 1 and 3 get 1 and
                    ' 3.
                    scrapcounter += 1
                Next
            End If

        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Sub

    Private Sub OutputSingleParts()

        Dim partlist As List(Of CodeSinglePartRecord)
        partlist = jobResults.CodeSingleParts

        ' partlist refers to the same list, so this sorts jobResults.CodeSingleParts in place by
        ' material code before the loop reads it.
        partlist.Sort(Function(x, y) x.Material.MatCode.CompareTo(y.Material.MatCode))
        For PartsCounter As Integer = 0 To jobResults.CodeSingleParts.Count - 1
            Dim part As CodeSinglePartRecord = jobResults.CodeSingleParts(PartsCounter)

            ' Qty times the label multiplier, e.g. Qty 3 with multiplier 2 gives six passes.
            For MultiplierCounter As Integer = 0 To (CDbl(part.Qty) * GetLabelMultiplier(part)) - 1
                If codesingleTotalDictionary.ContainsKey(part.PassedPartName) Then
                    codesingleTotalDictionary(part.PassedPartName) += 1
                Else
                    codesingleTotalDictionary.Add(part.PassedPartName, 1)
                End If
                part.RunningTotal = codesingleTotalDictionary(part.PassedPartName)
                ' Running totals advance for every part, but only Backside "2" or "4" reaches the
                ' formatters.
                If part.Backside = "2" Or part.Backside = "4" Then
                    For Each Formatter As IJobResultsFormatter In FormatterList
                        Formatter.AddCodeSingleData(jobRecord, part)
                    Next
                End If
            Next

        Next

    End Sub
    ''' <summary>
    ''' Defaults to 1. A different value needs LabelInfo2 longer than four characters and LabelInfo6
    ''' starting with the four-character marker. The two characters after the marker, with spaces
    ''' removed, must leave exactly one character.
    ''' </summary>
    Private Function GetLabelMultiplier(part As PartRecord) As Integer
        Dim multiplier As Integer
        Dim LabelMulti As String
        If part.LabelInfo2.ToString.Length > 4 Then
            If Mid((part.LabelInfo6.ToString), 1, 4) = "&$~&" Then
                LabelMulti = Mid((part.LabelInfo6.ToString), 5, 2)
                LabelMulti = LabelMulti.Replace(" ", "")
                LabelMulti = LabelMulti.Trim
                ' The single character gets a leading zero, so "3" becomes "03" and yields 3. A
                ' two-character value such as "12" falls to 1. A non-digit character makes CInt
                ' throw.
                If Len(LabelMulti) = 1 Then
                    LabelMulti = "0" & LabelMulti
                    If LabelMulti = "0" Or LabelMulti = "00" Then
                        multiplier = 1
                    Else
                        multiplier = CInt(LabelMulti)
                    End If
                Else
                    multiplier = 1
                End If
            Else
                multiplier = 1
            End If
        Else
            multiplier = 1
        End If
        Return multiplier
    End Function

End Class
