''' <summary>
''' Contract for a formatter that writes job, material, sheet, part, scrap and saw-cut records. Each
''' Add method also receives the job record that the data belongs to.
''' </summary>
Public Interface IJobDataFormatter

    Enum PartOutputEnum
        individual = 0
        unique = 1
    End Enum

    ''' <summary>
    ''' Reports which PartOutputEnum mode this formatter uses, so callers can choose how to pass
    ''' parts.
    ''' </summary>
    Function GetPartOutputType() As PartOutputEnum

    ''-------------job data  record format
    Sub AddJobData(ByRef jobdata As JobRecord)

    ''-------------part data  record format
    Sub AddPartData(ByRef jobRecord As JobRecord, ByRef partdata As NestedPartRecord, ByVal ncCodeFileName As String, ByVal sheetCntr As Integer, ByVal partsOnSheetCount As Integer)

    ''-------------scrap data record format
    Sub AddScrapData(ByRef jobRecord As JobRecord, ByRef objScrap As JobData.ScrapData, ByRef material As Material, ByVal counter As Integer)

    Sub AddCodeSingleData(ByRef jobRecord As JobRecord, ByRef codeSingleData As CodeSinglePartRecord)
    ''-------------sheet data  record format
    Sub AddSheetData(ByRef jobRecord As JobRecord, ByRef data As NestedStock, ByVal repeatedIndex As Integer)

    ''-------------material data record format
    Sub AddMaterialData(ByRef jobRecord As JobRecord, ByRef material As NestedMaterial)

    ''------------part data for saw cut record format
    Sub AddSawPartData(ByRef jobRecord As JobRecord, ByRef material As Material, ByRef partdata As PartRecord)

    ''' <summary>
    ''' Opening and closing are separate calls, so the caller decides when the Add calls begin and
    ''' end.
    ''' </summary>
    Sub OpenStream()
    Sub CloseStream()

End Interface


Public Interface ILabelOutput

    Sub OutputLabelData(ByRef jobData As JobData, continuousJobID As Integer)

End Interface
