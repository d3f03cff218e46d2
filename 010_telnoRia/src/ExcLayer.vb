''' <summary>
''' Holds a named layer with its GUID, lock fields and a RowRevision byte array; VerifyNullValues
''' blanks the missing strings and fills a missing lock timestamp.
''' </summary>
Public Class ExcLayer
    Inherits clsReturnValueBase

    Public Property ExcLayerGUID As String
    Public Property LayerName As String
    Public Property RecordLocked As Boolean
    Public Property LockedBy As String
    Public Property LockedAtTimeStamp() As Nullable(Of Date)
    Public Property RowRevision As Byte()

    Public Overrides Sub VerifyNullValues() ';#CONSTNULLSKIP
        If ExcLayerGUID Is Nothing Then ExcLayerGUID = ""         ';#FLDCONSTNULL
        If LayerName Is Nothing Then LayerName = ""   ';#FLDCONSTNULL
        If LockedBy Is Nothing Then LockedBy = ""       ';#FLDCONSTNULL
        ' A missing timestamp gets the current local time; RecordLocked and RowRevision are left
        ' unchanged.
        If LockedAtTimeStamp Is Nothing Then LockedAtTimeStamp = Now  ';#FLDCONSTNULL
    End Sub

    Public Sub New()
        '  Constructor Code
    End Sub

End Class
