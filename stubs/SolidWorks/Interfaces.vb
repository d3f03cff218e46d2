' Stand-in for the SolidWorks document interfaces (ModelDoc2, PartDoc/IPartDoc, AssemblyDoc/IAssemblyDoc,
' IConfiguration): the members 004 calls, plus the few that make configurations, bodies and components.
Namespace SolidWorks.Interop.sldworks

    ''' <summary>
    ''' Declares only a few of the real interface's members, so code that calls any other ModelDoc2
    ''' member will not compile against this stub.
    ''' </summary>
    Public Interface ModelDoc2
        Function GetPathName() As String
        Function GetTitle() As String
        ''' <summary>Document type, a swDocumentTypes_e value.</summary>
        Function [GetType]() As Integer
        ReadOnly Property Extension As ModelDocExtension
        Property SummaryInfo(ByVal FieldId As Integer) As String
        Function GetActiveConfiguration() As Object
        ReadOnly Property ConfigurationManager As ConfigurationManager
        Function GetUserUnit(ByVal UnitType As Integer) As Object
        Function GetBendState() As Integer
        Property Visible As Boolean
        Function FirstFeature() As Feature
        Function AddConfiguration3(ByVal Name As String, ByVal Comment As String, ByVal AlternateName As String, ByVal Options As Integer) As Configuration
        Function ShowConfiguration2(ByVal ConfigurationName As String) As Boolean
    End Interface

    Public Interface IPartDoc
        Function FirstFeature() As Feature
        Function GetMaterialPropertyName2(ByVal ConfigName As String, ByRef Database As String) As String
        Sub SetMaterialPropertyName2(ByVal ConfigName As String, ByVal Database As String, ByVal Name As String)
        Function IsWeldment() As Boolean
        Function CreateFeatureFromBody3(ByVal Body As Object, ByVal MakeRefSurface As Boolean, ByVal Options As Integer) As Feature
    End Interface

    Public Interface PartDoc
        Inherits IPartDoc
    End Interface

    Public Interface IAssemblyDoc
        Function ResolveAllLightWeightComponents(ByVal WarnUser As Boolean) As Integer
        Function AddComponent4(ByVal CompName As String, ByVal ConfigName As String, ByVal X As Double, ByVal Y As Double, ByVal Z As Double) As Component2
    End Interface

    Public Interface AssemblyDoc
        Inherits IAssemblyDoc
    End Interface

    Public Interface IConfiguration
        Property Name As String
    End Interface

End Namespace
