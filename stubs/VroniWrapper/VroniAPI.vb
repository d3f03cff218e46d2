' Stand-in for the native Vroni medial-axis library (VroniAPI): reads the outline file VroniInput.dat
' written by the caller (lines and arcs, each record "kind" then "x y cx cy"), approximates the medial
' axis on a grid (interior points whose nearest boundary distance is reached at two separate places)
' and writes VroniMA.dat, one "x y 0 r" line per axis point, r being the inscribed-circle radius there.
' Both files live in the folder the caller uses, C:\Router-CIM\.

Public Class VroniAPI

    Private Const Folder As String = "C:\\Router-CIM\\"
    Private _segments As New List(Of Double())   ' x1, y1, x2, y2 of the tessellated boundary
    Private _axis As New List(Of Double())       ' x, y, r

    Public Sub InitializeProgram()
        ResetAll()
    End Sub

    Public Sub ResetAll()
        _segments.Clear()
        _axis.Clear()
    End Sub

    Public Sub TerminateProgram()
        ResetAll()
    End Sub

    ''' <summary>
    ''' Reads VroniInput.dat. Returns 1 when at least one closed outline was read, 0 otherwise.
    ''' </summary>
    Public Function FileInput(ByVal FileType As Integer) As Byte
        _segments.Clear()
        Dim fileName As String = Folder & "VroniInput.dat"
        Dim lines As String()
        Try
            lines = IO.File.ReadAllLines(fileName)
        Catch ex As IO.IOException
            Return 0
        End Try
        Dim inv = Globalization.CultureInfo.InvariantCulture
        Dim i As Integer = 1
        Dim count As Integer = CInt(lines(i)) : i += 1
        For n As Integer = 1 To count
            i += 1                                    ' blank line
            Dim pts As Integer = CInt(lines(i)) : i += 2 ' number of points, objects
            Dim kinds As New List(Of Integer)
            Dim recs As New List(Of Double())
            For k As Integer = 1 To pts
                kinds.Add(CInt(lines(i)))
                recs.Add(lines(i + 1).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(s) Double.Parse(s, inv)).ToArray())
                i += 2
            Next
            For k As Integer = 0 To recs.Count - 1
                Dim a = recs(k), b = recs((k + 1) Mod recs.Count)
                If kinds(k) = 0 Then
                    _segments.Add(New Double() {a(0), a(1), b(0), b(1)})
                Else
                    ' Arc from a to b about (a(2), a(3)), counterclockwise for 1.
                    Dim cx = a(2), cy = a(3)
                    Dim r = Math.Sqrt((a(0) - cx) ^ 2 + (a(1) - cy) ^ 2)
                    Dim a1 = Math.Atan2(a(1) - cy, a(0) - cx), a2 = Math.Atan2(b(1) - cy, b(0) - cx)
                    Dim sweep = a2 - a1
                    If kinds(k) > 0 Then
                        If sweep <= 0 Then sweep += 2 * Math.PI
                    Else
                        If sweep >= 0 Then sweep -= 2 * Math.PI
                    End If
                    Dim steps As Integer = 16
                    Dim px = a(0), py = a(1)
                    For s As Integer = 1 To steps
                        Dim ang = a1 + sweep * s / steps
                        Dim nx = cx + r * Math.Cos(ang), ny = cy + r * Math.Sin(ang)
                        _segments.Add(New Double() {px, py, nx, ny})
                        px = nx : py = ny
                    Next
                End If
            Next
        Next
        Return If(_segments.Count >= 3, CByte(1), CByte(0))
    End Function

    ''' <summary>
    ''' Computes the (approximate) medial axis of the outline read by FileInput.
    ''' </summary>
    Public Sub ComputeVD(ByVal SaveData As Byte, ByVal NewData As Byte, ByVal Time As Byte, ByVal Index As Integer,
                         ByVal Sample As Integer, ByVal Approx As Integer, ByVal DiscardDupl As Byte, ByVal RecoverArcs As Byte,
                         ByVal ApxAbsolute As Double, ByVal ApxRelative As Double, ByVal AutoApx As Byte,
                         ByVal PntsOnly As Byte, ByVal WriteVD As Byte)
        _axis.Clear()
        If _segments.Count = 0 Then Exit Sub
        Dim minX = _segments.Min(Function(s) Math.Min(s(0), s(2))), maxX = _segments.Max(Function(s) Math.Max(s(0), s(2)))
        Dim minY = _segments.Min(Function(s) Math.Min(s(1), s(3))), maxY = _segments.Max(Function(s) Math.Max(s(1), s(3)))
        Dim cell As Double = Math.Max(maxX - minX, maxY - minY) / 200.0
        If cell <= 0 Then Exit Sub
        Dim y As Double = minY + cell / 2
        While y < maxY
            Dim x As Double = minX + cell / 2
            While x < maxX
                If Inside(x, y) Then
                    Dim d1 As Double = Double.MaxValue, q1x, q1y As Double
                    For Each s In _segments
                        Dim qx, qy As Double
                        Dim d = Nearest(s, x, y, qx, qy)
                        If d < d1 Then d1 = d : q1x = qx : q1y = qy
                    Next
                    ' A second nearest place, away from the first, almost as close: an axis point.
                    Dim d2 As Double = Double.MaxValue
                    For Each s In _segments
                        Dim qx, qy As Double
                        Dim d = Nearest(s, x, y, qx, qy)
                        If Math.Sqrt((qx - q1x) ^ 2 + (qy - q1y) ^ 2) > 2 * cell AndAlso d < d2 Then d2 = d
                    Next
                    If d2 - d1 < cell Then _axis.Add(New Double() {x, y, d1})
                End If
                x += cell
            End While
            y += cell
        End While
    End Sub

    ''' <summary>
    ''' Weighted medial axis: keeps the axis points whose radius is at least Dist / 2 when Dist > 0.
    ''' </summary>
    Public Sub ComputeWMAT(ByVal AutoWmat As Byte, ByVal Angle As Double, ByVal Dist As Double, ByVal Time As Byte,
                           ByVal LeftWmat As Byte, ByVal RightWmat As Byte)
        If Dist > 0 Then _axis.RemoveAll(Function(a) a(2) < Dist / 2 - 0.000001)
    End Sub

    ''' <summary>
    ''' Writes VroniMA.dat.
    ''' </summary>
    Public Sub OutputMA()
        Dim inv = Globalization.CultureInfo.InvariantCulture
        Using w As New IO.StreamWriter(Folder & "VroniMA.dat")
            For Each a In _axis
                w.WriteLine(String.Format(inv, "{0} {1} 0 {2}", a(0), a(1), a(2)))
            Next
        End Using
    End Sub

    Private Function Inside(ByVal x As Double, ByVal y As Double) As Boolean
        Dim c As Boolean = False
        For Each s In _segments
            If ((s(1) > y) <> (s(3) > y)) AndAlso x < (s(2) - s(0)) * (y - s(1)) / (s(3) - s(1)) + s(0) Then c = Not c
        Next
        Return c
    End Function

    Private Shared Function Nearest(ByVal s As Double(), ByVal x As Double, ByVal y As Double, ByRef qx As Double, ByRef qy As Double) As Double
        Dim dx = s(2) - s(0), dy = s(3) - s(1)
        Dim len2 = dx * dx + dy * dy
        Dim t As Double = If(len2 = 0, 0, ((x - s(0)) * dx + (y - s(1)) * dy) / len2)
        t = Math.Max(0, Math.Min(1, t))
        qx = s(0) + t * dx : qy = s(1) + t * dy
        Return Math.Sqrt((x - qx) ^ 2 + (y - qy) ^ 2)
    End Function

End Class
