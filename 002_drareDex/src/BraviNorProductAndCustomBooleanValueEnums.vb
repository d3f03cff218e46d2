' Declares two data-contract enums whose members are sent by name, so renaming a member breaks
' peers built against the old name; the second one travels under the contract name
' CustomReturnTypes, not its type name.
Imports System.Runtime.Serialization

<DataContract(Name:="BraviNorProductEnum")>
Public Enum BraviNorProductEnum
    <EnumMember()> Automation
    <EnumMember()> Devtrack
    <EnumMember()> SolidCIM
    <EnumMember()> CloudNest
    <EnumMember()> TouchNPrint
    <EnumMember()> AutoCIM
    <EnumMember()> AutoCAD
    <EnumMember()> CutSIM
End Enum

<DataContract(Name:="CustomReturnTypes")>
Public Enum CustomBooleanValueEnum
    <EnumMember()> TRUEVAL
    <EnumMember()> FALSEVAL
    <EnumMember()> NotImplemented
End Enum
