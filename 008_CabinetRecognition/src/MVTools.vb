' Declares the data shapes for an export of cabinet parts: a private tool record, a per-part row
' that ties a CabPart to stock, grouping and labels, and a collection of stock names, alongside an
' export routine that receives a job name, a directory name and a CabAssembly.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports System.Math
Imports System.IO
Imports System.Xml.Serialization

Public Class MVTools

    ''' <summary>
    ''' Radius and diameter are stored as separate fields and nothing here derives one from the
    ''' other, so whoever fills a record must set both.
    ''' </summary>
    Private Structure MV_Tool
        Dim ToolName As String
        Dim ToolNumber As Integer
        Dim ToolRadius As Double
        Dim ToolDiameter As Double
        Dim ToolType As Integer

    End Structure
#Region "General"
    ''' <summary>
    ''' A Microsoft.VisualBasic.Collection is indexed from 1, not 0, and stays Nothing until a
    ''' caller assigns it.
    ''' </summary>
    Public Property StockNames As Microsoft.VisualBasic.Collection
#End Region
#Region "Mastervision"
    ''' <summary>
    ''' As a structure, a copied PartRow shares its reference fields (Part, DupIndices, Label), so
    ''' changing their contents through one copy shows in every copy.
    ''' </summary>
    Public Structure PartRow
        Dim Index As Integer
        Dim Name As String
        Dim Description As String
        Dim Material As String
        Dim Quantity As Integer
        ''' <summary>
        ''' Held as a String rather than a Boolean.
        ''' </summary>
        Dim HasBackSide As String
        Dim GroupName As String
        Dim Part As CabPart
        Dim StockName As String
        Dim GroupNumber As Integer
        Dim DupIndices As Microsoft.VisualBasic.Collection
        ''' <summary>
        ''' Declared without a size, so Label is Nothing until it is allocated with ReDim or
        ''' assigned.
        ''' </summary>
        Public Label() As String

    End Structure


#Region "Export to xml file"
    Public Sub MV_ExportToXML(JobName As String, DirName As String, CabAsmbly As CabAssembly)
    End Sub
#End Region
#End Region
End Class
