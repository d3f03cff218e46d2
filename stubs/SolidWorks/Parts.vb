' Stand-in for the SolidWorks part-level objects (Feature, BodyFolder, Body2, Modeler, Configuration,
' ConfigurationManager, CustomPropertyManager, UserUnit, RenderMaterial): plain in-memory holders. Bodies are
' axis-aligned boxes, in metres as the API counts.
Namespace SolidWorks.Interop.sldworks

    Public Class Feature
        Private ReadOnly m_Name As String
        Private ReadOnly m_TypeName As String
        Private ReadOnly m_Specific As Object
        Friend NextFeature As Feature

        Friend Sub New(ByVal name As String, ByVal typeName As String, ByVal specific As Object)
            m_Name = name
            m_TypeName = typeName
            m_Specific = specific
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return m_Name
            End Get
        End Property

        Public Function GetTypeName() As String
            Return m_TypeName
        End Function

        Public Function GetTypeName2() As String
            Return m_TypeName
        End Function

        Public Function GetNextFeature() As Object
            Return NextFeature
        End Function

        Public Function GetSpecificFeature2() As Object
            Return m_Specific
        End Function

        ''' <summary>1 = shown (swVisibilityState_e).</summary>
        Public ReadOnly Property Visible As Integer
            Get
                Return 1
            End Get
        End Property

        ''' <summary>
        ''' Links the list in order and returns its first feature.
        ''' </summary>
        Friend Shared Function Chain(ByVal feats As List(Of Feature)) As Feature
            For i = 0 To feats.Count - 2
                feats(i).NextFeature = feats(i + 1)
            Next
            Return feats.FirstOrDefault
        End Function
    End Class

    Public Class BodyFolder
        Private ReadOnly m_Bodies As List(Of Body2)

        Friend Sub New(ByVal bodies As List(Of Body2))
            m_Bodies = bodies
        End Sub

        ''' <summary>Nothing when the folder is empty.</summary>
        Public Function GetBodies() As Object
            If m_Bodies.Count = 0 Then Return Nothing
            Return m_Bodies.ToArray()
        End Function

        Public Function GetBodyCount() As Integer
            Return m_Bodies.Count
        End Function
    End Class

    Public Class Body2
        Friend ReadOnly Min As Double()
        Friend ReadOnly Max As Double()
        Private m_Hidden As Boolean
        Private m_Material As String = ""
        Private m_Database As String = ""

        Friend Sub New(ByVal lo As Double(), ByVal hi As Double())
            Min = lo
            Max = hi
        End Sub

        Public Property Name As String = ""

        Public ReadOnly Property Visible As Boolean
            Get
                Return Not m_Hidden
            End Get
        End Property

        Public Sub HideBody(ByVal Hide As Boolean)
            m_Hidden = Hide
        End Sub

        ''' <summary>"" when the body has no material of its own.</summary>
        Public Function GetMaterialPropertyName(ByVal ConfigName As String, ByRef Database As String) As String
            Database = m_Database
            Return m_Material
        End Function

        ''' <summary>
        ''' Both ConfigName and Database apply to all configurations alike, and the call always
        ''' reports success. The real call is set per configuration and can fail.
        ''' </summary>
        Public Function SetMaterialPropertyName(ByVal ConfigName As String, ByVal Database As String, ByVal Name As String) As Boolean
            m_Database = Database
            m_Material = Name
            Return True
        End Function

        ''' <summary>
        ''' [xmin, ymin, zmin, xmax, ymax, zmax].
        ''' </summary>
        Public Function GetBodyBox() As Object
            Return New Double() {Min(0), Min(1), Min(2), Max(0), Max(1), Max(2)}
        End Function

        Friend Function Moved(ByVal offset As Double()) As Body2
            Dim b As New Body2({Min(0) + offset(0), Min(1) + offset(1), Min(2) + offset(2)},
                               {Max(0) + offset(0), Max(1) + offset(1), Max(2) + offset(2)})
            b.Name = Name
            b.m_Hidden = m_Hidden
            b.m_Material = m_Material
            b.m_Database = m_Database
            Return b
        End Function
    End Class

    Public Class Modeler
        ''' <summary>
        ''' BoxDimArray: centre x, y, z; axis x, y, z (the box stays axis-aligned); width (x), length (y),
        ''' height (z).
        ''' </summary>
        Public Function CreateBodyFromBox3(ByVal BoxDimArray As Object) As Object
            Dim d As Double() = CType(BoxDimArray, Double())
            Return New Body2({d(0) - d(6) / 2, d(1) - d(7) / 2, d(2) - d(8) / 2},
                             {d(0) + d(6) / 2, d(1) + d(7) / 2, d(2) + d(8) / 2})
        End Function
    End Class

    Public Class Configuration
        Implements IConfiguration

        Public Property Name As String Implements IConfiguration.Name
        Public Property Comment As String = ""
        Public Property AlternateName As String = ""
    End Class

    Public Class ConfigurationManager
        Private ReadOnly m_Doc As ModelDocBase

        Friend Sub New(ByVal doc As ModelDocBase)
            m_Doc = doc
        End Sub

        Public ReadOnly Property ActiveConfiguration As Configuration
            Get
                Return m_Doc.ActiveConfig
            End Get
        End Property
    End Class

    Public Class CustomPropertyManager
        Private ReadOnly m_Values As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly m_Order As New List(Of String)

        ''' <summary>Nothing when there are no properties.</summary>
        Public Function GetNames() As Object
            If m_Order.Count = 0 Then Return Nothing
            Return m_Order.ToArray()
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return m_Order.Count
            End Get
        End Property

        ''' <summary>
        ''' The stand-in keeps no expressions, so the value and its resolved value are the same text. False when
        ''' there is no such property; both come back empty then.
        ''' </summary>
        Public Function Get2(ByVal FieldName As String, ByRef ValOut As String, ByRef ResolvedValOut As String) As Boolean
            Dim v As String = Nothing
            If m_Values.TryGetValue(FieldName, v) Then
                ValOut = v
                ResolvedValOut = v
                Return True
            End If
            ValOut = ""
            ResolvedValOut = ""
            Return False
        End Function

        ''' <summary>
        ''' 0 = added or replaced; 1 = exists and OverwriteExisting is 0.
        ''' </summary>
        Public Function Add3(ByVal FieldName As String, ByVal FieldType As Integer, ByVal FieldValue As String, ByVal OverwriteExisting As Integer) As Integer
            If m_Values.ContainsKey(FieldName) Then
                If OverwriteExisting = 0 Then Return 1
                m_Values(FieldName) = FieldValue
                Return 0
            End If
            m_Values.Add(FieldName, FieldValue)
            m_Order.Add(FieldName)
            Return 0
        End Function
    End Class

    Public Class UserUnit
        Private ReadOnly m_Metric As Boolean

        Friend Sub New(ByVal metric As Boolean)
            m_Metric = metric
        End Sub

        Public ReadOnly Property IsMetric As Boolean
            Get
                Return m_Metric
            End Get
        End Property
    End Class

    Public Class RenderMaterial
        Public Property FileName As String = ""
        ''' <summary>Texture rotation, in degrees.</summary>
        Public Property RotationAngle As Double
    End Class

End Namespace
