Namespace SCIMSET
''' <summary>
''' One "#COLORSANDLAYERS" line of an old .scim file: "SCIM name,user name,R:G:B".
''' </summary>
Public Structure LayerNameAndColorStruc
    Dim SCIM_LayerName As String
    Dim USER_LayerName As String
    Dim User_RGB As Integer()
End Structure
End Namespace
