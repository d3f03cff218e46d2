''' <summary>
''' Plain record that, unlike its neighbours here, inherits nothing. Its six flags are non-nullable
''' Boolean, so an unset flag reads False, never Nothing.
''' </summary>
Public Class spGetMultiPostTemplate_Result
    Public Property PrimGUID As String
    Public Property JobSettings As Boolean
    Public Property SystemSettings As Boolean
    Public Property MaterialSettings As Boolean
    Public Property PostProcessor As Boolean
    Public Property NCVarFile As Boolean
    Public Property Name As String
    Public Property TemplateFilename As String
    Public Property JobGUID As String
    Public Property Active As Boolean
End Class
