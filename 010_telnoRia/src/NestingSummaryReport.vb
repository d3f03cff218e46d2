' Describes, for XmlSerializer, the layout of a nesting summary report: a root element holding a
' task name, units, a per-stock nesting section and a totals section. The nested classes and
' structures mirror the element tree one to one, and each XmlElement attribute fixes the element
' name a property reads from and writes to. Lists marked with XmlElement are written inline as
' repeated elements with no wrapper, so several Stock or Part elements sit directly inside their
' parent.
Imports System.Xml.Serialization

''' <summary>
''' Serializable concerns runtime serialization; XmlSerializer works from the XmlRoot and XmlElement
''' attributes instead.
''' </summary>
<Serializable()>
<XmlRoot("Nesting_Summary_Report")>
Public Class NestingSummaryReport

#Region "    Variables   "

    <XmlElement("Task_Name")>
    Public Property TaskName As String

    <XmlElement("Units")>
    Public Property Units As String

    <XmlElement("Nesting_Report")>
    Public Property NestingRpt As NestingReport

    <XmlElement("Nesting_Summary")>
    Public Property SummaryRpt As SummaryReport

#End Region

    ''' <summary>
    ''' Only the two strings are set, so NestingRpt and SummaryRpt stay Nothing. XmlSerializer omits
    ''' null reference properties, so a report serialized without filling them has no Nesting_Report
    ''' or Nesting_Summary element.
    ''' </summary>
    Public Sub New()
        TaskName = ""
        Units = ""
    End Sub

    Public Class NestingReport

#Region "    Variables   "

        ''' <summary>
        ''' Stock and IrStock entries are kept in separate lists, each emitted as repeated elements
        ''' directly under Nesting_Report.
        ''' </summary>
        <XmlElement("Stock")>
        Public Property StockList As List(Of NestingRptStock)

        <XmlElement("IrStock")>
        Public Property IRStockList As List(Of NestingRptIRStock)
#End Region

        ''' <summary>
        ''' Structures are value types, so an item read from StockList is a copy. VB rejects
        ''' assigning to a property of that copy in place, so entries are filled before being added,
        ''' or are replaced whole.
        ''' </summary>
        Public Structure NestingRptStock
#Region "    Variables   "

            <XmlElement("ID")>
            Public Property StockID As String

            <XmlElement("Stock_Used")>
            Public Property StockUsed As Integer

            <XmlElement("Size")>
            Public Property Size As String

            <XmlElement("Area")>
            Public Property Area As Double

            <XmlElement("EnclRect_Size")>
            Public Property EnclRectSize As String

            <XmlElement("EnclRect_Area")>
            Public Property EnclRectArea As Double

            ''' <summary>
            ''' EnclRect_O_Stock_Area and both Part_Area elements hold strings rather than Double,
            ''' so their text is written exactly as set.
            ''' </summary>
            <XmlElement("EnclRect_O_Stock_Area")>
            Public Property EnclRectStockArea As String

            <XmlElement("Total_Part_Area")>
            Public Property TotalPartArea As Double

            <XmlElement("Part_Area_O_EnclRect")>
            Public Property PartAreaEnclRect As String

            <XmlElement("Part_Area_O_Stock")>
            Public Property PartAreaStock As String

            <XmlElement("Total_Part_Perimeter")>
            Public Property TotalPartPerimeter As Double

            <XmlElement("Sub_Total")>
            Public Property SubTotal As Integer
#End Region

            <XmlElement("Part")>
            Public Property PartList As List(Of NestingRptPart)

            Public Structure NestingRptPart
#Region "    Variables   "

                <XmlElement("Name")>
                Public Property Name As String

                <XmlElement("Nested_Qty")>
                Public Property NestedQty As Integer

#End Region
            End Structure

        End Structure
        ''' <summary>
        ''' Has the same members as NestingRptStock, except that PartAreaStock maps to
        ''' Part_Area_O_IrStock and its parts use NestingRptIRPart.
        ''' </summary>
        Public Structure NestingRptIRStock

#Region "    Variables   "

            <XmlElement("ID")>
            Public Property StockID As String

            <XmlElement("Stock_Used")>
            Public Property StockUsed As Integer

            <XmlElement("Size")>
            Public Property Size As String

            <XmlElement("Area")>
            Public Property Area As Double

            <XmlElement("EnclRect_Size")>
            Public Property EnclRectSize As String

            <XmlElement("EnclRect_Area")>
            Public Property EnclRectArea As Double

            <XmlElement("EnclRect_O_Stock_Area")>
            Public Property EnclRectStockArea As String

            <XmlElement("Total_Part_Area")>
            Public Property TotalPartArea As Double

            <XmlElement("Part_Area_O_EnclRect")>
            Public Property PartAreaEnclRect As String

            <XmlElement("Part_Area_O_IrStock")>
            Public Property PartAreaStock As String

            <XmlElement("Total_Part_Perimeter")>
            Public Property TotalPartPerimeter As Double

            <XmlElement("Sub_Total")>
            Public Property SubTotal As Integer
#End Region

            <XmlElement("Part")>
            Public Property PartList As List(Of NestingRptIRPart)

            Public Structure NestingRptIRPart
#Region "    Variables   "

                <XmlElement("Name")>
                Public Property Name As String

                <XmlElement("Nested_Qty")>
                Public Property NestedQty As Integer

#End Region
            End Structure

        End Structure
    End Class

    ''' <summary>
    ''' Unlike the inline lists in NestingReport, parts and stocks here each sit under one wrapper
    ''' element, Parts and Stocks.
    ''' </summary>
    Public Class SummaryReport

#Region "    Variables   "

        <XmlElement("Parts")>
        Public Property PartList As SummaryRptParts

        <XmlElement("Stocks")>
        Public Property StockList As SummaryRptStocks
#End Region

        ''' <summary>
        ''' The nested quantity totals are strings, while the area and perimeter totals are Double.
        ''' </summary>
        Public Structure SummaryRptParts

#Region "    Variables   "

            <XmlElement("Total_Nested_Basic_Qty")>
            Public Property TotalNestedBasicQty As String

            <XmlElement("Total_Nested_Filler_Qty")>
            Public Property TotalNestedFillerQty As String

            <XmlElement("Total_Area_Of_Nested_Parts")>
            Public Property TotalAreaOfNestedParts As Double

            <XmlElement("Total_Part_Perimeter")>
            Public Property TotalPartPerimeter As Double
#End Region

            ''' <summary>
            ''' Per-part rows are written as repeated Part elements inside Parts, in list order.
            ''' </summary>
            <XmlElement("Part")>
            Public Property Parts As List(Of SummaryRptPart)

        End Structure
        Public Structure SummaryRptPart

            ''' <summary>
            ''' Has no XmlElement attribute, so XmlSerializer uses the property name and writes it
            ''' as a PartNum element.
            ''' </summary>
            Public Property PartNum As String

            <XmlElement("Name")>
            Public Property Name As String

            ''' <summary>
            ''' BasicQty is text, while the nested, filler and nested-filler quantities are
            ''' integers.
            ''' </summary>
            <XmlElement("Basic_Qty")>
            Public Property BasicQty As String

            <XmlElement("Nested_Basic_Qty")>
            Public Property NestedBasicQty As Integer

            <XmlElement("Filler_Qty")>
            Public Property FillerQty As Integer

            <XmlElement("Nested_Filler_Qty")>
            Public Property NestedFillerQty As Integer

            <XmlElement("Area")>
            Public Property Area As Double

            <XmlElement("Total_Area")>
            Public Property TotalArea As Double

            <XmlElement("Total_Perimeter")>
            Public Property TotalPerimeter As Double

        End Structure
        ''' <summary>
        ''' Wraps the stock list so that the Stock elements sit inside a single Stocks element.
        ''' </summary>
        Public Structure SummaryRptStocks

            <XmlElement("Stock")>
            Public Property Stocks As List(Of SummaryRptStock)

        End Structure
        ''' <summary>
        ''' Pairs a stock size with its used count and its balance count, all written as child
        ''' elements of one Stock.
        ''' </summary>
        Public Structure SummaryRptStock

#Region "    Variables   "

            <XmlElement("Size")>
            Public Property Size As String

            <XmlElement("Stock_Used")>
            Public Property StockUsed As Integer

            <XmlElement("Stock_Bal")>
            Public Property StockBalance As Integer

#End Region

        End Structure
    End Class
End Class
