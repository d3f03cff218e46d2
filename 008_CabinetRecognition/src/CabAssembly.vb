Imports Autodesk.AutoCAD.DatabaseServices
Imports System.Collections

''' <summary>
''' Typed list of CabPart. Add and Append do the same thing. Index checks throw a plain Exception,
''' not ArgumentOutOfRangeException.
''' </summary>
Public Class CabAssembly
    Inherits CollectionBase
    Implements IDisposable
    ' Variable to track the object disposed state
    Private Disposed As Boolean
    Property AssemblyName As String
    Property Extents As Extents3d
    Default Public Property Item(ByVal index As Integer) As CabPart
        Get
            ' Valid indices are 0 to Count - 1, so an empty assembly rejects every index.
            If index < 0 OrElse index >= Me.Count Then
                Throw New Exception("Invalid index.")
            End If
            Return CType(InnerList(index), CabPart)
        End Get
        Set(ByVal Value As CabPart)
            If index < 0 OrElse index >= Me.Count Then
                Throw New Exception("Invalid index.")
            End If
            InnerList(index) = Value
        End Set
    End Property

    Public Sub Add(ByVal Part As CabPart)
        InnerList.Add(Part)
    End Sub
    Public Sub Append(ByVal Part As CabPart)
        InnerList.Add(Part)
    End Sub
    ''' <summary>
    ''' Matches by reference and the first hit wins. Returns -1 when absent, so an equal but
    ''' separate part is not found.
    ''' </summary>
    Public Function IndexOf(ByVal Part As Object) As Integer

        Dim Index As Integer = -1

        For i As Integer = 0 To InnerList.Count - 1
            If CType(InnerList(i), CabPart) Is Part Then
                Index = i
                Exit For
            End If
        Next

        Return Index

    End Function

    Public Sub Insert(ByVal index As Integer, ByVal Part As CabPart)

        ' index may equal Count, which appends.
        If index < 0 OrElse index > Me.Count Then
            Throw New Exception("Invalid index.")
        End If
        InnerList.Insert(index, Part)

    End Sub


    Public Sub Remove(ByVal index As Integer)

        If index < 0 OrElse index >= Me.Count Then
            Throw New Exception("Invalid index.")
        End If
        InnerList.RemoveAt(index)

    End Sub

    Public Sub Move(ByVal FromIndex As Integer, ByVal ToIndex As Integer)

        ' ToIndex is the position after removal: with three parts, Move(0, 2) puts the first part
        ' last.
        If FromIndex < 0 OrElse FromIndex >= Me.Count OrElse ToIndex < 0 OrElse ToIndex >= Me.Count Then
            Throw New Exception("Invalid index.")
        End If

        ' Acquire the object being moved
        Dim MovingPart As CabPart = CType(InnerList(FromIndex), CabPart)

        ' Remove it from the original place
        InnerList.RemoveAt(FromIndex)


        ' At the new place
        InnerList.Insert(ToIndex, MovingPart)


    End Sub

    ' Implement IDisposable
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        ' Clear drops the references only. The parts themselves are not disposed.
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
