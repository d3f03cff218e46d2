''' <summary>
''' Holds plain public data for a feature's faces, each face's loops and each loop's counts of
''' lines, arcs and splines; the shown code neither fills nor checks these fields.
''' </summary>
Public Class Feature
    Public FaceCount As Integer
    Public Faces As List(Of Face)
    Public FlatFaces As List(Of Face)
    Public Structure Face
        Public LoopCount As Integer
        ''' <summary>
        ''' Loops names the nested structure below, not a plural field, and the list stays Nothing
        ''' until assigned.
        ''' </summary>
        Public Loops As List(Of Loops)
        Public Type As String
        Public Index As Integer
    End Structure
    Public Structure Loops
        Public EdgeCount As Integer
        Public Type As String
        Public Index As Integer
        Public Lines As Integer
        Public Arcs As Integer
        Public Splines As Integer
    End Structure
End Class
