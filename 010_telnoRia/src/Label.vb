''' <summary>
''' Holds a label's identifiers and ten text fields for a job as auto-implemented string properties.
''' VerifyNullValues replaces each unset property with an empty string, so later code can use the
''' values without checking for Nothing. It is declared Shadows, so a call made through a base-class
''' reference does not reach it.
''' </summary>
Public Class Label
   Inherits clsReturnValueBase

   Public Property LabelGUID() As String
   Public Property JobGUID() As String
   Public Property LabelField1() As String
   Public Property LabelField2() As String
   Public Property LabelField3() As String
   Public Property LabelField4() As String
   Public Property LabelField5() As String
   Public Property LabelField6() As String
   Public Property LabelField7() As String
   Public Property LabelField8() As String
   Public Property LabelField9() As String
   Public Property LabelField10() As String

   Public Shadows Sub VerifyNullValues()
      If LabelGUID = Nothing Then LabelGUID = ""
      If JobGUID = Nothing Then JobGUID = ""
      If LabelField1 = Nothing Then LabelField1 = ""
      If LabelField2 = Nothing Then LabelField2 = ""
      If LabelField3 = Nothing Then LabelField3 = ""
      If LabelField4 = Nothing Then LabelField4 = ""
      If LabelField5 = Nothing Then LabelField5 = ""
      If LabelField6 = Nothing Then LabelField6 = ""
      If LabelField7 = Nothing Then LabelField7 = ""
      If LabelField8 = Nothing Then LabelField8 = ""
      If LabelField9 = Nothing Then LabelField9 = ""
      If LabelField10 = Nothing Then LabelField10 = ""
   End Sub

End Class
