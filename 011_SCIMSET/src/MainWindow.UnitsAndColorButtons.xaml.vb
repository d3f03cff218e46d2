Imports System.Windows
Imports System.Windows.Controls

Namespace SCIMSET
Partial Public Class MainWindow

#Region "Units"
    ''' <summary>
    ''' Length boxes shown in the chosen unit (the boxes txtBoxNumbers_LostFocus checks). Values are kept in
    ''' inches in the settings: UnitConversion 1 turns the shown inches into millimetres, 2 turns millimetres back,
    ''' 0 only formats them.
    ''' </summary>
    Private Function LengthBoxes() As TextBox()
        ' A new array is built on each call, so an entry is Nothing if its field is not yet set.
        ' Adding a length box to this list is all it takes for unit switches to convert it.
        Return {txtExtDistofDado, txtExtDistofRabbet, txtExtDistofSlot, txtExtendedNestOffset, txtLayflatSpacing, txtMax,
                txtMaxDiameterHole, txtMaxThickness, txtMaxWidthDado, txtMaxWidthRabbet, txtMaxWidthSlot, txtMin,
                txtMinThickness, txtMiterExtension, txtTextBlockHeight, txtTextHeight, txtBevelExtension, txtEdgebandOffset,
                txtExtofCutout, txtMaxLengthForArcOnly, txtSingleSideExtension, txtMultiSideExtension, txtCornerNotchMaxArea,
                txtPartNumberHeight, txtMinimumWidthIncludeInOutsideShape}
    End Function

    ''' <summary>
    ''' Rewrites each listed box through Convert_Units, using the current Dec_Units and the
    ''' UnitConversion left by the previous unit choice. Boxes that are Nothing or hold non-numeric
    ''' text, such as an empty box, are left as they are.
    ''' </summary>
    Private Sub ConvertLengthBoxes()
        For Each box In LengthBoxes()
            If box IsNot Nothing AndAlso IsNumeric(box.Text) Then
                Dim val As String = box.Text
                box.Text = Convert_Units(val, Dec_Units)
            End If
        Next
    End Sub

    Private Sub RadInch_Checked() Handles RadInch.Checked
        ' Dec_Units is set before converting so that the boxes are rewritten with the new unit's
        ' value: 4 here, against 2 in RadMetric_Checked.
        Dec_Units = 4
        ' This conversion still uses the UnitConversion of 2 set by the last metric choice, so
        ' millimetres turn back into inches; for example, 50.8 becomes 2. UnitConversion is
        ' changed only after this call.
        ConvertLengthBoxes()
        ' The next switch to metric multiplies by 25.4.
        UnitConversion = 1
    End Sub

    Private Sub RadMetric_Checked() Handles RadMetric.Checked
        Dec_Units = 2
        ' Runs with the UnitConversion of 1 left by the last inch choice, so a box showing 2
        ' becomes 50.8. Setting UnitConversion before this call would convert in the wrong
        ' direction.
        ConvertLengthBoxes()
        ' The next switch to inches divides by 25.4.
        UnitConversion = 2
    End Sub
#End Region

#Region "Layer colour buttons (MainWindow.View.xaml)"
    ''' <summary>
    ''' Each handler below passes its sender, the clicked layer button, unchanged to btnColor_Click,
    ''' which does the shared work. A new layer button needs only one more such forwarder, wired in
    ''' the XAML.
    ''' </summary>
    Private Sub btnBevel_Click(sender As Object, e As RoutedEventArgs)
        btnColor_Click(sender, e)
    End Sub
    Private Sub btnCBore_Click(sender As Object, e As RoutedEventArgs)
        btnColor_Click(sender, e)
    End Sub
    Private Sub btnCSink_Click(sender As Object, e As RoutedEventArgs)
        btnColor_Click(sender, e)
    End Sub
    Private Sub btnCutOut_Click(sender As Object, e As RoutedEventArgs)
        btnColor_Click(sender, e)
    End Sub
    Private Sub btnDado_Click(sender As Object, e As RoutedEventArgs)
        btnColor_Click(sender, e)
    End Sub
    Private Sub btnDovetail_Click(sender As Object, e As RoutedEventArgs)
        btnColor_Click(sender, e)
    End Sub
    Private Sub btnEmbossed_Click(sender As Object, e As RoutedEventArgs)
        btnColor_Click(sender, e)
    End Sub
    Private Sub btnHole_Click(sender As Object, e As RoutedEventArgs)
        btnColor_Click(sender, e)
    End Sub
    Private Sub btnBevelInside_Click(sender As Object, e As RoutedEventArgs)
        btnColor_Click(sender, e)
    End Sub
    Private Sub btnMiterInside_Click(sender As Object, e As RoutedEventArgs)
        btnColor_Click(sender, e)
    End Sub
    Private Sub btnMiter_Click(sender As Object, e As RoutedEventArgs)
        btnColor_Click(sender, e)
    End Sub
    Private Sub btnOutside_Click(sender As Object, e As RoutedEventArgs)
        btnColor_Click(sender, e)
    End Sub
    Private Sub btnPktCutOut_Click(sender As Object, e As RoutedEventArgs)
        btnColor_Click(sender, e)
    End Sub
    Private Sub btnPocket_Click(sender As Object, e As RoutedEventArgs)
        btnColor_Click(sender, e)
    End Sub
    Private Sub btnPBore_Click(sender As Object, e As RoutedEventArgs)
        btnColor_Click(sender, e)
    End Sub
    Private Sub btnProfile_Click(sender As Object, e As RoutedEventArgs)
        btnColor_Click(sender, e)
    End Sub
    Private Sub btnRabbet_Click(sender As Object, e As RoutedEventArgs)
        btnColor_Click(sender, e)
    End Sub
    Private Sub btnSideHole_Click(sender As Object, e As RoutedEventArgs)
        btnColor_Click(sender, e)
    End Sub
    Private Sub btnSlotBall_Click(sender As Object, e As RoutedEventArgs)
        btnColor_Click(sender, e)
    End Sub
    Private Sub btnSlotEnd_Click(sender As Object, e As RoutedEventArgs)
        btnColor_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Forwards to btnColor_Click like the others despite lacking the btn prefix. The XAML must
    ''' refer to this exact name.
    ''' </summary>
    Private Sub ToeKick_Click(sender As Object, e As RoutedEventArgs)
        btnColor_Click(sender, e)
    End Sub
#End Region

End Class
End Namespace
