' A WPF ICommand that keeps the constructor's flag in _canExecute, returns True from CanExecute
' whatever the parameter, and has an empty Execute body.
Imports System.Windows.Input

Namespace SCIMSET
Public Class Hide : Implements ICommand

    Private _canExecute As Boolean

    Public Event CanExecuteChanged As EventHandler Implements System.Windows.Input.ICommand.CanExecuteChanged

    Public Sub New(ByVal canExecute As Boolean)
        _canExecute = canExecute
    End Sub

    Public Function CanExecute(parameter As Object) As Boolean Implements System.Windows.Input.ICommand.CanExecute
        Return True
    End Function

    Public Sub Execute(parameter As Object) Implements System.Windows.Input.ICommand.Execute
    End Sub
End Class
End Namespace
