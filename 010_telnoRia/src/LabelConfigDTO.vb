' Serializable label settings: name, image format held as a Double, and part-label naming scheme.
Imports System.Runtime.Serialization

<DataContract()>
Public Class LabelConfigDTO

    <DataMember()>
    Property Name As String

    <DataMember()>
    Property ImageFormat As Double

    <DataMember()>
    Property PartLabelNamingScheme As String
End Class
