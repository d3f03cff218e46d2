Imports System.Runtime.Serialization

Namespace ServiceDataContracts
''' <summary>
''' Members travel by name, so renaming one breaks peers built with the old name.
''' </summary>
<DataContract(Name:="ConcurrencyModeEnum")> _
Public Enum ConcurrencyModeEnum
    <EnumMember()> Concurrency_Mode_Default
    <EnumMember()> Concurrency_Mode_ReEntrant   ' Nested threads can run
    <EnumMember()> Concurrency_Mode_Multiple    ' These can be used for managing shared resources
End Enum
End Namespace
