' Serializable per-process record that pairs a product name with a ProcessInstance's process ID,
' CPU and memory figures. All of these are stored as strings.
Imports System.Runtime.Serialization
Imports CimTechMonitor

<DataContract()>
Public Class ProductStatistics
    <DataMember>
    Public productName As String
    <DataMember>
    Public processID As String
    <DataMember>
    Public CPU As String
    <DataMember>
    Public Memory As String

    Public Sub New(name As String, process As ProcessInstance)
        productName = name
        processID = process.IDProcess
        CPU = process.totalCPU
        Memory = process.TotalMemory
    End Sub
End Class
