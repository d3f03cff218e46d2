' Stand-in for the AutoCAD .NET API: Colors (Color, EntityColor, Transparency, ColorMethod) with the ACI palette's
' first entries and RGB values kept as given.
Namespace Autodesk.AutoCAD.Colors

    Public Enum ColorMethod
        ByLayer = 192
        ByBlock = 193
        ByColor = 194
        ByAci = 195
        ByPen = 196
        Foreground = 197
        LayerOff = 198
        LayerFrozen = 199
        None = 200
    End Enum

    Public Class Color
        Private _method As ColorMethod
        Private _index As Short
        Private _r, _g, _b As Byte
        Public Property ColorName As String = ""
        Public Property BookName As String = ""
        Private Shared ReadOnly Aci As Integer()() = {
            New Integer() {0, 0, 0}, New Integer() {255, 0, 0}, New Integer() {255, 255, 0}, New Integer() {0, 255, 0},
            New Integer() {0, 255, 255}, New Integer() {0, 0, 255}, New Integer() {255, 0, 255}, New Integer() {255, 255, 255},
            New Integer() {128, 128, 128}, New Integer() {192, 192, 192}}
        Private Sub New()
        End Sub
        Public Shared Function FromColorIndex(method As ColorMethod, index As Short) As Color
            Dim c As New Color() With {._method = method, ._index = index}
            If method = ColorMethod.ByLayer Then c._index = 256
            If method = ColorMethod.ByBlock Then c._index = 0
            c.SetRgbFromIndex()
            Return c
        End Function
        Public Shared Function FromRgb(r As Byte, g As Byte, b As Byte) As Color
            Return New Color() With {._method = ColorMethod.ByColor, ._r = r, ._g = g, ._b = b, ._index = NearestIndex(r, g, b)}
        End Function
        Public Shared Function FromColor(c As System.Drawing.Color) As Color
            Return FromRgb(c.R, c.G, c.B)
        End Function
        ''' <summary>
        ''' AutoCAD resolves the names in the colour book, but here the result is always ByColor
        ''' 0,0,0 and the two names are only stored.
        ''' </summary>
        Public Shared Function FromNames(colorName As String, bookName As String) As Color
            Dim c = FromRgb(0, 0, 0)
            c.ColorName = colorName : c.BookName = bookName
            Return c
        End Function
        Public Shared Function FromEntityColor(ec As EntityColor) As Color
            If ec.ColorMethod = ColorMethod.ByColor Then Return FromRgb(ec.Red, ec.Green, ec.Blue)
            Return FromColorIndex(ec.ColorMethod, ec.ColorIndex)
        End Function
        Private Sub SetRgbFromIndex()
            If _index >= 1 AndAlso _index <= 9 Then
                _r = CByte(Aci(_index)(0)) : _g = CByte(Aci(_index)(1)) : _b = CByte(Aci(_index)(2))
            ElseIf _index > 9 AndAlso _index < 256 Then
                _r = CByte(_index) : _g = CByte(_index) : _b = CByte(_index)
            End If
        End Sub
        Private Shared Function NearestIndex(r As Byte, g As Byte, b As Byte) As Short
            Dim best As Short = 7, bd = Integer.MaxValue
            ' The nearest match is sought only among indexes 1 to 9, and a tie keeps the lower
            ' index because the test is strict; AutoCAD searches its whole palette.
            For i = 1 To 9
                Dim d = (Aci(i)(0) - r) ^ 2 + (Aci(i)(1) - g) ^ 2 + (Aci(i)(2) - b) ^ 2
                If d < bd Then bd = CInt(d) : best = CShort(i)
            Next
            Return best
        End Function
        Public ReadOnly Property ColorMethod As ColorMethod
            Get
                Return _method
            End Get
        End Property
        Public ReadOnly Property ColorIndex As Short
            Get
                Return _index
            End Get
        End Property
        Public ReadOnly Property Red As Byte
            Get
                Return _r
            End Get
        End Property
        Public ReadOnly Property Green As Byte
            Get
                Return _g
            End Get
        End Property
        Public ReadOnly Property Blue As Byte
            Get
                Return _b
            End Get
        End Property
        Public ReadOnly Property IsByLayer As Boolean
            Get
                Return _method = ColorMethod.ByLayer
            End Get
        End Property
        Public ReadOnly Property IsByBlock As Boolean
            Get
                Return _method = ColorMethod.ByBlock
            End Get
        End Property
        Public ReadOnly Property IsByAci As Boolean
            Get
                Return _method = ColorMethod.ByAci
            End Get
        End Property
        Public ReadOnly Property IsByColor As Boolean
            Get
                Return _method = ColorMethod.ByColor
            End Get
        End Property
        Public ReadOnly Property IsNone As Boolean
            Get
                Return _method = ColorMethod.None
            End Get
        End Property
        Public ReadOnly Property IsForeground As Boolean
            Get
                Return _method = ColorMethod.Foreground
            End Get
        End Property
        Public ReadOnly Property ColorValue As System.Drawing.Color
            Get
                Return System.Drawing.Color.FromArgb(_r, _g, _b)
            End Get
        End Property
        Public ReadOnly Property EntityColor As EntityColor
            Get
                If _method = ColorMethod.ByColor Then Return New EntityColor(_r, _g, _b)
                Return New EntityColor(_method, _index)
            End Get
        End Property
        Public ReadOnly Property ColorNameForDisplay As String
            Get
                Return ToString()
            End Get
        End Property
        Public Function HasColorName() As Boolean
            Return ColorName <> ""
        End Function
        Public Function HasBookName() As Boolean
            Return BookName <> ""
        End Function
        Public Overrides Function ToString() As String
            Select Case _method
                Case ColorMethod.ByLayer : Return "BYLAYER"
                Case ColorMethod.ByBlock : Return "BYBLOCK"
                Case ColorMethod.ByColor : Return _r & "," & _g & "," & _b
                Case Else : Return _index.ToString()
            End Select
        End Function
        Public Overrides Function Equals(o As Object) As Boolean
            Dim c = TryCast(o, Color)
            Return c IsNot Nothing AndAlso c._method = _method AndAlso c._index = _index AndAlso c._r = _r AndAlso c._g = _g AndAlso c._b = _b
        End Function
        Public Overrides Function GetHashCode() As Integer
            Return _index Xor (CInt(_r) << 16) Xor (CInt(_g) << 8) Xor _b
        End Function
        Public Shared Operator =(a As Color, b As Color) As Boolean
            If a Is Nothing OrElse b Is Nothing Then Return a Is b
            Return a.Equals(b)
        End Operator
        Public Shared Operator <>(a As Color, b As Color) As Boolean
            Return Not a = b
        End Operator
    End Class

    Public Structure EntityColor
        Private _m As ColorMethod
        Private _i As Short
        Private _r, _g, _b As Byte
        Public Sub New(method As ColorMethod, index As Short)
            _m = method : _i = index
        End Sub
        Public Sub New(r As Byte, g As Byte, b As Byte)
            _m = ColorMethod.ByColor : _r = r : _g = g : _b = b
        End Sub
        Public Sub New(value As Integer)
            _m = ColorMethod.ByColor : _r = CByte((value >> 16) And 255) : _g = CByte((value >> 8) And 255) : _b = CByte(value And 255)
        End Sub
        Public ReadOnly Property ColorMethod As ColorMethod
            Get
                Return _m
            End Get
        End Property
        Public ReadOnly Property ColorIndex As Short
            Get
                Return _i
            End Get
        End Property
        Public ReadOnly Property Red As Byte
            Get
                Return _r
            End Get
        End Property
        Public ReadOnly Property Green As Byte
            Get
                Return _g
            End Get
        End Property
        Public ReadOnly Property Blue As Byte
            Get
                Return _b
            End Get
        End Property
        Public ReadOnly Property TrueColor As Integer
            Get
                Return (CInt(_r) << 16) Or (CInt(_g) << 8) Or _b
            End Get
        End Property
        Public ReadOnly Property IsByColor As Boolean
            Get
                Return _m = ColorMethod.ByColor
            End Get
        End Property
        Public ReadOnly Property IsByLayer As Boolean
            Get
                Return _m = ColorMethod.ByLayer
            End Get
        End Property
        Public ReadOnly Property IsByAci As Boolean
            Get
                Return _m = ColorMethod.ByAci
            End Get
        End Property
        ''' <summary>The ACI index nearest to an RGB colour.</summary>
        Public Shared Function LookUpAci(r As Byte, g As Byte, b As Byte) As Byte
            Return CByte(Color.FromRgb(r, g, b).ColorIndex)
        End Function
        Public Shared Function LookUpRgb(index As Byte) As Integer
            Dim c = Color.FromColorIndex(ColorMethod.ByAci, index)
            Return (CInt(c.Red) << 16) Or (CInt(c.Green) << 8) Or c.Blue
        End Function
    End Structure

    Public Enum TransparencyMethod
        ByLayer = 0
        ByBlock = 1
        ByAlpha = 2
        ErrorValue = 3
    End Enum

    Public Structure Transparency
        Public Sub New(alpha As Byte)
            Me.Alpha = alpha : TransparencyMethod = TransparencyMethod.ByAlpha
        End Sub
        Friend Shared Function ByMethod(method As TransparencyMethod) As Transparency
            Dim t As New Transparency(255)
            t._TransparencyMethod = method
            Return t
        End Function
        Public ReadOnly Property Alpha As Byte
        Public ReadOnly Property TransparencyMethod As TransparencyMethod
        Public ReadOnly Property IsByAlpha As Boolean
            Get
                Return TransparencyMethod = TransparencyMethod.ByAlpha
            End Get
        End Property
        Public ReadOnly Property IsByLayer As Boolean
            Get
                Return TransparencyMethod = TransparencyMethod.ByLayer
            End Get
        End Property
        Public ReadOnly Property IsByBlock As Boolean
            Get
                Return TransparencyMethod = TransparencyMethod.ByBlock
            End Get
        End Property
        Public ReadOnly Property IsClear As Boolean
            Get
                Return IsByAlpha AndAlso Alpha = 0
            End Get
        End Property
        Public ReadOnly Property IsSolid As Boolean
            Get
                Return IsByAlpha AndAlso Alpha = 255
            End Get
        End Property
    End Structure

End Namespace
