' Attribute for algorithm codes
<AttributeUsage(AttributeTargets.Class)>
Public Class AlgorithmCodeAttribute
    Inherits Attribute
    Public Property Code As String
    Public Sub New(code As String)
        Me.Code = code
    End Sub
End Class

' Registry class to manage and retrieve algorithms
Public Class AlgorithmRegistry
    ''' <summary>
    ''' Returns each concrete IFeatureAlgorithm type in this assembly tagged with any of the
    ''' codes, compared ignoring case. Results follow GetTypes order, not code order, and no
    ''' codes gives an empty list.
    ''' </summary>
    Public Shared Function GetAlgorithmTypesByCodes(ParamArray codes() As String) As List(Of System.Type)
        ' Use reflection to find all types that implement IFeatureAlgorithm
        Dim featureInterfaceType = GetType(IFeatureAlgorithm)
        Dim algorithmTypes As New List(Of System.Type)

        ' Scan the assembly for types that implement IFeatureAlgorithm
        For Each assembly In {System.Reflection.Assembly.GetExecutingAssembly()}
            ' Only the executing assembly is scanned, so algorithms defined elsewhere are not
            ' found.
            For Each type In assembly.GetTypes()
                If featureInterfaceType.IsAssignableFrom(type) AndAlso Not type.IsInterface AndAlso Not type.IsAbstract Then
                    ' Check if the type has the required AlgorithmCodeAttribute matching the code
                    Dim attributes = type.GetCustomAttributes(GetType(AlgorithmCodeAttribute), False).Cast(Of AlgorithmCodeAttribute)()
                    If attributes.Any(Function(attr) codes.Contains(attr.Code, StringComparer.OrdinalIgnoreCase)) Then
                        algorithmTypes.Add(type)
                    End If
                End If
            Next
        Next
        Return algorithmTypes
    End Function

End Class
