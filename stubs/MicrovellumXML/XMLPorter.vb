' Stand-in for the Microvellum XMLPorter job writer: a project holds products, a product holds parts,
' a part holds drilling operations and routed polyline tokens; ToXMLFile writes the whole tree as XML.
' Only the members the callers use are here.
Imports System.Xml.Linq

Namespace Microvellum.XMLPorter

    Public Class objXMLProject
        Public Property Name As String
        Public Property JobNumber As String = ""
        Public Property Products As New List(Of objXMLProduct)

        Public Sub New(ByVal ProjectName As String)
            Name = ProjectName
        End Sub

        ''' <summary>
        ''' Writes the project to FileName, replacing any file there. Compact leaves out the
        ''' indentation.
        ''' </summary>
        Public Sub ToXMLFile(ByVal FileName As String, ByVal Compact As Boolean)
            Dim doc As New XDocument(New XDeclaration("1.0", "utf-8", Nothing),
                New XElement("Project", New XAttribute("Name", Name), New XAttribute("JobNumber", JobNumber),
                    Products.Select(Function(p) p.ToXml())))
            doc.Save(FileName, If(Compact, SaveOptions.DisableFormatting, SaveOptions.None))
        End Sub
    End Class

    Public Class objXMLProduct
        Public Property Name As String
        Public Property LinkID As String = Guid.NewGuid().ToString()
        Public Property Quantity As Integer
        Public Property ItemNumber As String = ""
        Public Property Height As Double
        Public Property Width As Double
        Public Property Depth As Double
        Public Property Comment As String = ""
        Public Property Parts As New List(Of objXMLPart)

        Public Sub New(ByVal ProductName As String)
            Name = ProductName
        End Sub

        Friend Function ToXml() As XElement
            Return New XElement("Product", New XAttribute("Name", Name), New XAttribute("LinkID", LinkID),
                New XAttribute("Quantity", Quantity), New XAttribute("ItemNumber", ItemNumber),
                New XAttribute("Height", Height), New XAttribute("Width", Width), New XAttribute("Depth", Depth),
                New XAttribute("Comment", Comment), Parts.Select(Function(p) p.ToXml()))
        End Function
    End Class

    Public Class objXMLPart
        Public Property Name As String
        Public Property LinkIDProduct As String = ""
        Public Property Quantity As Integer
        Public Property Width As Double
        Public Property Length As Double
        Public Property Depth As Double
        Public Property Comment As String = ""
        Public Property Material As String = ""
        Public Property EdgeOne As String = ""
        Public Property EdgeTwo As String = ""
        Public Property EdgeThree As String = ""
        Public Property EdgeFour As String = ""
        Public Property BasePoint As String = ""
        Public Property MachinePoint As String = ""
        Public Property XOrigin As String = ""
        Public Property YOrigin As String = ""
        Public Property ZOrigin As String = ""
        Public Property XRotation As String = ""
        Public Property YRotation As String = ""
        Public Property ZRotation As String = ""
        Public Property DrillingOperations As New List(Of objXMLDrillingOperation)
        Public Property PolylineTokens As New List(Of objXMLPolylineToken)

        Public Sub New(ByVal PartName As String)
            Name = PartName
        End Sub

        Friend Function ToXml() As XElement
            Return New XElement("Part", New XAttribute("Name", If(Name, "")), New XAttribute("LinkIDProduct", LinkIDProduct),
                New XAttribute("Quantity", Quantity), New XAttribute("Width", Width), New XAttribute("Length", Length),
                New XAttribute("Depth", Depth), New XAttribute("Comment", Comment), New XAttribute("Material", If(Material, "")),
                New XAttribute("EdgeOne", EdgeOne), New XAttribute("EdgeTwo", EdgeTwo), New XAttribute("EdgeThree", EdgeThree),
                New XAttribute("EdgeFour", EdgeFour), New XAttribute("BasePoint", BasePoint), New XAttribute("MachinePoint", MachinePoint),
                New XAttribute("XOrigin", XOrigin), New XAttribute("YOrigin", YOrigin), New XAttribute("ZOrigin", ZOrigin),
                New XAttribute("XRotation", XRotation), New XAttribute("YRotation", YRotation), New XAttribute("ZRotation", ZRotation),
                DrillingOperations.Select(Function(d) d.ToXml()),
                PolylineTokens.Select(Function(t) t.ToXml()))
        End Function
    End Class

    Public Class objXMLDrillingOperation
        Public Property Name As String = ""
        Public Property Diameter As Double
        Public Property AssocDia As Double
        Public Property AssocDepth As Double
        Public Property X As Double
        Public Property Y As Double
        Public Property Z As Double
        Public Property EndX As Double
        Public Property EndY As Double
        Public Property DistanceBetweenHoles As Double

        Friend Function ToXml() As XElement
            Return New XElement("DrillingOperation", New XAttribute("Name", If(Name, "")), New XAttribute("Diameter", Diameter),
                New XAttribute("AssocDia", AssocDia), New XAttribute("AssocDepth", AssocDepth), New XAttribute("X", X),
                New XAttribute("Y", Y), New XAttribute("Z", Z), New XAttribute("EndX", EndX), New XAttribute("EndY", EndY),
                New XAttribute("DistanceBetweenHoles", DistanceBetweenHoles))
        End Function
    End Class

    Public Class objXMLPolylineToken
        Public Property Name As String = ""
        Public Property BulgeList As String = ""
        Public Property VectorLocations As String = ""
        Public Property Offset As String = ""
        Public Property ToolNumber As String = ""
        Public Property ToolOffset As String = ""
        Public Property Options As String = ""

        Friend Function ToXml() As XElement
            Return New XElement("PolylineToken", New XAttribute("Name", If(Name, "")), New XAttribute("BulgeList", If(BulgeList, "")),
                New XAttribute("VectorLocations", If(VectorLocations, "")), New XAttribute("Offset", If(Offset, "")),
                New XAttribute("ToolNumber", If(ToolNumber, "")), New XAttribute("ToolOffset", If(ToolOffset, "")),
                New XAttribute("Options", If(Options, "")))
        End Function
    End Class

End Namespace
