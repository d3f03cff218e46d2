' Base for job-results file writers. Subclasses supply one Add method per record kind (job, part,
' scrap, single-part code, sheet, material and saw part), while this class passes the file setup
' to FileFormatterBase and reports the part output mode. Option Compare Text makes the string =
' comparisons here case-insensitive.
Option Compare Text


Public MustInherit Class JobResultsFormatterBase
    Inherits FileFormatterBase
    Implements IJobResultsFormatter

    Private data As clsInterface

    ''' <summary>
    ''' Defaults to individual; a subclass may assign another mode, which GetPartOutputType then
    ''' reports.
    ''' </summary>
    Protected PartOutputType As IJobResultsFormatter.PartOutputEnum = IJobResultsFormatter.PartOutputEnum.individual
    Public MustOverride Sub AddJobResults(ByRef jobResults As JobRecord, ByVal materialCode As String) Implements IJobResultsFormatter.AddJobResults
    Public MustOverride Sub AddPartData(ByRef jobRecord As JobRecord, ByRef partdata As NestedPartRecord, ByVal ncCodeFileName As String, sheetCntr As Integer, partsOnSheetCount As Integer) Implements IJobResultsFormatter.AddPartData
    Public MustOverride Sub AddScrapData(ByRef jobRecord As JobRecord, ByRef objScrap As JobResults.ScrapData, ByRef material As Material, counter As Integer) Implements IJobResultsFormatter.AddScrapData
    Public MustOverride Sub AddCodeSingleData(ByRef jobRecord As JobRecord, ByRef codeSingleData As CodeSinglePartRecord) Implements IJobResultsFormatter.AddCodeSingleData
    Public MustOverride Sub AddSheetData(ByRef jobRecord As JobRecord, ByRef data As NestedStock, ByVal repeatedIndex As Integer) Implements IJobResultsFormatter.AddSheetData
    Public MustOverride Sub AddMaterialData(ByRef jobRecord As JobRecord, ByRef material As NestedMaterial) Implements IJobResultsFormatter.AddMaterialData
    Public MustOverride Sub AddSawPartData(ByRef jobRecord As JobRecord, ByRef material As Material, ByRef partdata As PartRecord) Implements IJobResultsFormatter.AddSawPartData
    Public Function GetPartOutputType() As IJobResultsFormatter.PartOutputEnum Implements IJobResultsFormatter.GetPartOutputType
        Return PartOutputType
    End Function
    Sub New(ByVal filename As String, Optional ByVal append As Boolean = False, Optional ByVal manualFileCreation As Boolean = False)
        MyBase.New(filename, append, manualFileCreation)
    End Sub

    ''' <summary>
    ''' Reads a multiplier when LabelInfo2 is longer than four characters and LabelInfo6 starts with
    ''' "&amp;$~&amp;"; only one non-space character after that marker is used. Example:
    ''' "&amp;$~&amp;3 " gives "3", padded to "03", which returns 3. "&amp;$~&amp;12" keeps two
    ''' characters and returns 1. A lone letter makes CInt throw, and every other case returns 1.
    ''' </summary>
    Public Shared Function GetLabelMultiplier(ByRef part As PartRecord) As Integer
        If part.LabelInfo2.ToString.Length > 4 Then
            If Mid(part.LabelInfo6.ToString, 1, 4) = "&$~&" Then
                Dim PartmultString As String = Mid(part.LabelInfo6.ToString, 5, 2)
                PartmultString = PartmultString.Replace(" ", "")
                PartmultString = PartmultString.Trim
                If Len(PartmultString) = 1 Then
                    PartmultString = "0" & PartmultString
                    If PartmultString = "0" Or PartmultString = "00" Then
                        Return 1
                    Else
                        Return CInt(PartmultString)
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


    ''' <summary>
    ''' Both stream overrides only forward to FileFormatterBase; they exist so the Implements
    ''' clauses tie the base behaviour to the interface members.
    ''' </summary>
    Public Overrides Sub OpenStream() Implements IJobResultsFormatter.OpenStream
        MyBase.OpenStream()
    End Sub

    Public Overrides Sub CloseStream() Implements IJobResultsFormatter.CloseStream
        MyBase.CloseStream()
    End Sub
End Class
