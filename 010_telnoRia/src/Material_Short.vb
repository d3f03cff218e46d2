' Holds a short summary of one material as plain get/set properties over private fields: its code,
' description, numeric ID and thickness. Members of clsReturnValueBase are inherited alongside
' them.
Imports System.Data.SqlClient
Imports System.Data.Entity.Core.Objects
Imports System.Data.Entity

Public Class Material_Short
    Inherits clsReturnValueBase

#Region "Strongly Typed Private Variables"

    Private _MatCode As String
    Private _MatDesc As String
    ''' <summary>
    ''' MaterialID stays 0 until it is set, since the constructor assigns nothing.
    ''' </summary>
    Private _MaterialID As Long
    ''' <summary>
    ''' Thickness is kept as text, so callers must parse it before any numeric use.
    ''' </summary>
    Private _Thickness As String

#End Region
#Region "Strongly Typed Public Properties"

    Public Property MatCode As String
        Get
            Return _MatCode
        End Get
        Set(value As String)
            _MatCode = value
        End Set
    End Property
    Public Property MatDesc As String
        Get
            Return _MatDesc
        End Get
        Set(value As String)
            _MatDesc = value
        End Set
    End Property
    Public Property MaterialID As Long
        Get
            Return _MaterialID
        End Get
        Set(value As Long)
            _MaterialID = value
        End Set
    End Property
    Public Property Thickness As String
        Get
            Return _Thickness
        End Get
        Set(value As String)
            _Thickness = value
        End Set
    End Property

    Public Sub New()

    End Sub

#End Region

End Class
