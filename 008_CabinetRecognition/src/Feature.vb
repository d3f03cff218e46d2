''' <summary>
''' Plain data holder with no behavior: a face count, two lists of Face values, and nested Face and
''' Loops structures whose fields record counts, a type string and an index.
''' </summary>
Public Class Feature

    Public FaceCount As Integer

    Public Faces As List(Of Face)
    Public FlatFaces As List(Of Face)

    Structure Face
        Public LoopCount As Integer
        Public Loops As List(Of Loops)
        Public Type As String
        Public Index As Integer


    End Structure
    Structure Loops
        Public EdgeCount As Integer
        Public Type As String
        Public Index As Integer
        Public Lines As Integer
        Public Arcs As Integer
        Public Splines As Integer

    End Structure


End Class
