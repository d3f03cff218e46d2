Imports System.IO
Imports System.Xml
Imports telnoRia
Imports Xunit

<Collection("Database")>
Public Class BuilderTests

    Private ReadOnly Db As DatabaseFixture

    Public Sub New(fixture As DatabaseFixture)
        Db = fixture
        Db.Errors.TakeAll()
    End Sub

    <Fact>
    Public Sub SchemaValidatorTypesTheElementsAfterAnEntitysProperties()
        Dim file = Path.Combine(Db.Folder, "material.xsd")
        System.IO.File.WriteAllText(file,
            "<xs:schema xmlns:xs=""http://www.w3.org/2001/XMLSchema""><xs:element name=""Material""><xs:complexType><xs:sequence>" &
            "<xs:element name=""MatCode"" type=""xs:int"" /><xs:element name=""MaterialID"" type=""xs:string"" />" &
            "<xs:element name=""DisableScrap"" /><xs:element name=""NotAProperty"" type=""xs:date"" />" &
            "</xs:sequence></xs:complexType></xs:element></xs:schema>")
        Dim material As New Material With {.MatCode = "PLY"}
        Call New clsSchemaValidator().ValidateSchema(file, material.ReturnPropertyList())

        Dim doc As New XmlDocument()
        doc.Load(file)
        Dim types = doc.GetElementsByTagName("xs:element").Cast(Of XmlElement)().Where(Function(e) Not e.HasChildNodes).ToDictionary(Function(e) e.GetAttribute("name"), Function(e) e.GetAttribute("type"))
        Assert.Equal("xs:string", types("MatCode"))
        Assert.Equal("xs:long", types("MaterialID"))
        Assert.Equal("xs:boolean", types("DisableScrap"))
        ' A name no property has gets an empty type.
        Assert.Equal("", types("NotAProperty"))
    End Sub

End Class
