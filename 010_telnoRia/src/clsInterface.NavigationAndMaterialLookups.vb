' Wraps AutomationDB stored-procedure calls for part records, folder navigation data and material
' lookups, turning each query result into one entity, a list or a flag for the caller. Most
' single-material lookups take the first returned row and set ReturnStatus True, or hand back a
' fresh empty entity with ReturnStatus False, so callers test ReturnStatus rather than Nothing.
' The combined lookups and the full-sheet check build on
' Material_Function_GetEntity_Using_BothCodeAndDesc, which searches by description first and then
' by code. Exceptions raised inside each Try are logged through objExceptHandle, and a method that
' falls past its Catch returns Nothing or its type's default. Option Compare Text makes every =
' string comparison below case-insensitive.
Option Compare Text

Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Reflection
Imports valtaVan.clsGlobalEnums

Partial Public Class clsInterface
    Implements INotifyPropertyChanged

#Region "       Interface Entity-Lists "

#End Region

#Region "       PartRecord_Function_ "

    ''' <summary>
    ''' Reports through ReturnValueBoolean whether two different records in the shared
    ''' Entity_List_PartRecord carry the same PassedPartName, ignoring case. For example, parts with
    ''' GUIDs g1 and g2 named "Bracket" and "BRACKET" give True. An empty list, or a list with a
    ''' single part, gives False.
    ''' </summary>
    Public Function PartRecord_Function_DoDuplicatePassedPartNamesExist() As clsReturnValueBase

        '----------------------
        'INITIALIZE
        '----------------------

        Dim objReturnValue As New clsReturnValueBase

        '----------------------
        ' ASSUME SUCCESS
        '----------------------

        objReturnValue.ReturnValueBoolean = False

        ' Every pair is visited in both orders, so the work grows with the square of the list
        ' length. Once the flag is set True, nothing sets it back to False.
        Try

            '-----------------------------------------------------------------------------------------------------
            'Loop over all parts in the list and check to see if the passed_part_name is the same in any other record.
            '-----------------------------------------------------------------------------------------------------

            For Each objItem1 As PartRecord In Entity_List_PartRecord

                For Each objItem2 As PartRecord In Entity_List_PartRecord

                    ' Declared inside the inner loop body, so it starts as False again for each
                    ' objItem2.
                    Dim bBreak As Boolean = False

                    ' A record always matches its own name, so pairs that share a PartGUID are
                    ' skipped. Without this test, any non-empty list would report a duplicate.
                    If objItem2.PartGUID = objItem1.PartGUID Then
                    Else
                        ' Both names pass through ToUpper, and Option Compare Text also ignores
                        ' case, so "abc" and "ABC" count as duplicates. Surrounding spaces are not
                        ' trimmed and do make names differ.
                        If objItem2.PassedPartName.ToUpper = objItem1.PassedPartName.ToUpper Then

                            objReturnValue.ReturnValueBoolean = True
                            bBreak = True
                            ' This leaves only the inner loop.
                            Exit For
                        End If
                    End If

                    If bBreak Then
                        Exit For
                    End If
                Next

            Next

        Catch ex As Exception
            ' If an exception is raised part way through, such as a Nothing PassedPartName, the
            ' flag keeps whatever value it had reached when the error occurred.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

        Return objReturnValue

    End Function


    ''' <summary>
    ''' psPartGUID is passed ByRef but is not changed here; it is only forwarded to the delete
    ''' procedure.
    ''' </summary>
    Public Function PartRecord_Function_DeletePartRecord(ByRef psPartGUID As String) As clsReturnValueBase

        ' The delete never alters this object, so the caller receives the same default instance
        ' whether or not the row was removed. A failure shows up only in the error log.
        Dim objReturnValue As New clsReturnValueBase

        Try
            '----------------------
            ' DELETE RECORD
            '----------------------

            AutomationDB.sp_PartRecord_DeleteRow(psPartGUID)
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

        Return objReturnValue

    End Function

    ''' <summary>
    ''' Returns a PartRecord_List whose ReturnStatusMessage separates two misses. "NM" means no
    ''' usable material matched psMatDesc. "NP" means the material was found but the part query
    ''' returned no rows.
    ''' </summary>
    Public Function PartRecord_Function_GetAllPartsByMaterialDesc(ByVal psMatDesc As String) As PartRecord_List

        Try
            Dim objReturnValue As New PartRecord_List

            ' If no material matches, objMat is Nothing and an "NM" list is returned.
            Dim objMat As Material = AutomationDB.sp_Materials_SelectRowByMatDesc(psMatDesc).ToList.FirstOrDefault
            If objMat Is Nothing = False Then
                ' A material row with a MaterialID of 0 or below is treated the same as no match,
                ' and gets "NM".
                If objMat.MaterialID > 0 Then
                    ' The part query is given the material's MatDesc taken from the found row, not
                    ' the caller's psMatDesc string.
                    objReturnValue.SetList = AutomationDB.sp_PartRecord_SelectAllPartsByMaterialID(objMat.MatDesc).ToList
                    If objReturnValue.Count = 0 Then
                        objReturnValue.ReturnStatus = False
                        objReturnValue.ReturnStatusMessage = "NP"
                    End If
                Else
                    objReturnValue.ReturnStatus = False
                    objReturnValue.ReturnStatusMessage = "NM"
                End If
            Else
                objReturnValue.ReturnStatus = False
                objReturnValue.ReturnStatusMessage = "NM"
            End If
            Return objReturnValue

        Catch ex As Exception
            ' After a caught exception there is no Return, so the function yields Nothing. Callers
            ' must check for Nothing as well as ReturnStatus.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

    End Function

#End Region

#Region "       Navigation Treeview .. "

    ''' <summary>
    ''' Loads the folder rows used to build the navigation tree.
    ''' </summary>
    Public Function sp_GetNavigationTreeData() As FolderStructures_List

        Try

            Dim objReturnValue As New FolderStructures_List
            ' The inner Try catches a query failure, so the caller still receives the empty list
            ' created above rather than Nothing.
            Try
                objReturnValue.SetList = AutomationDB.sp_Get_Folder_Navigation.ToList
            Catch ex As Exception
                objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
            End Try
            Return objReturnValue
        Catch ex As Exception
            ' The outer handler is reached only if something outside the inner Try fails. In that
            ' case the function returns Nothing.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Function

    ''' <summary>
    ''' Returns the GUIDs of all folder structures. If the query fails, the caller gets an empty
    ''' list.
    ''' </summary>
    Public Function sp_GetFolderGUIDs() As List(Of String)

        Try

            Dim objReturnValue As New List(Of String)

            Try
                ' The query result replaces the empty list created above, rather than being added
                ' to it.
                objReturnValue = AutomationDB.sp_FolderStructures_GetAllGUIDOnly.ToList
            Catch ex As Exception
                objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
            End Try
            Return objReturnValue
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Function

#End Region

#Region "       Material_Function_  .. "

    ''' <summary>
    ''' This lookup runs before the Try, so a database exception raised by the query is not caught
    ''' here and goes to the caller. Only reading the first row is protected.
    ''' </summary>
    Private Function Material_Function_GetEntity_Using_MatCode_Dup(ByVal MatCode As String) As Material

        Dim oList As List(Of Material) = AutomationDB.sp_Materials_SelectRowByMatCode(MatCode).ToList
        ' If no row matches, this empty Material is returned with ReturnStatus False, so the
        ' result is never Nothing.
        Dim result = New Material
        Try

            If oList.Count > 0 Then
                result = oList.First
                result.ReturnStatus = True
            Else
                result.ReturnStatus = False
            End If

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Same first-row pattern as the full lookup by code, but it returns the Material_Short
    ''' projection.
    ''' </summary>
    Private Function Material_Function_GetEntity_Using_MatCode_ShortSet(ByVal MatCode As String) As Material_Short
        Dim oList As List(Of Material_Short) = AutomationDB.sp_Materials_SelectRowByMatCode_Short(MatCode).ToList

        Dim result As New Material_Short
        Try

            If oList.Count > 0 Then
                result = oList.First
                result.ReturnStatus = True
            Else
                result.ReturnStatus = False
            End If

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

        Return result

    End Function
    ''' <summary>
    ''' This looks up by description.
    ''' </summary>
    Private Function Material_Function_GetEntity_Using_MatDesc_Dup(ByVal MatDesc As String) As Material
        ' Uses the same query as Material_Function_GetEntity_Using_MatDesc1 and gives the same
        ' result for the same input.
        Dim oList As List(Of Material) = AutomationDB.sp_Materials_SelectRowByMatDesc(MatDesc).ToList

        Dim result As New Material
        Try

            If oList.Count > 0 Then
                result = oList.First
                result.ReturnStatus = True
            Else
                result.ReturnStatus = False
            End If

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

        Return result
    End Function
    ''' <summary>
    ''' Short-projection counterpart of the description lookup. A miss gives an empty Material_Short
    ''' with ReturnStatus False.
    ''' </summary>
    Private Function Material_Function_GetEntity_Using_MatDesc_ShortSet(ByVal MatDesc As String) As Material_Short
        Dim oList As List(Of Material_Short) = AutomationDB.sp_Materials_SelectRowByMatDesc_Short(MatDesc).ToList

        Dim result As New Material_Short
        Try

            If oList.Count > 0 Then
                result = oList.First
                result.ReturnStatus = True
            Else
                result.ReturnStatus = False
            End If

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

        Return result

    End Function
    ''' <summary>
    ''' Public description-only lookup. Unlike Material_Function_GetEntity_Using_BothCodeAndDesc, it
    ''' never falls back to a code search.
    ''' </summary>
    Public Function Material_Function_GetEntity_Using_MatDesc1(ByVal MatDesc As String) As Material

        Dim oList As List(Of Material) = AutomationDB.sp_Materials_SelectRowByMatDesc(MatDesc).ToList
        Dim result = New Material

        Try

            If oList.Count > 0 Then
                result = oList.First
                result.ReturnStatus = True
            Else
                result.ReturnStatus = False
            End If

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Always returns two entries in a fixed order: index 0 is the code lookup of MatCode, and
    ''' index 1 is the description-then-code lookup of MatDesc. Either entry may be an empty
    ''' Material with ReturnStatus False, so callers check each one.
    ''' </summary>
    Public Function Material_Function_GetEntity_Using_GetMaterialDataByBothlong(ByVal MatCode As String, ByVal MatDesc As String) As List(Of Material)
        Try
            Dim result As New List(Of Material)
            result.Add(Material_Function_GetEntity_Using_MatCode(MatCode))
            ' MatDesc goes through the combined search, so a code passed in this argument can also
            ' match at index 1.
            result.Add(Material_Function_GetEntity_Using_BothCodeAndDesc(MatDesc))
            Return result
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

    End Function
    ''' <summary>
    ''' Short-projection counterpart of the method above: index 0 comes from MatCode and index 1
    ''' from MatDesc. Here index 1 is a description-only lookup with no fallback to code.
    ''' </summary>
    Public Function Material_Function_GetEntity_Using_XXX_GetMaterialDataByBothShort(ByVal MatCode As String, ByVal MatDesc As String) As List(Of Material_Short)
        Try
            Dim result As New List(Of Material_Short)
            result.Add(Material_Function_GetEntity_Using_MatCode_ShortSet(MatCode))
            result.Add(Material_Function_GetEntity_Using_MatDesc_ShortSet(MatDesc))
            Return result
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Function

    Public Function Material_Function_GetEntity_Using_MatCode_And_MatDesc(ByVal psString As String) As Material
        '-----------------------------------------------------------------------------------------------------
        ' PURPOSE: Asking for my data using either the Material Code OR the Material Description
        '-----------------------------------------------------------------------------------------------------

        Try
            ' This starting value is replaced by the next call's result, so the method's outcome
            ' depends only on the lookups below.
            Dim matRet As Material = New Material
            matRet.ReturnStatus = False

            'First Check if we pass in the Material Desc Field
            matRet = Material_Function_GetEntity_Using_BothCodeAndDesc(psString)

            ' Material_Function_GetEntity_Using_BothCodeAndDesc has already tried the string as a
            ' code. This branch runs the code query once more, and if it also misses, returns an
            ' empty Material with ReturnStatus False.
            If Not matRet.ReturnStatus Then
                'If we pass in the material code, then check that
                matRet = Material_Function_GetEntity_Using_MatCode(psString)
            End If

            Return matRet

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

    End Function

    ''' <summary>
    ''' Looks up a single material by its numeric ID, using the same first-row pattern and
    ''' ReturnStatus flag as the other lookups.
    ''' </summary>
    Public Function Material_Function_GetEntity_Using_MaterialID(ByVal MatID As Long) As Material

        Dim oList As List(Of Material) = AutomationDB.sp_Materials_SelectRow(MatID).ToList
        Dim result = New Material

        Try

            If oList.Count > 0 Then
                result = oList.First
                result.ReturnStatus = True
            Else
                result.ReturnStatus = False
            End If

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try


        Return result

    End Function
    ''' <summary>
    ''' Treats sString first as a description and then as a code. If one string is the description
    ''' of one material and the code of another, the description match wins. If neither query finds
    ''' a row, an empty Material with ReturnStatus False comes back.
    ''' </summary>
    Public Function Material_Function_GetEntity_Using_BothCodeAndDesc(ByVal sString As String) As Material


        Dim oList As List(Of Material) = AutomationDB.sp_Materials_SelectRowByMatDesc(sString).ToList
        Dim result = New Material
        Try

            If oList.Count > 0 Then
                result = oList.First
                result.ReturnStatus = True
            Else
                ' The second query runs inside the Try, unlike the first query above, so an
                ' exception from this one is logged here instead of reaching the caller.
                oList = AutomationDB.sp_Materials_SelectRowByMatCode(sString).ToList
                If oList.Count > 0 Then
                    result = oList.First
                    result.ReturnStatus = True
                Else
                    result.ReturnStatus = False
                End If

            End If

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Code-only lookup that several methods here use, including the combined lookups and the
    ''' fallback in Material_Function_GetEntity_Using_MatCode_And_MatDesc.
    ''' </summary>
    Public Function Material_Function_GetEntity_Using_MatCode(ByVal MatCode As String) As Material

        Dim oList As List(Of Material) = AutomationDB.sp_Materials_SelectRowByMatCode(MatCode).ToList
        Dim result = New Material

        Try

            If oList.Count > 0 Then
                result = oList.First
                result.ReturnStatus = True
            Else
                result.ReturnStatus = False
            End If

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Returns the first row that the stored procedure gives back. Which material that is depends
    ''' on the procedure's ordering.
    ''' </summary>
    Public Function Material_Function_GetEntity_First_Material() As Material

        Dim oList As List(Of Material) = AutomationDB.sp_Materials_SelectFirstMaterial.ToList
        Dim result = New Material

        Try

            If oList.Count > 0 Then
                result = oList.First
                result.ReturnStatus = True
            Else
                result.ReturnStatus = False
            End If

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Returns the procedure's own result type instead of Material. A miss still gives an empty
    ''' instance with ReturnStatus False.
    ''' </summary>
    Public Function Material_Function_GetEntity_Using_MaterialGUID(ByVal MatGUID As String) As sp_Materials_GetDataFromGUID_Result

        Dim oList As List(Of sp_Materials_GetDataFromGUID_Result) = AutomationDB.sp_Materials_GetDataFromGUID(MatGUID).ToList
        Dim result = New sp_Materials_GetDataFromGUID_Result

        Try

            If oList.Count > 0 Then
                result = oList.First
                result.ReturnStatus = True
            Else
                result.ReturnStatus = False
            End If

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Returns True when the given dimensions match either the material's own XDim and YDim or one
    ''' of its alternate sizes. psNestName may be either a description or a code.
    ''' </summary>
    Public Function Material_Function_Validate_IsFullSheet(ByVal psNestName As String, ByVal psXdim As String, ByVal psYdim As String) As Boolean
        '-----------------------------------------------------------------------------------------------------
        ' PURPOSE: This function will take as input a matgroup (Material Name e.g. Stainless 304 No 4 finish and a Length and height 
        '          amd then check if it is a full sheet or not.  Full sheets should bei n the material table 
        '-----------------------------------------------------------------------------------------------------

        Dim bIsFullSheet As Boolean


        Try
            ' If nothing matches psNestName, this is an empty Material with ReturnStatus False.
            ' The checks below then run against its empty fields instead of stopping early.
            Dim retMaterial = Material_Function_GetEntity_Using_BothCodeAndDesc(psNestName)

            Dim objAlternateSizesL As Scrap_List = GetAllAlternateSizeByMaterialCode(retMaterial.MatCode, False)
            Dim bAlternateSize As Boolean = False

            ' Alternate sizes are compared on trimmed input text only, without GetPaddedDim.
            ' Option Compare Text ignores case here. For example, psXdim " 48 " and psYdim "96"
            ' match an alternate size with XDim "48" and YDim "96".
            For Each objSize In objAlternateSizesL
                ' The loop keeps running after a match, and the flag stays True once it is set.
                If psXdim.Trim = objSize.XDim And psYdim.Trim = objSize.YDim Then
                    bAlternateSize = True
                End If
            Next

            ' Both sides of each comparison pass through GetPaddedDim, so the input and the stored
            ' sizes are put into the same form before they are compared. Both dimensions must
            ' match; there is no check with X and Y swapped.
            If objCommonSettings.GetPaddedDim(psXdim.Trim) = objCommonSettings.GetPaddedDim(retMaterial.XDim) And _
                            objCommonSettings.GetPaddedDim(psYdim.Trim) = objCommonSettings.GetPaddedDim(retMaterial.YDim) Then
                bIsFullSheet = True
            ElseIf bAlternateSize = True Then
                bIsFullSheet = True
            End If

            ' If no test passes, bIsFullSheet keeps its default of False. After a caught exception
            ' there is no Return, so the function also yields False.
            Return bIsFullSheet

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

    End Function

    ''' <summary>
    ''' ReturnValueBoolean True means psMatCode already exists among the materials. The comparison
    ''' trims and upper-cases both sides, so "ss304 " matches a stored "SS304".
    ''' </summary>
    Public Function Material_Function_Validate_Material_Code(ByVal psMatCode As String) As clsReturnValueBase

        Dim objReturnValue = New clsReturnValueBase
        ' The full material list is loaded before the Try, so a failure while loading it reaches
        ' the caller instead of setting ReturnStatus.
        Dim MaterialL As Material_Short_List = Material_Function_Get_All_Materials_ShortList(enumMatSortOrder.MatCode)

        Try
            objReturnValue.ReturnValueBoolean = False

            ' Loop thru to see if we have a material code already exists .. 
            For Each oData In MaterialL
                If oData.MatCode.ToString().Trim.ToUpper = psMatCode.ToString.Trim.ToUpper Then
                    objReturnValue.ReturnValueBoolean = True
                    Exit For
                End If

            Next

        Catch ex As Exception
            ' On a caught error, ReturnValueBoolean stays False. Callers must check ReturnStatus
            ' so they do not read this as "the code does not exist".
            objReturnValue.ReturnStatus = False
            objReturnValue.ReturnStatusMessage = ex.Message
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
        Return objReturnValue

    End Function

    ''' <summary>
    ''' Same existence check as the code validation, but it matches MatDesc against the full
    ''' Material_List loaded in description order.
    ''' </summary>
    Public Function Material_Function_Validate_Material_Description(ByVal psMatDesc As String) As clsReturnValueBase

        Dim objReturnValue = New clsReturnValueBase
        Dim MaterialL As Material_List = Material_Function_Get_All_Materials(enumMatSortOrder.MatDesc)

        Try
            objReturnValue.ReturnValueBoolean = False

            ' Loop thru to see if we have a material description already exists .. 
            For Each oData In MaterialL

                ' ToString is called on each stored MatDesc, so a row whose MatDesc is Nothing
                ' raises an exception. That exception is caught below and sets ReturnStatus False.
                If oData.MatDesc.ToString().Trim.ToUpper = psMatDesc.ToString.Trim.ToUpper Then
                    objReturnValue.ReturnValueBoolean = True
                    Exit For
                End If

            Next

        Catch ex As Exception
            objReturnValue.ReturnStatus = False
            objReturnValue.ReturnStatusMessage = ex.Message
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
        Return objReturnValue

    End Function

    Public Function Material_Function_Return_MatCode_from_MatDesc(ByVal MatDesc As String) As String
        '-----------------------------------------------------------------------------------------------------
        ' PURPOSE: Return the first matcode from a given Material Description.  This ONLY useful where mattype and mat spec only have 1 entry each ..
        '-----------------------------------------------------------------------------------------------------

        Dim oList As List(Of String) = AutomationDB.sp_Materials_GetCodeFromDesc(MatDesc).ToList
        ' An empty string means no row was found, so it cannot be told apart from a stored code
        ' that is itself empty.
        Dim result As String = ""

        Try

            If oList.Count > 0 Then
                result = oList.First
            End If

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Gives the first code returned for MatID, or an empty string when the query returns no rows.
    ''' </summary>
    Public Function Material_Function_Return_MatCode_from_MatID(ByVal MatID As Integer) As String

        Dim oList As List(Of String) = AutomationDB.sp_Materials_GetCodeFromMatID(MatID).ToList
        Dim result As String = ""

        Try

            If oList.Count > 0 Then
                result = oList.First
            End If

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Reverse of the description-to-code lookup: gives the first description returned for MatCode,
    ''' or an empty string on a miss.
    ''' </summary>
    Public Function Material_Function_Return_MatDesc_from_MatCode(ByVal MatCode As String) As String

        Dim oList As List(Of String) = AutomationDB.sp_Materials_GetDescFromCode(MatCode).ToList
        Dim result As String = ""

        Try

            If oList.Count > 0 Then
                result = oList.First
            End If

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

        Return result
    End Function

#End Region

End Class
