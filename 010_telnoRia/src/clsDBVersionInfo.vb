''' <summary>
''' Version information of the open database, made new each time the interface opens one
''' (bsGlobals.DatabaseVersionInfo).
''' </summary>
Public Class clsDBVersionInfo

End Class
