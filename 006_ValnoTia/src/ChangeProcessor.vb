' Forwards the change-processor execute and terminate callbacks to the ChangeRequest given through
' SetParentRequest. SetParentRequest must run before either callback, because both use
' m_parentRequest, which starts as Nothing.
Imports Inventor

Friend Class ChangeProcessor

    Private m_changeProcessor As Inventor.ChangeProcessor = Nothing
    Private m_parentRequest As ChangeRequest = Nothing

    Public Sub SetParentRequest(ByVal parentRequest As ChangeRequest)
        m_parentRequest = parentRequest
    End Sub

    Public Sub ChangeProcessorEvents_OnExecute(ByVal document As _Document, ByVal context As NameValueMap, ByRef succeeded As Boolean)
        m_parentRequest.OnExecute(document, context, succeeded)
    End Sub

    Public Sub ChangeProcessorEvents_OnTerminate()
        m_parentRequest.Terminate()
    End Sub
End Class
