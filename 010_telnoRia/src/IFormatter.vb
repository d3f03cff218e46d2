''' <summary>
''' Objects that implement Format push their data and list boundaries into a formatter.
''' </summary>
Public Interface IFormattable
    Sub Format(formatEngine As IFormatter)
End Interface

Public Interface IFormatter
    Sub AddData(Of T)(data As T)

    Sub StartList()
    Sub EndList()

End Interface
