''' <summary>
''' Carries one scrap inventory record as a plain data contract, and each property marked DataMember
''' is written and read when the object is serialized or deserialized.
''' </summary>
<System.Runtime.Serialization.DataContract>
Public Class ScrapInventoryRequest

<System.Runtime.Serialization.DataMember>
Public Property SheetIndex As Double
<System.Runtime.Serialization.DataMember>
Public Property MatCode As String
''' <summary>
''' Stored as its own member beside MatCode, so both codes travel together in the record.
''' </summary>
<System.Runtime.Serialization.DataMember>
Public Property OriginalMatCode As String
<System.Runtime.Serialization.DataMember>
Public Property Yval As Double
<System.Runtime.Serialization.DataMember>
Public Property Xval As Double
<System.Runtime.Serialization.DataMember>
Public Property Qty As Double
<System.Runtime.Serialization.DataMember>
Public Property Priority As Double
<System.Runtime.Serialization.DataMember>
Public Property Cond As Double
<System.Runtime.Serialization.DataMember>
Public Property Available As Boolean

End Class
