Imports System.Runtime.Serialization
''' <summary>
''' Only these two Long properties are serialized, and the class holds no logic.
''' </summary>
<DataContract()>
Public Class AcadDimension
    <DataMember>
    Public Property nHeight As Long
    <DataMember>
    Public Property nWidth As Long
End Class
