''' <summary>
''' Typed list of CabMaterial with the same index rules as CabAssembly. Add and Append are
''' identical, and bad indices throw a plain Exception.
''' </summary>
Public Class CabMaterials
    Inherits CollectionBase
    Implements IDisposable
    ' Variable to track the object disposed state
    Private Disposed As Boolean
    Default Public Property Item(ByVal index As Integer) As CabMaterial
        Get
            ' Valid indices are 0 to Count - 1, so an empty list rejects every index.
            If index < 0 OrElse index >= Me.Count Then
                Throw New Exception("Invalid index.")
            End If
            Return CType(InnerList(index), CabMaterial)
        End Get
        Set(ByVal Value As CabMaterial)
            If index < 0 OrElse index >= Me.Count Then
                Throw New Exception("Invalid index.")
            End If
            InnerList(index) = Value
        End Set
    End Property

    Public Sub Add(ByVal Material As CabMaterial)
        InnerList.Add(Material)
    End Sub
    Public Sub Append(ByVal Material As CabMaterial)
        InnerList.Add(Material)
    End Sub
    ''' <summary>
    ''' Compares by reference and returns the first match, or -1. A separate material with the same
    ''' Name is not found.
    ''' </summary>
    Public Function IndexOf(ByVal Material As Object) As Integer

        Dim Index As Integer = -1

        For i As Integer = 0 To InnerList.Count - 1
            If CType(InnerList(i), CabMaterial) Is Material Then
                Index = i
                Exit For
            End If
        Next

        Return Index

    End Function

    Public Sub Insert(ByVal index As Integer, ByVal Material As CabMaterial)

        ' Count is allowed here so Insert can append.
        If index < 0 OrElse index > Me.Count Then
            Throw New Exception("Invalid index.")
        End If
        InnerList.Insert(index, Material)

    End Sub

    Public Sub Remove(ByVal index As Integer)

        If index < 0 OrElse index >= Me.Count Then
            Throw New Exception("Invalid index.")
        End If
        InnerList.RemoveAt(index)

    End Sub

    Public Sub Move(ByVal FromIndex As Integer, ByVal ToIndex As Integer)

        ' ToIndex counts after removal: for [A, B, C], Move(2, 0) gives [C, A, B].
        If FromIndex < 0 OrElse FromIndex >= Me.Count OrElse ToIndex < 0 OrElse ToIndex >= Me.Count Then
            Throw New Exception("Invalid index.")
        End If

        ' Acquire the object being moved
        Dim MovingMaterial As CabMaterial = CType(InnerList(FromIndex), CabMaterial)

        ' Remove it from the original place
        InnerList.RemoveAt(FromIndex)


        ' At the new place
        InnerList.Insert(ToIndex, MovingMaterial)


    End Sub

    ' Implement IDisposable
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        ' Clear removes the entries without disposing each CabMaterial.
        If Not Me.Disposed Then
            Me.Clear()
        End If
        Me.Disposed = True
    End Sub

    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        ' This object will be cleaned up by the Dispose method.
        ' Therefore, you should call GC.SupressFinalize to
        ' take this object off the finalization queue
        ' and prevent finalization code for this object
        ' from executing a second time.
        GC.SuppressFinalize(Me)
    End Sub
End Class
