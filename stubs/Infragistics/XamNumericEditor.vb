' Stand-in for the Infragistics WPF editors (Infragistics.Windows.Editors): XamNumericEditor as a plain TextBox
' whose Value is the number in its Text, kept between MinValue and MaxValue when those are set.
Imports System.Windows.Controls
Imports System.Windows.Markup

<Assembly: XmlnsDefinition("http://infragistics.com/Editors", "Infragistics.Windows.Editors")>

Namespace Infragistics.Windows.Editors

    Public Enum SpinButtonDisplayMode
        Never
        Always
        OnKeyboardFocus
    End Enum

    Public Class XamNumericEditor
        Inherits TextBox

        Public Property MinValue As Object
        Public Property MaxValue As Object
        Public Property PostValue As Boolean
        Public Property SpinWrap As Boolean
        ''' <summary>
        ''' This stub ignores this mode and shows no spin buttons; the Infragistics editor shows
        ''' them as this mode says.
        ''' </summary>
        Public Property SpinButtonDisplayMode As SpinButtonDisplayMode

        Public Property Value As Object
            Get
                Dim d As Double
                If Double.TryParse(Text, d) Then Return d
                Return Nothing
            End Get
            Set(v As Object)
                If v Is Nothing Then
                    Text = ""
                    Return
                End If
                Dim d As Double = System.Convert.ToDouble(v, Globalization.CultureInfo.InvariantCulture)
                If MinValue IsNot Nothing AndAlso d < System.Convert.ToDouble(MinValue, Globalization.CultureInfo.InvariantCulture) Then d = System.Convert.ToDouble(MinValue, Globalization.CultureInfo.InvariantCulture)
                If MaxValue IsNot Nothing AndAlso d > System.Convert.ToDouble(MaxValue, Globalization.CultureInfo.InvariantCulture) Then d = System.Convert.ToDouble(MaxValue, Globalization.CultureInfo.InvariantCulture)
                Text = d.ToString()
            End Set
        End Property

    End Class

End Namespace
