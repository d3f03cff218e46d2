' Holds the database connection and folder settings for the application, backed by the Windows
' registry. The constructor reads each value once into private fields. Most come from a
' machine-wide key, and the version year comes from the current user's key. Some getters return
' that cached field, while others reread the registry on each access and so pick up changes made
' elsewhere. Every setter writes straight to the registry, so assigning a property is itself the
' save step.
Imports Microsoft.Win32
Imports System.Xml.Serialization

Public Class DatabaseSettingsLM
    Public Sub New()
        ' Registry.GetValue returns Nothing rather than the default when the key itself is
        ' missing, so without these keys the fields start as Nothing. The default is used only
        ' when the key exists but the value is absent.
        _CurrentDBVersion = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\DBManager", "CurrentDBVersion", "0")
        _dbFolder = Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "dbFolder", "")
        _DataTemplateLocation = Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\DBManager", "dbTemplateFolder", "C:\Router-CIM\Automation\Database\Backups")
        _activeDatabase = Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\DBManager", "dbActiveDatabase", "Test")
        _defaultServer = Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\DBManager", "CurrentServer", ".\RCIMDATASTORE")
        _userName = Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\DBManager", "dbUser", "sa")
        _password = Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\DBManager", "dbCredentials", "<default-db-password>")
        _DataStorageLocation = Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\DBManager", "dbFolder", "c:\ZalrelioData\2020")
        ' This is the only value read from HKEY_CURRENT_USER, so it can differ per user; it serves
        ' only as the suffix of the dataStorageLocation default.
        _CurrentVersionYear = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CurrentAppVersion", "20XX")
        _ExcludedConnectionStrings = Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\DBManager", "ExcludedConnectionStrings", "")
        _ExcludedServerKeys = Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\DBManager", "ExcludedServerKeys", "")
    End Sub
    Private _CurrentDBVersion As String
    ''' <summary>
    ''' Returns the value cached by the constructor, so a registry change made elsewhere after
    ''' construction is not seen here.
    ''' </summary>
    Public Property CurrentDBVersion() As String
        Get
            Return _CurrentDBVersion
        End Get
        Set(ByVal Value As String)
            ' The registry is written before the field, so if SetValue throws, for example without
            ' write access to HKEY_LOCAL_MACHINE, the cached value stays unchanged.
            My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\DBManager\", "CurrentDBVersion", Value)
            _CurrentDBVersion = Value
        End Set
    End Property

    Private _dbFolder As String
    Public Property dbFolder() As String
        Get
            Return _dbFolder
        End Get
        Set(ByVal value As String)
            ' Unlike the other setters, this one changes the field before the registry write, so
            ' if SetValue throws the object keeps the new value while the registry keeps the old
            ' one.
            _dbFolder = value
            ' dataStorageLocation stores a value with the same name, dbFolder, under another key;
            ' the two settings are independent.
            Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "dbFolder", value)
        End Set
    End Property

    Private _DataTemplateLocation As String
    Public Property dataTemplateLocation() As String
        Get
            ' Rereading on every access means the field only mirrors the latest read or write.
            _DataTemplateLocation = Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\DBManager", "dbTemplateFolder", "C:\Router-CIM\Automation\Database\Backups")
            Return _DataTemplateLocation
        End Get
        Set(ByVal value As String)
            Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\DBManager", "dbTemplateFolder", value)
            _DataTemplateLocation = value
        End Set
    End Property

    Private _defaultServer As String
    ''' <summary>
    ''' Declared without a type, so the property is Object; values are converted to String when
    ''' stored in the field.
    ''' </summary>
    Public Property defaultServer
        Get
            _defaultServer = Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\DBManager", "CurrentServer", ".\RCIMDATASTORE")
            Return _defaultServer
        End Get
        Set(ByVal value)
            Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\DBManager", "CurrentServer", value)
            _defaultServer = value
        End Set
    End Property

    Private _userName As String
    Public Property userName() As String
        Get
            _userName = Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\DBManager", "dbUser", "sa")
            Return _userName
        End Get
        Set(ByVal value As String)
            ' The field is not updated here, but the getter reloads it from the registry, so a
            ' read right after this set returns the stored value.
            Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\DBManager", "dbUser", value)
        End Set
    End Property

    Private _password As String
    Public Property password() As String
        Get
            _password = Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\DBManager", "dbCredentials", "<default-db-password>")
            Return _password
        End Get
        Set(ByVal value As String)
            ' As with userName, the getter rereads the registry, so the field needs no update
            ' here.
            Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\DBManager", "dbCredentials", value)
        End Set
    End Property

    Private _ExcludedConnectionStrings As String
    Public Property ExcludedConnectionStrings() As String
        Get
            ' Cached like CurrentDBVersion; the string is empty when the value is missing from an
            ' existing key.
            Return _ExcludedConnectionStrings
        End Get
        Set(ByVal value As String)
            Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\DBManager", "ExcludedConnectionStrings", value)
            _ExcludedConnectionStrings = value
        End Set
    End Property

    Private _ExcludedServerKeys As String
    Public Property ExcludedServerKeys() As String
        Get
            ' Returns the cached string as stored, with no parsing or splitting done here.
            Return _ExcludedServerKeys
        End Get
        Set(ByVal value As String)
            Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\DBManager", "ExcludedServerKeys", value)
            _ExcludedServerKeys = value
        End Set
    End Property

    Private _DataStorageLocation As String
    Public Property dataStorageLocation() As String
        Get
            ' The default is built from the version year read in the constructor. With no
            ' CurrentAppVersion stored, it becomes "c:\ZalrelioData\20XX".
            _DataStorageLocation = Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\DBManager", "dbFolder", "c:\ZalrelioData\" + _CurrentVersionYear)
            Return _DataStorageLocation
        End Get
        Set(ByVal value As String)
            Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\DBManager", "dbFolder", value)
            _DataStorageLocation = value
        End Set
    End Property

    Private _CurrentVersionYear As String
    Private _activeDatabase As String
    Public Property activeDatabase As String
        Get
            ' "Test" is returned only when the key exists but has no dbActiveDatabase value.
            _activeDatabase = Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\DBManager", "dbActiveDatabase", "Test")
            Return _activeDatabase
        End Get
        Set(value As String)
            ' A following read returns this value because the getter reloads it from the registry.
            Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\DBManager", "dbActiveDatabase", value)
        End Set
    End Property

End Class
