''' <summary>
''' Holds a named layer with a GUID, a nullable priority and lock fields; its VerifyNullValues fills
''' missing strings with empty text, Priority with 0 and the timestamp with Now.
''' </summary>
Public Class InsideLayer
    Inherits clsReturnValueBase

    Public Property InsideLayerGUID As String
    Public Property LayerName As String
    Public Property Priority As Nullable(Of Long)
    Public Property RecordLocked As Boolean
    Public Property LockedBy As String
    Public Property LockedAtTimeStamp() As Nullable(Of Date)
    Public Property RowRevision As Byte()

    ''' <summary>
    ''' Shadows hides the base member instead of overriding it, so a call made through a
    ''' clsReturnValueBase reference runs the base version rather than this one.
    ''' </summary>
    Public Shadows Sub VerifyNullValues() ';#CONSTNULLSKIP
        If InsideLayerGUID Is Nothing Then InsideLayerGUID = ""         ';#FLDCONSTNULL
        If LayerName Is Nothing Then LayerName = ""   ';#FLDCONSTNULL
        If Priority Is Nothing Then Priority = 0  ';#FLDCONSTNULL
        If LockedBy Is Nothing Then LockedBy = ""       ';#FLDCONSTNULL
        If LockedAtTimeStamp Is Nothing Then LockedAtTimeStamp = Now  ';#FLDCONSTNULL
    End Sub

    Public Sub New()
        '  Constructor Code
    End Sub

End Class
