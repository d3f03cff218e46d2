Imports System.Data.Entity

Partial Public Class CurrentDatabase

    ''' <summary>
    ''' DbContext sets this property when the context is created, and InterferenceCheckLayers
    ''' queries start from it.
    ''' </summary>
    Public Overridable Property InterferenceCheckLayers() As DbSet(Of InterferenceCheckLayers)

End Class
