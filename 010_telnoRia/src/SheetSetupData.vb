''' <summary>
''' Holds sheet setup details: material, sheet and drawing names, a file extension, a PRN file name,
''' an account, a date plus a time span, and cutter compensation. Cutter compensation defaults to
''' Yes, the enum's zero value; ToolProperties keeps its tool fields private.
''' </summary>
Public Class SheetSetupData

#Region "Variables"

    Public Enum CutterCompensation
        Yes
        No
        Both
    End Enum

    Public Property MaterialDesc As String
    Public Property SheetName As String
    Public Property NcCodeFileExtension As String
    Public Property PRNFile As String
    Public Property UserAccount As String
    Public Property DrawingName As String
    Public Property [DateTime] As System.DateTime
    Public Property Time As TimeSpan
    Public Property CutterComp As CutterCompensation
    Public Structure ToolProperties
        Private _ToolDesc As String
        Private _ToolLength As String
        Private _WorkCoordinate As String
    End Structure
#End Region

End Class
