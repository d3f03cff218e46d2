''' <summary>
''' Plain data holder for one result row; its date and status may be Nothing.
''' </summary>
Public Class sp_SysVarChangedEntries_SelectAllStatusOne_Result

  Public Property id As Long
  Public Property JobGUID As String
  Public Property Description As String
  Public Property Entry_Date_Time As Nullable(Of Date)
  Public Property Status As Nullable(Of Decimal)
  Public Property Color As String

End Class
