' Stand-in for the AutoCAD COM type library (Autodesk.AutoCAD.Interop): the interfaces of the COM
' application and documents that the Solid Edge add-in's batch mode drives. As in the real type
' library they are interfaces; a running AutoCAD would serve them over COM, which this machine has not.
Namespace Autodesk.AutoCAD.Interop

    Public Interface AcadApplication
        Function GetAcadState() As AcadState
        ReadOnly Property Documents As AcadDocuments
        ReadOnly Property Preferences As AcadPreferences
    End Interface

    Public Interface AcadState
        ReadOnly Property IsQuiescent As Boolean
    End Interface

    Public Interface AcadDocuments
        Inherits IEnumerable
        Function Open(Name As String) As AcadDocument
        Function Add(Optional TemplateName As Object = Nothing) As AcadDocument
    End Interface

    Public Interface AcadDocument
        ReadOnly Property FullName As String
        Sub Activate()
        Sub SaveAs(FullFileName As String, Optional SaveAsType As Object = Nothing)
        Sub Close(Optional SaveChanges As Object = Nothing, Optional FileName As Object = Nothing)
    End Interface

    Public Interface AcadPreferences
        ReadOnly Property Files As AcadPreferencesFiles
    End Interface

    Public Interface AcadPreferencesFiles
        ReadOnly Property QNewTemplateFile As String
        ReadOnly Property TemplateDwgPath As String
    End Interface

End Namespace
