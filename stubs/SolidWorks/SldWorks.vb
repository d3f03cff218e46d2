' Stand-in for SolidWorks.Interop.sldworks.SldWorks: the application object. It holds the open documents, the
' user preferences, the add-in callback object and one command manager; it opens the plain part files that
' PartDocClass saves.
Imports SolidWorks.Interop.swconst

Namespace SolidWorks.Interop.sldworks

    Public Class SldWorks
        Private ReadOnly m_Docs As New List(Of ModelDoc2)
        Private ReadOnly m_Prefs As New Dictionary(Of Integer, Integer)
        Private m_CmdMgr As CommandManager
        Private m_Active As ModelDoc2
        Private ReadOnly m_BaseVersion As String

        ''' <summary>
        ''' baseVersion is what GetBuildNumbers2 reports, e.g. "sw2024_SP0".
        ''' </summary>
        Public Sub New(Optional ByVal baseVersion As String = "sw2024_SP0")
            m_BaseVersion = baseVersion
        End Sub

        Friend Property CallbackObject As Object
        Friend Property AddinCookie As Integer

        Public Function SetAddinCallbackInfo(ByVal ModuleHandle As Long, ByVal AddinCallbacks As Object, ByVal Cookie As Integer) As Boolean
            CallbackObject = AddinCallbacks
            AddinCookie = Cookie
            Return True
        End Function

        Public Function GetCommandManager(ByVal Cookie As Integer) As ICommandManager
            If m_CmdMgr Is Nothing Then m_CmdMgr = New CommandManager(Me)
            Return m_CmdMgr
        End Function

        ''' <summary>
        ''' Stand-in only: a click on the add-in's toolbar button of that name (see CommandManager.PressCommand).
        ''' </summary>
        Public Function PressCommand(ByVal name As String) As Boolean
            Return m_CmdMgr IsNot Nothing AndAlso m_CmdMgr.PressCommand(name)
        End Function

        Public ReadOnly Property ActiveDoc As Object
            Get
                Return m_Active
            End Get
        End Property

        Public ReadOnly Property IActiveDoc2 As ModelDoc2
            Get
                Return m_Active
            End Get
        End Property

        ''' <summary>
        ''' CurrentVersion always repeats the base version and HotFixes is always empty. The real
        ''' call reports the installed service pack and hot fixes, which can differ from the base
        ''' version.
        ''' </summary>
        Public Sub GetBuildNumbers2(ByRef BaseVersion As String, ByRef CurrentVersion As String, ByRef HotFixes As String)
            BaseVersion = m_BaseVersion
            CurrentVersion = m_BaseVersion
            HotFixes = ""
        End Sub

        ''' <summary>
        ''' A preference that was never set gives 0 here. The real call returns the system's default
        ''' for that preference.
        ''' </summary>
        Public Function GetUserPreferenceIntegerValue(ByVal UserPreferenceValue As Integer) As Integer
            Dim v As Integer = 0
            m_Prefs.TryGetValue(UserPreferenceValue, v)
            Return v
        End Function

        Public Function SetUserPreferenceIntegerValue(ByVal UserPreferenceValue As Integer, ByVal Value As Integer) As Boolean
            m_Prefs(UserPreferenceValue) = Value
            Return True
        End Function

        Public Function NewPart() As Object
            Return AddDoc(New PartDocClass(Me))
        End Function

        Public Function NewAssembly() As Object
            Return AddDoc(New AssemblyDocClass(Me))
        End Function

        Public Function GetModeler() As Modeler
            Return New Modeler
        End Function

        ''' <summary>
        ''' Returns the open document of that path, else reads a part file PartDocClass wrote; Nothing with
        ''' Errors set when the file is missing or of another type.
        ''' </summary>
        Public Function OpenDoc6(ByVal FileName As String, ByVal Type As Integer, ByVal Options As Integer, ByVal Configuration As String,
                                 ByRef Errors As Integer, ByRef Warnings As Integer) As Object
            Warnings = 0
            Errors = 0
            Dim open As ModelDoc2 = FindDoc(FileName)
            If open IsNot Nothing Then
                m_Active = open
                Return open
            End If
            If Not IO.File.Exists(FileName) Then
                Errors = swFileLoadError_e.swFileNotFoundError
                Return Nothing
            End If
            If Type <> swDocumentTypes_e.swDocPART Then
                Errors = swFileLoadError_e.swGenericError
                Return Nothing
            End If
            Dim part As PartDocClass = PartDocClass.Load(Me, FileName)
            If part Is Nothing Then
                Errors = swFileLoadError_e.swGenericError
                Return Nothing
            End If
            Return AddDoc(part)
        End Function

        ''' <summary>
        ''' Closes the open document whose title or path is given.
        ''' </summary>
        Public Sub CloseDoc(ByVal Name As String)
            Dim d As ModelDoc2 = m_Docs.FirstOrDefault(Function(x) String.Equals(x.GetTitle, Name, StringComparison.OrdinalIgnoreCase) OrElse
                                                                 String.Equals(x.GetPathName, Name, StringComparison.OrdinalIgnoreCase))
            If d Is Nothing Then Return
            m_Docs.Remove(d)
            If m_Active Is d Then m_Active = m_Docs.LastOrDefault
        End Sub

        Public Function ActivateDoc3(ByVal Name As String, ByVal UseUserPreferences As Boolean, ByVal Option1 As Integer, ByRef Errors As Integer) As Object
            Dim d As ModelDoc2 = m_Docs.FirstOrDefault(Function(x) String.Equals(x.GetTitle, Name, StringComparison.OrdinalIgnoreCase) OrElse
                                                                 String.Equals(x.GetPathName, Name, StringComparison.OrdinalIgnoreCase))
            If d Is Nothing Then
                Errors = 1
            Else
                m_Active = d
            End If
            Return d
        End Function

        Friend Function FindDoc(ByVal path As String) As ModelDoc2
            Dim full As String = IO.Path.GetFullPath(path)
            Return m_Docs.FirstOrDefault(Function(x) x.GetPathName <> "" AndAlso
                                             String.Equals(IO.Path.GetFullPath(x.GetPathName), full, StringComparison.OrdinalIgnoreCase))
        End Function

        Private Function AddDoc(ByVal d As ModelDoc2) As ModelDoc2
            m_Docs.Add(d)
            m_Active = d
            Return d
        End Function
    End Class

End Namespace
