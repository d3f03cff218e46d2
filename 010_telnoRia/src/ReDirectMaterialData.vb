' Carries a material ID, a code and a swap-axis flag as plain get/set properties. The class has no
' base type and no logic, so each value is exactly what a caller last assigned.
Imports System.Data.SqlClient
Imports System.Data.Entity.Core.Objects
Imports System.Data.Entity

Public Class ReDirectMaterialData

#Region "Strongly Typed Private Variables"

    Private _nMaterialID As Long
    ''' <summary>
    ''' The code is held as a Single, a binary floating-point number, so values with many
    ''' significant digits are stored only approximately.
    ''' </summary>
    Private _sMaterialCode As Single
    Private _bSwapAxis As Boolean

#End Region

#Region "Strongly Typed Public Properties"

    Public Property nMaterialID As Long
        Get
            Return _nMaterialID
        End Get
        Set(value As Long)
            _nMaterialID = value
        End Set
    End Property
    Public Property sMaterialCode As Single
        Get
            Return _sMaterialCode
        End Get
        Set(value As Single)
            _sMaterialCode = value
        End Set
    End Property
    Public Property bSwapAxis As Boolean
        Get
            Return _bSwapAxis
        End Get
        Set(value As Boolean)
            _bSwapAxis = value
        End Set
    End Property


    Public Sub New()

    End Sub

#End Region

End Class
