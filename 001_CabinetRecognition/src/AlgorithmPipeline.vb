''' <summary>
''' Runs the added algorithms in insertion order on one shared FeatureContext, skipping any whose
''' CanExecute is false and stopping once Completed becomes true.
''' </summary>
Public Class AlgorithmPipeline
    Private ReadOnly _algorithms As New List(Of IFeatureAlgorithm)()

    Public Sub AddAlgorithm(algo As IFeatureAlgorithm)
        _algorithms.Add(algo)
    End Sub

    Public Sub ExecuteAll(context As FeatureContext)
        For Each algo In _algorithms
            If algo.CanExecute(context) Then
                algo.Execute(context)
                If context.Completed Then
                    Exit For
                End If
            End If
        Next
    End Sub
End Class
