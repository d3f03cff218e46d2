' Makes the module's string comparisons case-insensitive. The module holds process-wide objects
' that must be assigned before use: the exception handler, settings, database and version info. It
' also provides a registry-backed LocalDBServer flag and a helper that wraps a SQL connection
' string for Entity Framework.
Option Compare Text
Imports rcGlobalExceptionHandler
Imports valtaVan

Public Module bsGlobals

    Public objExceptHandle As clsExceptionHandler
    Friend objCommonSettings As clsSettings
    Public AutomationDB As CurrentDatabase
    Public DatabaseVersionInfo As clsDBVersionInfo
    Private _LocalDBServer As Boolean

    Public Property ShutdownTimerHasFired As Boolean = False


    Public Property LocalDBServer As Boolean
        Get

            ' The value is read fresh on every get. A missing value yields the default "0" and so
            ' True. A missing key makes GetValue return Nothing, which CStr turns into a string
            ' that is not "0", so the result is False.
            If CStr(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "SQLServerLocation", "0")) = "0" Then
                _LocalDBServer = True

            Else
                _LocalDBServer = False

            End If

            Return _LocalDBServer


        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "SQLServerLocation", "0")
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "SQLServerLocation", "1")
            End If
            _LocalDBServer = value
        End Set
    End Property

    Function Return_An_Entity_Connection_String(ByVal sConnectionString As String) As String

        Try
            Dim eScB As New System.Data.Entity.Core.EntityClient.EntityConnectionStringBuilder

            eScB.Metadata = objCommonSettings.DatabaseSettings.ConnectionStringMetaData
            eScB.Provider = "System.Data.SqlClient"
            eScB.ProviderConnectionString = sConnectionString

            Return (eScB.ToString)
        Catch ex As Exception
            ' On failure the error is reported, and the function then ends without a Return,
            ' giving Nothing. This requires objExceptHandle to be assigned already.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

    End Function

End Module
