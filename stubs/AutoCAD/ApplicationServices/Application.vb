' Stand-in for the AutoCAD .NET API: ApplicationServices (Application, Document, DocumentCollection, DocumentLock,
' system variables). Documents hold in-memory Databases; system variables are kept per session (drawing ones are read
' from the active Database). Alerts and prompts go to the command line's output.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Geometry

Namespace Autodesk.AutoCAD.ApplicationServices

    Public Enum DocumentLockMode
        NotLocked = 0
        AutoWrite = 1
        NotLockedAutoWrite = 2
        Write = 4
        ProtectedAutoWrite = 20
        Read = 32
        ExclusiveWrite = 64
    End Enum

    ''' <summary>
    ''' Creating this lock takes no lock and Dispose has an empty body. In AutoCAD, LockDocument
    ''' takes the document lock and Dispose releases it. Code that relies on a lock to keep other
    ''' threads or commands out gets no such exclusion here.
    ''' </summary>
    Public Class DocumentLock
        Implements IDisposable
        Friend Sub New(mode As DocumentLockMode)
            Me.Mode = mode
        End Sub
        Public ReadOnly Property Mode As DocumentLockMode
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Delegate Sub CommandEventHandler(sender As Object, e As CommandEventArgs)
    Public Class CommandEventArgs
        Inherits EventArgs
        Public Sub New(name As String)
            GlobalCommandName = name
        End Sub
        Public ReadOnly Property GlobalCommandName As String
    End Class
    Public Delegate Sub DocumentCollectionEventHandler(sender As Object, e As DocumentCollectionEventArgs)
    Public Class DocumentCollectionEventArgs
        Inherits EventArgs
        Public Sub New(doc As Document)
            Document = doc
        End Sub
        Public ReadOnly Property Document As Document
    End Class
    Public Delegate Sub DocumentBeginCloseEventHandler(sender As Object, e As DocumentBeginCloseEventArgs)
    Public Class DocumentBeginCloseEventArgs
        Inherits EventArgs
        ''' <summary>
        ''' Veto has an empty body here, so a close cannot be cancelled; in AutoCAD, Veto stops the
        ''' document from closing. BeginDocumentClose is also never raised by CloseAndDiscard or
        ''' CloseAndSave here.
        ''' </summary>
        Public Sub Veto()
        End Sub
    End Class
    Public Delegate Sub SystemVariableChangedEventHandler(sender As Object, e As SystemVariableChangedEventArgs)
    Public Class SystemVariableChangedEventArgs
        Inherits EventArgs
        Public Sub New(name As String)
            Me.Name = name
        End Sub
        Public ReadOnly Property Name As String
        ''' <summary>
        ''' Changed is fixed at True here, whatever the old and new values of the variable are.
        ''' </summary>
        Public ReadOnly Property Changed As Boolean
            Get
                Return True
            End Get
        End Property
    End Class
    Public Delegate Sub PreTranslateMessageEventHandler(sender As Object, e As PreTranslateMessageEventArgs)
    Public Class PreTranslateMessageEventArgs
        Inherits EventArgs
        Public Property Handled As Boolean
        Public Property Message As Runtime.Interop.MSG
    End Class
    Public Delegate Sub UnknownCommandEventHandler(sender As Object, e As UnknownCommandEventArgs)
    Public Class UnknownCommandEventArgs
        Inherits EventArgs
        Public Property GlobalCommandName As String
    End Class

    Public Class Document
        Inherits DisposableWrapper
        Private ReadOnly _db As Database
        Private ReadOnly _ed As Editor
        Friend _name As String
        Private _acadDoc As Interop.AcadDocument
        Friend Sub New(db As Database, name As String)
            _db = db : _name = name
            _ed = New Editor(Me)
        End Sub
        Public ReadOnly Property Database As Database
            Get
                Return _db
            End Get
        End Property
        Public ReadOnly Property Editor As Editor
            Get
                Return _ed
            End Get
        End Property
        Public ReadOnly Property Name As String
            Get
                Return If(String.IsNullOrEmpty(_db.Filename), _name, _db.Filename)
            End Get
        End Property
        Public ReadOnly Property TransactionManager As TransactionManager
            Get
                Return _db.TransactionManager
            End Get
        End Property
        Public ReadOnly Property UserData As New Hashtable()
        Public ReadOnly Property IsActive As Boolean
            Get
                Return Application.DocumentManager.MdiActiveDocument Is Me
            End Get
        End Property
        ''' <summary>
        ''' IsReadOnly is fixed at False here, even for a document opened with forReadOnly set;
        ''' AutoCAD reports a read-only open as read-only.
        ''' </summary>
        Public ReadOnly Property IsReadOnly As Boolean
            Get
                Return False
            End Get
        End Property
        Public ReadOnly Property IsNamedDrawing As Boolean
            Get
                Return Not String.IsNullOrEmpty(_db.Filename)
            End Get
        End Property
        ''' <summary>
        ''' CommandInProgress is always empty here, even while RunCommand is running a command; in
        ''' AutoCAD it names the active command.
        ''' </summary>
        Public ReadOnly Property CommandInProgress As String
            Get
                Return ""
            End Get
        End Property
        ''' <summary>
        ''' LockMode is always NotLocked here, whatever LockDocument returned; in AutoCAD it
        ''' reflects the lock the document currently holds.
        ''' </summary>
        Public ReadOnly Property LockMode As DocumentLockMode
            Get
                Return DocumentLockMode.NotLocked
            End Get
        End Property
        ''' <summary>
        ''' Every document returns the one shared main window here, whereas AutoCAD gives each
        ''' document its own window.
        ''' </summary>
        Public ReadOnly Property Window As Windows.Window
            Get
                Return Application.MainWindow
            End Get
        End Property
        Public ReadOnly Property StatusBar As Object
            Get
                Return Nothing
            End Get
        End Property
        Public Function LockDocument() As DocumentLock
            Return New DocumentLock(DocumentLockMode.Write)
        End Function
        ''' <summary>
        ''' globalCommandName, localCommandName and promptIfFails are ignored here. Only mode is
        ''' kept, on the returned lock, and the lock never fails.
        ''' </summary>
        Public Function LockDocument(mode As DocumentLockMode, globalCommandName As String, localCommandName As String, promptIfFails As Boolean) As DocumentLock
            Return New DocumentLock(mode)
        End Function
        ''' <summary>Queues the text on the command line; it runs when the current command has ended.</summary>
        Public Sub SendStringToExecute(command As String, activate As Boolean, wrapUpInactiveDoc As Boolean, echoCommand As Boolean)
            CommandLine.Enqueue(command)
        End Sub
        Public ReadOnly Property AcadDocument As Object
            Get
                Return GetAcadDocument()
            End Get
        End Property
        Public Function GetAcadDocument() As Object
            If _acadDoc Is Nothing Then _acadDoc = New Interop.AcadDocument(Me)
            Return _acadDoc
        End Function
        Public Sub CloseAndDiscard()
            Application.DocumentManager.Remove(Me)
        End Sub
        Public Sub CloseAndSave(fileName As String)
            _db.SaveAs(fileName, DwgVersion.Current)
            Application.DocumentManager.Remove(Me)
        End Sub
        ''' <summary>
        ''' PushDbmod and PopDbmod do nothing here; in AutoCAD they save and restore DBMOD around
        ''' changes.
        ''' </summary>
        Public Sub PushDbmod()
        End Sub
        Public Sub PopDbmod()
        End Sub
        ''' <summary>
        ''' The open mode cannot be upgraded or downgraded here. Both calls do nothing, and
        ''' Downgrade always returns True.
        ''' </summary>
        Public Sub DowngradeDocOpen(promptForSave As Boolean)
        End Sub
        Public Sub UpgradeDocOpen()
        End Sub
        Public Function Downgrade() As Boolean
            Return True
        End Function
        ''' <summary>A preview bitmap (blank: nothing is drawn here).</summary>
        Public Function CapturePreviewImage(width As UInteger, height As UInteger) As System.Drawing.Bitmap
            Return New System.Drawing.Bitmap(CInt(width), CInt(height))
        End Function
        Public Function GetGridMode() As Boolean
            Return False
        End Function

        Public Event CommandWillStart As CommandEventHandler
        Public Event CommandEnded As CommandEventHandler
        Public Event CommandCancelled As CommandEventHandler
        Public Event CommandFailed As CommandEventHandler
        Public Event UnknownCommand As UnknownCommandEventHandler
        Public Event BeginDocumentClose As DocumentBeginCloseEventHandler
        Public Event CloseWillStart As EventHandler
        Public Event LispWillStart As EventHandler
        Public Event LispEnded As EventHandler
        Public Event ImpliedSelectionChanged As EventHandler
        Friend Sub RaiseCommandWillStart(name As String)
            RaiseEvent CommandWillStart(Me, New CommandEventArgs(name.ToUpperInvariant()))
        End Sub
        Friend Sub RaiseCommandEnded(name As String)
            RaiseEvent CommandEnded(Me, New CommandEventArgs(name.ToUpperInvariant()))
        End Sub
        Friend Sub RaiseCommandCancelled(name As String)
            RaiseEvent CommandCancelled(Me, New CommandEventArgs(name.ToUpperInvariant()))
        End Sub
    End Class

    Public Class DocumentCollection
        Implements IEnumerable
        Private ReadOnly _docs As New List(Of Document)
        Private _active As Document
        Private _count As Integer
        Friend ReadOnly NoDocument As New Document(New Database(True, True), "(no document)")
        Public Property MdiActiveDocument As Document
            Get
                Return _active
            End Get
            Set(value As Document)
                If value Is _active Then Return
                RaiseEvent DocumentToBeDeactivated(Me, New DocumentCollectionEventArgs(_active))
                _active = value
                HostApplicationServices.WorkingDatabase = If(value Is Nothing, Nothing, value.Database)
                RaiseEvent DocumentActivated(Me, New DocumentCollectionEventArgs(value))
                RaiseEvent DocumentBecameCurrent(Me, New DocumentCollectionEventArgs(value))
            End Set
        End Property
        Public ReadOnly Property CurrentDocument As Document
            Get
                Return _active
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return _docs.Count
            End Get
        End Property
        Public Property DocumentActivationEnabled As Boolean = True
        Public ReadOnly Property IsApplicationContext As Boolean
            Get
                Return False
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _docs.ToList().GetEnumerator()
        End Function
        Public Function GetDocument(db As Database) As Document
            Return _docs.FirstOrDefault(Function(d) d.Database Is db)
        End Function
        ''' <summary>A new drawing (the template, when it is a drawing of this stand-in, is read into it).</summary>
        Public Function Add(templateFileName As String) As Document
            Dim db = New Database(True, False)
            If Not String.IsNullOrEmpty(templateFileName) AndAlso IO.File.Exists(templateFileName) Then
                Try
                    db.ReadDwgFile(templateFileName, FileOpenMode.OpenForReadAndAllShare, False, "")
                    db.Filename = ""
                Catch ex As Runtime.Exception
                End Try
            End If
            _count += 1
            Dim d = New Document(db, "Drawing" & _count & ".dwg")
            _docs.Add(d)
            RaiseEvent DocumentCreated(Me, New DocumentCollectionEventArgs(d))
            MdiActiveDocument = d
            Return d
        End Function
        Public Function Open(fileName As String) As Document
            Return Open(fileName, False, Nothing)
        End Function
        Public Function Open(fileName As String, forReadOnly As Boolean) As Document
            Return Open(fileName, forReadOnly, Nothing)
        End Function
        ''' <summary>
        ''' forReadOnly is ignored here, and the file is always read with OpenForReadAndAllShare, so
        ''' the document behaves as writable.
        ''' </summary>
        Public Function Open(fileName As String, forReadOnly As Boolean, password As String) As Document
            Dim db = New Database(False, False)
            db.ReadDwgFile(fileName, FileOpenMode.OpenForReadAndAllShare, False, password)
            Dim d = New Document(db, IO.Path.GetFileName(fileName))
            _docs.Add(d)
            RaiseEvent DocumentCreated(Me, New DocumentCollectionEventArgs(d))
            MdiActiveDocument = d
            Return d
        End Function
        Public Function AppContextOpenDocument(fileName As String) As Document
            Return Open(fileName)
        End Function
        Public Function AppContextNewDocument(templateFileName As String) As Document
            Return Add(templateFileName)
        End Function
        Friend Sub Remove(d As Document)
            RaiseEvent DocumentToBeDestroyed(Me, New DocumentCollectionEventArgs(d))
            _docs.Remove(d)
            If _active Is d Then MdiActiveDocument = _docs.LastOrDefault()
            RaiseEvent DocumentDestroyed(Me, New DocumentDestroyedEventArgs(d.Name))
        End Sub
        Public Sub CloseAll()
            For Each d In _docs.ToList()
                Remove(d)
            Next
        End Sub
        Public Sub ExecuteInApplicationContext(callback As ExecuteInApplicationContextCallback, userData As Object)
            callback(userData)
        End Sub
        ''' <summary>
        ''' The callback runs at once on the calling thread, and this call blocks until the
        ''' callback's task ends. AutoCAD instead queues the callback for the command context and
        ''' returns a Task to the caller.
        ''' </summary>
        Public Sub ExecuteInCommandContextAsync(callback As Func(Of Object, Task), userData As Object)
            callback(userData).Wait()
        End Sub
        Public Event DocumentCreated As DocumentCollectionEventHandler
        Public Event DocumentActivated As DocumentCollectionEventHandler
        Public Event DocumentBecameCurrent As DocumentCollectionEventHandler
        Public Event DocumentToBeActivated As DocumentCollectionEventHandler
        Public Event DocumentToBeDeactivated As DocumentCollectionEventHandler
        Public Event DocumentToBeDestroyed As DocumentCollectionEventHandler
        Public Event DocumentDestroyed As DocumentDestroyedEventHandler
        Public Event DocumentLockModeChanged As EventHandler
    End Class
    Public Delegate Sub ExecuteInApplicationContextCallback(userData As Object)
    Public Delegate Sub DocumentDestroyedEventHandler(sender As Object, e As DocumentDestroyedEventArgs)
    Public Class DocumentDestroyedEventArgs
        Inherits EventArgs
        Public Sub New(fileName As String)
            Me.FileName = fileName
        End Sub
        Public ReadOnly Property FileName As String
    End Class

    Public NotInheritable Class Application
        Private Sub New()
        End Sub
        Private Shared ReadOnly _vars As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase) From {
            {"USERI1", CShort(0)}, {"USERI2", CShort(0)}, {"USERI3", CShort(0)}, {"USERI4", CShort(0)}, {"USERI5", CShort(0)},
            {"USERR1", 0.0}, {"USERR2", 0.0}, {"USERR3", 0.0}, {"USERR4", 0.0}, {"USERR5", 0.0},
            {"USERS1", ""}, {"USERS2", ""}, {"USERS3", ""}, {"USERS4", ""}, {"USERS5", ""},
            {"FILEDIA", CShort(1)}, {"CMDDIA", CShort(1)}, {"CMDECHO", CShort(1)}, {"PICKADD", CShort(2)}, {"PICKSTYLE", CShort(1)},
            {"PICKFIRST", CShort(1)}, {"QPMODE", CShort(-1)}, {"UCSICON", CShort(3)}, {"NAVVCUBEDISPLAY", CShort(3)},
            {"PLINECONVERTMODE", CShort(0)}, {"LWDISPLAY", CShort(0)}, {"SDI", CShort(0)}, {"NOMUTT", CShort(0)},
            {"TRANSPARENCYDISPLAY", CShort(1)}, {"SOLIDHIST", CShort(0)}, {"SOLIDCHECK", CShort(1)}, {"SCREENSIZE", New Point2d(1280, 800)},
            {"OSMODE", CShort(4133)}, {"DELOBJ", CShort(3)}, {"EXPERT", CShort(0)}, {"ATTREQ", CShort(1)}, {"ATTDIA", CShort(0)},
            {"PROXYNOTICE", CShort(1)}, {"SECURELOAD", CShort(1)}, {"LISPSYS", CShort(1)}, {"HIGHLIGHT", CShort(1)},
            {"REGENMODE", CShort(1)}, {"BLIPMODE", CShort(0)}, {"TEXTEVAL", CShort(0)}, {"PEDITACCEPT", CShort(0)},
            {"DIMASSOC", CShort(2)}, {"CMDACTIVE", CShort(0)}, {"DBMOD", CShort(0)}, {"ACADVER", "24.3s (LMS Tech)"},
            {"PRODUCT", "AutoCAD"}, {"PROGRAM", "acad"}, {"PLATFORM", "stand-in"}, {"CVPORT", CShort(2)}, {"WORLDUCS", CShort(1)},
            {"VIEWDIR", New Point3d(0, 0, 1)}, {"VIEWCTR", New Point3d(0, 0, 0)}, {"VIEWSIZE", 9.0}, {"LASTPOINT", New Point3d(0, 0, 0)},
            {"VSCURRENT", "2dWireframe"}, {"PERSPECTIVE", CShort(0)}, {"PSLTSCALE", CShort(1)}, {"GRIDMODE", CShort(0)}, {"SNAPMODE", CShort(0)},
            {"ORTHOMODE", CShort(0)}, {"AUNITS", CShort(0)}, {"AUPREC", CShort(0)}, {"DIMZIN", CShort(0)}, {"ERRNO", CShort(0)},
            {"TEMPPREFIX", IO.Path.GetTempPath()}, {"LOGINNAME", Environment.UserName}, {"SAVEFIDELITY", CShort(1)}, {"XREFNOTIFY", CShort(2)},
            {"TASKBAR", CShort(1)}, {"STARTUP", CShort(0)}, {"STARTMODE", CShort(0)}, {"HPASSOC", CShort(1)}, {"HPNAME", "ANSI31"}}

        Public Shared ReadOnly Property DocumentManager As New DocumentCollection()
        Public Shared ReadOnly Property MainWindow As New Windows.Window()
        ''' <summary>
        ''' Version is fixed at 24.3 here, rather than the version of the running product.
        ''' </summary>
        Public Shared ReadOnly Property Version As New System.Version(24, 3)
        ''' <summary>
        ''' IsQuiescent is always True here, even while a command runs.
        ''' </summary>
        Public Shared ReadOnly Property IsQuiescent As Boolean
            Get
                Return True
            End Get
        End Property
        Private Shared _acad As Interop.AcadApplication
        Public Shared ReadOnly Property AcadApplication As Object
            Get
                If _acad Is Nothing Then _acad = New Interop.AcadApplication()
                Return _acad
            End Get
        End Property
        ''' <summary>
        ''' UserConfigurationManager, and StatusBar below, give Nothing here, where AutoCAD returns
        ''' live objects. Code that dereferences them fails with a NullReferenceException.
        ''' </summary>
        Public Shared ReadOnly Property UserConfigurationManager As Object
            Get
                Return Nothing
            End Get
        End Property
        Public Shared ReadOnly Property Preferences As Object
            Get
                Return DirectCast(AcadApplication, Interop.AcadApplication).Preferences
            End Get
        End Property
        Public Shared ReadOnly Property StatusBar As Object
            Get
                Return Nothing
            End Get
        End Property

        Public Shared Function GetSystemVariable(name As String) As Object
            Dim doc = DocumentManager.MdiActiveDocument
            Dim db = If(doc IsNot Nothing, doc.Database, HostApplicationServices.WorkingDatabase)
            Select Case name.ToUpperInvariant()
                Case "CLAYER" : Return If(db Is Nothing OrElse db.Clayer.IsNull, "0", DirectCast(db.Clayer.Obj, LayerTableRecord).Name)
                Case "MEASUREMENT" : Return If(db Is Nothing, CShort(0), CShort(db.Measurement))
                Case "INSUNITS" : Return If(db Is Nothing, CShort(1), CShort(db.Insunits))
                Case "TILEMODE" : Return CShort(If(db Is Nothing OrElse db.TileMode, 1, 0))
                Case "LUNITS" : Return CShort(If(db Is Nothing, 2, db.Lunits))
                Case "LUPREC" : Return CShort(If(db Is Nothing, 4, db.Luprec))
                Case "PDMODE" : Return CShort(If(db Is Nothing, 0, db.Pdmode))
                Case "ISOLINES" : Return CShort(If(db Is Nothing, 4, db.Isolines))
                Case "FACETRES" : Return If(db Is Nothing, 0.5, db.Facetres)
                Case "LTSCALE" : Return If(db Is Nothing, 1.0, db.Ltscale)
                Case "CECOLOR" : Return If(db Is Nothing, "BYLAYER", db.Cecolor.ToString())
                Case "EXTMIN" : Return If(db Is Nothing, Point3d.Origin, db.Extmin)
                Case "EXTMAX" : Return If(db Is Nothing, Point3d.Origin, db.Extmax)
                Case "DWGNAME" : Return If(doc Is Nothing, "", IO.Path.GetFileName(doc.Name))
                Case "DWGPREFIX"
                    If doc Is Nothing OrElse String.IsNullOrEmpty(doc.Database.Filename) Then Return IO.Directory.GetCurrentDirectory() & IO.Path.DirectorySeparatorChar
                    Return IO.Path.GetDirectoryName(IO.Path.GetFullPath(doc.Database.Filename)) & IO.Path.DirectorySeparatorChar
                Case "DWGTITLED" : Return CShort(If(doc IsNot Nothing AndAlso doc.IsNamedDrawing, 1, 0))
                Case "MYDOCUMENTSPREFIX" : Return Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                Case "ROAMABLEROOTPREFIX", "LOCALROOTPREFIX" : Return Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
            End Select
            Dim v As Object = Nothing
            If _vars.TryGetValue(name, v) Then Return v
            Throw New Runtime.Exception(ErrorStatus.InvalidInput, "Unknown system variable " & name)
        End Function
        Public Shared Sub SetSystemVariable(name As String, value As Object)
            Dim doc = DocumentManager.MdiActiveDocument
            Dim db = If(doc IsNot Nothing, doc.Database, HostApplicationServices.WorkingDatabase)
            Select Case name.ToUpperInvariant()
                Case "CLAYER"
                    Dim lt = DirectCast(db.LayerTableId.Obj, LayerTable)
                    If Not lt.Has(CStr(value)) Then Throw New Runtime.Exception(ErrorStatus.InvalidInput, "Layer " & CStr(value))
                    db.Clayer = lt(CStr(value))
                Case "MEASUREMENT" : db.Measurement = CType(CInt(value), MeasurementValue)
                Case "INSUNITS" : db.Insunits = CType(CInt(value), UnitsValue)
                Case "TILEMODE" : db.TileMode = CInt(value) <> 0
                Case "LUNITS" : db.Lunits = CInt(value)
                Case "LUPREC" : db.Luprec = CInt(value)
                Case "PDMODE" : db.Pdmode = CInt(value)
                Case "ISOLINES" : db.Isolines = CInt(value)
                Case "FACETRES" : db.Facetres = CDbl(value)
                Case "LTSCALE" : db.Ltscale = CDbl(value)
                Case "CECOLOR"
                    Dim s = CStr(value).ToUpperInvariant()
                    db.Cecolor = If(s = "BYLAYER", Colors.Color.FromColorIndex(Colors.ColorMethod.ByLayer, 256), If(s = "BYBLOCK", Colors.Color.FromColorIndex(Colors.ColorMethod.ByBlock, 0), Colors.Color.FromColorIndex(Colors.ColorMethod.ByAci, CShort(s))))
                Case "DWGNAME", "DWGPREFIX", "ACADVER", "PRODUCT", "PROGRAM", "CMDACTIVE", "DWGTITLED", "SCREENSIZE", "LOGINNAME"
                    Throw New Runtime.Exception(ErrorStatus.InvalidInput, name & " is read-only")
                Case Else
                    Dim old As Object = Nothing
                    If _vars.TryGetValue(name, old) AndAlso old IsNot Nothing AndAlso value IsNot Nothing AndAlso old.GetType() IsNot value.GetType() Then
                        ' keep the variable's type (short/double/string) as AutoCAD does
                        Try
                            value = Convert.ChangeType(value, old.GetType(), Globalization.CultureInfo.InvariantCulture)
                        Catch ex As InvalidCastException
                            Throw New Runtime.Exception(ErrorStatus.InvalidInput, "Wrong value type for " & name)
                        End Try
                    End If
                    _vars(name) = value
            End Select
            RaiseEvent SystemVariableChanged(Nothing, New SystemVariableChangedEventArgs(name))
        End Sub
        Public Shared Function TryGetSystemVariable(name As String) As Object
            Try
                Return GetSystemVariable(name)
            Catch ex As Runtime.Exception
                Return Nothing
            End Try
        End Function

        Public Shared Sub ShowAlertDialog(message As String)
            CommandLine.WriteLine("** Alert: " & message)
        End Sub
        Public Shared Function ShowModalDialog(form As System.Windows.Forms.Form) As System.Windows.Forms.DialogResult
            Return ShowModalDialog(Nothing, form, True)
        End Function
        Public Shared Function ShowModalDialog(owner As System.Windows.Forms.IWin32Window, form As System.Windows.Forms.Form, persist As Boolean) As System.Windows.Forms.DialogResult
            If String.IsNullOrEmpty(Environment.GetEnvironmentVariable("DISPLAY")) AndAlso Environment.OSVersion.Platform = PlatformID.Unix Then
                CommandLine.WriteLine("** Dialog " & form.Text & " cannot be shown (no display)")
                Return System.Windows.Forms.DialogResult.Cancel
            End If
            Return form.ShowDialog(owner)
        End Function
        Public Shared Sub ShowModelessDialog(form As System.Windows.Forms.Form)
            If Not String.IsNullOrEmpty(Environment.GetEnvironmentVariable("DISPLAY")) OrElse Environment.OSVersion.Platform <> PlatformID.Unix Then form.Show()
        End Sub
        ''' <summary>
        ''' The window is never shown and False comes back at once; AutoCAD shows the window modally
        ''' and returns its dialog result.
        ''' </summary>
        Public Shared Function ShowModalWindow(w As Object) As Boolean?
            Return False
        End Function
        ''' <summary>
        ''' UpdateScreen does nothing here, because nothing is drawn.
        ''' </summary>
        Public Shared Sub UpdateScreen()
        End Sub
        ''' <summary>
        ''' Quit only sets QuitRequested, which ends RunLoop, and raises QuitWillStart and
        ''' BeginQuit. No document is closed or saved, and QuitAborted is never raised.
        ''' </summary>
        Public Shared Sub Quit()
            CommandLine.QuitRequested = True
            RaiseEvent QuitWillStart(Nothing, EventArgs.Empty)
            RaiseEvent BeginQuit(Nothing, EventArgs.Empty)
        End Sub
        ''' <summary>
        ''' The file is ignored and no menu is loaded, whereas AutoCAD loads the partial
        ''' customization file.
        ''' </summary>
        Public Shared Sub LoadPartialMenu(file As String)
        End Sub
        Public Shared Function GetCurrentTheme() As Object
            Return Nothing
        End Function
        Public Shared Property DisplayTextScreen As Boolean
        Public Shared Event Idle As EventHandler
        Public Shared Event QuitWillStart As EventHandler
        Public Shared Event BeginQuit As EventHandler
        Public Shared Event QuitAborted As EventHandler
        Public Shared Event SystemVariableChanged As SystemVariableChangedEventHandler
        Public Shared Event PreTranslateMessage As PreTranslateMessageEventHandler
        Public Shared Event EnterModal As EventHandler
        Public Shared Event LeaveModal As EventHandler
        Public Shared Event BeginDoubleClick As EventHandler
        ''' <summary>Raised by the host between commands, when AutoCAD would be idle.</summary>
        Public Shared Sub RaiseIdle()
            RaiseEvent Idle(Nothing, EventArgs.Empty)
        End Sub
    End Class

    Namespace Core
        Public NotInheritable Class Application
            Private Sub New()
            End Sub
            Public Shared ReadOnly Property DocumentManager As DocumentCollection
                Get
                    Return ApplicationServices.Application.DocumentManager
                End Get
            End Property
            Public Shared Function GetSystemVariable(name As String) As Object
                Return ApplicationServices.Application.GetSystemVariable(name)
            End Function
            Public Shared Sub SetSystemVariable(name As String, value As Object)
                ApplicationServices.Application.SetSystemVariable(name, value)
            End Sub
            Public Shared Sub ShowAlertDialog(message As String)
                ApplicationServices.Application.ShowAlertDialog(message)
            End Sub
            Public Shared ReadOnly Property MainWindow As Windows.Window
                Get
                    Return ApplicationServices.Application.MainWindow
                End Get
            End Property
            Public Shared Sub UpdateScreen()
            End Sub
            Public Shared Sub Quit()
                ApplicationServices.Application.Quit()
            End Sub
            Public Shared ReadOnly Property Version As System.Version
                Get
                    Return ApplicationServices.Application.Version
                End Get
            End Property
            Public Shared Property DisplayTextScreen As Boolean
                Get
                    Return ApplicationServices.Application.DisplayTextScreen
                End Get
                Set(value As Boolean)
                    ApplicationServices.Application.DisplayTextScreen = value
                End Set
            End Property
            Public Shared ReadOnly Property AcadApplication As Object
                Get
                    Return ApplicationServices.Application.AcadApplication
                End Get
            End Property
            Public Shared Custom Event Idle As EventHandler
                AddHandler(value As EventHandler)
                    AddHandler ApplicationServices.Application.Idle, value
                End AddHandler
                RemoveHandler(value As EventHandler)
                    RemoveHandler ApplicationServices.Application.Idle, value
                End RemoveHandler
                RaiseEvent(sender As Object, e As EventArgs)
                End RaiseEvent
            End Event
            Public Shared Custom Event QuitWillStart As EventHandler
                AddHandler(value As EventHandler)
                    AddHandler ApplicationServices.Application.QuitWillStart, value
                End AddHandler
                RemoveHandler(value As EventHandler)
                    RemoveHandler ApplicationServices.Application.QuitWillStart, value
                End RemoveHandler
                RaiseEvent(sender As Object, e As EventArgs)
                End RaiseEvent
            End Event
            Public Shared Custom Event BeginQuit As EventHandler
                AddHandler(value As EventHandler)
                    AddHandler ApplicationServices.Application.BeginQuit, value
                End AddHandler
                RemoveHandler(value As EventHandler)
                    RemoveHandler ApplicationServices.Application.BeginQuit, value
                End RemoveHandler
                RaiseEvent(sender As Object, e As EventArgs)
                End RaiseEvent
            End Event
            Public Shared Custom Event PreTranslateMessage As PreTranslateMessageEventHandler
                AddHandler(value As PreTranslateMessageEventHandler)
                    AddHandler ApplicationServices.Application.PreTranslateMessage, value
                End AddHandler
                RemoveHandler(value As PreTranslateMessageEventHandler)
                    RemoveHandler ApplicationServices.Application.PreTranslateMessage, value
                End RemoveHandler
                RaiseEvent(sender As Object, e As PreTranslateMessageEventArgs)
                End RaiseEvent
            End Event
        End Class
    End Namespace

End Namespace
