' Holds three Double values named X, Y and Z as a data contract, each exposed through a serialized
' property over a private field. The properties do no checking, so any Double, including NaN or
' infinity, is stored as given.
Option Explicit On

Imports Microsoft.VisualBasic
Imports System.Runtime.CompilerServices
Imports System.Runtime.Serialization


<DataContract()> Public Class Acad3DPointV2
    Private _XDim As Double
    Private _YDim As Double
    Private _ZDim As Double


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
