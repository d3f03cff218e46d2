Partial Public Class AlgorithmPipeline

End Class
