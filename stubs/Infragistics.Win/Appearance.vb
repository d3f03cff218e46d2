' Stand-in for the Infragistics WinForms API: the Appearance of a control (colours, font and
' text/image alignment), with only the members 010's x_frmTimedMessage sets.
Imports System.Drawing

Namespace Infragistics.Win

    Public Enum HAlign
        [Default] = 0
        Left = 1
        Center = 2
        Right = 3
    End Enum

    Public Enum VAlign
        [Default] = 0
        Top = 1
        Middle = 2
        Bottom = 3
    End Enum

    Public Class FontData
        Public Property BoldAsString As String = ""
        Public Property SizeInPoints As Single
    End Class

    Public Class Appearance
        Public Property BackColor As Color = Color.Empty
        Public Property BackColor2 As Color = Color.Empty
        Public ReadOnly Property FontData As New FontData
        Public Property ImageHAlign As HAlign
        Public Property ImageVAlign As VAlign
        Public Property TextHAlignAsString As String = ""
        Public Property TextVAlignAsString As String = ""
    End Class

End Namespace
