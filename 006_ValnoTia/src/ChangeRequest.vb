' Execute creates a new ChangeProcessor, links it back to this request and connects it. The
' processor's execute callback then reaches the overridable OnExecute, and its terminate callback
' reaches Terminate, which disconnects the processor and drops it.
Option Strict Off

Imports Inventor

Friend Class ChangeRequest

    Private m_changeProcessor As ChangeProcessor = Nothing

    Public Overridable Sub OnExecute(ByVal document As Document, ByVal context As NameValueMap, ByRef succeeded As Boolean)
        'nothing as yet in the base class
    End Sub

    Public Sub Execute(ByVal application As Application, ByVal changeDefinition As Object, ByVal document As _Document)
        m_changeProcessor = New ChangeProcessor
        m_changeProcessor.SetParentRequest(Me)
        m_changeProcessor.Connect(application, changeDefinition, document)
    End Sub

    Public Sub Terminate()
        ' The Nothing check makes Terminate do nothing if it is called before Execute or called
        ' twice.
        If m_changeProcessor IsNot Nothing Then
            m_changeProcessor.Disconnect()
            m_changeProcessor = Nothing
        End If
    End Sub

End Class
