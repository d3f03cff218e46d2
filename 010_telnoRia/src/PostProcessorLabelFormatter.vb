' Writes one comma-separated label line per nested part to the output file that
' JobResultsFormatterBase provides as oFile. Each line holds the sheet counter, part number, part
' name and a generated file name. The other record hooks (scrap, code-single, sheet, material, saw
' part, job results) are overridden with empty bodies, so those records add nothing to the output.
' Option Compare Text makes every string comparison here case-insensitive, including the
' NamingScheme test.
Option Compare Text

''' <summary>
''' Produces the PostProcessorLabel formatted records
''' </summary>
Public Class PostProcessorLabelFormatter
    Inherits JobResultsFormatterBase

    Dim index As Object = 0
    Dim firstCodeSingle As Boolean = True
    ''' <summary>
    ''' Set to the directory part of the output filename by the constructor.
    ''' </summary>
    Private jobOutputLocation As String = ""
    Protected OutputFolder As String = ""
    Private extension As String
    ''' <summary>
    ''' The scheme decides which of the two file-name layouts AddPartData writes.
    ''' </summary>
    Private NamingScheme As String

    ''' <summary>
    ''' Creates a new PostProcessorLabel formatter
    ''' </summary>
    ''' <param name="filename">The full path and filename to save the results to</param>
Public Sub New(ByVal filename As String, ByVal ext As String, ByVal PartNamingScheme As String)
        MyBase.New(filename, True, False)
        jobOutputLocation = System.IO.Path.GetDirectoryName(filename)
        extension = ext
        NamingScheme = PartNamingScheme
    End Sub

    ''' <summary>
    ''' Each call appends exactly one line, so the output file has as many lines as parts passed in,
    ''' in call order.
    ''' </summary>
    Public Overrides Sub AddPartData(ByRef jobRecord As telnoRia.JobRecord, ByRef partdata As telnoRia.NestedPartRecord, ncCodeFileName As String, sheetCntr As Integer, partsOnSheetCount As Integer)
        'Adding logic to output either file name or multiplied file name
        If NamingScheme = "PartNameNew" Then
            ' PadLeft pads PassedPartName with zeros to three characters but never shortens a
            ' longer name, and RunningTotal follows an underscore. For example, PassedPartName
            ' "7", RunningTotal 12 and extension ".nc" give "007_12.nc".
            oFile.WriteLine(sheetCntr.ToString() & "," & partdata.PartNum.ToString() & "," & partdata.Name & "," & partdata.PassedPartName.ToString().PadLeft(3, "0"c) & "_" & partdata.RunningTotal.ToString & extension)
        Else
            ' This branch puts the material's NestNameBase and the sheet counter in front of the
            ' padded name. For example, base "OAK", sheet 3, PassedPartName "7", total 12 and
            ' ".nc" give "OAK3007_12.nc".
            oFile.WriteLine(sheetCntr.ToString() & "," & partdata.PartNum.ToString() & "," & partdata.Name & "," & partdata.Stock.Material.NestNameBase & sheetCntr.ToString() & partdata.PassedPartName.ToString().PadLeft(3, "0"c) & "_" & partdata.RunningTotal.ToString & extension)
        End If

    End Sub

    Public Overrides Sub AddScrapData(ByRef jobRecord As telnoRia.JobRecord, ByRef objScrap As telnoRia.JobResults.ScrapData, ByRef material As telnoRia.Material, counter As Integer)

    End Sub

Public Overrides Sub AddCodeSingleData(ByRef jobRecord As telnoRia.JobRecord, ByRef codeSingleData As telnoRia.CodeSinglePartRecord)

End Sub


    Public Overrides Sub AddSheetData(ByRef jobRecord As telnoRia.JobRecord, ByRef stock As telnoRia.NestedStock, repeatedIndex As Integer)

    End Sub

    Public Overrides Sub AddMaterialData(ByRef jobRecord As telnoRia.JobRecord, ByRef material As telnoRia.NestedMaterial)

    End Sub

    ''' <summary>
    ''' The length test is made on LabelInfo2, while the marker and the digits are read from
    ''' LabelInfo6. Any path that does not match the pattern returns 1.
    ''' </summary>
    Private Function GetLabelMultiplier(ByRef part As telnoRia.NestedPartRecord) As Integer
        If part.LabelInfo2.ToString().Length > 4 Then
            If Mid(part.LabelInfo6.ToString, 1, 4) = "&$~&" Then
                ' Mid is 1-based, so this takes the two characters that follow the four-character
                ' marker.
                Dim multiplierText As String = Mid(part.LabelInfo6.ToString, 5, 2)
                multiplierText = multiplierText.Replace(" ", "")
                multiplierText = multiplierText.Trim()
                ' Only a single remaining character is used as a multiplier. For example, "&$~& 4"
                ' leaves "4", which becomes "04" and returns 4, while "&$~&12" keeps two
                ' characters and returns 1. A non-digit character makes CInt throw.
                If Len(multiplierText) = 1 Then
                    multiplierText = "0" & multiplierText
                    ' A zero multiplier is turned into 1 so that a label is never multiplied by
                    ' zero.
                    If multiplierText = "0" Or multiplierText = "00" Then
                        Return 1
                    Else
                        Return CInt(multiplierText)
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

    Public Overrides Sub AddSawPartData(ByRef jobRecord As telnoRia.JobRecord, ByRef material As telnoRia.Material, ByRef partdata As telnoRia.PartRecord)

    End Sub

    Public Overrides Sub AddJobResults(ByRef jobResults As telnoRia.JobRecord, materialCode As String)

    End Sub
End Class
