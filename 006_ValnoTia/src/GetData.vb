''' <summary>
''' Wraps one interface object built from the currently active database setting; RetrievedData stays
''' False until RetrieveData has created that object.
''' </summary>
Public Class GetData
#Region "Variables Falling Within Connect"
    Public ZALRELIOData As telnoRia.clsInterface
    Public RetrievedData As Boolean
#End Region


    Public Sub New()
        Me.RetrievedData = False
    End Sub

    Public Sub RetrieveData()
        Me.ZALRELIOData = New telnoRia.clsInterface(False, False, PublicFunctions.objCommonSettings.CurrentlyActiveDatabase, True)

        Me.RetrievedData = True
    End Sub

End Class
