''' <summary>
''' Plain holder of folder fields, where CreateDate and Level are nullable and can be Nothing.
''' </summary>
Public Class sp_FolderStructure_GetRow_Result

    Public Property FolderGUID As String

    Public Property FolderName As String

    Public Property FolderDesc As String

    Public Property CreateDate As Date?

    Public Property SubordinateTo As String

    Public Property Level As Long?
End Class
