' Stand-in for the SolidWorks STEP export: writes a plain ISO 10303-21 (AP214) file in which every body is a
' box B-rep (MANIFOLD_SOLID_BREP named after the body, one entity per line), all listed in one
' ADVANCED_BREP_SHAPE_REPRESENTATION in body order. Lengths in millimetres.
Imports System.IO
Imports System.Globalization

Namespace SolidWorks.Interop.sldworks

    Friend Class StepWriter
        Private ReadOnly m_Lines As New List(Of String)
        Private m_Id As Integer

        Private Function Add(ByVal entity As String) As Integer
            m_Id += 1
            m_Lines.Add("#" & m_Id & " = " & entity & " ;")
            Return m_Id
        End Function

        Private Shared Function N(ByVal v As Double) As String
            Return (v * 1000.0).ToString("0.0#####", CultureInfo.InvariantCulture)
        End Function

        Private Function Point(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Integer
            Return Add(String.Format("CARTESIAN_POINT ( 'NONE', ( {0}, {1}, {2} ) )", N(x), N(y), N(z)))
        End Function

        Private Function Dir(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Integer
            Return Add(String.Format(CultureInfo.InvariantCulture, "DIRECTION ( 'NONE', ( {0:0.0}, {1:0.0}, {2:0.0} ) )", x, y, z))
        End Function

        Friend Shared Sub Write(ByVal fileName As String, ByVal title As String, ByVal bodies As List(Of Body2))
            Dim sw As New StepWriter
            Dim ctx As Integer = sw.Context()
            Dim breps As New List(Of Integer)
            For Each b In bodies
                breps.Add(sw.Box(b))
            Next
            Dim origin As Integer = sw.Add(String.Format("AXIS2_PLACEMENT_3D ( 'NONE', #{0}, #{1}, #{2} )", sw.Point(0, 0, 0), sw.Dir(0, 0, 1), sw.Dir(1, 0, 0)))
            sw.Add(String.Format("ADVANCED_BREP_SHAPE_REPRESENTATION ( '{0}', ( {1} ), #{2} )", Quote(title),
                                 String.Join(", ", breps.Select(Function(i) "#" & i).Concat({"#" & origin})), ctx))
            Using w As StreamWriter = File.CreateText(fileName)
                w.WriteLine("ISO-10303-21;")
                w.WriteLine("HEADER;")
                w.WriteLine("FILE_DESCRIPTION (( 'SolidWorks stand-in STEP export' ), '2;1' );")
                w.WriteLine(String.Format("FILE_NAME ( '{0}', '{1:yyyy-MM-ddTHH:mm:ss}', ( '' ), ( '' ), 'SolidWorks stand-in', '', '' );",
                                          Quote(Path.GetFileName(fileName)), DateTime.Now))
                w.WriteLine("FILE_SCHEMA (( 'AUTOMOTIVE_DESIGN { 1 0 10303 214 1 1 1 1 }' ));")
                w.WriteLine("ENDSEC;")
                w.WriteLine("DATA;")
                For Each l In sw.m_Lines
                    w.WriteLine(l)
                Next
                w.WriteLine("ENDSEC;")
                w.WriteLine("END-ISO-10303-21;")
            End Using
        End Sub

        Private Shared Function Quote(ByVal s As String) As String
            Return If(s, "").Replace("'", "''")
        End Function

        Private Function Context() As Integer
            Dim mm As Integer = Add("( LENGTH_UNIT ( ) NAMED_UNIT ( * ) SI_UNIT ( .MILLI., .METRE. ) )")
            Dim rad As Integer = Add("( NAMED_UNIT ( * ) PLANE_ANGLE_UNIT ( ) SI_UNIT ( $, .RADIAN. ) )")
            Dim sr As Integer = Add("( NAMED_UNIT ( * ) SI_UNIT ( $, .STERADIAN. ) SOLID_ANGLE_UNIT ( ) )")
            Dim unc As Integer = Add(String.Format("UNCERTAINTY_MEASURE_WITH_UNIT (LENGTH_MEASURE( 1.0E-05 ), #{0}, 'distance_accuracy_value', 'NONE')", mm))
            Return Add(String.Format("( GEOMETRIC_REPRESENTATION_CONTEXT ( 3 ) GLOBAL_UNCERTAINTY_ASSIGNED_CONTEXT ( ( #{0} ) ) GLOBAL_UNIT_ASSIGNED_CONTEXT ( ( #{1}, #{2}, #{3} ) ) REPRESENTATION_CONTEXT ( 'NONE', 'WORKASPACE' ) )",
                                     unc, mm, rad, sr))
        End Function

        ''' <summary>
        ''' Eight vertices, twelve line edges, six planar faces, a closed shell and the named solid.
        ''' </summary>
        Private Function Box(ByVal b As Body2) As Integer
            Dim lo = b.Min, hi = b.Max
            Dim c(7)() As Double
            Dim v(7) As Integer
            For i = 0 To 7
                c(i) = {If((i And 1) = 0, lo(0), hi(0)), If((i And 2) = 0, lo(1), hi(1)), If((i And 4) = 0, lo(2), hi(2))}
                v(i) = Add(String.Format("VERTEX_POINT ( 'NONE', #{0} )", Point(c(i)(0), c(i)(1), c(i)(2))))
            Next
            Dim edges As New Dictionary(Of String, Integer)
            Dim edge = Function(a As Integer, z As Integer) As Integer
                           Dim key As String = Math.Min(a, z) & "-" & Math.Max(a, z)
                           If Not edges.ContainsKey(key) Then
                               Dim s = Math.Min(a, z), e = Math.Max(a, z)
                               Dim d As Integer = Dir(Math.Sign(c(e)(0) - c(s)(0)), Math.Sign(c(e)(1) - c(s)(1)), Math.Sign(c(e)(2) - c(s)(2)))
                               Dim len As Double = Math.Abs(c(e)(0) - c(s)(0)) + Math.Abs(c(e)(1) - c(s)(1)) + Math.Abs(c(e)(2) - c(s)(2))
                               Dim vec As Integer = Add(String.Format("VECTOR ( 'NONE', #{0}, {1} )", d, N(len)))
                               Dim ln As Integer = Add(String.Format("LINE ( 'NONE', #{0}, #{1} )", Point(c(s)(0), c(s)(1), c(s)(2)), vec))
                               edges(key) = Add(String.Format("EDGE_CURVE ( 'NONE', #{0}, #{1}, #{2}, .T. )", v(s), v(e), ln))
                           End If
                           Return edges(key)
                       End Function
            ' Corner loops, each counter-clockwise seen from outside, with the outward normal.
            Dim faces As Integer()() = {
                New Integer() {0, 2, 3, 1, 0, 0, -1}, New Integer() {4, 5, 7, 6, 0, 0, 1},
                New Integer() {0, 1, 5, 4, 0, -1, 0}, New Integer() {2, 6, 7, 3, 0, 1, 0},
                New Integer() {0, 4, 6, 2, -1, 0, 0}, New Integer() {1, 3, 7, 5, 1, 0, 0}}
            Dim faceIds As New List(Of Integer)
            For Each f In faces
                Dim oriented As New List(Of String)
                For k = 0 To 3
                    Dim a As Integer = f(k), z As Integer = f((k + 1) Mod 4)
                    oriented.Add("#" & Add(String.Format("ORIENTED_EDGE ( 'NONE', *, *, #{0}, {1} )", edge(a, z), If(a < z, ".T.", ".F."))))
                Next
                Dim lp As Integer = Add(String.Format("EDGE_LOOP ( 'NONE', ( {0} ) )", String.Join(", ", oriented)))
                Dim bound As Integer = Add(String.Format("FACE_OUTER_BOUND ( 'NONE', #{0}, .T. )", lp))
                Dim refDir As Integer = If(f(4) <> 0, Dir(0, 1, 0), Dir(1, 0, 0))
                Dim ax As Integer = Add(String.Format("AXIS2_PLACEMENT_3D ( 'NONE', #{0}, #{1}, #{2} )",
                                                      Point(c(f(0))(0), c(f(0))(1), c(f(0))(2)), Dir(f(4), f(5), f(6)), refDir))
                Dim pl As Integer = Add(String.Format("PLANE ( 'NONE', #{0} )", ax))
                faceIds.Add(Add(String.Format("ADVANCED_FACE ( 'NONE', ( #{0} ), #{1}, .T. )", bound, pl)))
            Next
            Dim shell As Integer = Add(String.Format("CLOSED_SHELL ( 'NONE', ( {0} ) )", String.Join(", ", faceIds.Select(Function(i) "#" & i))))
            Return Add(String.Format("MANIFOLD_SOLID_BREP ( '{0}', #{1} )", Quote(b.Name), shell))
        End Function
    End Class

End Namespace
