''' <summary>
''' Holds setting flags and folder paths as a data contract, with each DataMember property
''' serialized by name.
''' </summary>
<System.Runtime.Serialization.DataContract>
Public Class SysDef

<System.Runtime.Serialization.DataMember>
Public Property ShapeDone As Boolean
<System.Runtime.Serialization.DataMember>
Public Property ContinuousJobId As Boolean
<System.Runtime.Serialization.DataMember>
Public Property ShapeDoneFolder As String
<System.Runtime.Serialization.DataMember>
Public Property SubfolderLabels As Boolean
''' <summary>
''' Kept as a plain string, and nothing here checks or normalises the path.
''' </summary>
<System.Runtime.Serialization.DataMember>
Public Property GCodeFileDir As String
<System.Runtime.Serialization.DataMember>
Public Property OutsideLayerPrefix As Boolean

End Class
