' Shared string helpers with no state. One pads or truncates a numeric string to a fixed count of
' decimal places. The other returns a SHA-256 hex digest of text.
Imports System.Text

'Helper class for general formatting things...
Public Class FormatHelper

    Public Shared Function PadToDecimalPlaces(ByVal psValue As String, ByVal psPlaces As Integer) As String

        'Formats a string value with a number, to a given number of decimal
        '   places. If not enough are entered, it adds zeros
        Dim lsResult As String
        lsResult = psValue

        ' A whole number gets ".0" so the decimal point search below always finds a point.
        If Not lsResult.Contains(".") Then
            lsResult &= ".0"
        End If

        Dim lenString As Integer
        Dim startPosit As Integer
        Dim decPortion As Integer
        Dim currentDec As Integer
        Dim numCharsToTrim As Integer


        lenString = lsResult.ToString.Length
        startPosit = lsResult.IndexOf(".") + 1

        numCharsToTrim = 0
        decPortion = lenString - startPosit
        currentDec = psPlaces - decPortion

        ' More decimals than wanted are cut off, not rounded: "3.14159" with 2 places has 5
        ' decimals, so 3 characters are trimmed, giving "3.14".
        If currentDec < 0 Then
            numCharsToTrim = currentDec
            numCharsToTrim = numCharsToTrim * (-1)
            currentDec = 0
        End If

        ' A short decimal part is padded with zeros, so "5" with 2 places becomes "5.00".
        While currentDec > 0
            lsResult &= "0"
            currentDec -= 1
        End While

        If numCharsToTrim > 0 Then
            lsResult = lsResult.Substring(0, lenString - numCharsToTrim)
        End If

        ' With zero places the decimal point is dropped too, so "5.0" becomes "5".
        If psPlaces = 0 Then
            lsResult = lsResult.Substring(0, startPosit - 1)
        End If

        Return lsResult

    End Function

    Public Shared Function ReturnHashOfString(ByVal text As String) As String

        Dim sResult As String = ""

        ' Any exception is swallowed, and the empty result is returned instead.
        Try

            If (Not String.IsNullOrEmpty(text)) Then

                Using sha As System.Security.Cryptography.SHA256Managed = New System.Security.Cryptography.SHA256Managed()
                    Dim textData As Byte() = System.Text.Encoding.UTF8.GetBytes(text)
                    ' BitConverter gives uppercase hex pairs separated by dashes; removing the
                    ' dashes leaves 64 characters.
                    sResult = BitConverter.ToString(sha.ComputeHash(textData)).Replace("-", [String].Empty)
                End Using

            End If

        Catch ex As Exception

        End Try

        Return sResult

    End Function

End Class
