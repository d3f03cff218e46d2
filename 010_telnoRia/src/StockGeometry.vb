' Models one stock's nesting geometry for XmlSerializer: its ID, nested count, size, enclosing
' rectangle and total part area, followed by each placed part's name, position, angle, color, hole
' number, layer and cluster. With no XmlRoot attribute, the class is written under an element
' named StockGeometry.
Imports System.Xml.Serialization

Public Class StockGeometry

#Region "    Variables   "

    <XmlElement("ID")>
    Public Property StockID As String

    <XmlElement("Nested_Qty")>
    Public Property NestedQty As Integer

    <XmlElement("Size")>
    Public Property Size As String

    ''' <summary>
    ''' EnclRect_LB_Pt is stored as text, while the rectangle's length and width are Double.
    ''' </summary>
    <XmlElement("EnclRect_LB_Pt")>
    Public Property EnclRectLBPt As String

    <XmlElement("EnclRect_Length")>
    Public Property EnclRectLength As Double

    <XmlElement("EnclRect_Width")>
    Public Property EnclRectWidth As Double

    <XmlElement("Total_Part_Area")>
    Public Property TotalPartArea As Double

#End Region

    ''' <summary>
    ''' Each part is written as a repeated Part element directly inside the stock element, with no
    ''' wrapper.
    ''' </summary>
    <XmlElement("Part")>
    Public Property PartList As List(Of PartGeometry)

    ''' <summary>
    ''' As a structure, each PartGeometry read from PartList is a copy, so a changed part must be
    ''' put back into the list.
    ''' </summary>
    Public Structure PartGeometry
#Region "    Variables   "

        <XmlElement("Name")>
        Public Property Name As String

        <XmlElement("X_Coord")>
        Public Property XCoord As Double

        <XmlElement("Y_Coord")>
        Public Property YCoord As Double

        <XmlElement("Angle")>
        Public Property Angle As Double

        <XmlElement("Display_Color")>
        Public Property DisplayColor As Integer

        <XmlElement("Hole_No")>
        Public Property HoleNo As Integer

        <XmlElement("Layer")>
        Public Property Layer As Integer

        <XmlElement("Cluster")>
        Public Property Cluster As String

#End Region
    End Structure
End Class
