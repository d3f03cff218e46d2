Imports Microsoft.Win32

''' <summary>
''' Brings the structure of the open database up to the installed release: runs the schema
''' procedures (f_spCreateTables, f_spCreateStoredProcedures) and records, per connection string,
''' the release the structure was checked against (DBManager\ConnectionStrings_StructureCheck).
''' </summary>
Public Class clsSchemaModifications

    Private Const STRUCTURECHECKKEY As String = "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager\ConnectionStrings_StructureCheck"

    Public Function ExecuteDatabaseSchemaScript(bAutoVersionDB As Boolean, ByRef bDatabaseVersionCheckHasAlreadyOccured As Boolean, psCurrentVersion As String, psDatabaseConnectionString As String) As clsReturnValueBase
        Dim objRet As New clsReturnValueBase
        Try
            If Not bDatabaseVersionCheckHasAlreadyOccured Then
                bsGlobals.AutomationDB.f_spCreateTables()
                bsGlobals.AutomationDB.f_spCreateStoredProcedures()
                bDatabaseVersionCheckHasAlreadyOccured = True
            End If
            If bAutoVersionDB Then
                Registry.SetValue(STRUCTURECHECKKEY, psDatabaseConnectionString, psCurrentVersion)
            End If
        Catch ex As Exception
            objRet.ReturnStatus = False
            objRet.ReturnStatusMessage = ex.Message
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
        Return objRet
    End Function

    ''' <summary>
    ''' True when the version registered in the database is the installed release (Router-CIM
    ''' CurrentVersion); else False, with a message when bShowMessage is set.
    ''' </summary>
    Public Function dbVersioncheck(bShowMessage As Boolean) As Boolean
        Try
            Dim sCurrentVersion As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\", "CurrentVersion", "0"))
            Dim objVersion As VersionRegistration = bsGlobals.AutomationDB.sp_VersionRegistration_GetRow().ToList().FirstOrDefault()
            Dim sDBVersion As String = ""
            If objVersion IsNot Nothing Then
                sDBVersion = objVersion.ProductYear & "." & objVersion.MajorRevision & "." & objVersion.Minor & "." & objVersion.MinorRevision
            End If
            If sDBVersion = sCurrentVersion Then Return True
            If bShowMessage Then
                MsgBox("The database version (" & sDBVersion & ") does not match the installed version (" & sCurrentVersion & ").")
            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
        Return False
    End Function

End Class
