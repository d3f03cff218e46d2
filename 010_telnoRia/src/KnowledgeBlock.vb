Option Strict On

Imports System.Linq

Public Class KnowledgeBlock
    Inherits clsReturnValueBase

    Private _name As String = ""

    Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal Value As String)
            _name = Value
        End Set
    End Property
End Class

Public Class KnowledgeBlockSecondary_List
    Inherits clsBaseList(Of KnowledgeBlock)

    Sub New()

    End Sub

    Public Enum SortOrderEnum
        DES
        ASC
    End Enum

    ''' <summary>
    ''' DES is the default; psSortOrder picks descending or ascending order by Name.
    ''' </summary>
    Public Sub SortMe(Optional psSortOrder As SortOrderEnum = SortOrderEnum.DES)
        Try
            ' Sorts a copy taken with ToList, by Name, using culture-sensitive String.CompareTo, then
            ' refills the list from it; a Name set to Nothing on the left throws into the Catch.
            Dim newlist = (From aItem In Me).ToList()
            newlist.Sort(Function(x As KnowledgeBlock,
                                 y As KnowledgeBlock) If(psSortOrder = SortOrderEnum.ASC, x.Name.CompareTo(y.Name), y.Name.CompareTo(x.Name)))
            Me.SetList = newlist
        Catch ex As Exception
            objErrorHandler.ReportAndLogError(objErrorHandler.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Sub

End Class
