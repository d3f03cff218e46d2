' Stand-in for SolidWorks.Interop.swpublished: the add-in interface, its attribute and the enable states a
' command's enable callback returns.
Namespace SolidWorks.Interop.swpublished

    Public Interface SwAddin
        Function ConnectToSW(ByVal ThisSW As Object, ByVal Cookie As Integer) As Boolean
        Function DisconnectFromSW() As Boolean
    End Interface

    <AttributeUsage(AttributeTargets.Class)>
    Public Class SwAddinAttribute
        Inherits Attribute
        Public Property Description As String
        Public Property Title As String
        Public Property LoadAtStartup As Boolean
    End Class

    Public Enum ModuleEnableStates_e
        ModuleDisable = 0
        ModuleEnable = 1
    End Enum

End Namespace
