''' <summary>
''' Plain holder for one part's sixteen label values, tied to its part and job through the two GUID
''' strings.
''' </summary>
Public Class LabelData

	Public bIsEmpty As Boolean                 'this label has all of its default data in the DB
	Public sLabel1 As String                'values for the label data
	Public sLabel2 As String
	Public sLabel3 As String
	Public sLabel4 As String
	Public sLabel5 As String
	Public sLabel6 As String
	Public sLabel7 As String
	Public sLabel8 As String
	Public sLabel9 As String
	Public sLabel10 As String
	Public sLabel11 As String
	Public sLabel12 As String
	Public sLabel13 As String
	Public sLabel14 As String
	Public sLabel15 As String
	Public sLabel16 As String
	Public PartGUID As String
	Public JobGUID As String
End Class
