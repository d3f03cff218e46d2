Imports System.Collections.ObjectModel

''' <summary>
''' Base of every entity list (Material_List, Scrap_List, ...): an in-memory collection of the
''' entities, filled at once through SetList. The derived lists add the context calls.
''' </summary>
Public Class clsBaseList(Of T)
    Inherits Collection(Of T)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Replaces the contents of the list with the given entities; Nothing leaves it empty.
    ''' </summary>
    Public WriteOnly Property SetList As List(Of T)
        Set(value As List(Of T))
            Me.Clear()
            If value IsNot Nothing Then
                For Each oItem As T In value
                    Me.Add(oItem)
                Next
            End If
        End Set
    End Property

    ''' <summary>
    ''' Appends the entities of another list to this one, keeping their order.
    ''' </summary>
    Public Sub InsertList(psList As IEnumerable(Of T))
        If psList Is Nothing Then Return
        For Each oItem As T In psList.ToList()
            Me.Add(oItem)
        Next
    End Sub

    'Outcome of the call that filled the list, as on clsReturnValueBase.
    Public Property ReturnStatus As Boolean = True
    Public Property ReturnStatusMessage As String = ""
    Public Property ReturnValueBoolean As Boolean

    ''' <summary>
    ''' The exception handler the lists report to: the one the interface made when it opened.
    ''' </summary>
    Protected ReadOnly Property objErrorHandler As rcGlobalExceptionHandler.clsExceptionHandler
        Get
            Return bsGlobals.objExceptHandle
        End Get
    End Property

End Class
