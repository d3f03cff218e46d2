' Stand-in for the AutoCAD COM interop (Autodesk.AutoCAD.Interop and .Interop.Common): plain classes over the
' in-process stand-in. There is no COM here; these objects are reached through Application.AcadApplication and
' Document.GetAcadDocument. SendCommand queues the text on the command line and runs it at once.
Imports Autodesk.AutoCAD.ApplicationServices

Namespace Autodesk.AutoCAD.Interop

    Public Class AcadState
        ''' <summary>
        ''' Always True here, whereas AutoCAD reports whether it is idle and ready for input.
        ''' </summary>
        Public ReadOnly Property IsQuiescent As Boolean
            Get
                Return True
            End Get
        End Property
    End Class

    Public Class AcadApplication
        Public ReadOnly Property Preferences As New AcadPreferences()
        Public Property Visible As Boolean = True
        Public Property WindowState As Common.AcWindowState = Common.AcWindowState.acNorm
        Public Property WindowTop As Integer
        Public Property WindowLeft As Integer
        Public Property Width As Integer = 1280
        Public Property Height As Integer = 800
        Public ReadOnly Property Caption As String
            Get
                Return "AutoCAD stand-in"
            End Get
        End Property
        Public ReadOnly Property Version As String
            Get
                Return "24.3s (LMS Tech)"
            End Get
        End Property
        Public ReadOnly Property Name As String
            Get
                Return "acad"
            End Get
        End Property
        Public ReadOnly Property FullName As String
            Get
                Return Process.GetCurrentProcess().MainModule.FileName
            End Get
        End Property
        Public ReadOnly Property Path As String
            Get
                Return IO.Path.GetDirectoryName(GetType(AcadApplication).Assembly.Location)
            End Get
        End Property
        ''' <summary>
        ''' Always 0 here; AutoCAD returns its main window handle.
        ''' </summary>
        Public ReadOnly Property HWND As Long
            Get
                Return 0
            End Get
        End Property
        Public ReadOnly Property Application As AcadApplication
            Get
                Return Me
            End Get
        End Property
        Public ReadOnly Property Documents As New AcadDocuments()
        Public ReadOnly Property ActiveDocument As AcadDocument
            Get
                Dim d = Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.MdiActiveDocument
                If d Is Nothing Then Return Nothing
                Return DirectCast(d.GetAcadDocument(), AcadDocument)
            End Get
        End Property
        Public Function GetAcadState() As AcadState
            Return New AcadState()
        End Function
        Public Sub ZoomExtents()
        End Sub
        Public Sub ZoomAll()
        End Sub
        Public Sub Update()
        End Sub
        Public Sub Quit()
            Autodesk.AutoCAD.ApplicationServices.Application.Quit()
        End Sub
        ''' <summary>
        ''' LoadArx, LoadDVB and RunMacro do nothing here, unlike AutoCAD, which loads or runs the
        ''' named file or macro.
        ''' </summary>
        Public Sub LoadArx(name As String)
        End Sub
        Public Sub LoadDVB(name As String)
        End Sub
        Public Sub RunMacro(name As String)
        End Sub
        ''' <summary>
        ''' Returns Nothing instead of creating the object for progId as AutoCAD does.
        ''' </summary>
        Public Function GetInterfaceObject(progId As String) As Object
            Return Nothing
        End Function
        Public Function ListArx() As Object
            Return New String() {}
        End Function
    End Class

    Public Class AcadDocuments
        Implements IEnumerable
        Public ReadOnly Property Count As Integer
            Get
                Return Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Object) As AcadDocument
            Get
                Dim docs = Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.Cast(Of Document)().ToList()
                If TypeOf index Is String Then Return DirectCast(docs.First(Function(d) String.Equals(IO.Path.GetFileName(d.Name), CStr(index), StringComparison.OrdinalIgnoreCase)).GetAcadDocument(), AcadDocument)
                Return DirectCast(docs(CInt(index)).GetAcadDocument(), AcadDocument)
            End Get
        End Property
        Public Function Add(Optional template As Object = Nothing) As AcadDocument
            Return DirectCast(Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.Add(If(template Is Nothing, Nothing, CStr(template))).GetAcadDocument(), AcadDocument)
        End Function
        ''' <summary>
        ''' readOnly and password are ignored; the drawing is opened just as the document manager
        ''' opens it.
        ''' </summary>
        Public Function Open(name As String, Optional [readOnly] As Object = Nothing, Optional password As Object = Nothing) As AcadDocument
            Return DirectCast(Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.Open(name).GetAcadDocument(), AcadDocument)
        End Function
        Public Sub Close()
            Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.CloseAll()
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.Cast(Of Document)().Select(Function(d) d.GetAcadDocument()).GetEnumerator()
        End Function
    End Class

    Public Class AcadDocument
        Private ReadOnly _doc As Document
        Friend Sub New(doc As Document)
            _doc = doc
        End Sub
        Public ReadOnly Property Name As String
            Get
                Return IO.Path.GetFileName(_doc.Name)
            End Get
        End Property
        Public ReadOnly Property FullName As String
            Get
                Return _doc.Database.Filename
            End Get
        End Property
        Public ReadOnly Property Path As String
            Get
                Return If(String.IsNullOrEmpty(_doc.Database.Filename), "", IO.Path.GetDirectoryName(_doc.Database.Filename))
            End Get
        End Property
        ''' <summary>
        ''' Always True, and ReadOnly always False, whatever the document's state, unlike AutoCAD.
        ''' </summary>
        Public ReadOnly Property Saved As Boolean
            Get
                Return True
            End Get
        End Property
        Public ReadOnly Property [ReadOnly] As Boolean
            Get
                Return False
            End Get
        End Property
        Public ReadOnly Property Active As Boolean
            Get
                Return _doc.IsActive
            End Get
        End Property
        Public ReadOnly Property Application As AcadApplication
            Get
                Return DirectCast(Autodesk.AutoCAD.ApplicationServices.Application.AcadApplication, AcadApplication)
            End Get
        End Property
        Public Property WindowState As Common.AcWindowState = Common.AcWindowState.acMax
        Public Sub Activate()
            Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.MdiActiveDocument = _doc
        End Sub
        Public Sub SendCommand(command As String)
            CommandLine.Enqueue(command, True)
            CommandLine.DrainQueue()
        End Sub
        Public Sub PostCommand(command As String)
            CommandLine.Enqueue(command)
        End Sub
        Public Function GetVariable(name As String) As Object
            Return Autodesk.AutoCAD.ApplicationServices.Application.GetSystemVariable(name)
        End Function
        Public Sub SetVariable(name As String, value As Object)
            Autodesk.AutoCAD.ApplicationServices.Application.SetSystemVariable(name, value)
        End Sub
        ''' <summary>
        ''' saveAsType and securityParams are ignored; the file is written in the current DWG
        ''' version.
        ''' </summary>
        Public Sub SaveAs(fullFileName As String, Optional saveAsType As Object = Nothing, Optional securityParams As Object = Nothing)
            _doc.Database.SaveAs(fullFileName, DatabaseServices.DwgVersion.Current)
        End Sub
        Public Sub Save()
            _doc.Database.Save()
        End Sub
        ''' <summary>
        ''' Saves only when saveChanges is true and a fileName is given; with no fileName AutoCAD
        ''' would save under the current name, while this stub discards the changes.
        ''' </summary>
        Public Sub Close(Optional saveChanges As Object = Nothing, Optional fileName As Object = Nothing)
            If saveChanges IsNot Nothing AndAlso CBool(saveChanges) AndAlso fileName IsNot Nothing Then _doc.Database.SaveAs(CStr(fileName), DatabaseServices.DwgVersion.Current)
            _doc.CloseAndDiscard()
        End Sub
        Public Sub Regen(which As Common.AcRegenType)
        End Sub
        ''' <summary>
        ''' Returns Nothing without importing anything, unlike AutoCAD.
        ''' </summary>
        Public Function Import(fileName As String, insertionPoint As Object, scaleFactor As Double) As Object
            Return Nothing
        End Function
    End Class

    Public Class AcadPreferences
        Public ReadOnly Property Files As New AcadPreferencesFiles()
        Public ReadOnly Property System As New AcadPreferencesSystem()
        Public ReadOnly Property Display As New AcadPreferencesDisplay()
        Public ReadOnly Property OpenSave As New AcadPreferencesOpenSave()
        Public ReadOnly Property User As New AcadPreferencesUser()
        Public ReadOnly Property Drafting As New Object()
        Public ReadOnly Property Selection As New Object()
        Public ReadOnly Property Profiles As New AcadPreferencesProfiles()
    End Class
    Public Class AcadPreferencesFiles
        Public Property QNewTemplateFile As String = ""
        Public Property TemplateDwgPath As String = IO.Path.GetTempPath()
        Public Property SupportPath As String = ""
        Public Property TempFilePath As String = IO.Path.GetTempPath()
        Public Property AutoSavePath As String = IO.Path.GetTempPath()
        Public Property PrinterConfigPath As String = ""
        Public Property PrinterStyleSheetPath As String = ""
        Public Property LogFilePath As String = IO.Path.GetTempPath()
        Public Property TrustedPaths As String = ""
    End Class
    Public Class AcadPreferencesSystem
        Public Property SingleDocumentMode As Boolean
        Public Property BeepOnError As Boolean
        Public Property ShowWarningMessages As Boolean = True
        Public Property LoadAcadLspInAllDocuments As Boolean
    End Class
    Public Class AcadPreferencesDisplay
        Public Property DisplayScrollBars As Boolean = True
        Public Property DisplayScreenMenu As Boolean
        Public Property GraphicsWinModelBackgrndColor As UInteger
        Public Property CursorSize As Integer = 5
    End Class
    Public Class AcadPreferencesOpenSave
        Public Property SaveAsType As Common.AcSaveAsType = Common.AcSaveAsType.acNative
        Public Property AutoSaveInterval As Integer = 10
        Public Property CreateBackup As Boolean = True
    End Class
    Public Class AcadPreferencesUser
        Public Property ADCInsertUnitsDefaultSource As Integer
        Public Property ADCInsertUnitsDefaultTarget As Integer
    End Class
    Public Class AcadPreferencesProfiles
        Public Property ActiveProfile As String = "<<Unnamed Profile>>"
    End Class

    Namespace Common
        Public Enum AcWindowState
            acNorm = 1
            acMin = 2
            acMax = 3
        End Enum
        Public Enum AcSaveAsType
            acUnknown = -1
            acR12_dxf = 1
            ac2000_dwg = 12
            ac2004_dwg = 24
            ac2007_dwg = 36
            ac2010_dwg = 48
            ac2013_dwg = 60
            ac2018_dwg = 64
            acNative = 64
        End Enum
        Public Enum AcRegenType
            acActiveViewport = 0
            acAllViewports = 1
        End Enum
        Public Enum AcActiveSpace
            acPaperSpace = 0
            acModelSpace = 1
        End Enum
    End Namespace

End Namespace
