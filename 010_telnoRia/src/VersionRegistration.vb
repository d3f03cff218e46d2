''' <summary>
''' VerifyNullValues is Shadows, so calls through a clsReturnValueBase variable bypass it.
''' </summary>
Public Class VersionRegistration
    Inherits clsReturnValueBase
    Implements System.ComponentModel.INotifyPropertyChanged


    Public Property id As Integer ' int
    ''' <summary>
    ''' VerifyNullValues fills nothing here, so these Nullable values and DateChanged can reach the
    ''' save still as Nothing.
    ''' </summary>
    Public Property ProductYear As System.Nullable(Of Integer) ' int
    Public Property MajorRevision As System.Nullable(Of Integer) ' int
    Public Property Minor As System.Nullable(Of Integer) ' int
    Public Property MinorRevision As System.Nullable(Of Integer) ' int
    Public Property DateChanged As System.Nullable(Of Date) ' datetime


    ''' <summary>
    ''' This Sub ensures that all String properties are instantiated to String.Empty.
    ''' </summary>
    ''' <remarks>Called at the beginning of a Save operation</remarks>
    Public Shadows Sub VerifyNullValues()

    End Sub


    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    Public Event RecordModified(ByVal psPropertyName As String)


    ''' <summary>
    ''' Used to indicate whether the save method should perform an Insert or Update.
    ''' </summary>
    Public Property InitialPopulation As Boolean = True ' Set on New

    Public Property Dirty As Boolean = False ' Set on New

    ''' <summary>
    ''' Until InitialPopulation is cleared, changes are not reported and Dirty stays False.
    ''' RecordModified handlers run before Dirty is set.
    ''' </summary>
    Private Sub SetDirtyIfPossible(ByVal psPropertyName As String)
        If Me.InitialPopulation = False Then
            RaiseEvent RecordModified(psPropertyName)
            Me.Dirty = True
        End If
    End Sub

End Class
