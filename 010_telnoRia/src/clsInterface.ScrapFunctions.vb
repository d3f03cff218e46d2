' Reads and changes scrap-stock and material records through AutomationDB stored procedures, as
' part of the partial clsInterface class. Most methods run one procedure and wrap the result in a
' Scrap, a Scrap_List or a clsReturnValueBase whose ReturnStatus and ReturnInteger fields report
' the outcome. Exceptions raised inside a Try are logged through objExceptHandle and turned into a
' default return value rather than rethrown. FindDeleteScrap ties several methods together: it
' loads base and alternate scrap with GetAllScrapByMaterialCodeBothList, consumes one matching
' piece, then calls SaveChanges and either DeleteScrapByScrapID or UpdateScrap. Option Compare
' Text makes every string comparison in the file case-insensitive.
Option Compare Text
Option Strict On

Imports System.ComponentModel
Imports System.Reflection


Partial Public Class clsInterface
    Implements INotifyPropertyChanged

#Region " Variables and Constants "


#End Region

#Region " Functions "

#Region " Material - Function"

    ''' <summary>
    ''' Returns True when the description lookup yields at least one row. The query runs before the
    ''' Try, so an exception from it reaches the caller and is not logged here.
    ''' </summary>
    Public Function Material_Function_DoesExist_By_MatDesc(ByVal MatDesc As String) As Boolean
        Dim TempResults As List(Of Long?) = AutomationDB.sp_Materials_DoesMatExistFromDesc(MatDesc).ToList
        Dim ReturnValue As Boolean = False
        Try

            If TempResults.Count > 0 Then
                'Material exists
                ReturnValue = True
            Else
                ReturnValue = False
            End If

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return ReturnValue
    End Function

    ''' <summary>
    ''' For each material the procedure reports as having no GUID, calls
    ''' Material_Function_Update_Material_Column_MaterialGUID with that material's ID, converted to
    ''' Integer. If the list is empty, nothing runs.
    ''' </summary>
    Public Sub Material_Function_Utility_CheckForMissingGUIDS()

        Dim listMissingGUID As List(Of Material) = AutomationDB.sp_Materials_SelectAllNoGUID.ToList
        Dim sGUID As String = ""
        Try

            If listMissingGUID.Count > 0 Then
                For Each mat As Material In listMissingGUID
                    sGUID = "{" + Guid.NewGuid.ToString + "}"
                    Material_Function_Update_Material_Column_MaterialGUID(CInt(mat.MaterialID))
                Next
            End If

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

    End Sub

#End Region

#Region " Scrap - Function "

    ''' <summary>
    ''' ReturnStatus starts True and becomes False only if the stored procedure throws. No row count
    ''' is checked, so a scrap ID that matches nothing still reports success.
    ''' </summary>
    Public Function Scrap_Function_Set_On_Hold(ByVal psScrapID As Long) As clsReturnValueBase
        Dim ReturnValue As New clsReturnValueBase
        ReturnValue.ReturnStatus = True

        Try

            AutomationDB.sp_Scrap_Set_On_Hold(psScrapID)

        Catch ex As Exception
            ReturnValue.ReturnStatus = False
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Works like Scrap_Function_Set_On_Hold: ReturnStatus is False only when the procedure throws.
    ''' </summary>
    Public Function Scrap_Function_Make_Available(ByVal psScrapID As Long) As clsReturnValueBase
        Dim ReturnValue As New clsReturnValueBase
        ReturnValue.ReturnStatus = True

        Try

            AutomationDB.sp_Scrap_Make_Available(psScrapID)

        Catch ex As Exception
            ReturnValue.ReturnStatus = False
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Looks up custom IDs by material code, both dimensions and stock type. The procedure takes X
    ''' before Y, which is the reverse of this method's parameter order.
    ''' </summary>
    Public Function Scrap_Function_GetCustomIDFromScrapItem(ByVal psYDim As Decimal, _
                                                       ByVal psXDim As Decimal, _
                                                       ByVal MaterialCode As String, _
                                                       ByVal StockType As Integer) As clsReturnValueBase
        Dim ReturnValue As New clsReturnValueBase
        ReturnValue.ReturnStatus = True
        Try
            Dim objRet As List(Of String)
            objRet = AutomationDB.sp_Scrap_SelectAllCustomIDByXandYDimandMatCode(MaterialCode, psXDim, psYDim, StockType).ToList
            ' ReturnInteger is a status code: 99 with an empty string when no custom ID matches, 0
            ' with the first ID when one or more match.
            If objRet.Count = 0 Then
                ReturnValue.ReturnInteger = 99
                ReturnValue.ReturnValueString = ""
            Else
                ReturnValue.ReturnInteger = 0
                ReturnValue.ReturnValueString = objRet.First
            End If
        Catch ex As Exception
            ReturnValue.ReturnStatus = False
            ReturnValue.ReturnStatusMessage = ex.Message
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Returns Nothing on any exception, so callers must check for it before using the list.
    ''' </summary>
    Public Function Scrap_Function_GetScrapListFromMaterialList(ByVal psMaterialList As Material_List) As Scrap_List
        Dim ReturnScrapValue As Scrap_List

        Try
            ReturnScrapValue = New Scrap_List
            ' Each material adds its own scrap first and then the scrap stored under it as an
            ' alternate. The combined list therefore keeps that base-then-alternate grouping,
            ' material by material.
            For Each mat As Material In psMaterialList
                Dim objList As New Scrap_List
                objList.SetList = AutomationDB.sp_Scrap_SelectAllByMaterialID(mat.MaterialID).ToList
                ReturnScrapValue.InsertList(objList)
                Dim objList2 As New Scrap_List
                objList2.SetList = AutomationDB.sp_Scrap_SelectAllByMaterialIDAlternate(mat.MaterialID).ToList
                ReturnScrapValue.InsertList(objList2)
            Next

            Return ReturnScrapValue
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return Nothing
    End Function

    ''''' <summary>
    ''''' Finds the matching piece of scrap for a given set of criteria
    ''''' The qty is also decreased
    ''''' </summary>
    ''''' <param name="psNestName"></param>
    ''''' <param name="psXdim"></param>
    ''''' <param name="psYdim"></param>
    ''''' <param name="psAccuracy"></param>
    ''''' <returns>object
    ''''' </returns>
    ''''' <remarks></remarks>
    Public Function FindDeleteScrap(ByVal psNestName As String, ByVal psXdim As String, ByVal psYdim As String, ByVal psAccuracy As Integer) As Scrap
        ' Returns Nothing when no scrap matches or when an exception is logged. Otherwise it
        ' returns a detached copy of the matched row.
        Dim objFound As Scrap = Nothing
        Try
            ' The list holds base-material scrap first and alternates after it. Because the loop
            ' exits on the first match, a base piece is always preferred over an alternate of the
            ' same size.
            Dim objList As Scrap_List = Me.GetAllScrapByMaterialCodeBothList(psNestName)
            Dim strX As String
            Dim strY As String
            Dim nPos As Integer
            Dim ctr As Integer

            ' The number of decimals typed in each requested dimension controls how many zeros are
            ' padded back after truncation. A value with no decimal point falls back to
            ' psAccuracy, which means no padding.
            Dim listSplitXDim() As String = psXdim.Split(CChar("."))
            Dim listSplitYDim() As String = psYdim.Split(CChar("."))

            Dim nXDimDecimalPlaces As Integer = psAccuracy
            Dim nYDimDecimalPlaces As Integer = psAccuracy

            If listSplitXDim.Count > 1 Then nXDimDecimalPlaces = listSplitXDim(1).Length
            If listSplitYDim.Count > 1 Then nYDimDecimalPlaces = listSplitYDim(1).Length

            For Each tmpScrap As Scrap In objList
                ' A Nothing CustomID becomes an empty string on the loaded entity itself, and that
                ' entity is the one later handed to UpdateScrap.
                If tmpScrap.CustomID Is Nothing Then tmpScrap.CustomID = ""

                strX = tmpScrap.XDim.Trim
                strY = tmpScrap.YDim.Trim

                ''''' Strip off the accuracy decimal places
                nPos = InStr(1, strX, ".")
                ' Truncates the stored X to psAccuracy digits after the point. If the value has no
                ' point, InStr returns 0 and only the first psAccuracy characters are kept.
                ' Example: "120.5012" with accuracy 2 becomes "120.50".
                strX = Mid(strX, 1, nPos + psAccuracy)
                ' Pads one zero for each requested decimal beyond psAccuracy. Requesting "120.500"
                ' at accuracy 2 adds one zero, giving "120.500", which matches. A stored
                ' "120.5678" would give "120.560" and not match. If fewer decimals are requested
                ' than psAccuracy, the count is negative and the loop does not run.
                For ctr = nXDimDecimalPlaces - psAccuracy To 1 Step -1
                    strX &= "0"
                Next
                nPos = InStr(1, strY, ".")
                ' Y goes through the same truncate-and-pad steps as X, using its own decimal
                ' count.
                strY = Mid(strY, 1, nPos + psAccuracy)
                For ctr = nYDimDecimalPlaces - psAccuracy To 1 Step -1
                    strY &= "0"
                Next
                ''''' Finished striping off the Accuracy amount
                If strX.Trim = psXdim.Trim And strY.Trim = psYdim.Trim And tmpScrap.StockType.Trim <> "3" Then

                    ' Stock type "0" always loses one unit. Any other type loses a unit only when
                    ' its material loads successfully, has AltMatDecreaseQty set, and the quantity
                    ' is still above zero. Otherwise the quantity stays as it was.
                    If tmpScrap.StockType = "0" Then
                        tmpScrap.Qty -= 1
                    Else
                        Dim objMat As Material = Material_Function_GetEntity_Using_MaterialID(CLng(tmpScrap.MaterialID))
                        If objMat.ReturnStatus Then
                            If objMat.AltMatDecreaseQty Then
                                If tmpScrap.Qty > 0 Then tmpScrap.Qty -= 1
                            End If
                        End If
                    End If

                    ' The copy is taken after the decrement, so the returned Qty is the remaining
                    ' quantity. CustomID is not copied across.
                    objFound = New Scrap
                    objFound.Bin = tmpScrap.Bin
                    objFound.Cost = tmpScrap.Cost
                    objFound.Description = tmpScrap.Description
                    objFound.MaterialCode = tmpScrap.MaterialCode
                    objFound.MaterialID = tmpScrap.MaterialID
                    objFound.Priority = tmpScrap.Priority
                    objFound.Qty = tmpScrap.Qty
                    objFound.ScrapID = tmpScrap.ScrapID
                    objFound.StockType = tmpScrap.StockType
                    objFound.XDim = tmpScrap.XDim
                    objFound.YDim = tmpScrap.YDim

                    ' Commits pending context changes, including the Qty change on the tracked
                    ' entity, before the stored procedure delete or update runs.
                    SaveChanges(MethodBase.GetCurrentMethod.Name)

                    ' Only stock type "0" rows are deleted when they reach zero. Other types are
                    ' kept and updated even at zero. Any failure is shown to the user in a message
                    ' box, and the found copy is still returned.
                    If tmpScrap.Qty = 0 And tmpScrap.StockType = "0" Then
                        Dim objDelete As clsReturnValueBase = DeleteScrapByScrapID(tmpScrap.ScrapID)
                        If objDelete.ReturnStatus = False Then
                            MsgBox(objDelete.ReturnStatusMessage)
                        End If
                    Else
                        Dim objUpdate As clsReturnValueBase = UpdateScrap(tmpScrap)
                        If objUpdate.ReturnStatus = False Then
                            MsgBox(objUpdate.ReturnStatusMessage)
                        End If
                    End If
                    ' Stops after the first match, so at most one piece is consumed per call.
                    Exit For
                End If
            Next
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return objFound
    End Function

    Public Function AddScrap(ByVal psMaterialID As Long, ByVal psYdim As String, ByVal psXdim As String, ByVal psQTY As Integer, ByVal psPriority As Integer, ByVal psDescription As String, ByVal psMaterialCode As String) As Boolean
        Dim returnValue As Boolean

        ' The material lookup and the cost calculation run before the Try, so a conversion failure
        ' in either reaches the caller unlogged.
        Dim objMat As Material = Material_Function_GetEntity_Using_MaterialID(psMaterialID)
        Dim dCostPerSheet As Double
        ' Cost is prorated by area: material cost divided by sheet area, times scrap area.
        ' Example: a sheet costing 100 at 1000 x 2000, cut to 500 x 400, gives 100 / 2,000,000 *
        ' 200,000 = 10.
        dCostPerSheet = CDbl(objMat.Cost) / (CDbl(objMat.XDim) * CDbl(objMat.YDim)) * CDbl(psXdim) * CDbl(psYdim)

        'Add additional formatting to remove rounding errors
        dCostPerSheet = CDbl(FormatNumber(dCostPerSheet, 4, TriState.False, TriState.False, TriState.False))
        Try
            Dim objScrap As New Scrap
            objScrap.MaterialID = psMaterialID
            objScrap.YDim = psYdim
            objScrap.XDim = psXdim
            objScrap.Qty = psQTY
            objScrap.Priority = psPriority
            objScrap.Description = psDescription
            objScrap.MaterialCode = psMaterialCode
            objScrap.Cost = CStr(dCostPerSheet)
            ' New scrap is stock type "0", which FindDeleteScrap decrements on every use and
            ' deletes when it reaches zero.
            objScrap.StockType = "0"

            InsertNewScrapData(objScrap)

            returnValue = True
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return returnValue
    End Function

    ''' <summary>
    ''' Returns the first matching row with ReturnStatus True. With no row it returns a new empty
    ''' Scrap with ReturnStatus False, so the result is never Nothing when the query succeeds.
    ''' </summary>
    Public Function GetScrapData(ByVal nScrapID As Integer) As Scrap
        Dim objResult As List(Of Scrap) = AutomationDB.sp_Scrap_SelectRow(CLng(nScrapID)).ToList
        Dim returnValue As New Scrap
        Try
            If objResult.Count > 0 Then
                returnValue = objResult.First
                returnValue.ReturnStatus = True
            Else
                returnValue.ReturnStatus = False
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return returnValue
    End Function

    ''' <summary>
    ''' Returns a list holding at most the first row the procedure yields. It is empty when nothing
    ''' matches.
    ''' </summary>
    Public Function GetScrapData_Consumed(ByVal nScrapID As Integer) As List(Of sp_Scrap_SelectScrapByIDWithWinstoreData_Result)
        Dim objResult As List(Of sp_Scrap_SelectScrapByIDWithWinstoreData_Result) = AutomationDB.sp_Scrap_SelectScrapByIDWithWinstoreData(CLng(nScrapID)).ToList
        Dim returnValue As List(Of sp_Scrap_SelectScrapByIDWithWinstoreData_Result) = New List(Of sp_Scrap_SelectScrapByIDWithWinstoreData_Result)
        Try
            If objResult.Count > 0 Then
                returnValue.Add(objResult.First)
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return returnValue
    End Function

    ''' <summary>
    ''' ReturnInteger receives whatever the insert procedure call returns. ReturnStatus is not set
    ''' here.
    ''' </summary>
    Public Function InsertNewScrapData(ByVal psScrapData As Scrap) As clsReturnValueBase
        Dim ReturnValue As New clsReturnValueBase
        Try
            ReturnValue.ReturnInteger = AutomationDB.sp_Scrap_Insert(psScrapData)
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Returns the new ScrapID from the procedure's first result row. It returns 0 when no row
    ''' comes back or an exception is logged.
    ''' </summary>
    Public Function InsertScrapReturnID(ByVal psScrapData As Scrap) As Long
        Dim ReturnValue As Long = 0
        Try
            Dim ListResults As List(Of Long?)
            ListResults = AutomationDB.sp_Scrap_Insert_Return_ScrapID(psScrapData).ToList
            If ListResults.Count > 0 Then
                ReturnValue = CLng(ListResults(0))
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return ReturnValue
    End Function

    ''' <summary>
    ''' SaveChanges runs first, outside the Try, so tracked edits are committed before the stored
    ''' procedure update. On failure, ReturnStatus is False and the exception message is stored for
    ''' callers such as FindDeleteScrap to display.
    ''' </summary>
    Public Function UpdateScrap(ByVal psScrapData As Scrap) As clsReturnValueBase
        SaveChanges(MethodBase.GetCurrentMethod.Name)
        Dim ReturnValue As New clsReturnValueBase
        Try
            ReturnValue.ReturnInteger = AutomationDB.sp_Scrap_Update(psScrapData)
        Catch ex As Exception
            ReturnValue.ReturnStatus = False
            ReturnValue.ReturnStatusMessage = ex.Message
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return ReturnValue
    End Function

    Public Function UpdateScrapToNewMat(ByVal psMaterialID As String, _
                                    ByVal psMaterialCode As String, ByVal psOldMaterialID As String) As clsReturnValueBase
        Dim ReturnValue As New clsReturnValueBase
        Try
            ' Moves scrap from the old material ID to the new one and its code. A non-numeric ID
            ' string fails in CLng inside the Try, so it is logged rather than thrown.
            ReturnValue.ReturnInteger = AutomationDB.sp_Scrap_UpdateToNewMat(CLng(psOldMaterialID), CLng(psMaterialID), psMaterialCode)
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Replaces the contents of the shared Entity_List_Scrap with every scrap row. Returns Nothing
    ''' when loading fails, so callers must check for it.
    ''' </summary>
    Public Function Scrap_Function_LoadScrapEntityList() As clsReturnValueBase
        Try
            Dim returnVal As New clsReturnValueBase
            Entity_List_Scrap.SetList = AutomationDB.sp_Scrap_SelectAll.ToList

            Return returnVal
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return Nothing
    End Function

    Public Function GetAllScrapList() As Scrap_List
        Dim ReturnValue As Scrap_List = Nothing
        Try
            ReturnValue = New Scrap_List(AutomationDB.sp_Scrap_SelectAll.ToList)
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return ReturnValue
    End Function

    Public Function GetAllScrapByMaterialCodeList(ByVal psMatCode As String) As Scrap_List
        Dim ReturnValue As Scrap_List = Nothing
        Try
            ReturnValue = New Scrap_List(AutomationDB.sp_Scrap_SelectAllByMaterialCode(psMatCode).ToList)
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Appends alternate-material scrap after the base-material scrap. FindDeleteScrap depends on
    ''' this order when it picks the first match.
    ''' </summary>
    Public Function GetAllScrapByMaterialCodeBothList(ByVal psMatCode As String) As Scrap_List
        Dim ReturnValue As Scrap_List = Nothing
        Try
            Dim BaseMat As Scrap_List = New Scrap_List(AutomationDB.sp_Scrap_SelectAllByMaterialCode(psMatCode).ToList)
            Dim AltMat As Scrap_List = New Scrap_List(AutomationDB.sp_Scrap_SelectAllByMaterialCodeAlternate(psMatCode).ToList)
            For Each tmpScrap As Scrap In AltMat
                BaseMat.Add(tmpScrap)
            Next
            ReturnValue = BaseMat
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return ReturnValue
    End Function

    Public Function GetAllScrapByMaterialCode(ByVal psMatCode As String) As Scrap_List
        Dim ReturnValue As Scrap_List = Nothing
        Try
            ReturnValue = New Scrap_List(AutomationDB.sp_Scrap_SelectAllByMaterialCode(psMatCode).ToList)
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return ReturnValue
    End Function

    Public Function GetAllScrapByMaterialIDList(ByVal psMatID As Long) As List(Of Scrap)
        Dim ReturnValue As List(Of Scrap) = Nothing
        Try
            ReturnValue = AutomationDB.sp_Scrap_SelectAllByMaterialID(psMatID).ToList
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Same order as the material-code version: rows for the material ID first, then the alternates
    ''' added to the same list.
    ''' </summary>
    Public Function GetAllScrapByMaterialIDBothList(ByVal psMatID As Long) As List(Of Scrap)
        Dim ReturnValue As List(Of Scrap) = Nothing
        Try
            Dim BaseMatList As List(Of Scrap) = AutomationDB.sp_Scrap_SelectAllByMaterialID(psMatID).ToList
            BaseMatList.AddRange(AutomationDB.sp_Scrap_SelectAllByMaterialIDAlternate(psMatID).ToList)
            ReturnValue = BaseMatList
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return ReturnValue
    End Function

    ''' <summary>
    ''' The count goes into ReturnValueInteger, not the ReturnInteger field the other methods use.
    ''' It is 0 when the procedure returns no row. A count above the Integer range fails in CInt and
    ''' is logged.
    ''' </summary>
    Public Function CountScrapByMaterialID(ByVal psMatID As Long, ByVal psList As Boolean, ByVal psStockType As String) As clsReturnValueBase
        Dim ReturnValue As New clsReturnValueBase
        Try
            Dim objCount As List(Of Nullable(Of Long))


            objCount = AutomationDB.sp_Scrap_SelectAllByMaterialIDCount(psMatID, psStockType).ToList
            If objCount.Count > 0 Then
                ReturnValue.ReturnValueInteger = CInt(objCount.First)
            Else
                ReturnValue.ReturnValueInteger = 0
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod.DeclaringType.FullName, MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return ReturnValue
    End Function

#End Region

#End Region


End Class
