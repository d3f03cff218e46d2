' Makes every string comparison in this file ignore case, including the marker and zero tests in
' GetLabelMultiplier. Abstract base for job data formatters: it passes the file name and flags to
' FileFormatterBase, leaves each Add method to derived classes, reports PartOutputType, which
' starts as individual, and forwards stream opening and closing to the base.
Option Compare Text

Public MustInherit Class JobDataFormatterBase
    Inherits FileFormatterBase
    Implements IJobDataFormatter

    Private data As clsInterface
    Protected PartOutputType As IJobDataFormatter.PartOutputEnum = IJobDataFormatter.PartOutputEnum.individual

    Public MustOverride Sub AddJobData(ByRef jobdata As JobRecord) Implements IJobDataFormatter.AddJobData

    Public MustOverride Sub AddPartData(ByRef jobRecord As JobRecord, ByRef partdata As NestedPartRecord, ncCodeFileName As String, sheetCntr As Integer, partsOnSheetCount As Integer) Implements IJobDataFormatter.AddPartData

    ''' <summary>
    ''' ScrapData is a structure, so passing it ByRef lets an implementation change the caller's
    ''' copy instead of its own.
    ''' </summary>
    Public MustOverride Sub AddScrapData(ByRef jobRecord As JobRecord, ByRef objScrap As JobData.ScrapData, ByRef material As Material, ByVal counter As Integer) Implements IJobDataFormatter.AddScrapData

    Public MustOverride Sub AddCodeSingleData(ByRef jobRecord As JobRecord, ByRef codeSingleData As CodeSinglePartRecord) Implements IJobDataFormatter.AddCodeSingleData

    Public MustOverride Sub AddSheetData(ByRef jobRecord As JobRecord, ByRef data As NestedStock, ByVal repeatedIndex As Integer) Implements IJobDataFormatter.AddSheetData

    Public MustOverride Sub AddMaterialData(ByRef jobRecord As JobRecord, ByRef material As NestedMaterial) Implements IJobDataFormatter.AddMaterialData

    Public MustOverride Sub AddSawPartData(ByRef jobRecord As JobRecord, ByRef material As Material, ByRef partdata As PartRecord) Implements IJobDataFormatter.AddSawPartData

    Public Sub New(filename As String, Optional append As Boolean = False, Optional manualFileCreation As Boolean = False)
        MyBase.New(filename, append, manualFileCreation)
    End Sub

    Public Function GetPartOutputType() As IJobDataFormatter.PartOutputEnum Implements IJobDataFormatter.GetPartOutputType
        Return PartOutputType
    End Function

    ''' <summary>
    ''' Reads a multiplier from the two characters after a four-character marker at the start of
    ''' LabelInfo6, and returns 1 if LabelInfo2 is four characters or fewer, the marker is absent,
    ''' or those characters are blank, 0 or 00. For example, the marker followed by " 3" yields "
    ''' 3", then "3", then "03", which converts to 3; LabelInfo6 holding only the marker makes Mid
    ''' return an empty string, so the result is 1.
    ''' </summary>
    Public Shared Function GetLabelMultiplier(ByRef part As PartRecord) As Integer
        If part.LabelInfo2.ToString.Length > 4 Then
            If Mid(part.LabelInfo6.ToString, 1, 4) = "&$~&" Then
                Dim multRaw As String
                multRaw = Mid(part.LabelInfo6.ToString, 5, 2)
                multRaw = multRaw.Replace(" ", "")
                multRaw = multRaw.Trim
                If Len(multRaw) = 1 Then
                    multRaw = "0" & multRaw
                End If
                If Len(multRaw) = 2 Then
                    If multRaw = "0" Or multRaw = "00" Then
                        Return 1
                    Else
                        Return multRaw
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

    Public Overrides Sub OpenStream() Implements IJobDataFormatter.OpenStream
        MyBase.OpenStream()
    End Sub

    Public Overrides Sub CloseStream() Implements IJobDataFormatter.CloseStream
        MyBase.CloseStream()
    End Sub


End Class
