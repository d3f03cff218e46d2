''' <summary>
''' Describes the contents of an XML results file whose root element is Sym_File_Contents, mapping
''' each property to a named child element through XmlSerializer attributes. The outer class holds
''' run totals plus two lists of placed stock geometry. The nested IRStockGeometry extends
''' StockGeometry with its own name, area, position, angle, colour and cluster values. Reading a
''' file means deserializing into this class, after which callers read the totals and walk StockList
''' and IRStockList; nothing here computes or checks any value.
''' </summary>
<Serializable(), System.Xml.Serialization.XmlRoot("Sym_File_Contents")> Public Class GeometricInsertionResults
#Region "Properties for the XML file"
    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so an unset name is still written as an empty
    ''' Sym_File_Name element instead of being left out by the serializer.
    ''' </summary>
    Private _SymFileName As String = ""
    Private _DistinctPartNum As Integer
    Private _TotalPartNested As Integer
    Private _TotalStockUsed As Integer
    Private _TotalIRStockUsed As Integer
    ''' <summary>
    ''' Neither list is created in this class; both start as Nothing and stay that way until a
    ''' setter or the deserializer assigns one, so callers should check before iterating.
    ''' </summary>
    Private _StockList As List(Of StockGeometry)
    Private _IRStockList As List(Of IRStockGeometry)
    <System.Xml.Serialization.XmlElement("Sym_File_Name")> Public Property SymFileName() As String
        Get
            Return _SymFileName
        End Get
        Set(ByVal value As String)
            _SymFileName = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElement("Distinct_Part_Num")> Public Property DistinctPartNum() As Integer
        Get
            Return _DistinctPartNum
        End Get
        Set(ByVal value As Integer)
            _DistinctPartNum = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElement("Total_Part_Nested")> Public Property TotalPartNested() As Integer
        Get
            Return _TotalPartNested
        End Get
        Set(ByVal value As Integer)
            _TotalPartNested = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElement("Total_Stock_Used")> Public Property TotalStockUsed() As Integer
        Get
            Return _TotalStockUsed
        End Get
        Set(ByVal value As Integer)
            _TotalStockUsed = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElement("Total_IrStock_Used")> Public Property TotalIRStockUsed() As Integer
        Get
            Return _TotalIRStockUsed
        End Get
        Set(ByVal value As Integer)
            _TotalIRStockUsed = value
        End Set
    End Property

    ''' <summary>
    ''' Because XmlElement is applied to a list, each item is written as its own repeated Stock
    ''' element directly under the root, with no wrapping container element.
    ''' </summary>
    <System.Xml.Serialization.XmlElement("Stock")> Public Property StockList() As List(Of StockGeometry)
        Get
            Return _StockList
        End Get
        Set(ByVal value As List(Of StockGeometry))
            _StockList = value
        End Set
    End Property

    ''' <summary>
    ''' IrStock items are written the same way, as repeated IrStock elements beside the Stock ones.
    ''' </summary>
    <System.Xml.Serialization.XmlElement("IrStock")> Public Property IRStockList() As List(Of IRStockGeometry)
        Get
            Return _IRStockList
        End Get
        Set(ByVal value As List(Of IRStockGeometry))
            _IRStockList = value
        End Set
    End Property

#End Region
    ''' <summary>
    ''' Nested type, so code outside refers to it as GeometricInsertionResults.IRStockGeometry; it
    ''' keeps whatever StockGeometry serializes and adds the elements below.
    ''' </summary>
    Public Class IRStockGeometry
        Inherits telnoRia.StockGeometry

#Region "Properties for the XML file"
        ''' <summary>
        ''' Every backing field is a String, even where its property is Double or Integer, so each
        ''' get converts the stored text to the number type and each set stores the number's text
        ''' form through Visual Basic's implicit conversions.
        ''' </summary>
        Private _IrStockArea As String
        Private _Name As String
        Private _XCoord As String
        Private _YCoord As String
        Private _Angle As String
        Private _DisplayColor As String
        Private _Cluster As String

        <System.Xml.Serialization.XmlElement("IrStock_Area")> Public Property IrStockArea() As Double
            Get
                Return _IrStockArea
            End Get
            Set(ByVal value As Double)
                _IrStockArea = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElement("Name")> Public Property Name() As String
            Get
                Return _Name
            End Get
            Set(ByVal value As String)
                _Name = value
            End Set
        End Property

        ''' <summary>
        ''' For example, setting XCoord to 12.5 stores the text "12.5", and reading XCoord parses
        ''' that text back to 12.5.
        ''' </summary>
        <System.Xml.Serialization.XmlElement("X_Coord")> Public Property XCoord() As Double
            Get
                Return _XCoord
            End Get
            Set(ByVal value As Double)
                _XCoord = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElement("Y_Coord")> Public Property YCoord() As Double
            Get
                Return _YCoord
            End Get
            Set(ByVal value As Double)
                _YCoord = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElement("Angle")> Public Property Angle() As Double
            Get
                Return _Angle
            End Get
            Set(ByVal value As Double)
                _Angle = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElement("Display_Color")> Public Property DisplayColor() As Integer
            Get
                Return _DisplayColor
            End Get
            Set(ByVal value As Integer)
                _DisplayColor = value
            End Set
        End Property

        ''' <summary>
        ''' Name and Cluster are the only properties here whose type matches their String field, so
        ''' their values pass through without conversion.
        ''' </summary>
        <System.Xml.Serialization.XmlElement("Cluster")> Public Property Cluster() As String
            Get
                Return _Cluster
            End Get
            Set(ByVal value As String)
                _Cluster = value
            End Set
        End Property
#End Region
    End Class


End Class
