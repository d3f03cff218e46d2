' Stand-in for SolidWorks part and assembly documents (PartDocClass, AssemblyDocClass, Component2,
' ModelDocExtension): documents in memory with configurations, custom and summary properties, render materials,
' box bodies and components. A part saves to a plain text file the stand-in reads back; any other extension
' on a save writes a STEP file of the visible bodies.
Imports System.IO
Imports SolidWorks.Interop.swconst

Namespace SolidWorks.Interop.sldworks

    Public MustInherit Class ModelDocBase
        Implements ModelDoc2

        Friend ReadOnly App As SldWorks
        Private m_Path As String = ""
        Private m_Title As String
        Friend ReadOnly Configs As New List(Of Configuration)
        Friend ActiveConfig As Configuration
        Friend ReadOnly Props As New Dictionary(Of String, CustomPropertyManager)(StringComparer.OrdinalIgnoreCase)
        Friend ReadOnly Summary As New Dictionary(Of Integer, String)
        Friend ReadOnly RenderMaterials As New List(Of RenderMaterial)
        Private ReadOnly m_Extension As ModelDocExtension
        Private ReadOnly m_ConfigMgr As ConfigurationManager

        Protected Sub New(ByVal swApp As SldWorks, ByVal title As String)
            App = swApp
            m_Title = title
            m_Extension = New ModelDocExtension(Me)
            m_ConfigMgr = New ConfigurationManager(Me)
            AddConfiguration3("Default", "", "", 0)
            Summary(swSummInfoField_e.swSumInfoCreateDate) = DateTime.Now.ToString()
        End Sub

        ''' <summary>Stand-in only: the unit system GetUserUnit reports.</summary>
        Public Property IsMetric As Boolean

        Public Function GetPathName() As String Implements ModelDoc2.GetPathName
            Return m_Path
        End Function

        Public Function GetTitle() As String Implements ModelDoc2.GetTitle
            Return m_Title
        End Function

        Public MustOverride Function DocumentType() As Integer Implements ModelDoc2.GetType

        Public ReadOnly Property Extension As ModelDocExtension Implements ModelDoc2.Extension
            Get
                Return m_Extension
            End Get
        End Property

        Public Property SummaryInfo(ByVal FieldId As Integer) As String Implements ModelDoc2.SummaryInfo
            Get
                Dim v As String = ""
                Summary.TryGetValue(FieldId, v)
                Return v
            End Get
            Set(ByVal value As String)
                Summary(FieldId) = value
            End Set
        End Property

        Public Function GetActiveConfiguration() As Object Implements ModelDoc2.GetActiveConfiguration
            Return ActiveConfig
        End Function

        Public ReadOnly Property ConfigurationManager As ConfigurationManager Implements ModelDoc2.ConfigurationManager
            Get
                Return m_ConfigMgr
            End Get
        End Property

        ''' <summary>
        ''' UnitType is ignored in this stub, so every unit type gets the same UserUnit, built from
        ''' IsMetric alone, while SolidWorks answers for the unit type asked (length, angle and so
        ''' on) from the document's settings.
        ''' </summary>
        Public Function GetUserUnit(ByVal UnitType As Integer) As Object Implements ModelDoc2.GetUserUnit
            Return New UserUnit(IsMetric)
        End Function

        ''' <summary>
        ''' Always 0 in this stub, whatever the document, while SolidWorks reports the sheet-metal
        ''' bend state of the part.
        ''' </summary>
        Public Function GetBendState() As Integer Implements ModelDoc2.GetBendState
            Return 0
        End Function

        Public Property Visible As Boolean = True Implements ModelDoc2.Visible

        Public MustOverride Function FirstFeature() As Feature Implements ModelDoc2.FirstFeature

        ''' <summary>
        ''' Adds the configuration and makes it active; Nothing when the name is taken.
        ''' </summary>
        Public Function AddConfiguration3(ByVal Name As String, ByVal Comment As String, ByVal AlternateName As String, ByVal Options As Integer) As Configuration Implements ModelDoc2.AddConfiguration3
            If Configs.Any(Function(c) String.Equals(c.Name, Name, StringComparison.OrdinalIgnoreCase)) Then Return Nothing
            Dim conf As New Configuration With {.Name = Name, .Comment = Comment, .AlternateName = AlternateName}
            Configs.Add(conf)
            ActiveConfig = conf
            Return conf
        End Function

        Public Function ShowConfiguration2(ByVal ConfigurationName As String) As Boolean Implements ModelDoc2.ShowConfiguration2
            Dim conf = Configs.FirstOrDefault(Function(c) String.Equals(c.Name, ConfigurationName, StringComparison.OrdinalIgnoreCase))
            If conf Is Nothing Then Return False
            ActiveConfig = conf
            Return True
        End Function

        Friend Function PropertyManager(ByVal configName As String) As CustomPropertyManager
            Dim mgr As CustomPropertyManager = Nothing
            If Not Props.TryGetValue(If(configName, ""), mgr) Then
                mgr = New CustomPropertyManager
                Props.Add(If(configName, ""), mgr)
            End If
            Return mgr
        End Function

        ''' <summary>
        ''' The visible bodies as they sit in this document (components moved to their places).
        ''' </summary>
        Friend MustOverride Function VisibleBodies() As List(Of Body2)

        ''' <summary>
        ''' Writes the document to a file of its own type, or as a part (assembly to .sldprt), or as STEP.
        ''' </summary>
        Friend Function SaveTo(ByVal fileName As String, ByVal options As Integer, ByRef errors As Integer) As Boolean
            If String.IsNullOrEmpty(fileName) Then
                errors = swFileSaveError_e.swFileNameEmpty
                Return False
            End If
            Try
                Dim ext As String = Path.GetExtension(fileName).ToLowerInvariant()
                If ext = ".sldprt" OrElse ext = ".sldasm" Then
                    Summary(swSummInfoField_e.swSumInfoSavedBy) = Environment.UserName
                    Summary(swSummInfoField_e.swSumInfoSaveDate) = DateTime.Now.ToString()
                End If
                If ext = ".sldprt" Then
                    Dim part As PartDocClass = TryCast(Me, PartDocClass)
                    If part Is Nothing Then part = PartDocClass.FromBodies(App, Me, VisibleBodies())
                    part.WriteFile(fileName)
                    If part Is Me AndAlso (options And 2) = 0 Then SetPath(fileName)
                ElseIf ext = ".sldasm" AndAlso TypeOf Me Is AssemblyDocClass Then
                    CType(Me, AssemblyDocClass).WriteFile(fileName)
                    If (options And 2) = 0 Then SetPath(fileName)
                Else
                    StepWriter.Write(fileName, m_Title, VisibleBodies())
                End If
                errors = 0
                Return True
            Catch ex As IOException
                errors = swFileSaveError_e.swGenericSaveError
                Return False
            Catch ex As UnauthorizedAccessException
                errors = swFileSaveError_e.swGenericSaveError
                Return False
            End Try
        End Function

        Friend Sub SetPath(ByVal fileName As String)
            m_Path = Path.GetFullPath(fileName)
            m_Title = Path.GetFileNameWithoutExtension(fileName)
        End Sub

        Friend Shared Function StandardFeatures() As List(Of Feature)
            Return New List(Of Feature) From {
                New Feature("Front Plane", "RefPlane", Nothing),
                New Feature("Top Plane", "RefPlane", Nothing),
                New Feature("Right Plane", "RefPlane", Nothing),
                New Feature("Origin", "OriginProfileFeature", Nothing)}
        End Function
    End Class

    Public Class ModelDocExtension
        Private ReadOnly m_Doc As ModelDocBase

        Friend Sub New(ByVal doc As ModelDocBase)
            m_Doc = doc
        End Sub

        ''' <summary>"" gives the document's own properties, a configuration name that configuration's.</summary>
        Public ReadOnly Property CustomPropertyManager(ByVal ConfigName As String) As CustomPropertyManager
            Get
                Return m_Doc.PropertyManager(ConfigName)
            End Get
        End Property

        ''' <summary>
        ''' Options 2 (copy) leaves the document's own path as it was.
        ''' </summary>
        Public Function SaveAs(ByVal Name As String, ByVal Version As Integer, ByVal Options As Integer, ByVal ExportData As Object,
                               ByRef Errors As Integer, ByRef Warnings As Integer) As Boolean
            ' Version, ExportData and every Options bit but 2 are ignored here, and Warnings is
            ' always 0; in SolidWorks the extension picks the export format (IGES, STL, Parasolid
            ' and others), while in this stub any extension other than .sldprt and .sldasm writes
            ' STEP.
            Warnings = 0
            Return m_Doc.SaveTo(Name, Options, Errors)
        End Function

        Public Function GetRenderMaterialsCount() As Integer
            Return m_Doc.RenderMaterials.Count
        End Function

        Public Function GetRenderMaterials() As Object
            If m_Doc.RenderMaterials.Count = 0 Then Return Nothing
            Return m_Doc.RenderMaterials.ToArray()
        End Function

        Public Function CreateRenderMaterial(ByVal FileName As String) As RenderMaterial
            Return New RenderMaterial With {.FileName = FileName}
        End Function

        Public Function AddDisplayStateSpecificRenderMaterial(ByVal RenderMaterial As Object, ByVal DisplayStateOption As Integer,
                                                              ByVal DisplayStateNames As Object, ByRef ID1 As Integer, ByRef ID2 As Integer) As Boolean
            ' DisplayStateOption and DisplayStateNames are ignored, so the material counts for
            ' every display state, and both IDs are its 1-based place in the list, while
            ' SolidWorks applies it to the display states the option selects and returns IDs of
            ' its own.
            m_Doc.RenderMaterials.Add(CType(RenderMaterial, RenderMaterial))
            ID1 = m_Doc.RenderMaterials.Count
            ID2 = ID1
            Return True
        End Function
    End Class

    Public Class PartDocClass
        Inherits ModelDocBase
        Implements PartDoc

        Friend ReadOnly Bodies As New List(Of Body2)
        Friend ReadOnly Materials As New Dictionary(Of String, String())(StringComparer.OrdinalIgnoreCase)
        Private Shared s_Count As Integer

        Friend Sub New(ByVal swApp As SldWorks, Optional ByVal title As String = Nothing)
            MyBase.New(swApp, If(title, "Part" & Threading.Interlocked.Increment(s_Count)))
        End Sub

        ''' <summary>Stand-in only: what IsWeldment answers.</summary>
        Public Property Weldment As Boolean

        Public Overrides Function DocumentType() As Integer
            Return swDocumentTypes_e.swDocPART
        End Function

        ''' <summary>
        ''' Solid Bodies folder, the planes and origin, then one feature per body.
        ''' </summary>
        Public Overrides Function FirstFeature() As Feature Implements IPartDoc.FirstFeature
            ' Folders SolidWorks also puts in a part's tree, such as Sensors, Annotations and
            ' Material, are not made by this stub.
            Dim feats As New List(Of Feature) From {New Feature("Solid Bodies", "SolidBodyFolder", New BodyFolder(Bodies))}
            feats.AddRange(StandardFeatures())
            For Each b In Bodies
                feats.Add(New Feature(b.Name, "BaseBody", b))
            Next
            Return Feature.Chain(feats)
        End Function

        ''' <summary>
        ''' The material set for that configuration, else the one set for all (""), else "".
        ''' </summary>
        Public Function GetMaterialPropertyName2(ByVal ConfigName As String, ByRef Database As String) As String Implements IPartDoc.GetMaterialPropertyName2
            Dim m As String() = Nothing
            If Materials.TryGetValue(If(ConfigName, ""), m) OrElse Materials.TryGetValue("", m) Then
                Database = m(0)
                Return m(1)
            End If
            Database = ""
            Return ""
        End Function

        ''' <summary>ConfigName "" sets the material of every configuration without one of its own.</summary>
        Public Sub SetMaterialPropertyName2(ByVal ConfigName As String, ByVal Database As String, ByVal Name As String) Implements IPartDoc.SetMaterialPropertyName2
            Materials(If(ConfigName, "")) = {Database, Name}
        End Sub

        ''' <summary>The part's bodies in order (BodyType is not looked at: all are solids).</summary>
        Public Function GetBodies2(ByVal BodyType As Integer, ByVal BVisibleOnly As Boolean) As Object
            Return Bodies.Where(Function(b) b.Visible OrElse Not BVisibleOnly).ToArray()
        End Function

        Public Function IsWeldment() As Boolean Implements IPartDoc.IsWeldment
            Return Weldment
        End Function

        ''' <summary>
        ''' Adds the body (from Modeler.CreateBodyFromBox3) to the part; it is named Body&lt;n&gt; until renamed.
        ''' </summary>
        Public Function CreateFeatureFromBody3(ByVal Body As Object, ByVal MakeRefSurface As Boolean, ByVal Options As Integer) As Feature Implements IPartDoc.CreateFeatureFromBody3
            ' MakeRefSurface and Options are ignored in this stub.
            Dim b As Body2 = CType(Body, Body2)
            If String.IsNullOrEmpty(b.Name) Then b.Name = "Body" & (Bodies.Count + 1)
            Bodies.Add(b)
            Return New Feature(b.Name, "BaseBody", b)
        End Function

        Friend Overrides Function VisibleBodies() As List(Of Body2)
            Return Bodies.Where(Function(b) b.Visible).ToList()
        End Function

        ''' <summary>
        ''' A part holding the given bodies, with the source's properties and active configuration's material.
        ''' </summary>
        Friend Shared Function FromBodies(ByVal swApp As SldWorks, ByVal source As ModelDocBase, ByVal bodies As List(Of Body2)) As PartDocClass
            Dim p As New PartDocClass(swApp, source.GetTitle)
            p.Bodies.AddRange(bodies)
            For Each kv In source.Summary
                p.Summary(kv.Key) = kv.Value
            Next
            p.IsMetric = source.IsMetric
            Return p
        End Function

        Friend Sub WriteFile(ByVal fileName As String)
            Using w As StreamWriter = File.CreateText(fileName)
                w.WriteLine("SolidWorks stand-in part")
                For Each c In Configs
                    w.WriteLine("CONFIG" & vbTab & Esc(c.Name))
                Next
                w.WriteLine("ACTIVE" & vbTab & Esc(ActiveConfig.Name))
                w.WriteLine("METRIC" & vbTab & If(IsMetric, "1", "0"))
                w.WriteLine("WELDMENT" & vbTab & If(Weldment, "1", "0"))
                For Each kv In Materials
                    w.WriteLine("MATERIAL" & vbTab & Esc(kv.Key) & vbTab & Esc(kv.Value(0)) & vbTab & Esc(kv.Value(1)))
                Next
                For Each kv In Summary
                    w.WriteLine("SUMMARY" & vbTab & kv.Key & vbTab & Esc(kv.Value))
                Next
                For Each kv In Props
                    Dim names = kv.Value.GetNames
                    If names Is Nothing Then Continue For
                    For Each n As String In CType(names, String())
                        Dim v As String = "", r As String = ""
                        kv.Value.Get2(n, v, r)
                        w.WriteLine("PROP" & vbTab & Esc(kv.Key) & vbTab & Esc(n) & vbTab & Esc(v))
                    Next
                Next
                For Each rm In RenderMaterials
                    w.WriteLine("RENDER" & vbTab & Esc(rm.FileName) & vbTab & rm.RotationAngle.ToString("R", Globalization.CultureInfo.InvariantCulture))
                Next
                For Each b In Bodies
                    Dim db As String = ""
                    Dim mat As String = b.GetMaterialPropertyName("", db)
                    Dim box As Double() = CType(b.GetBodyBox(), Double())
                    w.WriteLine("BODY" & vbTab & Esc(b.Name) & vbTab & If(b.Visible, "1", "0") & vbTab & Esc(db) & vbTab & Esc(mat) & vbTab &
                                String.Join(" ", box.Select(Function(x) x.ToString("R", Globalization.CultureInfo.InvariantCulture))))
                Next
            End Using
        End Sub

        ''' <summary>Nothing when the file is not a stand-in part.</summary>
        Friend Shared Function Load(ByVal swApp As SldWorks, ByVal fileName As String) As PartDocClass
            Dim lines As String() = File.ReadAllLines(fileName)
            If lines.Length = 0 OrElse lines(0) <> "SolidWorks stand-in part" Then Return Nothing
            Dim p As New PartDocClass(swApp)
            p.Configs.Clear()
            Dim inv = Globalization.CultureInfo.InvariantCulture
            For Each line In lines.Skip(1)
                Dim f As String() = line.Split(ControlChars.Tab).Select(Function(s) Unesc(s)).ToArray()
                Select Case f(0)
                    Case "CONFIG" : p.Configs.Add(New Configuration With {.Name = f(1)})
                    Case "ACTIVE" : p.ShowConfiguration2(f(1))
                    Case "METRIC" : p.IsMetric = (f(1) = "1")
                    Case "WELDMENT" : p.Weldment = (f(1) = "1")
                    Case "MATERIAL" : p.Materials(f(1)) = {f(2), f(3)}
                    Case "SUMMARY" : p.Summary(CInt(f(1))) = f(2)
                    Case "PROP" : p.PropertyManager(f(1)).Add3(f(2), swCustomInfoType_e.swCustomInfoText, f(3), 1)
                    Case "RENDER" : p.RenderMaterials.Add(New RenderMaterial With {.FileName = f(1), .RotationAngle = Double.Parse(f(2), inv)})
                    Case "BODY"
                        Dim box As Double() = f(5).Split(" "c).Select(Function(s) Double.Parse(s, inv)).ToArray()
                        Dim b As New Body2({box(0), box(1), box(2)}, {box(3), box(4), box(5)}) With {.Name = f(1)}
                        b.HideBody(f(2) <> "1")
                        If f(4) <> "" Then b.SetMaterialPropertyName("", f(3), f(4))
                        p.Bodies.Add(b)
                End Select
            Next
            p.SetPath(fileName)
            Return p
        End Function

        Private Shared Function Esc(ByVal s As String) As String
            Return If(s, "").Replace("\", "\\").Replace(vbTab, "\t").Replace(vbCr, "\r").Replace(vbLf, "\n")
        End Function

        Private Shared Function Unesc(ByVal s As String) As String
            Dim sb As New Text.StringBuilder
            Dim i As Integer = 0
            While i < s.Length
                If s(i) = "\"c AndAlso i + 1 < s.Length Then
                    i += 1
                    Select Case s(i)
                        Case "t"c : sb.Append(vbTab)
                        Case "r"c : sb.Append(vbCr)
                        Case "n"c : sb.Append(vbLf)
                        Case Else : sb.Append(s(i))
                    End Select
                Else
                    sb.Append(s(i))
                End If
                i += 1
            End While
            Return sb.ToString()
        End Function
    End Class

    Public Class AssemblyDocClass
        Inherits ModelDocBase
        Implements AssemblyDoc

        Friend ReadOnly Components As New List(Of Component2)
        Private Shared s_Count As Integer

        Friend Sub New(ByVal swApp As SldWorks)
            MyBase.New(swApp, "Assem" & Threading.Interlocked.Increment(s_Count))
        End Sub

        Public Overrides Function DocumentType() As Integer
            Return swDocumentTypes_e.swDocASSEMBLY
        End Function

        ''' <summary>
        ''' The planes and origin, one Reference feature per component, then the mates folder.
        ''' </summary>
        Public Overrides Function FirstFeature() As Feature
            Return Feature.Chain(Component2.ReferenceFeatures(StandardFeatures(), Components))
        End Function

        ''' <summary>
        ''' No component is lightweight in this stub, so nothing is resolved, WarnUser is ignored
        ''' and the answer is always 0, while SolidWorks resolves the assembly's lightweight
        ''' components and returns a status.
        ''' </summary>
        Public Function ResolveAllLightWeightComponents(ByVal WarnUser As Boolean) As Integer Implements IAssemblyDoc.ResolveAllLightWeightComponents
            Return 0
        End Function

        ''' <summary>
        ''' CompName is the path of an open or saved part, or of an open assembly; the component is named
        ''' "&lt;title&gt;-&lt;n&gt;" and placed at (X, Y, Z). ConfigName "" takes the document's active configuration.
        ''' </summary>
        Public Function AddComponent4(ByVal CompName As String, ByVal ConfigName As String, ByVal X As Double, ByVal Y As Double, ByVal Z As Double) As Component2 Implements IAssemblyDoc.AddComponent4
            ' SolidWorks adds only a document already loaded in the session, while this stub also
            ' reads a saved stub part from disk when CompName names no open document; any other
            ' path gives Nothing.
            Dim doc As ModelDoc2 = App.FindDoc(CompName)
            If doc Is Nothing AndAlso File.Exists(CompName) Then doc = PartDocClass.Load(App, CompName)
            If doc Is Nothing Then Return Nothing
            Dim n As Integer = Components.Where(Function(c) c.GetModelDoc2() Is doc).Count() + 1
            Dim conf As String = If(String.IsNullOrEmpty(ConfigName), CType(doc.GetActiveConfiguration(), Configuration).Name, ConfigName)
            Dim comp As New Component2(doc, doc.GetTitle() & "-" & n, conf, {X, Y, Z})
            Components.Add(comp)
            Return comp
        End Function

        Friend Overrides Function VisibleBodies() As List(Of Body2)
            Return Component2.VisibleBodies(Components)
        End Function

        Friend Sub WriteFile(ByVal fileName As String)
            Using w As StreamWriter = File.CreateText(fileName)
                w.WriteLine("SolidWorks stand-in assembly")
                For Each c In Components
                    w.WriteLine(c.Name2 & vbTab & c.GetModelDoc2().GetPathName() & vbTab & c.ReferencedConfiguration & vbTab & c.Visible)
                Next
            End Using
        End Sub
    End Class

    Public Class Component2
        Private ReadOnly m_Doc As ModelDoc2
        Private ReadOnly m_Name As String
        Private ReadOnly m_Offset As Double()
        Private m_Visible As Integer = 1
        Private m_Children As List(Of Component2)

        Friend Sub New(ByVal doc As ModelDoc2, ByVal name As String, ByVal config As String, ByVal offset As Double())
            m_Doc = doc
            m_Name = name
            ReferencedConfiguration = config
            m_Offset = offset
        End Sub

        ''' <summary>A component inside a sub-assembly reads "Sub-1/Leg-1".</summary>
        Public ReadOnly Property Name2 As String
            Get
                Return m_Name
            End Get
        End Property

        Public Property ReferencedConfiguration As String

        ''' <summary>1 shown, 0 hidden (swComponentVisibilityState_e); any other value counts as shown.</summary>
        Public Property Visible As Integer
            Get
                Return m_Visible
            End Get
            Set(ByVal value As Integer)
                m_Visible = If(value = 0, 0, 1)
            End Set
        End Property

        ''' <summary>
        ''' Always the document here, while SolidWorks gives Nothing for a suppressed or lightweight
        ''' component, which this stub never has.
        ''' </summary>
        Public Function GetModelDoc2() As Object
            Return m_Doc
        End Function

        ''' <summary>
        ''' A part component shows the part's features; a sub-assembly shows its own components, named under this one.
        ''' </summary>
        Public Function FirstFeature() As Feature
            If TypeOf m_Doc Is AssemblyDocClass Then
                Return Feature.Chain(ReferenceFeatures(ModelDocBase.StandardFeatures(), Children()))
            End If
            Return m_Doc.FirstFeature()
        End Function

        ''' <summary>
        ''' This component's own instances of the sub-assembly's components, made once so that hiding one keeps.
        ''' </summary>
        Friend Function Children() As List(Of Component2)
            If m_Children Is Nothing Then
                m_Children = New List(Of Component2)
                Dim asm = TryCast(m_Doc, AssemblyDocClass)
                If asm IsNot Nothing Then
                    For Each c In asm.Components
                        Dim o As Double() = {m_Offset(0) + c.m_Offset(0), m_Offset(1) + c.m_Offset(1), m_Offset(2) + c.m_Offset(2)}
                        m_Children.Add(New Component2(c.m_Doc, m_Name & "/" & c.m_Name, c.ReferencedConfiguration, o) With {.m_Visible = c.m_Visible})
                    Next
                End If
            End If
            Return m_Children
        End Function

        Friend Shared Function ReferenceFeatures(ByVal feats As List(Of Feature), ByVal comps As List(Of Component2)) As List(Of Feature)
            For Each c In comps
                feats.Add(New Feature(c.Name2, "Reference", c))
            Next
            feats.Add(New Feature("Mates", "MateGroup", Nothing))
            Return feats
        End Function

        Friend Shared Function VisibleBodies(ByVal comps As List(Of Component2)) As List(Of Body2)
            Dim result As New List(Of Body2)
            For Each c In comps.Where(Function(x) x.Visible <> 0)
                If TypeOf c.m_Doc Is AssemblyDocClass Then
                    result.AddRange(VisibleBodies(c.Children()))
                Else
                    result.AddRange(CType(c.m_Doc, ModelDocBase).VisibleBodies().Select(Function(b) b.Moved(c.m_Offset)))
                End If
            Next
            Return result
        End Function
    End Class

End Namespace
