''' <summary>
''' Holds preference settings (four path strings, three on/off flags and a list of OutsideLayer
''' items) that can be marked for serialization and written out through an IFormatter. Format sends
''' the values in a fixed order: the paths in upper case, the flags as "ON" or "OFF" with a constant
''' "Not App" between the last two, then a marker string and each layer name in upper case.
''' </summary>
<Serializable>
<System.Runtime.Serialization.DataContract()>
Public Class PreferencesParams
    Implements IFormattable

    Private _KnwDwgDir As String
    Private _DOITFileDir As String
    Private _GCodeFileDir As String
    Private _LabelFile As String
    Private _WmfFile As Boolean
    Private _OutsideLayerPrefix As Boolean
    Private _EnableMaterialHandling As Boolean

    Public Property KnwDwgDir As String
        Get
            Return _KnwDwgDir
        End Get
        Set(value As String)
            _KnwDwgDir = value

        End Set
    End Property
    Public Property DOITFileDir As String
        Get
            Return _DOITFileDir
        End Get
        Set(value As String)
            _DOITFileDir = value

        End Set
    End Property
    Public Property GCodeFileDir As String
        Get
            Return _GCodeFileDir
        End Get
        Set(value As String)
            _GCodeFileDir = value

        End Set
    End Property
    Public Property LabelFile As String
        Get
            Return _LabelFile
        End Get
        Set(value As String)
            _LabelFile = value

        End Set
    End Property
    Public Property WmfFile As Boolean
        Get
            Return _WmfFile
        End Get
        Set(value As Boolean)
            _WmfFile = value

        End Set
    End Property
    Public Property OutsideLayerPrefix As Boolean
        Get
            Return _OutsideLayerPrefix
        End Get
        Set(value As Boolean)
            _OutsideLayerPrefix = value

        End Set
    End Property
    Public Property EnableMaterialHandling As Boolean
        Get
            Return _EnableMaterialHandling
        End Get
        Set(value As Boolean)
            _EnableMaterialHandling = value
        End Set
    End Property

    ''' <summary>
    ''' Starts empty, so Format then emits only the marker string with no layer names after it.
    ''' </summary>
    Private _outsideLayerList As New List(Of OutsideLayer)

    Public Property OutsideLayerList() As List(Of OutsideLayer)
        Get
            Return _outsideLayerList
        End Get
        Set(ByVal value As List(Of OutsideLayer))
            _outsideLayerList = value
        End Set
    End Property

    ''' <summary>
    ''' The order of AddData calls is the output layout: nine values in every call, then one per
    ''' layer, so two layers give eleven values in all.
    ''' </summary>
    Public Sub Format(formatEngine As IFormatter) Implements IFormattable.Format
        formatEngine.AddData(Of String)(UCase(KnwDwgDir))
        formatEngine.AddData(Of String)(UCase(DOITFileDir))
        formatEngine.AddData(Of String)(UCase(GCodeFileDir))
        formatEngine.AddData(Of String)(UCase(LabelFile))
        ' IIf returns Object, which is why these calls use AddData(Of Object).
        formatEngine.AddData(Of Object)(IIf(WmfFile = True, "ON", "OFF"))

        formatEngine.AddData(Of Object)(IIf(OutsideLayerPrefix, "ON", "OFF"))
        ' A constant written in every call, so later values keep their positions.
        formatEngine.AddData(Of String)("Not App")

        formatEngine.AddData(Of Object)(IIf(EnableMaterialHandling, "ON", "OFF"))
        ' Marks where the fixed values end and the variable-length layer names begin.
        formatEngine.AddData(Of String)(";;;;OUTSIDE LAYERS")
        ' The list is read directly, so it must not be Nothing when Format runs.
        For Each o As OutsideLayer In OutsideLayerList
            formatEngine.AddData(Of String)(UCase(o.LayerName))
        Next

    End Sub

End Class
