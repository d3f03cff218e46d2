' Defines the data contracts the service exchanges for machine configuration, machine lists,
' global and replication settings, and front-set parts. Every class is a plain holder: private
' fields are exposed through properties marked DataMember, and the serializer reads and writes
' through those accessors, so there is no validation, conversion or cross-field rule anywhere. The
' list classes create an empty list in their constructor, but DataContractSerializer does not run
' constructors when it deserializes, so a list element missing from the payload leaves its
' property Nothing. Explicit Name values fix the element names, so renaming a property keeps the
' wire format but changing a Name breaks it.
Imports System.Runtime.Serialization
Imports cimGlobalErrorHandler
Imports System.ServiceProcess
Imports System.Management

Namespace ServiceDataContracts

    ''' <summary>
    ''' Basic configuration information for a machine
    ''' </summary>
    <DataContract(Name:="DC_Machine_Basic")>
    Public Class DC_Machine_Basic

        ''' <summary>
        ''' All six strings start as Nothing and stay that way unless set or supplied in the
        ''' payload; nothing here checks that the GUID members hold GUID text.
        ''' </summary>
        Private _ConfigurationGUID, _MachineGUID, _MachineName, _JobTemplate, _NCCodeLocation, _NCCodeExtension As String
        ''' <summary>
        ''' A Double defaults to 0.0, so a missing YieldPercentThreshold element deserializes as 0
        ''' rather than as "no value".
        ''' </summary>
        Private _YieldPercentThreshold As Double
        Private _OutputFolderLocation As String

        ''' <summary>
        ''' DataContractSerializer writes members in alphabetical order of their Name unless Order
        ''' is set, so on the wire ConfigurationGUID comes first and YieldPercentThreshold last,
        ''' whatever the declaration order.
        ''' </summary>
        <DataMember(Name:="ConfigurationGUID")>
        Public Property ConfigurationGUID As String
            Get
                Return _ConfigurationGUID
            End Get
            Set(value As String)
                _ConfigurationGUID = value
            End Set
        End Property

        <DataMember(Name:="MachineGUID")>
        Public Property MachineGUID As String
            Get
                Return _MachineGUID
            End Get
            Set(value As String)
                _MachineGUID = value
            End Set
        End Property

        <DataMember(Name:="MachineName")>
        Public Property MachineName As String
            Get
                Return _MachineName
            End Get
            Set(value As String)
                _MachineName = value
            End Set
        End Property

        <DataMember(Name:="JobTemplate")>
        Public Property JobTemplate As String
            Get
                Return _JobTemplate
            End Get
            Set(value As String)
                _JobTemplate = value
            End Set
        End Property

        <DataMember(Name:="NCCodeLocation")>
        Public Property NCCodeLocation As String
            Get
                Return _NCCodeLocation
            End Get
            Set(value As String)
                _NCCodeLocation = value
            End Set
        End Property

        <DataMember(Name:="NCCodeExtension")>
        Public Property NCCodeExtension As String
            Get
                Return _NCCodeExtension
            End Get
            Set(value As String)
                _NCCodeExtension = value
            End Set
        End Property

        ''' <summary>
        ''' Stored as given with no range check, so values such as 150.0 or -5.0 pass through
        ''' unchanged.
        ''' </summary>
        <DataMember(Name:="YieldPercentThreshold")>
        Public Property YieldPercentThreshold As Double
            Get
                Return _YieldPercentThreshold
            End Get
            Set(value As Double)
                _YieldPercentThreshold = value
            End Set
        End Property

        ''' <summary>
        ''' Declared on its own line but serialized exactly like the other string members.
        ''' </summary>
        <DataMember(Name:="OutputFolderLocation")>
        Public Property OutputFolderLocation As String
            Get
                Return _OutputFolderLocation
            End Get
            Set(value As String)
                _OutputFolderLocation = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Holds a list of DC_Machine items under the element name MachineList; the list is the only
    ''' member.
    ''' </summary>
    <DataContract>
    Public Class DC_MachineLists

        ''' <summary>
        ''' Shared by the constructor and the property, so replacing the property replaces this
        ''' field.
        ''' </summary>
        Private _MachineList As List(Of DC_Machine)

        ''' <summary>
        ''' Default constructor
        ''' </summary>
        Public Sub New()
            'Default constructor
            MachineList = New List(Of DC_Machine)
        End Sub

        ''' <summary>
        ''' A caller using New gets an empty list, but a deserialized instance gets only what the
        ''' payload holds, which is Nothing if the element is absent, so callers should check for
        ''' Nothing before iterating.
        ''' </summary>
        <DataMember(Name:="MachineList")>
        Public Property MachineList As List(Of DC_Machine)
            Get
                Return _MachineList
            End Get
            Set(value As List(Of DC_Machine))
                ' Accepts Nothing and replaces the list the constructor made without copying it,
                ' so the caller and this object then share the same list instance.
                _MachineList = value
            End Set
        End Property
    End Class
    ''' <summary>
    ''' Mirrors DC_MachineLists but with DC_Machine_Basic items; both use the element name
    ''' MachineList, so only the contract types of the class and its items tell the two payloads
    ''' apart.
    ''' </summary>
    <DataContract>
    Public Class DC_MachineLists_Basic

        Private _MachineList As List(Of DC_Machine_Basic)

        ''' <summary>
        ''' Default constructor
        ''' </summary>
        Public Sub New()
            'Default constructor
            MachineList = New List(Of DC_Machine_Basic)
        End Sub

        <DataMember(Name:="MachineList")>
        Public Property MachineList As List(Of DC_Machine_Basic)
            Get
                Return _MachineList
            End Get
            Set(value As List(Of DC_Machine_Basic))
                ' Like the full list class, the setter stores the given reference as is, including
                ' Nothing.
                _MachineList = value
            End Set
        End Property
    End Class
    ''' <summary>
    ''' Gathers application-wide settings in one contract: password protection, job history, e-mail
    ''' notification, a failed-jobs folder and a set of replication values that largely mirror
    ''' DC_ReplicationSettings.
    ''' </summary>
    <DataContract()>
    Public Class DC_GlobalSettings
        ''' <summary>
        ''' A string key held as text; this class does not generate it or check its format.
        ''' </summary>
        Private _primGUID As String
        ''' <summary>
        ''' Boolean? allows three states: True, False and Nothing. Nothing is what an unset property
        ''' or a nil element gives, so readers must decide how to treat it.
        ''' </summary>
        Private _EnableSettingsPassword As Boolean?
        Private _SettingsPassword As String
        ''' <summary>
        ''' Kept as text with no parsing here, so any conversion to a number or a time span, and its
        ''' failure on bad input, happens wherever the value is read.
        ''' </summary>
        Private _JobHistoryTime As String
        Private _EnableEmailNotification As Boolean?
        Private _SendingAddress As String
        Private _AccountPassword As String
        Private _SMTPHostAddress As String
        ''' <summary>
        ''' The port is held as text, so "587" and "abc" are both accepted here; any conversion to a
        ''' number happens where the value is read.
        ''' </summary>
        Private _SMTPPort As String
        Private _UseSSL As Boolean?
        ''' <summary>
        ''' One string for the whole list; this class does no splitting or address checking, so the
        ''' separator convention lives with whatever code reads it.
        ''' </summary>
        Private _EmailAddressList As String
        Private _DefaultFailedJobsFolder As String
        ''' <summary>
        ''' From here the replication members repeat DC_ReplicationSettings, but several names
        ''' differ in case or wording (ReplicationSnapShotPath against SnapshotPath, SnapShotAgent
        ''' against SnapshotAgent, UseReplication against ReplicationEnabled), so copying between
        ''' the two needs an explicit member-by-member mapping.
        ''' </summary>
        Private _ReplicationSnapShotPath As String
        Private _PublicationName As String
        Private _SQLServerLogonAccount As String
        Private _SQLServerLogonPassword As String
        Private _SnapShotAgentAccount As String
        Private _SnapShotAgentPassword As String
        Private _MergeAgentAccount As String
        Private _MergeAgentPassword As String
        Private _ReplicatedDBName As String
        Private _DistributionDBName As String
        ''' <summary>
        ''' Nullable here, while DC_ReplicationSettings uses a plain Boolean, so mapping Nothing
        ''' across to that class has to pick True or False.
        ''' </summary>
        Private _UseReplication As Boolean?

        <DataMember(Name:="primGUID")>
        Public Property primGUID() As String
            Get
                Return _primGUID
            End Get
            Set(value As String)
                _primGUID = value
            End Set
        End Property

        ''' <summary>
        ''' When the value is Nothing, DataContractSerializer writes the element marked nil by
        ''' default, because EmitDefaultValue is not set to False.
        ''' </summary>
        <DataMember(Name:="EnableSettingsPassword")>
        Public Property EnableSettingsPassword() As Boolean?
            Get
                Return _EnableSettingsPassword
            End Get
            Set(value As Boolean?)
                _EnableSettingsPassword = value
            End Set
        End Property

        ''' <summary>
        ''' Stored and serialized as given; no hashing or transformation happens in this class.
        ''' </summary>
        <DataMember(Name:="SettingsPassword")>
        Public Property SettingsPassword() As String
            Get
                Return _SettingsPassword
            End Get
            Set(value As String)
                _SettingsPassword = value
            End Set
        End Property

        <DataMember(Name:="JobHistoryTime")>
        Public Property JobHistoryTime() As String
            Get
                Return _JobHistoryTime
            End Get
            Set(value As String)
                _JobHistoryTime = value
            End Set
        End Property

        <DataMember(Name:="EnableEmailNotification")>
        Public Property EnableEmailNotification() As Boolean?
            Get
                Return _EnableEmailNotification
            End Get
            Set(value As Boolean?)
                _EnableEmailNotification = value
            End Set
        End Property

        <DataMember(Name:="SendingAddress")>
        Public Property SendingAddress() As String
            Get
                Return _SendingAddress
            End Get
            Set(value As String)
                _SendingAddress = value
            End Set
        End Property

        <DataMember(Name:="AccountPassword")>
        Public Property AccountPassword() As String
            Get
                Return _AccountPassword
            End Get
            Set(value As String)
                _AccountPassword = value
            End Set
        End Property

        <DataMember(Name:="SMTPHostAddress")>
        Public Property SMTPHostAddress() As String
            Get
                Return _SMTPHostAddress
            End Get
            Set(value As String)
                _SMTPHostAddress = value
            End Set
        End Property

        ''' <summary>
        ''' The Name matches the property, so the element is SMTPPort, and its content is whatever
        ''' text was assigned.
        ''' </summary>
        <DataMember(Name:="SMTPPort")>
        Public Property SMTPPort() As String
            Get
                Return _SMTPPort
            End Get
            Set(value As String)
                _SMTPPort = value
            End Set
        End Property

        <DataMember(Name:="UseSSL")>
        Public Property UseSSL() As Boolean?
            Get
                Return _UseSSL
            End Get
            Set(value As Boolean?)
                _UseSSL = value
            End Set
        End Property

        <DataMember(Name:="EmailAddressList")>
        Public Property EmailAddressList() As String
            Get
                Return _EmailAddressList
            End Get
            Set(value As String)
                _EmailAddressList = value
            End Set
        End Property

        <DataMember(Name:="DefaultFailedJobsFolder")>
        Public Property DefaultFailedJobsFolder() As String
            Get
                Return _DefaultFailedJobsFolder
            End Get
            Set(value As String)
                _DefaultFailedJobsFolder = value
            End Set
        End Property

        ''' <summary>
        ''' The element name ReplicationSnapShotPath differs from the SnapshotPath element of
        ''' DC_ReplicationSettings, so the two contracts cannot be read into each other directly.
        ''' </summary>
        <DataMember(Name:="ReplicationSnapShotPath")>
        Public Property ReplicationSnapShotPath() As String
            Get
                Return _ReplicationSnapShotPath
            End Get
            Set(value As String)
                _ReplicationSnapShotPath = value
            End Set
        End Property

        <DataMember(Name:="PublicationName")>
        Public Property PublicationName() As String
            Get
                Return _PublicationName
            End Get
            Set(value As String)
                _PublicationName = value
            End Set
        End Property

        <DataMember(Name:="SQLServerLogonAccount")>
        Public Property SQLServerLogonAccount() As String
            Get
                Return _SQLServerLogonAccount
            End Get
            Set(value As String)
                _SQLServerLogonAccount = value
            End Set
        End Property

        <DataMember(Name:="SQLServerLogonPassword")>
        Public Property SQLServerLogonPassword() As String
            Get
                Return _SQLServerLogonPassword
            End Get
            Set(value As String)
                _SQLServerLogonPassword = value
            End Set
        End Property

        ''' <summary>
        ''' The capital S in SnapShot is part of the element name, and data contract names are
        ''' case-sensitive, so a payload that says SnapshotAgentAccount will not fill this member.
        ''' </summary>
        <DataMember(Name:="SnapShotAgentAccount")>
        Public Property SnapShotAgentAccount() As String
            Get
                Return _SnapShotAgentAccount
            End Get
            Set(value As String)
                _SnapShotAgentAccount = value
            End Set
        End Property

        <DataMember(Name:="SnapShotAgentPassword")>
        Public Property SnapShotAgentPassword() As String
            Get
                Return _SnapShotAgentPassword
            End Get
            Set(value As String)
                _SnapShotAgentPassword = value
            End Set
        End Property

        <DataMember(Name:="MergeAgentAccount")>
        Public Property MergeAgentAccount() As String
            Get
                Return _MergeAgentAccount
            End Get
            Set(value As String)
                _MergeAgentAccount = value
            End Set
        End Property

        <DataMember(Name:="MergeAgentPassword")>
        Public Property MergeAgentPassword() As String
            Get
                Return _MergeAgentPassword
            End Get
            Set(value As String)
                _MergeAgentPassword = value
            End Set
        End Property

        <DataMember(Name:="ReplicatedDBName")>
        Public Property ReplicatedDBName() As String
            Get
                Return _ReplicatedDBName
            End Get
            Set(value As String)
                _ReplicatedDBName = value
            End Set
        End Property

        <DataMember(Name:="DistributionDBName")>
        Public Property DistributionDBName() As String
            Get
                Return _DistributionDBName
            End Get
            Set(value As String)
                _DistributionDBName = value
            End Set
        End Property

        ''' <summary>
        ''' Written last on the wire because members are sorted by name and this one sorts after all
        ''' the others.
        ''' </summary>
        <DataMember(Name:="UseReplication")>
        Public Property UseReplication() As Boolean?
            Get
                Return _UseReplication
            End Get
            Set(value As Boolean?)
                _UseReplication = value
            End Set
        End Property
    End Class
    ''' <summary>
    ''' Holds only the replication values, with non-nullable ReplicationEnabled and names that do
    ''' not all match the replication members of DC_GlobalSettings.
    ''' </summary>
    <DataContract()>
    Public Class DC_ReplicationSettings
        ''' <summary>
        ''' A plain Boolean, so an unset property or a missing element both read as False, with no
        ''' separate "not given" state.
        ''' </summary>
        Private _ReplicationEnabled As Boolean
        Private _SnapshotPath As String
        Private _PublicationName As String
        Private _SQLServerLogonAccount As String
        Private _SQLServerLogonPassword As String
        Private _SnapshotAgentAccount As String
        Private _SnapshotAgentPassword As String
        Private _MergeAgentAccount As String
        Private _MergeAgentPassword As String
        Private _ReplicatedDBName As String
        Private _DistributionDBName As String

        <DataMember(Name:="ReplicationEnabled")>
        Public Property ReplicationEnabled() As Boolean
            Get
                Return _ReplicationEnabled
            End Get
            Set(value As Boolean)
                _ReplicationEnabled = value
            End Set
        End Property

        ''' <summary>
        ''' Its element name is SnapshotPath, with a lowercase s, unlike the ReplicationSnapShotPath
        ''' element in DC_GlobalSettings.
        ''' </summary>
        <DataMember(Name:="SnapshotPath")>
        Public Property SnapshotPath() As String
            Get
                Return _SnapshotPath
            End Get
            Set(value As String)
                _SnapshotPath = value
            End Set
        End Property

        <DataMember(Name:="PublicationName")>
        Public Property PublicationName() As String
            Get
                Return _PublicationName
            End Get
            Set(value As String)
                _PublicationName = value
            End Set
        End Property

        <DataMember(Name:="SQLServerLogonAccount")>
        Public Property SQLServerLogonAccount() As String
            Get
                Return _SQLServerLogonAccount
            End Get
            Set(value As String)
                _SQLServerLogonAccount = value
            End Set
        End Property

        <DataMember(Name:="SQLServerLogonPassword")>
        Public Property SQLServerLogonPassword() As String
            Get
                Return _SQLServerLogonPassword
            End Get
            Set(value As String)
                _SQLServerLogonPassword = value
            End Set
        End Property

        ''' <summary>
        ''' Again a lowercase s in Snapshot, so the element name differs from SnapShotAgentAccount
        ''' in the global settings contract.
        ''' </summary>
        <DataMember(Name:="SnapshotAgentAccount")>
        Public Property SnapshotAgentAccount() As String
            Get
                Return _SnapshotAgentAccount
            End Get
            Set(value As String)
                _SnapshotAgentAccount = value
            End Set
        End Property

        <DataMember(Name:="SnapshotAgentPassword")>
        Public Property SnapshotAgentPassword() As String
            Get
                Return _SnapshotAgentPassword
            End Get
            Set(value As String)
                _SnapshotAgentPassword = value
            End Set
        End Property

        <DataMember(Name:="MergeAgentAccount")>
        Public Property MergeAgentAccount() As String
            Get
                Return _MergeAgentAccount
            End Get
            Set(value As String)
                _MergeAgentAccount = value
            End Set
        End Property

        <DataMember(Name:="MergeAgentPassword")>
        Public Property MergeAgentPassword() As String
            Get
                Return _MergeAgentPassword
            End Get
            Set(value As String)
                _MergeAgentPassword = value
            End Set
        End Property

        ''' <summary>
        ''' The element name matches its counterpart in DC_GlobalSettings, so these values map
        ''' across without renaming.
        ''' </summary>
        <DataMember(Name:="ReplicatedDBName")>
        Public Property ReplicatedDBName() As String
            Get
                Return _ReplicatedDBName
            End Get
            Set(value As String)
                _ReplicatedDBName = value
            End Set
        End Property

        <DataMember(Name:="DistributionDBName")>
        Public Property DistributionDBName() As String
            Get
                Return _DistributionDBName
            End Get
            Set(value As String)
                _DistributionDBName = value
            End Set
        End Property
    End Class
#Region " Front-Set Data Contracts"
    ''' <summary>
    ''' Pairs a front-set GUID with a display name; both are free text with no format check.
    ''' </summary>
    <DataContract()>
    Public Class DC_FrontSetConfiguration
        Private _FrontSetGUID As String
        Private _FrontSetName As String

        ''' <summary>
        ''' The same member name appears on DC_FrontSetPart, so parts can be matched to a
        ''' configuration by comparing these strings; nothing here enforces that a matching
        ''' configuration exists.
        ''' </summary>
        <DataMember(Name:="FrontSetGUID")>
        Public Property FrontSetGUID As String
            Get
                Return _FrontSetGUID
            End Get
            Set(value As String)
                _FrontSetGUID = value
            End Set
        End Property

        <DataMember(Name:="FrontSetName")>
        Public Property FrontSetName As String
            Get
                Return _FrontSetName
            End Get
            Set(value As String)
                _FrontSetName = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Describes one part: its own GUID, the GUID of the front set it belongs to, a name and a
    ''' location, all held as unchecked text.
    ''' </summary>
    <DataContract()>
    Public Class DC_FrontSetPart
        Private _FrontSetPartGUID As String
        ''' <summary>
        ''' Ties the part to a DC_FrontSetConfiguration only by equal text; a wrong or empty value
        ''' is accepted as is.
        ''' </summary>
        Private _FrontSetGUID As String
        Private _PartName As String
        Private _PartLocation As String

        <DataMember(Name:="FrontSetPartGUID")>
        Public Property FrontSetPartGUID As String
            Get
                Return _FrontSetPartGUID
            End Get
            Set(value As String)
                _FrontSetPartGUID = value
            End Set
        End Property

        <DataMember(Name:="FrontSetGUID")>
        Public Property FrontSetGUID As String
            Get
                Return _FrontSetGUID
            End Get
            Set(value As String)
                _FrontSetGUID = value
            End Set
        End Property

        <DataMember(Name:="PartName")>
        Public Property PartName As String
            Get
                Return _PartName
            End Get
            Set(value As String)
                _PartName = value
            End Set
        End Property

        ''' <summary>
        ''' Stored as given; this class does not check that the location exists or is a valid path.
        ''' </summary>
        <DataMember(Name:="PartLocation")>
        Public Property PartLocation As String
            Get
                Return _PartLocation
            End Get
            Set(value As String)
                _PartLocation = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Wraps a list of DC_FrontSetPart items under the element name FrontSetPartList, the only
    ''' member.
    ''' </summary>
    <DataContract()>
    Public Class DC_FrontSetPartList
        Private _FrontSetPartList As List(Of DC_FrontSetPart)

        ''' <summary>
        ''' As with the machine lists, a deserialized instance whose payload omits this element has
        ''' Nothing here, because the constructor does not run during deserialization.
        ''' </summary>
        <DataMember(Name:="FrontSetPartList")>
        Public Property FrontSetPartList As List(Of DC_FrontSetPart)
            Get
                Return _FrontSetPartList
            End Get
            Set(value As List(Of DC_FrontSetPart))
                _FrontSetPartList = value
            End Set
        End Property

        ''' <summary>
        ''' Unlike the machine list classes, the constructor is declared after the property, which
        ''' has no effect on behaviour or on serialization.
        ''' </summary>
        Public Sub New()
            ' Goes through the property setter, so it fills the same backing field a later
            ' assignment would replace.
            Me.FrontSetPartList = New List(Of DC_FrontSetPart)
        End Sub
    End Class
#End Region

End Namespace
