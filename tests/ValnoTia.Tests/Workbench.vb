Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports Inventor

''' <summary>
''' Inventor (the stand-in) with the add-in activated as Inventor activates it, and a cabinet assembly active:
''' Side twice, Top (with a grain direction sketch), Plain (no iProperties set) and the sub-assembly Drawer
''' (Front, Bottom). Files go to a fresh folder made the current one, where the add-in's C:\ names land as they are.
''' </summary>
Friend NotInheritable Class Workbench
    Implements IDisposable

    Public ReadOnly App As New Inventor.Application
    Public ReadOnly Server As ApplicationAddInServer
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "ValnoTia.Tests-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly _previousFolder As String = System.Environment.CurrentDirectory
    Private Const Flags As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static

    Public Sub New()
        Directory.CreateDirectory(Folder)
        System.Environment.CurrentDirectory = Folder
        Server = CType(Activator.CreateInstance(GetType(Command).Assembly.GetTypes().First(
            Function(t) t.GetCustomAttributes(GetType(ProgIdAttribute), False).Cast(Of ProgIdAttribute)().Any(Function(p) p.Value = "ValnoTia.StandardAddInServer"))), ApplicationAddInServer)
        Server.Activate(New ApplicationAddInSite(App), True)

        Dim side = MakePart("Side.ipt", "Maple", "MAP-075", 1.905, 59.055, 76.2)
        side.PropertySets("Inventor User Defined Properties").Add("Left/Right", "Label1")
        side.PropertySets("Inventor User Defined Properties").Add("Edge 1", "Label3")
        Dim top = MakePart("Top.ipt", "Maple", "MAP-075", 87.63, 59.055, 1.905)
        ' Grain drawn at 45 degrees to the top's longest side (X), in a sketch lying in the XY plane.
        Dim sketch = top.ComponentDefinition.Sketches.Add("Sketch1", New Plane(New Point(0, 0, 0), New UnitVector(1, 0, 0), New UnitVector(0, 1, 0)))
        sketch.SketchBlocks.Add("SOLID-CIM_GRAIN_DIR:1", New Matrix2d(0, 10, 10)).Definition.SketchLines.AddByTwoPoints(New Point2d(0, 0), New Point2d(5, 5))
        Dim plain = MakePart("Plain.ipt", "Generic", "", 40, 30, 1.27)
        Dim front = MakePart("Front.ipt", "Birch", "BIR-050", 40, 1.27, 15)
        Dim bottom = MakePart("Bottom.ipt", "Birch", "BIR-025", 40, 50, 0.635)
        Dim drawer = CType(App.Documents.Add(DocumentTypeEnum.kAssemblyDocumentObject, "", False), AssemblyDocument)
        drawer.ComponentDefinition.Occurrences.Add(front)
        drawer.ComponentDefinition.Occurrences.Add(bottom)
        drawer.SaveAs(Path.Combine(Folder, "Drawer.iam"), False)

        Dim cabinet = CType(App.Documents.Add(DocumentTypeEnum.kAssemblyDocumentObject), AssemblyDocument)
        cabinet.UnitsOfMeasure.LengthUnits = UnitsTypeEnum.kInchLengthUnits
        For Each doc As Document In {side, side, top, plain, drawer}
            cabinet.ComponentDefinition.Occurrences.Add(doc)
        Next
        cabinet.SaveAs(Path.Combine(Folder, "Cabinet.iam"), False)
        cabinet.Activate()
    End Sub

    Public Function MakePart(name As String, material As String, stock As String, x As Double, y As Double, z As Double) As PartDocument
        Dim part = CType(App.Documents.Add(DocumentTypeEnum.kPartDocumentObject, "", False), PartDocument)
        part.ComponentDefinition.Material = New Material(material)
        part.ComponentDefinition.AddBox("Solid1", 0, 0, 0, x, y, z)
        part.PropertySets("Design Tracking Properties")("Stock Number").Value = stock
        part.SaveAs(Path.Combine(Folder, name), False)
        Return part
    End Function

    Public Function Part(name As String) As Document
        Return App.Documents.Cast(Of Document)().First(Function(d) Path.GetFileName(d.FullFileName) = name)
    End Function

    ''' <summary>A command object the add-in server made on activation (m_ValnoTiaCmd, m_MfgPropertiesCmd, ...).</summary>
    Public Function Command(field As String) As Object
        Return Server.GetType().GetField(field, Flags).GetValue(Server)
    End Function

    ''' <summary>Calls a private member of the add-in's own code, as the code itself would.</summary>
    Public Shared Function CallOn(target As Object, name As String, ParamArray args As Object()) As Object
        Dim type = If(TypeOf target Is String, GetType(Command).Assembly.GetType("ValnoTia." & CStr(target)), target.GetType())
        Dim instance = If(TypeOf target Is String, Nothing, target)
        Try
            Dim prop = type.GetProperty(name, Flags)
            If prop IsNot Nothing Then
                If args.Length = 0 Then Return prop.GetValue(instance)
                prop.SetValue(instance, args(0))
                Return Nothing
            End If
            Return type.GetMethod(name, Flags).Invoke(instance, args)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    ''' <summary>A control of a form, by the name the designer gave it.</summary>
    Public Shared Function Control(Of T)(form As Form, name As String) As T
        Return CType(form.GetType().GetProperty(name, Flags).GetValue(form), T)
    End Function

    ''' <summary>Runs an action, closing every message box it opens; returns the texts of those boxes.</summary>
    Public Shared Function MessagesOf(action As Action) As List(Of String)
        Dim seen As New List(Of String)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f In System.Windows.Forms.Application.OpenForms.Cast(Of Form)().Where(Function(o) o.GetType().FullName.Contains("MessageBox")).ToList()
                                       seen.Add(CStr(f.GetType().GetField("msgbox_text", Flags).GetValue(f)))
                                       f.Close()
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
        Return seen
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Deactivate()
        System.Environment.CurrentDirectory = _previousFolder
        Try
            Directory.Delete(Folder, True)
        Catch ex As IOException
        End Try
    End Sub
End Class
