''' <summary>
''' Carries form state in auto-properties without logic: a string list, a file name, five boolean
''' flags.
''' </summary>
Public Class frmSettings
    ''' <summary>
    ''' Starts as Nothing until a caller assigns a list.
    ''' </summary>
    Public Property StyleNames As List(Of String)
    Public Property IsAppearanceRecSettingsCurrent As Boolean
    Public Property SymbolQualifiedFileName As String
    Public Property FirstTime As Boolean
    Public Property Applied As Boolean
    Public Property Cancelled As Boolean
    Public Property OkExit As Boolean
End Class
