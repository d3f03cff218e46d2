' Wraps SystemDefault items, optionally filled from a given list through SetList.
Option Strict On


Public Class SystemDefault_List
    Inherits clsBaseList(Of SystemDefault)

    Public Sub New(psList As List(Of SystemDefault))

        Me.SetList = psList

    End Sub

    Public Sub New()


    End Sub
End Class
