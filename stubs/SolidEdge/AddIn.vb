' Stand-in for the SolidEdgeCommunity add-in helper: the add-in base class Solid Edge connects, and
' the ribbon built from an embedded XML whose buttons call OnControlClick with their command id.
Imports System.Reflection
Imports System.Xml.Linq

Namespace SolidEdgeCommunity.AddIn

    Public MustInherit Class SolidEdgeAddIn
        Public Shared Property Instance As SolidEdgeAddIn
        Public Property Application As SolidEdgeFramework.Application

        ''' <summary>What Solid Edge does when it loads the add-in: connect it, then ask it for its ribbon.</summary>
        Public Shared Function Load(addInType As System.Type, application As SolidEdgeFramework.Application, controller As RibbonController) As SolidEdgeAddIn
            Dim a = CType(Activator.CreateInstance(addInType), SolidEdgeAddIn)
            a.Application = application
            Instance = a
            a.OnConnection(application)
            a.OnCreateRibbon(controller, True)
            Return a
        End Function

        Public Overridable Sub OnConnection(application As SolidEdgeFramework.Application)
        End Sub
        Public MustOverride Sub OnCreateRibbon(controller As RibbonController, firstTime As Boolean)
    End Class

    Public Class RibbonController
        Public ReadOnly Property Ribbons As New List(Of Ribbon)
        Public Function Add(Of TRibbon As {Ribbon, New})(firstTime As Boolean) As TRibbon
            Dim r As New TRibbon
            Ribbons.Add(r)
            Return r
        End Function
        ''' <summary>Presses the button with this label or command id on any ribbon.</summary>
        Public Function Press(labelOrId As String) As Boolean
            For Each r In Ribbons
                For Each c In r.Controls
                    If String.Equals(c.Label, labelOrId, StringComparison.OrdinalIgnoreCase) OrElse c.CommandId.ToString = labelOrId Then
                        r.OnControlClick(c)
                        Return True
                    End If
                Next
            Next
            Return False
        End Function
    End Class

    Public MustInherit Class Ribbon
        Public ReadOnly Property Controls As New List(Of RibbonControl)
        Public Property Tabs As New List(Of String)

        ''' <summary>Reads the ribbon XML embedded as resourceName: tab, group and button elements.</summary>
        Public Sub LoadXml(assembly As Assembly, resourceName As String)
            Using s = assembly.GetManifestResourceStream(resourceName)
                If s Is Nothing Then Throw New System.Resources.MissingManifestResourceException("Embedded resource not found: " & resourceName)
                Dim doc = XDocument.Load(s)
                For Each t In doc.Descendants("tab")
                    Tabs.Add(CStr(t.Attribute("name")))
                Next
                For Each b In doc.Descendants("button")
                    Controls.Add(New RibbonControl With {.CommandId = CInt(b.Attribute("id")), .Label = CStr(b.Attribute("label"))})
                Next
            End Using
        End Sub

        Public Overridable Sub OnControlClick(control As RibbonControl)
        End Sub
    End Class

    Public Class RibbonControl
        Public Property CommandId As Integer
        Public Property Label As String
    End Class


End Namespace
