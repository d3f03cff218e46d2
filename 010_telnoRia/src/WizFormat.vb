''' <summary>
''' Holds one format record (ID, name, spec, material flag, type) and tracks its edits: before a
''' save, nulls are filled with defaults, and once loading is marked finished, a property change
''' raises RecordModified and sets Dirty.
''' </summary>
Public Class WizFormat
    Inherits clsReturnValueBase
    Implements System.ComponentModel.INotifyPropertyChanged


    Public Property FormatID As Long ' bigint
    Public Property FormatName As String ' nvarchar
    Public Property FormatSpec As String  ' nvarchar
    Public Property MaterialFormat As System.Nullable(Of Boolean) ' bit
    Public Property FormatType As System.Nullable(Of Long)


    ''' <summary>
    ''' After this runs, no property checked here is Nothing. Because it uses Shadows, a call
    ''' through a base-class reference reaches the base version, not this one.
    ''' </summary>
    Public Shadows Sub VerifyNullValues()
        If Me.FormatName Is Nothing Then
            Me.FormatName = String.Empty
        End If
        If Me.FormatSpec Is Nothing Then
            Me.FormatSpec = String.Empty
        End If
        If Me.FormatType Is Nothing Then
            Me.FormatType = 0
        End If

        If Me.MaterialFormat.HasValue = False Then
            Me.MaterialFormat = False
        End If
    End Sub

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    Public Event RecordModified(ByVal psPropertyName As String)


    ''' <summary>
    ''' Used to indicate whether the save method should perform an Insert or Update.
    ''' </summary>
    Public Property InitialPopulation As Boolean = True ' Set on New

    Public Property Dirty As Boolean = False ' Set on New

    ''' <summary>
    ''' While InitialPopulation is still True, as during loading, nothing is raised and Dirty stays
    ''' False.
    ''' </summary>
    Private Sub SetDirtyIfPossible(ByVal psPropertyName As String)
        If Me.InitialPopulation = False Then
            RaiseEvent RecordModified(psPropertyName)
            Me.Dirty = True
        End If
    End Sub

End Class
