''' <summary>
''' Name and thickness of one material. Dispose only sets the flag, and the class holds nothing to
''' release.
''' </summary>
Public Class CabMaterial

    Implements IDisposable
    ' Variable to track the object disposed state
    Private Disposed As Boolean

    ' Implement IDisposable
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.Disposed Then
        End If
        Me.Disposed = True
    End Sub

    ''' <summary>
    ''' Repeated calls have no further effect.
    ''' </summary>
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        ' This object will be cleaned up by the Dispose method.
        ' Therefore, you should call GC.SupressFinalize to
        ' take this object off the finalization queue
        ' and prevent finalization code for this object
        ' from executing a second time.
        GC.SuppressFinalize(Me)
    End Sub

    Dim sName As String
    Public Property Name() As String
        Get
            Return sName
        End Get
        Set(ByVal Value As String)
            sName = Value
        End Set
    End Property
    ''' <summary>
    ''' No unit is attached here. The value is stored exactly as given.
    ''' </summary>
    Dim dThickness As Double
    Public Property Thickness() As Double
        Get
            Return dThickness
        End Get
        Set(ByVal Value As Double)
            dThickness = Value
        End Set
    End Property
End Class
