' Stand-in for the AutoCAD .NET API: GraphicsInterface (font descriptor, transient graphics manager, visual styles)
' without a display: transients are remembered and dropped, nothing is drawn.
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Colors

Namespace Autodesk.AutoCAD.GraphicsInterface

    Public Structure FontDescriptor
        Public Sub New(typeFace As String, bold As Boolean, italic As Boolean, characterSet As Integer, pitchAndFamily As Integer)
            Me.TypeFace = typeFace : Me.Bold = bold : Me.Italic = italic : Me.CharacterSet = characterSet : Me.PitchAndFamily = pitchAndFamily
        End Sub
        Public ReadOnly Property TypeFace As String
        Public ReadOnly Property Bold As Boolean
        Public ReadOnly Property Italic As Boolean
        Public ReadOnly Property CharacterSet As Integer
        Public ReadOnly Property PitchAndFamily As Integer
    End Structure

    Public Enum TransientDrawingMode
        DirectShortTerm = 0
        Highlight = 1
        DirectTopmost = 2
        Main = 3
        Contrast = 4
    End Enum

    Public Class TransientManager
        Private Shared ReadOnly _current As New TransientManager()
        Private ReadOnly _items As New List(Of Object)
        Public Shared Function GetTransientManager() As TransientManager
            Return _current
        End Function
        Public Shared ReadOnly Property CurrentTransientManager As TransientManager
            Get
                Return _current
            End Get
        End Property
        ''' <summary>
        ''' Only records the drawable and returns True; mode, subDrawingMode and viewportNumbers are
        ''' ignored and nothing is shown, unlike AutoCAD, which draws it.
        ''' </summary>
        Public Function AddTransient(d As Object, mode As TransientDrawingMode, subDrawingMode As Integer, viewportNumbers As Object) As Boolean
            _items.Add(d)
            Return True
        End Function
        Public Function EraseTransient(d As Object, viewportNumbers As Object) As Boolean
            Return _items.Remove(d)
        End Function
        ''' <summary>
        ''' Clears every recorded transient whatever the mode and viewports, whereas AutoCAD erases
        ''' only those of the given mode and sub-mode.
        ''' </summary>
        Public Sub EraseTransients(mode As TransientDrawingMode, subDrawingMode As Integer, viewportNumbers As Object)
            _items.Clear()
        End Sub
        Public Sub UpdateTransient(d As Object, viewportNumbers As Object)
        End Sub
    End Class

    Public Enum VisualStyleType
        Flat = 0
        FlatWithEdges = 1
        Gouraud = 2
        GouraudWithEdges = 3
        Wireframe2D = 4
        Wireframe3D = 5
        Hidden = 6
        Basic = 7
        Realistic = 8
        Conceptual = 9
        Custom = 10
        Shaded = 26
        ShadedWithEdges = 27
    End Enum

    ' material components (Material.Diffuse, .Specular, ...)
    Public Class MaterialColor
        Public Sub New()
        End Sub
        Public Sub New(method As Method, factor As Double, color As EntityColor)
            Me.Method = method : Me.Factor = factor : Me.Color = color
        End Sub
        Public Property Method As Method = Method.UseCurrent
        Public Property Factor As Double = 1
        Public Property Color As EntityColor
    End Class
    Public Enum Method
        UseCurrent = 0
        Override = 1
    End Enum
    Public Class MaterialMap
        Public Sub New()
        End Sub
        ''' <summary>
        ''' Texture and mapper are ignored here and stay Nothing, unlike AutoCAD, whose constructor
        ''' stores them.
        ''' </summary>
        Public Sub New(source As Source, texture As Object, blendFactor As Double, mapper As Object)
            Me.Source = source : Me.BlendFactor = blendFactor
        End Sub
        Public Property Source As Source
        Public Property BlendFactor As Double = 1
        Public Property Texture As Object
        Public Property Mapper As Object
    End Class
    Public Enum Source
        Scene = 0
        File = 1
        Procedural = 2
    End Enum
    Public Class MaterialDiffuseComponent
        Public Sub New()
        End Sub
        Public Sub New(color As MaterialColor, map As MaterialMap)
            Me.Color = color : Me.Map = map
        End Sub
        Public Property Color As New MaterialColor()
        Public Property Map As New MaterialMap()
    End Class
    Public Class MaterialSpecularComponent
        Public Sub New()
        End Sub
        Public Sub New(color As MaterialColor, map As MaterialMap, gloss As Double)
            Me.Color = color : Me.Map = map : Me.Gloss = gloss
        End Sub
        Public Property Color As New MaterialColor()
        Public Property Map As New MaterialMap()
        Public Property Gloss As Double = 0.5
    End Class
    Public Class MaterialOpacityComponent
        Public Sub New()
        End Sub
        Public Sub New(percentage As Double, map As MaterialMap)
            Me.Percentage = percentage : Me.Map = map
        End Sub
        Public Property Percentage As Double = 1
        Public Property Map As New MaterialMap()
    End Class
    Public Class MaterialRefractionComponent
        Public Sub New()
        End Sub
        Public Sub New(index As Double, map As MaterialMap)
            Me.Index = index : Me.Map = map
        End Sub
        Public Property Index As Double = 1
        Public Property Map As New MaterialMap()
    End Class


End Namespace
