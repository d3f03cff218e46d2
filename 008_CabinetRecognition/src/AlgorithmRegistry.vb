Partial Public Class AlgorithmRegistry

End Class
