' Exposes per-user database, backup and server-discovery settings as typed properties stored under
' two subkeys of HKEY_CURRENT_USER: one named DBManager and a sibling application subkey. Most
' fields are loaded from the registry when an instance is created. Some getters return that
' snapshot, which only their own setter refreshes. Others read the registry again on every call,
' so they also see changes made by other instances or processes. Flags are stored as "0"/"1" and
' mapped to Boolean, with unrecognised values reading as False, and several getters write a
' default back, so reading a property can change the registry.
Imports Microsoft.Win32

Public Class DatabaseSettings

    'database settings
    Dim _ConnectionStringMetaData As String = "res://*/Data Model.Model1.csdl|res://*/Data Model.Model1.ssdl|res://*/Data Model.Model1.msl"
    ''' <summary>
    ''' Left empty at construction and filled lazily by DatabaseManagerLocation.
    ''' </summary>
    Dim _sDatabaseManagerLocation As String = ""
    ''' <summary>
    ''' Registry.GetValue returns the supplied default when the value name is absent and Nothing
    ''' when the subkey itself does not exist, so any of these fields can start as Nothing on a
    ''' machine where the subkey was never created.
    ''' </summary>
    Dim _UseNamedPipesToSQL As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "UseNamedPipesToSQL", "0")
    Dim _AutoArchiveLastDate As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AutoArchiveLastDate", "")
    Dim _AutomaticBackups As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AutomaticBackups", "-1")
    Dim _DatabaseBackupLocation As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "DatabaseBackupLocation", "C:\Router-CIM\Automation\Database\Backups")
    ''' <summary>
    ''' Reads the same registry value as _activeDatabase below but with an empty default, so the two
    ''' getters built on them differ only when dbActiveDatabase is missing.
    ''' </summary>
    Dim _CurrentlyActiveDatabase As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "dbActiveDatabase", "")
    Dim _SearchForRCIMSQLDATA As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "SearchForRCIMSQLDATA", "")
    Dim _CurrentDBVersion As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "CurrentDBVersion", "0")
    ''' <summary>
    ''' Shares the value name dbFolder with _DataStorageLocation but reads it from the application
    ''' subkey, so the two are independent settings.
    ''' </summary>
    Dim _dbFolder As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "dbFolder", "")
    Dim _SQLServerLocation As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "SQLServerLocation", "0")
    Dim _activeDatabase As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "dbActiveDatabase", "Test")
    Dim _defaultServer As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "CurrentServer", ".\RCIMDATASTORE")
    Dim _userName As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "dbUser", "sa")
    Dim _password As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "dbCredentials", "YOUR_DB_PASSWORD")
    ''' <summary>
    ''' This fixed default is only the construction-time value; the dataStorageLocation getter
    ''' replaces it on every read with a default built from _CurrentVersionYear.
    ''' </summary>
    Dim _DataStorageLocation As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "dbFolder", "c:\ZalrelioData\2020")
    Dim _DataTemplateLocation As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "dbTemplateFolder", "C:\Router-CIM\Automation\Database\Backups")
    ''' <summary>
    ''' Converted from the registry result to Integer at construction, so a stored value that is not
    ''' numeric makes creating the class throw.
    ''' </summary>
    Dim _BackupRetentionDays As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "BackupRetention", "30")
    ''' <summary>
    ''' Held as Integer although the default and the property compare it with strings; VB converts
    ''' between the two, so "1" and 1 both match.
    ''' </summary>
    Dim _EnableBackupRetentionSystem As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "EnableBackupRetentionSystem", "0")
    Dim _BackupLocationIsNetwork As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "BackupLocationIsNetwork", "0")
    Dim _DatabasesMigrated As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "DatabasesMigrated", "0")
    ''' <summary>
    ''' Used here only to build the default folder in dataStorageLocation.
    ''' </summary>
    Dim _CurrentVersionYear As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CurrentAppVersion", "20XX")
    Dim _MultiPostOriginalDatabase As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "MultiPostOriginalDatabase", "")
    Dim _SearchForRCIMSQLDATA2012 As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "SearchForRCIMSQLDATA2012", "1")
    Dim _ExcludedConnectionStrings As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "ExcludedConnectionStrings", "")
    Dim _ExcludedServerKeys As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "ExcludedServerKeys", "")
    Dim _SQLDebugMode As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "SQLDebugMode", "0")


    ''' <summary>
    ''' Only "1" reads as True; a missing, empty or unexpected value reads as False. The setter
    ''' writes the registry before the cached field, and both end up holding the same "0"/"1"
    ''' string.
    ''' </summary>
    Property DatabasesMigrated As Boolean
        Get
            Select Case _DatabasesMigrated
                Case "0"
                    Return False
                Case "1"
                    Return True
                Case Else
                    Return False
            End Select
        End Get
        Set(value As Boolean)
            If value = True Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "DatabasesMigrated", "1")
                _DatabasesMigrated = "1"

            Else
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "DatabasesMigrated", "0")
                _DatabasesMigrated = "0"
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same "1"-only mapping as DatabasesMigrated. The setter sets the field first and then writes
    ''' that field's value, so registry and cache always hold the same string.
    ''' </summary>
    Property BackupLocationIsNetwork As Boolean
        Get
            Select Case _BackupLocationIsNetwork
                Case "1"
                    Return True
                Case Else
                    Return False
            End Select
        End Get
        Set(value As Boolean)

            If value = True Then
                _BackupLocationIsNetwork = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "BackupLocationIsNetwork", _BackupLocationIsNetwork)
            Else
                _BackupLocationIsNetwork = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "BackupLocationIsNetwork", _BackupLocationIsNetwork)
            End If

        End Set
    End Property

    ''' <summary>
    ''' The Integer field is compared with "1" through VB conversion. In the setter, assigning "1"
    ''' or "0" stores an Integer, which the registry call writes as a numeric value rather than
    ''' text. The getter accepts either form because the field was converted to Integer at
    ''' construction.
    ''' </summary>
    Property EnableBackupRetentionSystem As Boolean
        Get
            If _EnableBackupRetentionSystem = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)

            If value = True Then
                _EnableBackupRetentionSystem = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "EnableBackupRetentionSystem", _EnableBackupRetentionSystem)
            Else
                _EnableBackupRetentionSystem = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "EnableBackupRetentionSystem", _EnableBackupRetentionSystem)
            End If


        End Set
    End Property

    ''' <summary>
    ''' Returns the construction-time snapshot (default 30). The setter caches and writes the number
    ''' as given, with no range check, so zero or negative values are stored unchanged.
    ''' </summary>
    Property BackupRetention As Integer
        Get
            Return _BackupRetentionDays
        End Get
        Set(value As Integer)
            _BackupRetentionDays = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "BackupRetention", _BackupRetentionDays)
        End Set
    End Property

    ''' <summary>
    ''' Reads the registry again on each get. The setter touches only the registry, and the next get
    ''' picks the new value up.
    ''' </summary>
    Property password As String
        Get

            _password = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "dbCredentials", "YOUR_DB_PASSWORD")
            Return _password
        End Get
        Set(value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "dbCredentials", value)
        End Set
    End Property

    ''' <summary>
    ''' Read again on every get, so the field only mirrors the most recent read or write; the setter
    ''' writes the registry before caching.
    ''' </summary>
    Property dataStorageLocation As String
        Get
            ' The default path depends on the stored app version, e.g. "c:\ZalrelioData\20XX" when
            ' CurrentAppVersion is missing.
            _DataStorageLocation = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "dbFolder", "c:\ZalrelioData\" & _CurrentVersionYear)
            Return _DataStorageLocation
        End Get
        Set(value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "dbFolder", value)
            _DataStorageLocation = value
        End Set
    End Property

    ''' <summary>
    ''' Follows the same read-again pattern as dataStorageLocation, with a fixed default that is the
    ''' same folder as the initial DatabaseBackupLocation default.
    ''' </summary>
    Property dataTemplateLocation As String
        Get
            _DataTemplateLocation = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "dbTemplateFolder", "C:\Router-CIM\Automation\Database\Backups")
            Return _DataTemplateLocation
        End Get
        Set(value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "dbTemplateFolder", value)
            _DataTemplateLocation = value
        End Set
    End Property


    ''' <summary>
    ''' Read again on each get with "sa" as the default. The setter writes only the registry, and
    ''' the following get returns the new name.
    ''' </summary>
    Property userName As String
        Get

            _userName = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "dbUser", "sa")

            Return _userName
        End Get
        Set(value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "dbUser", value)

        End Set
    End Property

    ''' <summary>
    ''' Returns "0" rather than an empty string when the value name is missing, so callers test for
    ''' "0" to detect an unset location.
    ''' </summary>
    Property SQLServerLocation As String
        Get
            _SQLServerLocation = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "SQLServerLocation", "0")
            Return _SQLServerLocation
        End Get
        Set(value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "SQLServerLocation", value)
        End Set
    End Property

    ''' <summary>
    ''' Shares dbActiveDatabase with CurrentlyActiveDatabase. This getter falls back to "Test" where
    ''' the other returns "", so the two disagree only when the value is missing.
    ''' </summary>
    Property activeDatabase As String
        Get
            _activeDatabase = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "dbActiveDatabase", "Test")
            Return _activeDatabase
        End Get
        Set(value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "dbActiveDatabase", value)
        End Set
    End Property


    ''' <summary>
    ''' Declared without a type, so the property is Object, while the cached field converts the
    ''' value to String. The default ".\RCIMDATASTORE" is SQL Server notation for a named instance
    ''' on the local machine.
    ''' </summary>
    Property defaultServer
        Get
            _defaultServer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "CurrentServer", ".\RCIMDATASTORE")
            Return _defaultServer
        End Get
        Set(value)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "CurrentServer", value)
            _defaultServer = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the snapshot taken from the application subkey at construction; only this setter
    ''' refreshes it.
    ''' </summary>
    Property dbFolder As String
        Get
            Return _dbFolder
        End Get
        Set(value As String)
            'recommended location is C:\SQLData
            _dbFolder = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "dbFolder", value)
        End Set
    End Property

    ''' <summary>
    ''' Construction-time snapshot with "0" as default. The setter writes through
    ''' My.Computer.Registry and then updates the cache.
    ''' </summary>
    Property CurrentDBVersion As String
        Get
            Return _CurrentDBVersion
        End Get
        Set(value As String)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager\", "CurrentDBVersion", value)
            _CurrentDBVersion = value
        End Set
    End Property

    ''' <summary>
    ''' An empty field is treated as first use: True is returned and "1" is persisted. Because the
    ''' registry default here is "" and VB compares Nothing equal to "", both a missing value name
    ''' and a missing subkey land in that branch. Example: stored "2" skips it and returns False
    ''' without rewriting.
    ''' </summary>
    Property SearchForRCIMSQLDATA As Boolean
        Get
            If _SearchForRCIMSQLDATA = "" Then
                _SearchForRCIMSQLDATA = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "SearchForRCIMSQLDATA", "1")
                Return True
            Else

                Select Case _SearchForRCIMSQLDATA
                    Case "0"
                        Return False
                    Case "1"
                        Return True
                    Case Else
                        Return False
                End Select
            End If
        End Get
        Set(value As Boolean)
            If value = True Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "SearchForRCIMSQLDATA", "1")
                _SearchForRCIMSQLDATA = "1"
            Else
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "SearchForRCIMSQLDATA", "0")
                _SearchForRCIMSQLDATA = "0"
            End If
        End Set
    End Property

    ''' <summary>
    ''' Unlike SearchForRCIMSQLDATA, the registry default is already "1". The empty branch is
    ''' reached only when an empty string is stored or the subkey is missing, which leaves the field
    ''' Nothing.
    ''' </summary>
    Property SearchForRCIMSQLDATA2012 As Boolean
        Get
            If _SearchForRCIMSQLDATA2012 = "" Then
                _SearchForRCIMSQLDATA2012 = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "SearchForRCIMSQLDATA2012", "1")
                Return True
            Else

                Select Case _SearchForRCIMSQLDATA2012
                    Case "0"
                        Return False
                    Case "1"
                        Return True
                    Case Else
                        Return False
                End Select
            End If
        End Get
        Set(value As Boolean)
            If value = True Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "SearchForRCIMSQLDATA2012", "1")
                _SearchForRCIMSQLDATA2012 = "1"
            Else
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "SearchForRCIMSQLDATA2012", "0")
                _SearchForRCIMSQLDATA2012 = "0"
            End If
        End Set
    End Property

    ''' <summary>
    ''' Read again on each get with an empty default. The setter caches and writes dbActiveDatabase,
    ''' the same value activeDatabase reads.
    ''' </summary>
    Property CurrentlyActiveDatabase As String
        Get
            _CurrentlyActiveDatabase = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "dbActiveDatabase", "")
            Return _CurrentlyActiveDatabase
        End Get
        Set(value As String)
            _CurrentlyActiveDatabase = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "dbActiveDatabase", value)
        End Set
    End Property

    ReadOnly Property ConnectionStringMetaData As String
        Get
            Return _ConnectionStringMetaData
        End Get
    End Property

    ''' <summary>
    ''' Loaded on first read and then kept. If the registry yields an empty string or Nothing, the
    ''' lookup repeats on every call until a non-empty path is stored.
    ''' </summary>
    ReadOnly Property DatabaseManagerLocation As String
        Get
            If String.IsNullOrEmpty(_sDatabaseManagerLocation) Then
                _sDatabaseManagerLocation = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "AppFolder", "")

            End If
            Return _sDatabaseManagerLocation
        End Get
    End Property

    ''' <summary>
    ''' Snapshot from the application subkey; only "1" reads as True. The setter writes the registry
    ''' before updating the cache.
    ''' </summary>
    Property UseNamedPipesToSQL As Boolean
        Get
            Select Case _UseNamedPipesToSQL
                Case "0"
                    Return False
                Case "1"
                    Return True
                Case Else
                    Return False
            End Select
        End Get
        Set(value As Boolean)

            If value = True Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "UseNamedPipesToSQL", "1")
                _UseNamedPipesToSQL = "1"
            Else
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "UseNamedPipesToSQL", "0")
                _UseNamedPipesToSQL = "0"
            End If

        End Set
    End Property


    ''' <summary>
    ''' Returns the cached date, parsed from its stored text. On first use (empty field) it returns
    ''' yesterday, caches yesterday's short date and writes today's short date to the registry, so a
    ''' later session reads a stored value. Example: on day D the first call returns D minus one
    ''' day.
    ''' </summary>
    Property AutoArchiveLastDate As Date
        Get


            ' Defaults to midnight yesterday; this is kept whenever the stored text is missing.
            Dim dResult As Date = Now.Date.AddDays(-1)

            Try
                If _AutoArchiveLastDate = "" Then
                    _AutoArchiveLastDate = dResult.Date.ToShortDateString
                    Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AutoArchiveLastDate", Now.Date.ToShortDateString)
                Else
                    ' Converts String to Date implicitly under the current culture. Text that is
                    ' not a date throws InvalidCastException, and the Catch block below handles it
                    ' with the same fallback as first use.
                    dResult = _AutoArchiveLastDate
                End If
            Catch ex As Exception
                dResult = Now.Date.AddDays(-1) 'set the date to be yesterday, because logging starts at day level detail
                _AutoArchiveLastDate = dResult.Date.ToShortDateString
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AutoArchiveLastDate", Now.Date.ToShortDateString)

            End Try


            Return dResult
        End Get
        Set(value As Date)
            ' value.Date drops the time of day; both the registry value and the String field
            ' receive the text form of that date.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AutoArchiveLastDate", value.Date)
            _AutoArchiveLastDate = value.Date
        End Set
    End Property

    ''' <summary>
    ''' Read again on every get and returned as raw text, with "-1" when unset; callers interpret
    ''' the string themselves.
    ''' </summary>
    Property AutomaticBackups As String
        Get
            _AutomaticBackups = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AutomaticBackups", "-1")
            Return _AutomaticBackups
        End Get
        Set(value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AutomaticBackups", value)
            _AutomaticBackups = value
        End Set
    End Property

    ''' <summary>
    ''' Construction-time snapshot; the setter writes the registry and then caches the new folder.
    ''' </summary>
    Property DatabaseBackupLocation As String
        Get
            Return _DatabaseBackupLocation
        End Get
        Set(value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "DatabaseBackupLocation", value)
            _DatabaseBackupLocation = value
        End Set

    End Property

    ''' <summary>
    ''' 99 marks a missing value. Every read rewrites the stored value in normalised form: 1 stays
    ''' 1, and anything else becomes 0. Example: a stored 5 returns False and is overwritten with 0.
    ''' A missing subkey gives Nothing, which converts to 0, so the result is False and the subkey
    ''' is created with 0.
    ''' </summary>
    Public Property ScanNetworkForAvailableSQLServers As Boolean
        Get
            Dim bResult As Boolean = False
            Dim iScanSetting As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "ScanNetworkForAvailableSQLServers", 99)

            If iScanSetting = 99 Then
                bResult = False
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "ScanNetworkForAvailableSQLServers", 0)
            ElseIf iScanSetting = 1 Then
                bResult = True
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "ScanNetworkForAvailableSQLServers", 1)
            Else
                bResult = False
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "ScanNetworkForAvailableSQLServers", 0)
            End If

            Return bResult
        End Get
        Set(value As Boolean)

            If value Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "ScanNetworkForAvailableSQLServers", 1)
            Else
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "ScanNetworkForAvailableSQLServers", 0)
            End If
        End Set
    End Property

    ''' <summary>
    ''' 99 marks a missing value, and only that case writes 0 back; other non-1 values read as False
    ''' but stay as stored. The value is read into a Nullable, so a missing subkey gives Nothing.
    ''' The comparisons then yield Nothing, which If treats as False, so the result is False and
    ''' nothing is written.
    ''' </summary>
    Public Property BypassServerEnumEntirely As Boolean
        Get
            Dim bResult As Boolean = False

            'set false on first use/config file not found

            Dim dbv As Nullable(Of Integer) = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "BypassServerEnumEntirely", 99)


            If dbv = 99 Then
                bResult = False
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "BypassServerEnumEntirely", 0)

            ElseIf dbv = 1 Then
                bResult = True


            Else
                bResult = False

            End If

            Return bResult
        End Get
        Set(value As Boolean)

            If value Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "BypassServerEnumEntirely", 1)
            Else
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "BypassServerEnumEntirely", 0)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A stored 0 or a missing value name becomes 180 and is written back, so later reads skip this
    ''' branch. If the subkey is missing, dbv is Nothing, the comparison is not True, and Nothing is
    ''' returned as is.
    ''' </summary>
    Property ContextTimeOut As Nullable(Of Integer)
        Get
            Dim dbv As Nullable(Of Integer) = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ContextTimeOut", 0)

            If dbv = 0 Then
                dbv = 180
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ContextTimeOut", dbv)

            End If

            Return dbv
        End Get
        Set(value As Nullable(Of Integer))
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ContextTimeOut", value)
        End Set
    End Property

    ''' <summary>
    ''' Returned and stored as one unparsed string taken from the construction snapshot; the setter
    ''' writes the registry before caching.
    ''' </summary>
    Property ExcludedConnectionStrings As String
        Get
            Return _ExcludedConnectionStrings
        End Get
        Set(value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "ExcludedConnectionStrings", value)
            _ExcludedConnectionStrings = value
        End Set
    End Property

    ''' <summary>
    ''' Same snapshot-and-write pattern as ExcludedConnectionStrings; any separators inside the
    ''' string are handled by callers.
    ''' </summary>
    Property ExcludedServerKeys As String
        Get
            Return _ExcludedServerKeys
        End Get
        Set(value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "ExcludedServerKeys", value)
            _ExcludedServerKeys = value
        End Set
    End Property

    ''' <summary>
    ''' The string field is compared with numbers, so VB converts it numerically: "1" gives True,
    ''' and "0" or any other number gives False. The setter writes the registry and then caches the
    ''' matching "1"/"0" string.
    ''' </summary>
    Property SQLDebugMode As Boolean
        Get
            If _SQLDebugMode = 0 Then
                Return False
            ElseIf _SQLDebugMode = 1 Then
                Return True

            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If value Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "SQLDebugMode", "1")

            Else
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "SQLDebugMode", "0")
            End If

            _SQLDebugMode = If(value, "1", "0")
        End Set
    End Property

    ''' <summary>
    ''' Read again on each get with an empty default. The setter writes only the registry, and the
    ''' next get returns what was stored.
    ''' </summary>
    Property MultiPostOriginalDatabase As String
        Get
            _MultiPostOriginalDatabase = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "MultiPostOriginalDatabase", "")


            Return _MultiPostOriginalDatabase
        End Get
        Set(value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "MultiPostOriginalDatabase", value)
        End Set
    End Property

End Class
