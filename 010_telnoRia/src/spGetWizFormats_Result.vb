''' <summary>
''' Adds FormatID, FormatName and FormatSpec to clsReturnValueBase, with MaterialFormat allowed to
''' be Nothing.
''' </summary>
Public Class spGetWizFormats_Result
    Inherits clsReturnValueBase

    Public Property FormatID As Long

    Public Property FormatName As String

    Public Property FormatSpec As String

    Public Property MaterialFormat As Boolean?
End Class
