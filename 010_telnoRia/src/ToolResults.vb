''' <summary>
''' Collects per-tool details for a job in a single list of toolInfo records. Each record stores
''' identity, geometry, usage and cost values but does no calculation or validation, so nothing here
''' stops duplicate tool numbers or conflicting values. The list is created empty, and the
''' ToolInformation setter replaces it by reference.
''' </summary>
Public Class ToolResults


    ''' <summary>
    ''' Not Nothing unless a caller assigns Nothing through ToolInformation, so a new ToolResults
    ''' reports zero tools rather than a null list.
    ''' </summary>
    Private _toolInfoList As New System.Collections.Generic.List(Of toolInfo)


    ''' <summary>
    ''' Returns the live list, so adding to or removing from the returned value changes this
    ''' object's contents directly.
    ''' </summary>
    Public Property ToolInformation() As List(Of toolInfo)
        Get
            Return _toolInfoList
        End Get
        Set(ByVal value As List(Of toolInfo))
            _toolInfoList = value
        End Set
    End Property

    ''' <summary>
    ''' Every field has a default, so a record built with New reads 0 for its numbers and an empty
    ''' string for its text rather than Nothing. Code that formats a record need not check for nulls
    ''' unless a caller later sets a text property to Nothing.
    ''' </summary>
    Class toolInfo
        Private _Number As Integer = 0
        Private _ToolType As String = ""
        Private _ToolComment As String = ""
        ''' <summary>
        ''' Diameter and Radius are independent fields, and setting one never updates the other.
        ''' </summary>
        Private _Diameter As Double = 0
        Private _Radius As Double = 0
        Private _Length As Double = 0
        Private _Name As String = ""
        Private _Desc As String = ""
        Private _Units As String = ""
        Private _CutDistance As Double = 0
        ''' <summary>
        ''' LengthOffset and WorkCoord are kept as text while CutterComp is an integer, so their
        ''' values pass through unchanged with no parsing or range check here.
        ''' </summary>
        Private _LengthOffset As String = ""
        Private _WorkCoord As String = ""
        Private _CutterComp As Integer = 0
        ''' <summary>
        ''' LifeDistance, Cost and CutDistance are plain doubles, and no conversion is done here.
        ''' Nothing in this class ties them to the Units string.
        ''' </summary>
        Private _LifeDistance As Double = 0
        Private _Cost As Double = 0
        Private _Sheet As String = ""


        Public Property Number As Integer
            Get
                Return _Number
            End Get
            Set(ByVal value As Integer)
                _Number = value
            End Set
        End Property
        Public Property ToolType As String
            Get
                Return _ToolType
            End Get
            Set(ByVal value As String)
                _ToolType = value
            End Set
        End Property
        Public Property ToolComment As String
            Get
                Return _ToolComment
            End Get
            Set(ByVal value As String)
                _ToolComment = value
            End Set
        End Property
        Public Property Diameter As Double
            Get
                Return _Diameter
            End Get
            Set(ByVal value As Double)
                _Diameter = value
            End Set
        End Property
        Public Property Radius As Double
            Get
                Return _Radius
            End Get
            Set(ByVal value As Double)
                _Radius = value
            End Set
        End Property
        Public Property Length As Double
            Get
                Return _Length
            End Get
            Set(ByVal value As Double)
                _Length = value
            End Set
        End Property

        Public Property Name As String
            Get
                Return _Name
            End Get
            Set(ByVal value As String)
                _Name = value
            End Set
        End Property

        Public Property Desc As String
            Get
                Return _Desc
            End Get
            Set(ByVal value As String)
                _Desc = value
            End Set
        End Property

        Public Property Units As String
            Get
                Return _Units
            End Get
            Set(ByVal value As String)
                _Units = value
            End Set
        End Property

        Public Property CutDistance As Double
            Get
                Return _CutDistance
            End Get
            Set(ByVal value As Double)
                _CutDistance = value
            End Set
        End Property
        Public Property WorkCoord As String
            Get
                Return _WorkCoord
            End Get
            Set(ByVal value As String)
                _WorkCoord = value
            End Set
        End Property
        Public Property CutterComp As Integer
            Get
                Return _CutterComp
            End Get
            Set(ByVal value As Integer)
                _CutterComp = value
            End Set
        End Property
        Public Property LengthOffset As String
            Get
                Return _LengthOffset
            End Get
            Set(ByVal value As String)
                _LengthOffset = value
            End Set
        End Property
        Public Property LifeDistance As Double
            Get
                Return _LifeDistance
            End Get
            Set(ByVal value As Double)
                _LifeDistance = value
            End Set
        End Property
        Public Property Cost As Double
            Get
                Return _Cost
            End Get
            Set(ByVal value As Double)
                _Cost = value
            End Set
        End Property
        Public Property Sheet As String
            Get
                Return _Sheet
            End Get
            Set(ByVal value As String)
                _Sheet = value
            End Set
        End Property
    End Class


End Class
