' Tolerance checks for matching measured values against nominal targets.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

Module HelperFunctions
    ''' <summary>
    ''' The band is inclusive: value 18.2 against target 18 with tolerance 0.25 passes.
    ''' </summary>
    Friend Function IsWithin(value As Double, target As Double, tolerance As Double) As Boolean
        Return Math.Abs(value - target) <= tolerance
    End Function

    ''' <summary>
    ''' A Double equals Nothing only at zero, so a bound of 0 is ignored; other bounds widen by
    ''' 2*depthTol.
    ''' </summary>
    Friend Function IsThicknessBetween(thickness As Double, min As Double, max As Double, depthTol As Double) As Boolean
        Return (min = Nothing OrElse thickness >= min - 2 * depthTol) AndAlso
       (max = Nothing OrElse thickness <= max + 2 * depthTol)
    End Function

End Module
