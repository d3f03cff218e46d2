''' <summary>
''' Mirrors sp_FolderStructure_GetRow_Result field for field but is a separate type, so neither
''' converts to the other.
''' </summary>
Public Class sp_FolderStructures_GetAllSubordinate_Result

    Public Property FolderGUID As String

    Public Property FolderName As String

    Public Property FolderDesc As String

    Public Property CreateDate As Date?

    Public Property SubordinateTo As String

    Public Property Level As Long?
End Class
