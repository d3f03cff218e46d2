Namespace Solid_CIM
''' <summary>
''' Holds a field name and a custom-property flag, and orders fields by name so that lists of them
''' can be sorted.
''' </summary>
Public Class Field
    Implements IComparable

   Private _Name As String
   Private _IsCustomProp As Boolean

   Public Property Name As String
      Get
         Return _Name
      End Get
      Set(value As String)
         _Name = value
      End Set
   End Property
   Public Property IsCustomProp As Boolean
      Get
         Return _IsCustomProp
      End Get
      Set(value As Boolean)
         _IsCustomProp = value
      End Set
   End Property
   ''' <summary>
   ''' Implement IComparable in order to sort fields by Name
   ''' </summary>
   Public Function CompareTo(obj As Object) As Integer Implements System.IComparable.CompareTo
      ' A null comparand sorts before every field, so this field counts as greater.
      If obj Is Nothing Then Return 1
      Dim otherField As Field = TryCast(obj, Field)
      If otherField IsNot Nothing Then
         ' This is a culture-sensitive string comparison, and it throws if this field's Name is
         ' Nothing.
         Return Me.Name.CompareTo(otherField.Name)
      Else
         Throw New ArgumentException("Object is not a Field")
      End If
   End Function

End Class
End Namespace
