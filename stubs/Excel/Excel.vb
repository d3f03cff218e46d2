' Stand-in for Excel's automation object: CreateObject("Excel.Application") finds Excel.Application by its
' ProgId. A workbook holds one sheet of cells; SaveAs writes the sheet as a plain tab-separated text file.
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Excel

    <ProgId("Excel.Application")>
    Public Class Application
        Public ReadOnly Property Workbooks As New Workbooks
        Public Property Visible As Boolean
        Public Sub Quit()
            Workbooks.Items.Clear()
        End Sub
    End Class

    Public Class Workbooks
        Friend ReadOnly Items As New List(Of Workbook)
        Public Function Add() As Workbook
            Dim book As New Workbook
            Items.Add(book)
            Return book
        End Function
    End Class

    Public Class Workbook
        Public ReadOnly Property ActiveSheet As New Worksheet

        ''' <summary>Writes the used rows of the sheet, one line per row, cells separated by tabs.</summary>
        Public Sub SaveAs(fileName As String)
            Using writer As New StreamWriter(fileName)
                For r As Integer = 1 To ActiveSheet.RowCount
                    Dim cellsOfRow As New List(Of String)
                    For c As Integer = 1 To ActiveSheet.ColumnCount
                        cellsOfRow.Add(ActiveSheet.Text(r, c))
                    Next
                    writer.WriteLine(String.Join(vbTab, cellsOfRow))
                Next
            End Using
        End Sub

        ''' <summary>
        ''' Close does nothing in this stub and ignores saveChanges, so the workbook stays in
        ''' Workbooks until Quit; in Excel it closes the workbook and removes it from Workbooks.
        ''' </summary>
        Public Sub Close(Optional saveChanges As Boolean = False)
        End Sub
    End Class

    Public Class Worksheet
        Private ReadOnly _cells As New Dictionary(Of Tuple(Of Integer, Integer), Range)
        Friend RowCount As Integer
        Friend ColumnCount As Integer

        Public Function Cells(row As Integer, column As Integer) As Range
            Dim key = Tuple.Create(row, column)
            If Not _cells.ContainsKey(key) Then
                _cells(key) = New Range
                RowCount = Math.Max(RowCount, row)
                ColumnCount = Math.Max(ColumnCount, column)
            End If
            Return _cells(key)
        End Function

        Friend Function Text(row As Integer, column As Integer) As String
            Dim cell As Range = Nothing
            If _cells.TryGetValue(Tuple.Create(row, column), cell) AndAlso cell.Value IsNot Nothing Then Return CStr(cell.Value)
            Return ""
        End Function
    End Class

    Public Class Range
        Public Property Value As Object
    End Class

End Namespace
