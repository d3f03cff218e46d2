' Carries a set of options and three Double values as a data contract, so a serializer can write
' or read the whole object in one piece. Public fields hold the text, integer and flag options
' directly, while X, Y and Z go through properties over private backing fields. Every option field
' and each of the three properties is marked as a data member.
Option Explicit On

Imports Microsoft.VisualBasic
Imports System.Runtime.CompilerServices
Imports System.Runtime.Serialization

<DataContract()> Public Class ANESTArgs

    ''' <summary>
    ''' Backing store for XDim. The field itself carries no DataMember mark, so only the property
    ''' name appears in serialized data. The same holds for the Y and Z fields below.
    ''' </summary>
    Private _XDim As Double

    Private _YDim As Double

    Private _ZDim As Double

    <DataMember()> Public psMeasurementSystem As String

    <DataMember()> Public psRepeatedLayout As Integer

    <DataMember()> Public psUseAnestDefaults As Boolean

    <DataMember()> Public psAccuracy As Integer

    <DataMember()> Public psLabelParts As Boolean

    <DataMember()> Public psLabelRepParts As Boolean

    <DataMember()> Public psLabelTextSize As String

    <DataMember()> Public psSummaryTextSize As String

    <DataMember()> Public psIncludeSummary As Boolean

    <DataMember()> Public psDisplayPoint As Integer

    <DataMember()> Public psLongEdge As Boolean

    <DataMember()> Public psPartRotation As Boolean

    <DataMember()> Public psReduceScale As Boolean
    <DataMember()> Public psHorizontalOnly As Boolean

    <DataMember()> Public psClusterParts As Integer
    <DataMember()> Public psEnableNestingTaskSummary As Boolean


    <DataMember()> Public Property XDim() As Double
        Get
            Return _XDim
        End Get
        Set(value As Double)
            _XDim = value
        End Set
    End Property

    <DataMember()> Public Property YDim() As Double
        Get
            Return _YDim
        End Get
        Set(value As Double)
            _YDim = value
        End Set
    End Property

    <DataMember()> Public Property ZDim() As Double
        Get
            Return _ZDim
        End Get
        Set(value As Double)
            _ZDim = value
        End Set
    End Property

End Class
