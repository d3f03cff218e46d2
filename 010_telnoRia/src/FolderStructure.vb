''' <summary>
''' Holds a named folder with a description, creation date, SubordinateTo string, level and lock
''' fields. Its VerifyNullValues fills each missing value: strings become empty, Level becomes 0 and
''' both dates become the current local time.
''' </summary>
Public Class FolderStructure
    Inherits clsReturnValueBase

    Public Property FolderGUID As String
    Public Property FolderName As String
    Public Property FolderDesc As String
    Public Property CreateDate() As Nullable(Of Date)
    Public Property SubordinateTo As String
    Public Property Level As Nullable(Of Long)
    Public Property RecordLocked As Boolean
    Public Property LockedBy As String
    Public Property LockedAtTimeStamp() As Nullable(Of Date)
    Public Property RowRevision As Byte()

    Public Overrides Sub VerifyNullValues() ';#CONSTNULLSKIP
        If FolderGUID Is Nothing Then FolderGUID = ""         ';#FLDCONSTNULL
        If FolderName Is Nothing Then FolderName = ""   ';#FLDCONSTNULL
        If FolderDesc Is Nothing Then FolderDesc = ""       ';#FLDCONSTNULL
        ' Now is read here and again for LockedAtTimeStamp, so the two filled dates can differ
        ' slightly.
        If CreateDate Is Nothing Then CreateDate = Now  ';#FLDCONSTNULL
        If SubordinateTo Is Nothing Then SubordinateTo = ""   ';#FLDCONSTNULL
        ' The literal 0 converts to Nullable(Of Long); RecordLocked and RowRevision are not
        ' checked.
        If Level Is Nothing Then Level = 0  ';#FLDCONSTNULL
        If LockedBy Is Nothing Then LockedBy = ""       ';#FLDCONSTNULL
        If LockedAtTimeStamp Is Nothing Then LockedAtTimeStamp = Now  ';#FLDCONSTNULL
    End Sub

    Public Sub New()
        '  Constructor Code
    End Sub

End Class
