''' <summary>
''' Has the same six folder fields as sp_FolderStructure_GetRow_Result but inherits
''' clsReturnValueBase, and CreateDate and Level may be Nothing.
''' </summary>
Public Class sp_Get_Folder_Navigation_Result
    Inherits clsReturnValueBase

    Public Property FolderGUID As String

    Public Property FolderName As String

    Public Property FolderDesc As String

    Public Property CreateDate As Date?

    Public Property SubordinateTo As String

    Public Property Level As Long?
End Class
