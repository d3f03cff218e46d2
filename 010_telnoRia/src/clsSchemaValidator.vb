' Rewrites the type attributes of xs:element nodes in an XML schema file to match a supplied list
' of property names and types. ValidateSchema loads the file into m_xmld, and WalkNodeList
' descends to every leaf node. WalkAttributeList then retypes each leaf xs:element, and the
' document is saved over the same file. WalkAttributeList needs m_xmld loaded first, because it
' creates new attributes from that document.
Option Compare Text
Imports System.Xml
Public Class clsSchemaValidator
    Const CONST_ELEMENT As String = "xs:element"
    Dim m_xmld As XmlDocument

    Sub New()
    End Sub


    Public Sub ValidateSchema(psFileName As String, psPropertyDataList As List(Of valtaVan.clsGlobalStructures.PropertyData))
        Try

            m_xmld = New XmlDocument
            m_xmld.Load(psFileName)
            ' Any error in loading, walking or saving is only written to the console, so the file
            ' stays unchanged if the failure comes before Save.
            WalkNodeList(m_xmld.ChildNodes, psPropertyDataList)
            m_xmld.Save(psFileName)
        Catch ex As Exception
            Console.Write(ex.ToString)
        End Try

    End Sub

    Public Function WalkNodeList(ByRef objNodeList As XmlNodeList, psPropertyDataList As List(Of valtaVan.clsGlobalStructures.PropertyData))
        For Each objNode As XmlNode In objNodeList
            ' Only leaf nodes are checked, so an xs:element holding nested content is descended
            ' into rather than retyped.
            If objNode.ChildNodes.Count > 0 Then
                WalkNodeList(objNode.ChildNodes, psPropertyDataList)
            Else
                If objNode.Name.ToUpper = CONST_ELEMENT.ToUpper Then
                    WalkAttributeList(objNode.Attributes, psPropertyDataList)

                End If
            End If
        Next

    End Function

    Friend Structure ElementParameters
        Dim Name As String
        Dim Type As String
    End Structure


    ''' <summary>
    ''' The looked-up type is only known once the name attribute has been read, so a type attribute
    ''' listed before name, or one whose name matches no definition, keeps its existing value.
    ''' </summary>
    Friend Function WalkAttributeList(objAttributeList As Xml.XmlAttributeCollection, psPropertyDataList As List(Of valtaVan.clsGlobalStructures.PropertyData)) As ElementParameters
        Dim objreturnedParameters As ElementParameters
        objreturnedParameters.Name = ""
        objreturnedParameters.Type = ""
        Dim sTypeValue As String = ""
        For Each objattribute As XmlAttribute In objAttributeList
            If objattribute.Name.ToUpper = "NAME" Then
                objreturnedParameters.Name = objattribute.Value

                ' The loop does not stop at a match, so when several definitions share a name
                ' (ignoring case) the last one in the list sets the type.
                For Each objpropertyDef In psPropertyDataList
                    If objpropertyDef.PropertyName.ToUpper = objreturnedParameters.Name.ToUpper Then
                        ' For example, PropertyType "int" becomes "xs:int".
                        sTypeValue = "xs:" & objpropertyDef.PropertyType
                    End If
                Next


            ElseIf objattribute.Name.ToUpper = "TYPE" Then
                objreturnedParameters.Type = objattribute.Value
                If sTypeValue <> "" Then objattribute.Value = sTypeValue

            End If

        Next
        ' An element with no type attribute, or with an empty one, gets a type attribute holding
        ' the looked-up value, which is an empty string when no name matched.
        If objreturnedParameters.Type = "" Then
            'create new attribute
            Dim newAttribute As XmlAttribute = m_xmld.CreateAttribute("type")
            newAttribute.Value = sTypeValue
            objAttributeList.Append(newAttribute)
        End If

        Return objreturnedParameters
    End Function

End Class
