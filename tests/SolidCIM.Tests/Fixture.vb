Imports System.Windows.Forms
Imports Microsoft.Win32
Imports SolidWorks.Interop.swconst

''' <summary>
''' Builds stand-in documents, writes Settings.xml where the add-in reads it, runs a translation and catches the
''' message boxes the add-in shows. Every test runs in a fresh working folder, where the add-in's C:/ output lands.
''' </summary>
Public Class Fixture
    Implements IDisposable

    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "solidcim-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly m_OldDir As String = Environment.CurrentDirectory
    Public ReadOnly App As New SldWorks()

    Public Sub New()
        Directory.CreateDirectory(Folder)
        Environment.CurrentDirectory = Folder
        ' The add-in's Windows folders, pointed at this machine.
        Utils.AppSettingsFolder = Path.Combine(Folder, "settings") & "/"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.CurrentDirectory = m_OldDir
        Using k = Registry.CurrentUser.OpenSubKey("Software\BRAVINOR.COM\Applications\Solid-CIM3D", True)
            If k IsNot Nothing Then k.DeleteValue("SWExportOnly", False)
        End Using
        Try
            Directory.Delete(Folder, True)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' A part saved under parts/, with a box body per name (0.1 m apart), a material and custom properties
    ''' (document level, or "config|name" for the active configuration).
    ''' </summary>
    Public Function Part(ByVal title As String, ByVal material As String, ByVal bodies As String(), ParamArray props As String()) As PartDocClass
        Dim p As PartDocClass = CType(App.NewPart(), PartDocClass)
        Dim i As Integer = 0
        For Each name In bodies
            Dim b As Body2 = CType(App.GetModeler().CreateBodyFromBox3(New Double() {i * 0.1, 0, 0, 0, 0, 1, 0.05, 0.6, 0.018}), Body2)
            b.Name = name
            p.CreateFeatureFromBody3(b, False, 0)
            i += 1
        Next
        p.SetMaterialPropertyName2("", "SolidWorks Materials", material)
        For Each kv In props
            Dim f = kv.Split("="c)
            Dim conf As String = If(f(0).Contains("|"), f(0).Split("|"c)(0), "")
            p.Extension.CustomPropertyManager(conf).Add3(f(0).Split("|"c).Last(), swCustomInfoType_e.swCustomInfoText, f(1), 1)
        Next
        Directory.CreateDirectory("parts")
        Dim e As Integer, w As Integer
        p.Extension.SaveAs(Path.GetFullPath(Path.Combine("parts", title & ".sldprt")), 0, 1, Nothing, e, w)
        Return p
    End Function

    Public Sub Settings(ByVal multiBodyNames As Boolean, ByVal filters As PartFiltering(), ByVal mapping As PartPropertyMapping())
        Dim s As New SCIMSettings With {.MultiBodyNames = multiBodyNames, .MultiBodyMaterials = True, .AppSettingsFolder = Utils.AppSettingsFolder}
        s.PartFilters = New ObjectModel.ObservableCollection(Of PartFiltering)(filters)
        s.PropertyMapping = New ObjectModel.ObservableCollection(Of PartPropertyMapping)(mapping)
        Call New SettingsSerializer().SerializeConfiguration(Utils.AppSettingsFolder & "Settings.xml", s)
    End Sub

    ''' <summary>
    ''' Runs the export only (SWExportOnly = 1) and returns the .iscc lines. The last step, opening the folder in
    ''' Explorer, has no shell to open it here and ends in a Win32Exception, which is let pass.
    ''' </summary>
    Public Function Translate(ByVal doc As ModelDoc2) As String()
        Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "SWExportOnly", "1")
        Try
            Call New SwModelTranslator().TranslateAsync(App, doc, False)
        Catch ex As System.ComponentModel.Win32Exception
        End Try
        Return File.ReadAllLines(OutFile(doc, "iscc"))
    End Function

    Public Function OutFile(ByVal doc As ModelDoc2, ByVal ext As String) As String
        Return "C:/zalrelio_work/SW_SCIM/" & doc.GetTitle & "/" & doc.GetTitle & "." & ext
    End Function

    ''' <summary>The records of an .iscc file: name, stock, grain, material and 16 labels each.</summary>
    Public Shared Function Records(ByVal iscc As String()) As List(Of String())
        Return Enumerable.Range(0, (iscc.Length - 3) \ 20).Select(Function(i) iscc.Skip(3 + i * 20).Take(20).ToArray()).ToList()
    End Function

    ''' <summary>
    ''' Runs the action and answers every message box it shows with its default button; returns
    ''' "caption: text" of each.
    ''' </summary>
    Public Shared Function Messages(ByVal action As Action) As List(Of String)
        Dim seen As New List(Of String)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   Dim fi = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                   If fi Is Nothing Then Continue For
                                   seen.Add(f.Text & ": " & CStr(fi.GetValue(f)))
                                   f.Close()
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Stop()
            t.Dispose()
        End Try
        Return seen
    End Function
End Class
