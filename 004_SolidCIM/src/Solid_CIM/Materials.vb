' Pairs a material name with a material type and reports changes to either through
' PropertyChanged. Inside this namespace, Type resolves to Solid_CIM.Type rather than System.Type.
Imports System.ComponentModel

Namespace Solid_CIM
Public Class Materials
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' These backing members are Public. Writing to them directly changes the value without raising
    ''' PropertyChanged.
    ''' </summary>
    Public Property _MatName As String
    Public Property _MatType As Type

    Public Property MatName As String
        Get
            Return _MatName
        End Get
        Set(value As String)
            _MatName = value
            OnPropertyChanged(New PropertyChangedEventArgs("MatName"))
        End Set
    End Property
    Public Property MatType As Type
        Get
            Return _MatType
        End Get
        Set(value As Type)
            _MatType = value
            OnPropertyChanged(New PropertyChangedEventArgs("MatType"))
        End Set
    End Property

    Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Public Sub OnPropertyChanged(e As PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub

End Class
End Namespace
