''' <summary>
''' Tolerance tests: IsWithin checks that a value is near a target, and IsThicknessBetween checks
''' that thickness ± depthTol overlaps min to max.
''' </summary>
Module HelperFunctions
    Public Function IsWithin(value As Double, target As Double, tolerance As Double) As Boolean
        Return Math.Abs(value - target) <= tolerance
    End Function

    Public Function IsThicknessBetween(thickness As Double, min As Double, max As Double, depthTol As Double) As Boolean
        Return min <= thickness + depthTol AndAlso max >= thickness - depthTol
    End Function

End Module
