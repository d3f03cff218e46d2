' Shared helpers for the add-in: an order-insensitive comparison of command ID sets, a standard
' error box, and a walk over an assembly's feature tree that collects custom property names of
' referenced parts. GetAssemblyProperties fills the caller's dictionary in place and recurses into
' visible subassemblies, so one call covers nested levels.
Imports System.Windows.Forms
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst

Namespace Solid_SELTEVIA
Public Module Utils
    ''' <summary>
    ''' These hold the same values as the class fields in SwSolidSelteviaAddin, which hide them
    ''' inside that class; editing one pair does not change the other.
    ''' </summary>
    Public AppFolder As String = "C:\Program Files\SELTEVIA-Tech.com, Inc\Solid-SELTEVIA3D\"
    Public AppSettingsFolder As String = "C:\Users\Public\Documents\SELTEVIA-Tech.Com\Solid-SELTEVIA3D\"
    ''' <summary>
    ''' Both lists are sorted copies, so {2,0,1} matches {0,1,2}. Duplicates count, so {0,0,1} does
    ''' not match {0,1,1}. Differing lengths return False before any element is compared.
    ''' </summary>
    Function CompareIDs(storedIDs As Integer(), addinIDs As Integer()) As Boolean
        Dim storedList = New List(Of Integer)(storedIDs)
        Dim addinList = New List(Of Integer)(addinIDs)

        addinList.Sort()
        storedList.Sort()

        If addinList.Count <> storedList.Count Then
            Return False
        End If

        For i = 0 To addinList.Count - 1
            If addinList(i) <> storedList(i) Then
                Return False
            End If
        Next

        Return True
    End Function

    Public Sub ShowErrorMessage(message As String, description As String)
        MessageBox.Show($"{message} : {description}", "Solid SELTEVIA", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' Adds each part custom property name not yet present, with value True; existing keys keep
    ''' their value. Features before OriginProfileFeature are skipped, and the assignment at that
    ''' point moves past it. Only Reference, ReferencePattern and SplitReference features are
    ''' treated as components.
    ''' </summary>
    Public Sub GetAssemblyProperties(model As Object, ByRef PropertySetDict As Dictionary(Of String, Boolean))
        Dim assType As String
        Dim swFeat As Feature
        Dim swRefComp As Component2
        Dim swRefModel As ModelDoc2

        ' Does not handle in-context components or multi-bodies
        Dim _first As Boolean = False

        swFeat = model.FirstFeature
        Do While Not swFeat Is Nothing

            Debug.Print(swFeat.Name)
            If Not _first Then
                If swFeat.GetTypeName = "OriginProfileFeature" Then
                    _first = True
                    swFeat = swFeat.GetNextFeature
                End If

            End If

            If _first Then

                assType = swFeat.GetTypeName
                If assType = "Reference" Or assType = "ReferencePattern" Or assType = "SplitReference" Then

                    ' We are getting existing part reference(s)
                    swRefComp = swFeat.GetSpecificFeature2
                    If Not swRefComp Is Nothing Then
                        ' Reference model like swRefModel.GetPathName and swRefModel.GetType
                        swRefModel = swRefComp.GetModelDoc2
                        If Not swRefModel Is Nothing Then

                            'Get Custom Prop from Copy Nested Part
                            If swRefModel.GetType = swDocumentTypes_e.swDocPART Then

                                '***GET PROPERTY SET NAMES
                                Dim swCustPropMngr As CustomPropertyManager, vCustPropNames As Object = Nothing
                                swCustPropMngr = swRefModel.Extension.CustomPropertyManager(String.Empty)
                                vCustPropNames = swCustPropMngr.GetNames
                                If vCustPropNames IsNot Nothing Then
                                    For Each name In vCustPropNames
                                        If Not PropertySetDict.ContainsKey(name) Then
                                            PropertySetDict.Add(name, True)
                                        End If
                                    Next
                                End If

                            Else

                                'Process assembly as SubAssy within SubAssy
                                If Not swRefComp.Visible = 0 Then
                                    ' The component itself is passed as the model, so the next
                                    ' level starts from its FirstFeature; components whose Visible
                                    ' is 0 are not descended into.
                                    GetAssemblyProperties(swRefComp, PropertySetDict)
                                End If

                            End If
                        End If
                    End If
                End If
            End If
            swFeat = swFeat.GetNextFeature
        Loop
    End Sub
End Module
End Namespace
