' Data contract wrapping a single CustomBooleanValueEnum field, CustBool.
Imports System.Runtime.Serialization
Imports drareDex.ServiceDataContracts
<DataContract()>
Public Class CustomReturnTypes

    <DataMember()>
    Public CustBool As CustomBooleanValueEnum

End Class
