' Property-only classes with no logic, each holding the columns of one result row and sharing no
' state. Several groups repeat the same property set under different class names, so code that
' fills or reads one shape can serve the others by copying property by property. Nullable(Of T)
' properties can hold Nothing for an absent value. Plain Long, Integer and Boolean properties
' default to 0 or False, so there an unset value cannot be told apart from a real zero or False.
Partial Public Class sp_SysVarChangedEntries_SelectAll_Result
    Public Property id As Long
    Public Property JobGUID As String

    Public Property Description As String
    Public Property Entry_Date_Time As Nullable(Of DateTime)

    ''' <summary>
    ''' Status is a nullable Decimal; comparing it while it holds Nothing gives Nothing rather than
    ''' False, so check HasValue first.
    ''' </summary>
    Public Property Status As Nullable(Of Decimal)

    Public Property Color As String

End Class
Partial Public Class sp_SysVarChangedEntries_SelectDoneRecord_Result
    Public Property id As Long
    Public Property JobGUID As String

    Public Property Description As String
    Public Property Entry_Date_Time As Nullable(Of DateTime)

    Public Property Status As Nullable(Of Decimal)

    Public Property Color As String

End Class
Partial Public Class sp_SysVarChangedEntries_SelectRow_Result
    Public Property id As Long
    Public Property JobGUID As String

    Public Property Description As String
    Public Property Entry_Date_Time As Nullable(Of DateTime)

    Public Property Status As Nullable(Of Decimal)

    Public Property Color As String

End Class

''' <summary>
''' Has the same six properties as sp_TagVars_GetByPartGUID_Result, but the two are distinct types,
''' so one cannot be assigned to the other without copying each property.
''' </summary>
Public Class sp_TagVars_GetByPartGUIDAndVarName_Result
    Public Property TaggedVarGUID As String
    Public Property PartGUId As String
    Public Property VarName As String
    Public Property VarValue As String
    Public Property VarFormula As String
    ''' <summary>
    ''' SortID is not nullable, so a new instance carries 0 until it is set.
    ''' </summary>
    Public Property SortID As Long

End Class

Public Class sp_TagVars_GetByPartGUID_Result
    Public Property TaggedVarGUID As String
    Public Property PartGUId As String
    Public Property VarName As String
    Public Property VarValue As String
    Public Property VarFormula As String
    Public Property SortID As Long

End Class

Partial Public Class sp_VersionRegistration_GetRow_Result

    ''' <summary>
    ''' Unlike the Long id of the classes above, this id is an Integer, so it cannot hold values
    ''' above 2147483647.
    ''' </summary>
    Public Property id As Integer

    Public Property ProductYear As Nullable(Of Integer)

    Public Property MajorRevision As Nullable(Of Integer)

    Public Property Minor As Nullable(Of Integer)

    Public Property MinorRevision As Nullable(Of Integer)

    Public Property DateChanged As Nullable(Of Date)

End Class

Partial Public Class sp_VersionRegistration_SelectAll_Result

    Public Property id As Integer

    Public Property ProductYear As Nullable(Of Integer)

    Public Property MajorRevision As Nullable(Of Integer)

    Public Property Minor As Nullable(Of Integer)

    Public Property MinorRevision As Nullable(Of Integer)

    Public Property DateChanged As Nullable(Of Date)

End Class

Public Class sp_XREF_SelectAssocByConfigGUID_Result
    Public Property PrimGUID As String
    Public Property JobGUID As String
    Public Property ConfigGUID As String
    ''' <summary>
    ''' Active has three states, True, False or Nothing, and Nothing must be handled apart from
    ''' False.
    ''' </summary>
    Public Property Active As Nullable(Of Boolean)

End Class

Public Class sp_XREF_SelectAssocByJobGUID_Result
    Public Property PrimGUID As String
    Public Property JobGUID As String
    Public Property ConfigGUID As String
    Public Property Active As Nullable(Of Boolean)

End Class

Partial Public Class sp_XREF_SelectConfigsByJobGUID_Result
    Public Property PrimGUID As String
    Public Property SingleLabelEnabled As Boolean
    Public Property SheetLabelEnabled As Boolean
    Public Property PartLabelEnabled As Boolean
    Public Property ScrapLabelEnabled As Boolean
    Public Property MaterialLabelEnabled As Boolean
    Public Property JobLabelEnabled As Boolean
    Public Property NcCodeLabelEnabled As Boolean
    Public Property BorderEnabled As Boolean
    Public Property LabelImage As Boolean
    ''' <summary>
    ''' An instance where this was never set carries 0.
    ''' </summary>
    Public Property LabelImageDPI As Integer
    Public Property LabelPrint As Boolean
    Public Property LabelPrinter As String
    Public Property LabelPrinterResolution As String
    Public Property SheetLabelTemplate As String
    Public Property NCCodeLabelTemplate As String
    Public Property MaterialLabelTemplate As String
    Public Property JobLabelTemplate As String
    Public Property ScrapLabelTemplate As String
    Public Property PartLabelTemplate As String
    Public Property PartLabelNamingScheme As String
    Public Property ImageFormat As String


End Class
