' Data contract carrying two pin trim amounts as strings and a numeric sheet origin.
Imports System.Runtime.Serialization

<DataContract> _
Public Class PinTrimDTO

    <DataMember> _
    Public Property PinTrimAmount As String

    <DataMember> _
    Public Property PinTrimAmountX As String

    <DataMember> _
    Public Property SheetOrigin As Double

End Class
