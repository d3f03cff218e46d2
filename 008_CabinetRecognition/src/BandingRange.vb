' Finds an edgebanding output string for an appearance name and a thickness, using
' EdgeBanding.json in the folder GetFolder returns for "JSON_Files". IsMatch rereads the file and
' parses it through ReadJsonFile on every call, then scans appearances and their ranges in file
' order.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Runtime

Partial Public Class BandingRange

    Public Function IsMatch(ByVal appearance As String, ByVal thickness As Double) As String

        Dim DefaultFolder As String = GetFolder("JSON_Files")

        If Not DefaultFolder.EndsWith("\") Then DefaultFolder &= "\"
        DefaultFolder &= "EdgeBanding.json"

        ' A missing file gives an empty string, the same result as finding no match.
        If Not IO.File.Exists(DefaultFolder) Then Return ""

        Dim jsonText = IO.File.ReadAllText(DefaultFolder)
        Dim EdgebandAppearances As List(Of EdgebandAppearance) = ReadJsonFile(jsonText)

        For Each bandAppearance In EdgebandAppearances

            If bandAppearance.Appearance = appearance Then

                For Each r In bandAppearance.Ranges

                    ' Both bounds are inclusive and the first match in file order wins: ranges 0–1
                    ' and 1–2 both contain 1, so a thickness of 1 returns the first range's
                    ' Output.
                    If r.MinSize <= thickness AndAlso thickness <= r.MaxSize Then
                        Return r.Output
                    End If

                Next

            End If

        Next

        Return ""

    End Function

    Private Class EdgebandAppearance
        Property Appearance As String
        Property Ranges As List(Of EdgebandRange)
    End Class

    Private Class EdgebandRange
        Property MinSize As Double
        Property MaxSize As Double
        Property Output As String
    End Class

End Class
