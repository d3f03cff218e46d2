' Holds a form's symbol settings as properties: top and X-axis appearance names, style names, a
' symbol file path, and a flag for whether appearance settings are current.
Public Partial Class frmSymSet
    Public Property TopAppearance As String
    Public Property XAxisAppearance As String
    Public Property StyleNames As List(Of String)
    Public Property SymbolQualifiedFileName As String
    Public Property IsAppearanceRecSettingsCurrent As Boolean
#Region "SymbolSettings"

    Public Sub SetSymbolSettings()

    End Sub
#End Region

    ''' <summary>
    ''' Every field, Offset included, is a String.
    ''' </summary>
    Private Structure EdgeBand
        Public Type As String
        Public Appearance As String
        Public Description As String
        Public Offset As String
    End Structure

End Class
