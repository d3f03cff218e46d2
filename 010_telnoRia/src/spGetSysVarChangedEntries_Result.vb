''' <summary>
''' Holds one row of a result as plain auto-implemented properties on top of clsReturnValueBase.
''' Entry_Date_Time and Status are nullable, so a missing value stays Nothing instead of becoming a
''' default date or zero.
''' </summary>
Public Class spGetSysVarChangedEntries_Result
    Inherits clsReturnValueBase

    Public Property id As System.Int64
    Public Property JobGUID As String
    Public Property Description As String
    Public Property Entry_Date_Time As Nullable(Of DateTime)
    Public Property Status As Nullable(Of Decimal)
    Public Property Color As String

End Class
