''' <summary>
''' Contract for job results writers: open and close a stream, and add records that each pair the
''' job record with one kind of detail (part, scrap, single-code part, sheet, material or saw part).
''' GetPartOutputType reports whether parts are output as individual or unique.
''' </summary>
Public Interface IJobResultsFormatter

    Sub AddJobResults(ByRef jobdata As JobRecord, materialCode As String)

    Sub AddPartData(ByRef jobRecord As JobRecord, ByRef partdata As NestedPartRecord, ncCodeFileName As String, sheetCntr As Integer, partsOnSheetCount As Integer)

    Sub AddScrapData(ByRef jobRecord As JobRecord, ByRef objScrap As JobResults.ScrapData, ByRef material As Material, counter As Integer)

    Sub AddCodeSingleData(ByRef jobRecord As JobRecord, ByRef codeSingleData As CodeSinglePartRecord)

    Sub AddSheetData(ByRef jobRecord As JobRecord, ByRef data As NestedStock, repeatedIndex As Integer)

    Sub AddMaterialData(ByRef jobRecord As JobRecord, ByRef material As NestedMaterial)

    Sub AddSawPartData(ByRef jobRecord As JobRecord, ByRef material As Material, ByRef partdata As PartRecord)

    Sub OpenStream()
    Sub CloseStream()

    Function GetPartOutputType() As PartOutputEnum

    Enum PartOutputEnum
        individual
        unique
    End Enum
End Interface
