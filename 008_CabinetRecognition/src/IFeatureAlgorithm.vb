''' <summary>
''' Contract for a named step exposing CanExecute and Execute, each taking a FeatureContext.
''' </summary>
Public Interface IFeatureAlgorithm

    ReadOnly Property Name As String

    Function CanExecute(ctx As FeatureContext) As Boolean

    Sub Execute(ctx As FeatureContext)

End Interface
