' Defines the serializable shapes for a configuration, a list of configurations and a machine.
' DataContractSerializer sends only the properties marked DataMember. All three shapes carry
' ConfigurationGUID as a plain string, and nothing here checks that the values agree. No Name or
' Order is set, so each member travels under its property name in alphabetical order, and renaming
' a property changes the wire format.
Namespace ServiceDataContracts
<Runtime.Serialization.DataContract()>
Public Class DC_Configuration
    <Runtime.Serialization.DataMember()>
    Public Property ConfigurationGUID As String
    <Runtime.Serialization.DataMember()>
    Public Property ConfigurationName As String
    <Runtime.Serialization.DataMember()>
    Public Property FailedFolder_RCO As String
    <Runtime.Serialization.DataMember()>
    Public Property FailedFolder_SCO As String
    <Runtime.Serialization.DataMember()>
    Public Property MoveToFolder_SCO As String
    <Runtime.Serialization.DataMember()>
    Public Property OutputFolder_SCO As String
    <Runtime.Serialization.DataMember()>
    Public Property OutputFolder_RCO As String
    <Runtime.Serialization.DataMember()>
    Public Property SCIMSettingsPath As String
    <Runtime.Serialization.DataMember()>
    Public Property DatabaseName As String
End Class

<Runtime.Serialization.DataContract()>
Public Class DC_ConfigurationLists
    <Runtime.Serialization.DataMember()>
    Public Property ConfigurationList As List(Of DC_Configuration)
End Class

<Runtime.Serialization.DataContract()>
Public Class DC_Machine

    <Runtime.Serialization.DataMember()>
    Public Property ConfigurationGUID As String
    <Runtime.Serialization.DataMember()>
    Public Property MachineGUID As String
    <Runtime.Serialization.DataMember()>
    Public Property MachineName As String
    <Runtime.Serialization.DataMember()>
    Public Property JobTemplate As String
    <Runtime.Serialization.DataMember()>
    Public Property NCCodeLocation As String
    <Runtime.Serialization.DataMember()>
    Public Property JPGLocation As String
    <Runtime.Serialization.DataMember()>
    Public Property PartOptions As Integer
End Class

End Namespace
