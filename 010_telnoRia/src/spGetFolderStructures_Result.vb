''' <summary>
''' Describes one folder by GUID, name and description, plus an optional creation date, an optional
''' Level and a SubordinateTo string.
''' </summary>
Public Class spGetFolderStructures_Result
    Inherits clsReturnValueBase

    Property FolderGUID As String
    Property FolderName As String
    Property FolderDesc As String
    Property CreateDate As Nullable(Of DateTime)
    Property SubordinateTo As String
    Property Level As Nullable(Of Long)

End Class
