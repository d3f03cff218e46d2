' A three-property record extending clsReturnValueBase, identified by a String MaterialGUID rather
' than a number.
Option Strict On
Option Explicit On

Public Class sp_Materials_SelectAllShortListGUID_Result
    Inherits clsReturnValueBase

    Public Property MaterialGUID As String
    Public Property MatDesc As String
    Public Property MatCode As String

End Class
