''' <summary>
''' VerifyNullValues is declared Shadows, so a call made through a clsReturnValueBase variable does
''' not reach this version.
''' </summary>
Public Class UserButton
    Inherits clsReturnValueBase
    Implements System.ComponentModel.INotifyPropertyChanged


    Public Property ButtonsID As Long ' bigint
    Public Property description As String ' nvarchar
    Public Property path As String ' nvarchar


    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    Public Event RecordModified(ByVal psPropertyName As String)


    ''' <summary>
    ''' This Sub ensures that all String properties are instantiated to String.Empty.
    ''' </summary>
    ''' <remarks>Called at the beginning of a Save operation</remarks>
    Public Shadows Sub VerifyNullValues()

        If Me.description Is Nothing Then
            Me.description = ""
        End If

        If Me.path Is Nothing Then
            Me.path = ""
        End If

    End Sub


    ''' <summary>
    ''' Used to indicate whether the save method should perform an Insert or Update.
    ''' </summary>
    Public Property InitialPopulation As Boolean = True ' Set on New

    Public Property Dirty As Boolean = False ' Set on New

    ''' <summary>
    ''' While InitialPopulation is True, edits neither raise RecordModified nor set Dirty. Handlers
    ''' run before Dirty is set, so they still see it False.
    ''' </summary>
    Private Sub SetDirtyIfPossible(ByVal psPropertyName As String)
        If Me.InitialPopulation = False Then
            RaiseEvent RecordModified(psPropertyName)
            Me.Dirty = True
        End If
    End Sub

End Class
