' Defines the data classes that carry records and call results as XML read and written by
' XmlSerializer for SOAP web service messages. Each class keeps its values in private fields
' behind public read/write properties. The serializer works only through those properties, so each
' property name becomes an XML element name and the declared order becomes the element order.
' Every class carries the same ReturnStatus, ReturnStatusMessage and ReturnValue trio for the
' outcome of a call, and ReturnValueV2 adds only general-purpose result slots to it. No class
' validates input, links to another class or shares state; instances are only filled and read.
Option Strict Off
Option Explicit On

Imports System.ServiceModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.Web.Services.Description

Namespace TorraRex
    
    ''' <summary>
    ''' Holds request details as plain strings: two identifiers, client and local addresses, user
    ''' agent, original and raw URL, user info and headers, plus the outcome trio. Serializable lets
    ''' runtime formatters copy the private fields by name, so renaming a field changes that format
    ''' even when the XML, which follows property names, stays the same. DebuggerStepThrough makes
    ''' the debugger step over the trivial property bodies. XmlType puts the type in a schema
    ''' namespace both ends must share; changing it makes the other side fail to recognise the
    ''' elements. Every class below carries the same attribute set.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class stHTTPRequest
        
        ''' <summary>
        ''' Identifiers are kept as String rather than System.Guid, so neither side checks their
        ''' format: any text, an empty string or Nothing passes through unchanged. A string property
        ''' left as Nothing is left out of the XML rather than written as an empty element, and the
        ''' receiver sees it as Nothing.
        ''' </summary>
        Private primGUIDField As String
        
        ''' <summary>
        ''' The field starts with a lower-case x but the property is XREFGUID; the XML element takes
        ''' the property's spelling, so only the property name matters on the wire.
        ''' </summary>
        Private xREFGUIDField As String
        
        Private userHostAddressField As String
        
        Private userHostNameField As String
        
        Private localIPAddressField As String
        
        Private userAgentField As String
        
        Private uRLOriginalStringField As String
        
        Private rawUrlField As String
        
        Private userInfoField As String
        
        ''' <summary>
        ''' All headers travel in one string; nothing here defines how they are joined, so whatever
        ''' splits them again must follow the same convention as the code that filled it.
        ''' </summary>
        Private headerDataField As String
        
        ''' <summary>
        ''' As a value type this flag is always written; a fresh instance sends False, so a False
        ''' received cannot by itself tell a reported failure from a result that was never filled
        ''' in.
        ''' </summary>
        Private returnStatusField As Boolean
        
        Private returnStatusMessageField As String
        
        ''' <summary>
        ''' Defaults to 0 on a new instance and, like the flag, is always serialized; what each
        ''' number means is settled outside this class.
        ''' </summary>
        Private returnValueField As Integer
        
        ''' <summary>
        ''' The element name keeps the lower-case p. XML names are case-sensitive, so renaming this
        ''' to PrimGUID would stop it matching the incoming element, and the value would quietly
        ''' stay Nothing because the serializer skips elements it does not recognise.
        ''' </summary>
        Public Property primGUID() As String
            Get
                Return Me.primGUIDField
            End Get
            Set
                Me.primGUIDField = value
            End Set
        End Property
        
        Public Property XREFGUID() As String
            Get
                Return Me.xREFGUIDField
            End Get
            Set
                Me.xREFGUIDField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any text is accepted; nothing checks that it is an address, and the serializer treats it
        ''' as an ordinary string.
        ''' </summary>
        Public Property UserHostAddress() As String
            Get
                Return Me.userHostAddressField
            End Get
            Set
                Me.userHostAddressField = value
            End Set
        End Property
        
        Public Property UserHostName() As String
            Get
                Return Me.userHostNameField
            End Get
            Set
                Me.userHostNameField = value
            End Set
        End Property
        
        Public Property LocalIPAddress() As String
            Get
                Return Me.localIPAddressField
            End Get
            Set
                Me.localIPAddressField = value
            End Set
        End Property
        
        Public Property UserAgent() As String
            Get
                Return Me.userAgentField
            End Get
            Set
                Me.userAgentField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Kept apart from RawUrl so both forms can be sent; the class never derives one from the
        ''' other, so each must be set on its own.
        ''' </summary>
        Public Property URLOriginalString() As String
            Get
                Return Me.uRLOriginalStringField
            End Get
            Set
                Me.uRLOriginalStringField = value
            End Set
        End Property
        
        Public Property RawUrl() As String
            Get
                Return Me.rawUrlField
            End Get
            Set
                Me.rawUrlField = value
            End Set
        End Property
        
        Public Property UserInfo() As String
            Get
                Return Me.userInfoField
            End Get
            Set
                Me.userInfoField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Header text can hold characters such as &lt; and &amp;; the serializer escapes them when
        ''' writing and restores them when reading, so callers pass the raw text without encoding
        ''' it.
        ''' </summary>
        Public Property HeaderData() As String
            Get
                Return Me.headerDataField
            End Get
            Set
                Me.headerDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This trio appears in each class in the file, letting a caller read the outcome from the
        ''' same three properties whatever record type came back.
        ''' </summary>
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set
                Me.returnStatusField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Left as Nothing when no message is set; the element is then omitted and the reader gets
        ''' Nothing, not an empty string.
        ''' </summary>
        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set
                Me.returnStatusMessageField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Incoming text that does not fit a 32-bit Integer makes deserialization throw rather than
        ''' wrap or truncate.
        ''' </summary>
        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set
                Me.returnValueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Records a lock serial and a product serial together with an access date and an Integer
    ''' status, plus the outcome trio. No code ties the two serials together; they travel as
    ''' independent strings.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class stLockLog
        
        Private primGUIDField As String
        
        Private lockSerialField As String
        
        Private prodSerialField As String
        
        ''' <summary>
        ''' A Date cannot be Nothing, so an unset value is DateTime.MinValue and is still written to
        ''' the XML. A receiver that treats it as real sees a far-past access date, so set it before
        ''' sending.
        ''' </summary>
        Private accessDateField As Date
        
        ''' <summary>
        ''' No range is enforced; any Integer, negatives included, is stored and sent, and the
        ''' meaning of each code is decided outside this class.
        ''' </summary>
        Private statusField As Integer
        
        Private returnStatusField As Boolean
        
        Private returnStatusMessageField As String
        
        Private returnValueField As Integer
        
        Public Property primGUID() As String
            Get
                Return Me.primGUIDField
            End Get
            Set
                Me.primGUIDField = value
            End Set
        End Property
        
        Public Property LockSerial() As String
            Get
                Return Me.lockSerialField
            End Get
            Set
                Me.lockSerialField = value
            End Set
        End Property
        
        Public Property ProdSerial() As String
            Get
                Return Me.prodSerialField
            End Get
            Set
                Me.prodSerialField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The Kind of the assigned Date affects whether a time zone is written with it, so the
        ''' same clock time set as Local, Utc or Unspecified can be read as different instants on
        ''' the other side.
        ''' </summary>
        Public Property AccessDate() As Date
            Get
                Return Me.accessDateField
            End Get
            Set
                Me.accessDateField = value
            End Set
        End Property
        
        Public Property Status() As Integer
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set
                Me.returnStatusField = value
            End Set
        End Property
        
        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set
                Me.returnStatusMessageField = value
            End Set
        End Property
        
        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set
                Me.returnValueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Has the fields of stxref_Subscriptions_Customer plus an alternate endpoint URL and a flag to
    ''' use it. It is a separate class, not a subclass, so code moving data between the two shapes
    ''' must copy each shared property by hand.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class stxref_Subscriptions_Customer_V2
        
        Private primGUIDField As String
        
        Private custGUIDField As String
        
        Private lockSerialField As String
        
        ''' <summary>
        ''' Here the alternate endpoint is a String, whereas stSubscriptions_V2 holds its
        ''' AlternateEndPoint as Object; code copying between the two must convert the value.
        ''' </summary>
        Private alternateEndPointURLField As String
        
        ''' <summary>
        ''' Nothing ties this flag to the URL. An instance can say True with no URL or carry a URL
        ''' with False, so readers should check both before acting on either.
        ''' </summary>
        Private useAlternateEndPointUrlField As Boolean
        
        Private returnStatusField As Boolean
        
        Private returnStatusMessageField As String
        
        Private returnValueField As Integer
        
        Public Property primGUID() As String
            Get
                Return Me.primGUIDField
            End Get
            Set
                Me.primGUIDField = value
            End Set
        End Property
        
        Public Property custGUID() As String
            Get
                Return Me.custGUIDField
            End Get
            Set
                Me.custGUIDField = value
            End Set
        End Property
        
        Public Property LockSerial() As String
            Get
                Return Me.lockSerialField
            End Get
            Set
                Me.lockSerialField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The element spells URL in capitals while the flag below spells Url; both names must stay
        ''' exactly as written to match the other side.
        ''' </summary>
        Public Property AlternateEndPointURL() As String
            Get
                Return Me.alternateEndPointURLField
            End Get
            Set
                Me.alternateEndPointURLField = value
            End Set
        End Property
        
        Public Property UseAlternateEndPointUrl() As Boolean
            Get
                Return Me.useAlternateEndPointUrlField
            End Get
            Set
                Me.useAlternateEndPointUrlField = value
            End Set
        End Property
        
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set
                Me.returnStatusField = value
            End Set
        End Property
        
        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set
                Me.returnStatusMessageField = value
            End Set
        End Property
        
        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set
                Me.returnValueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Subscription record with start and end dates, a license type, two nest counters, two enable
    ''' flags and an alternate endpoint, plus the outcome trio. stSubscriptions has the same shape
    ''' without the two endpoint members.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class stSubscriptions_V2
        
        Private primGUIDField As String
        
        Private custGUIDField As String
        
        ''' <summary>
        ''' Neither date can be Nothing. Unset ones are DateTime.MinValue and are still sent, and
        ''' nothing here checks that StartDate comes before EndDate.
        ''' </summary>
        Private startDateField As Date
        
        Private endDateField As Date
        
        Private licenseTypeField As Integer
        
        ''' <summary>
        ''' Both counters are 64-bit Long values. Nothing keeps TotalNestsCompleted at or below
        ''' TotalNestsAllowed, so an instance with 10 allowed and 12 completed is accepted, and any
        ''' remaining-count arithmetic must handle a negative result (10 - 12 = -2).
        ''' </summary>
        Private totalNestsAllowedField As Long
        
        Private totalNestsCompletedField As Long
        
        Private enabledField As Boolean
        
        Private lockEnabledField As Boolean
        
        Private useAlternateEndPointField As Boolean
        
        ''' <summary>
        ''' Declared as Object, so the serializer marks the element with the value's runtime type.
        ''' Assigning an instance of a class the serializer was not told about makes serialization
        ''' throw InvalidOperationException, while a String or another primitive passes.
        ''' </summary>
        Private alternateEndPointField As Object
        
        Private returnStatusField As Boolean
        
        Private returnStatusMessageField As String
        
        Private returnValueField As Integer
        
        Public Property primGUID() As String
            Get
                Return Me.primGUIDField
            End Get
            Set
                Me.primGUIDField = value
            End Set
        End Property
        
        Public Property custGUID() As String
            Get
                Return Me.custGUIDField
            End Get
            Set
                Me.custGUIDField = value
            End Set
        End Property
        
        Public Property StartDate() As Date
            Get
                Return Me.startDateField
            End Get
            Set
                Me.startDateField = value
            End Set
        End Property
        
        Public Property EndDate() As Date
            Get
                Return Me.endDateField
            End Get
            Set
                Me.endDateField = value
            End Set
        End Property
        
        Public Property LicenseType() As Integer
            Get
                Return Me.licenseTypeField
            End Get
            Set
                Me.licenseTypeField = value
            End Set
        End Property
        
        Public Property TotalNestsAllowed() As Long
            Get
                Return Me.totalNestsAllowedField
            End Get
            Set
                Me.totalNestsAllowedField = value
            End Set
        End Property
        
        Public Property TotalNestsCompleted() As Long
            Get
                Return Me.totalNestsCompletedField
            End Get
            Set
                Me.totalNestsCompletedField = value
            End Set
        End Property
        
        Public Property Enabled() As Boolean
            Get
                Return Me.enabledField
            End Get
            Set
                Me.enabledField = value
            End Set
        End Property
        
        Public Property LockEnabled() As Boolean
            Get
                Return Me.lockEnabledField
            End Get
            Set
                Me.lockEnabledField = value
            End Set
        End Property
        
        Public Property UseAlternateEndPoint() As Boolean
            Get
                Return Me.useAlternateEndPointField
            End Get
            Set
                Me.useAlternateEndPointField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Readers get back an Object. In code compiled with Option Strict Off, late-bound use of
        ''' it compiles without a cast but fails at run time if the value is not the expected type.
        ''' </summary>
        Public Property AlternateEndPoint() As Object
            Get
                Return Me.alternateEndPointField
            End Get
            Set
                Me.alternateEndPointField = value
            End Set
        End Property
        
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set
                Me.returnStatusField = value
            End Set
        End Property
        
        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set
                Me.returnStatusMessageField = value
            End Set
        End Property
        
        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set
                Me.returnValueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Carries a record identifier, a customer identifier and a lock serial, plus the outcome trio.
    ''' stxref_Subscriptions_Customer_V2 repeats this shape and adds the alternate endpoint members.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class stxref_Subscriptions_Customer
        
        Private primGUIDField As String
        
        Private custGUIDField As String
        
        Private lockSerialField As String
        
        Private returnStatusField As Boolean
        
        Private returnStatusMessageField As String
        
        Private returnValueField As Integer
        
        Public Property primGUID() As String
            Get
                Return Me.primGUIDField
            End Get
            Set
                Me.primGUIDField = value
            End Set
        End Property
        
        Public Property custGUID() As String
            Get
                Return Me.custGUIDField
            End Get
            Set
                Me.custGUIDField = value
            End Set
        End Property
        
        Public Property LockSerial() As String
            Get
                Return Me.lockSerialField
            End Get
            Set
                Me.lockSerialField = value
            End Set
        End Property
        
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set
                Me.returnStatusField = value
            End Set
        End Property
        
        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set
                Me.returnStatusMessageField = value
            End Set
        End Property
        
        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set
                Me.returnValueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Same fields as stSubscriptions_V2 except the two alternate endpoint members. The classes
    ''' share no base type, so converting between them means copying each property.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class stSubscriptions
        
        Private primGUIDField As String
        
        Private custGUIDField As String
        
        Private startDateField As Date
        
        Private endDateField As Date
        
        ''' <summary>
        ''' Any Integer is accepted; which numbers are valid license types is not defined in this
        ''' class.
        ''' </summary>
        Private licenseTypeField As Integer
        
        Private totalNestsAllowedField As Long
        
        Private totalNestsCompletedField As Long
        
        ''' <summary>
        ''' Enabled and LockEnabled are independent Booleans, each False by default and always
        ''' serialized; the class allows all four combinations.
        ''' </summary>
        Private enabledField As Boolean
        
        Private lockEnabledField As Boolean
        
        Private returnStatusField As Boolean
        
        Private returnStatusMessageField As String
        
        Private returnValueField As Integer
        
        Public Property primGUID() As String
            Get
                Return Me.primGUIDField
            End Get
            Set
                Me.primGUIDField = value
            End Set
        End Property
        
        Public Property custGUID() As String
            Get
                Return Me.custGUIDField
            End Get
            Set
                Me.custGUIDField = value
            End Set
        End Property
        
        Public Property StartDate() As Date
            Get
                Return Me.startDateField
            End Get
            Set
                Me.startDateField = value
            End Set
        End Property
        
        Public Property EndDate() As Date
            Get
                Return Me.endDateField
            End Get
            Set
                Me.endDateField = value
            End Set
        End Property
        
        Public Property LicenseType() As Integer
            Get
                Return Me.licenseTypeField
            End Get
            Set
                Me.licenseTypeField = value
            End Set
        End Property
        
        Public Property TotalNestsAllowed() As Long
            Get
                Return Me.totalNestsAllowedField
            End Get
            Set
                Me.totalNestsAllowedField = value
            End Set
        End Property
        
        Public Property TotalNestsCompleted() As Long
            Get
                Return Me.totalNestsCompletedField
            End Get
            Set
                Me.totalNestsCompletedField = value
            End Set
        End Property
        
        Public Property Enabled() As Boolean
            Get
                Return Me.enabledField
            End Get
            Set
                Me.enabledField = value
            End Set
        End Property
        
        Public Property LockEnabled() As Boolean
            Get
                Return Me.lockEnabledField
            End Get
            Set
                Me.lockEnabledField = value
            End Set
        End Property
        
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set
                Me.returnStatusField = value
            End Set
        End Property
        
        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set
                Me.returnStatusMessageField = value
            End Set
        End Property
        
        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set
                Me.returnValueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Status lookup entry: an identifier string, a description and an Integer sort key, plus the
    ''' outcome trio. stTicketData refers to an entry through a string property of the same name,
    ''' ticketsStatusGUID.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class stTicketStatus
        
        Private ticketsStatusGUIDField As String
        
        Private ticketsStatusDescField As String
        
        ''' <summary>
        ''' The class does no sorting and does not stop two entries sharing a value, so code
        ''' ordering a list by sortId needs its own tie-breaker, such as the description.
        ''' </summary>
        Private sortIdField As Integer
        
        Private returnStatusField As Boolean
        
        Private returnStatusMessageField As String
        
        Private returnValueField As Integer
        
        ''' <summary>
        ''' Property names here start lower-case, unlike the trio; the element names keep that
        ''' casing and must not be normalised.
        ''' </summary>
        Public Property ticketsStatusGUID() As String
            Get
                Return Me.ticketsStatusGUIDField
            End Get
            Set
                Me.ticketsStatusGUIDField = value
            End Set
        End Property
        
        Public Property ticketsStatusDesc() As String
            Get
                Return Me.ticketsStatusDescField
            End Get
            Set
                Me.ticketsStatusDescField = value
            End Set
        End Property
        
        Public Property sortId() As Integer
            Get
                Return Me.sortIdField
            End Get
            Set
                Me.sortIdField = value
            End Set
        End Property
        
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set
                Me.returnStatusField = value
            End Set
        End Property
        
        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set
                Me.returnStatusMessageField = value
            End Set
        End Property
        
        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set
                Me.returnValueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' The widest record in the file: ticket and edit identifiers, number, title and description,
    ''' assignee, two dates, twelve further identifier strings, checkout details, rma, salesOrderNum
    ''' and escalation level, plus the outcome trio. None of the identifiers is resolved here; each
    ''' is only a string that other records must match.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class stTicketData
        
        ''' <summary>
        ''' Two identifier strings sit side by side; the class keeps them independent and never
        ''' fills one from the other, so each must be set explicitly.
        ''' </summary>
        Private ticketGUIDField As String
        
        Private editGUIDField As String
        
        Private machineGUIDField As String
        
        ''' <summary>
        ''' The number is a String, so leading zeros and letters survive, and any sort on it is by
        ''' text: "10" sorts before "9".
        ''' </summary>
        Private ticketNumField As String
        
        Private titleField As String
        
        Private ticketDescField As String
        
        Private assignedToField As String
        
        ''' <summary>
        ''' Both dates are non-nullable, so a ticket that has never been updated still sends
        ''' DateTime.MinValue for dateUpdate unless it is set.
        ''' </summary>
        Private dateUpdateField As Date
        
        Private dateCreatedField As Date
        
        Private submitterGUIDField As String
        
        Private initProblemGUIDField As String
        
        Private problemTypeGUIDField As String
        
        Private problemSubTypeGUIDField As String
        
        Private materialBeingCutField As String
        
        Private trainedByGUIDField As String
        
        Private priorityGUIDField As String
        
        ''' <summary>
        ''' Holds the same string as stTicketStatus.ticketsStatusGUID for the ticket's status. The
        ''' only link is equal text, so a mistyped or stale value is carried without error.
        ''' </summary>
        Private ticketsStatusGUIDField As String
        
        Private checkedOutByField As String
        
        ''' <summary>
        ''' Unlike dateUpdate and dateCreated, the checkout time is a String. It may be Nothing and
        ''' so omitted, and its format is whatever the writer chose, so parsing it back needs that
        ''' same format.
        ''' </summary>
        Private checkedOutDateTimeField As String
        
        Private rmaField As String
        
        Private salesOrderNumField As String
        
        Private osGUIDField As String
        
        Private cadGUIDField As String
        
        Private camGUIDField As String
        
        ''' <summary>
        ''' Kept as a String, so any comparison of levels is by text unless the reader converts it
        ''' first; "10" sorts before "2" as text.
        ''' </summary>
        Private escalationLevelField As String
        
        Private custGUIDField As String
        
        Private returnStatusField As Boolean
        
        Private returnStatusMessageField As String
        
        Private returnValueField As Integer
        
        Public Property ticketGUID() As String
            Get
                Return Me.ticketGUIDField
            End Get
            Set
                Me.ticketGUIDField = value
            End Set
        End Property
        
        Public Property editGUID() As String
            Get
                Return Me.editGUIDField
            End Get
            Set
                Me.editGUIDField = value
            End Set
        End Property
        
        Public Property machineGUID() As String
            Get
                Return Me.machineGUIDField
            End Get
            Set
                Me.machineGUIDField = value
            End Set
        End Property
        
        Public Property ticketNum() As String
            Get
                Return Me.ticketNumField
            End Get
            Set
                Me.ticketNumField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The lower-case element name title is part of the contract; renaming the property to
        ''' Title changes the XML.
        ''' </summary>
        Public Property title() As String
            Get
                Return Me.titleField
            End Get
            Set
                Me.titleField = value
            End Set
        End Property
        
        Public Property ticketDesc() As String
            Get
                Return Me.ticketDescField
            End Get
            Set
                Me.ticketDescField = value
            End Set
        End Property
        
        Public Property assignedTo() As String
            Get
                Return Me.assignedToField
            End Get
            Set
                Me.assignedToField = value
            End Set
        End Property
        
        Public Property dateUpdate() As Date
            Get
                Return Me.dateUpdateField
            End Get
            Set
                Me.dateUpdateField = value
            End Set
        End Property
        
        Public Property dateCreated() As Date
            Get
                Return Me.dateCreatedField
            End Get
            Set
                Me.dateCreatedField = value
            End Set
        End Property
        
        Public Property submitterGUID() As String
            Get
                Return Me.submitterGUIDField
            End Get
            Set
                Me.submitterGUIDField = value
            End Set
        End Property
        
        Public Property initProblemGUID() As String
            Get
                Return Me.initProblemGUIDField
            End Get
            Set
                Me.initProblemGUIDField = value
            End Set
        End Property
        
        Public Property problemTypeGUID() As String
            Get
                Return Me.problemTypeGUIDField
            End Get
            Set
                Me.problemTypeGUIDField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The capital P differs from neighbours such as problemTypeGUID; the element name follows
        ''' this exact casing, so leave it as written.
        ''' </summary>
        Public Property ProblemSubTypeGUID() As String
            Get
                Return Me.problemSubTypeGUIDField
            End Get
            Set
                Me.problemSubTypeGUIDField = value
            End Set
        End Property
        
        Public Property materialBeingCut() As String
            Get
                Return Me.materialBeingCutField
            End Get
            Set
                Me.materialBeingCutField = value
            End Set
        End Property
        
        Public Property trainedByGUID() As String
            Get
                Return Me.trainedByGUIDField
            End Get
            Set
                Me.trainedByGUIDField = value
            End Set
        End Property
        
        Public Property priorityGUID() As String
            Get
                Return Me.priorityGUIDField
            End Get
            Set
                Me.priorityGUIDField = value
            End Set
        End Property
        
        Public Property ticketsStatusGUID() As String
            Get
                Return Me.ticketsStatusGUIDField
            End Get
            Set
                Me.ticketsStatusGUIDField = value
            End Set
        End Property
        
        Public Property checkedOutBy() As String
            Get
                Return Me.checkedOutByField
            End Get
            Set
                Me.checkedOutByField = value
            End Set
        End Property
        
        Public Property checkedOutDateTime() As String
            Get
                Return Me.checkedOutDateTimeField
            End Get
            Set
                Me.checkedOutDateTimeField = value
            End Set
        End Property
        
        Public Property rma() As String
            Get
                Return Me.rmaField
            End Get
            Set
                Me.rmaField = value
            End Set
        End Property
        
        Public Property salesOrderNum() As String
            Get
                Return Me.salesOrderNumField
            End Get
            Set
                Me.salesOrderNumField = value
            End Set
        End Property
        
        Public Property osGUID() As String
            Get
                Return Me.osGUIDField
            End Get
            Set
                Me.osGUIDField = value
            End Set
        End Property
        
        Public Property cadGUID() As String
            Get
                Return Me.cadGUIDField
            End Get
            Set
                Me.cadGUIDField = value
            End Set
        End Property
        
        Public Property camGUID() As String
            Get
                Return Me.camGUIDField
            End Get
            Set
                Me.camGUIDField = value
            End Set
        End Property
        
        Public Property escalationLevel() As String
            Get
                Return Me.escalationLevelField
            End Get
            Set
                Me.escalationLevelField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Lower-case here, while stSOWXREF spells the same idea CustGUID; the two element names
        ''' are distinct in XML.
        ''' </summary>
        Public Property custGUID() As String
            Get
                Return Me.custGUIDField
            End Get
            Set
                Me.custGUIDField = value
            End Set
        End Property
        
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set
                Me.returnStatusField = value
            End Set
        End Property
        
        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set
                Me.returnStatusMessageField = value
            End Set
        End Property
        
        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set
                Me.returnValueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' General-purpose result envelope: the outcome trio plus optional slots for a DataSet, a date,
    ''' four strings, a Boolean, a string array and bytes. Which slots a given call fills is decided
    ''' by that call, not here, so readers should test reference slots for Nothing before use.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ReturnValueV2
        
        Private returnStatusField As Boolean
        
        Private returnStatusMessageField As String
        
        Private returnValueField As Integer
        
        ''' <summary>
        ''' A DataSet is written with its own schema and data inside this element, so the XML can be
        ''' much larger than the rows alone; a Nothing DataSet is omitted.
        ''' </summary>
        Private returnDatasetField As System.Data.DataSet
        
        ''' <summary>
        ''' Always sent, and DateTime.MinValue when no date was set, so check ReturnStatus or the
        ''' call's contract before trusting it.
        ''' </summary>
        Private returnDateValueField As Date
        
        Private returnStringValueField As String
        
        ''' <summary>
        ''' Numbered slots with no fixed meaning of their own; producer and reader must agree, call
        ''' by call, which slot carries what.
        ''' </summary>
        Private returnStringValue1Field As String
        
        Private returnStringValue2Field As String
        
        Private returnStringValue3Field As String
        
        ''' <summary>
        ''' Always serialized and False by default, so like ReturnStatus it cannot by itself show
        ''' whether it was filled in.
        ''' </summary>
        Private returnBooleanValueField As Boolean
        
        ''' <summary>
        ''' An array is written as a wrapper element with one child per item. Nothing omits the
        ''' wrapper and reads back as Nothing, while an empty array writes an empty wrapper and
        ''' reads back as an empty array, so readers must handle both.
        ''' </summary>
        Private returnStringArrayField() As String
        
        Private returnByteValueField() As Byte
        
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set
                Me.returnStatusField = value
            End Set
        End Property
        
        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set
                Me.returnStatusMessageField = value
            End Set
        End Property
        
        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set
                Me.returnValueField = value
            End Set
        End Property
        
        Public Property ReturnDataset() As System.Data.DataSet
            Get
                Return Me.returnDatasetField
            End Get
            Set
                Me.returnDatasetField = value
            End Set
        End Property
        
        Public Property ReturnDateValue() As Date
            Get
                Return Me.returnDateValueField
            End Get
            Set
                Me.returnDateValueField = value
            End Set
        End Property
        
        Public Property ReturnStringValue() As String
            Get
                Return Me.returnStringValueField
            End Get
            Set
                Me.returnStringValueField = value
            End Set
        End Property
        
        Public Property ReturnStringValue1() As String
            Get
                Return Me.returnStringValue1Field
            End Get
            Set
                Me.returnStringValue1Field = value
            End Set
        End Property
        
        Public Property ReturnStringValue2() As String
            Get
                Return Me.returnStringValue2Field
            End Get
            Set
                Me.returnStringValue2Field = value
            End Set
        End Property
        
        Public Property ReturnStringValue3() As String
            Get
                Return Me.returnStringValue3Field
            End Get
            Set
                Me.returnStringValue3Field = value
            End Set
        End Property
        
        Public Property ReturnBooleanValue() As Boolean
            Get
                Return Me.returnBooleanValueField
            End Get
            Set
                Me.returnBooleanValueField = value
            End Set
        End Property
        
        Public Property ReturnStringArray() As String()
            Get
                Return Me.returnStringArrayField
            End Get
            Set
                Me.returnStringArrayField = value
            End Set
        End Property
        
        ''' <summary>
        ''' base64Binary writes the bytes as base64 text, where every 3 bytes become 4 characters: a
        ''' 300-byte value takes 400 characters in the XML, and the reader gets the original bytes
        ''' back.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public Property ReturnByteValue() As Byte()
            Get
                Return Me.returnByteValueField
            End Get
            Set
                Me.returnByteValueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds a document image as bytes with its original location string, creator and editor names
    ''' with dates, a customer identifier, a processed flag and a separate document date, plus the
    ''' outcome trio.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class stSOWXREF
        
        Private primGUIDField As String
        
        Private sOWOriginalLocationField As String
        
        Private createdOnField As Date
        
        Private createdByField As String
        
        Private editedOnField As Date
        
        Private editedByField As String
        
        ''' <summary>
        ''' The whole image travels inline in the message as base64, about a third larger than the
        ''' raw bytes, so large images make large messages.
        ''' </summary>
        Private sOWImageField() As Byte
        
        Private custGUIDField As String
        
        ''' <summary>
        ''' Defaults to False and is always sent; nothing in this class sets it, so whoever
        ''' processes the record must set it explicitly.
        ''' </summary>
        Private contactInfoProcessedField As Boolean
        
        ''' <summary>
        ''' Separate from CreatedOn and EditedOn. Nothing here relates the three dates, and each is
        ''' DateTime.MinValue until set.
        ''' </summary>
        Private documentCreateDateField As Date
        
        Private returnStatusField As Boolean
        
        Private returnStatusMessageField As String
        
        Private returnValueField As Integer
        
        Public Property primGUID() As String
            Get
                Return Me.primGUIDField
            End Get
            Set
                Me.primGUIDField = value
            End Set
        End Property
        
        Public Property SOWOriginalLocation() As String
            Get
                Return Me.sOWOriginalLocationField
            End Get
            Set
                Me.sOWOriginalLocationField = value
            End Set
        End Property
        
        Public Property CreatedOn() As Date
            Get
                Return Me.createdOnField
            End Get
            Set
                Me.createdOnField = value
            End Set
        End Property
        
        Public Property CreatedBy() As String
            Get
                Return Me.createdByField
            End Get
            Set
                Me.createdByField = value
            End Set
        End Property
        
        Public Property EditedOn() As Date
            Get
                Return Me.editedOnField
            End Get
            Set
                Me.editedOnField = value
            End Set
        End Property
        
        Public Property EditedBy() As String
            Get
                Return Me.editedByField
            End Get
            Set
                Me.editedByField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same base64 rule as ReturnValueV2.ReturnByteValue; a Nothing array omits the element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public Property SOWImage() As Byte()
            Get
                Return Me.sOWImageField
            End Get
            Set
                Me.sOWImageField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Capital C here while the other classes use custGUID; XML is case-sensitive, so this
        ''' element name is distinct and must stay as written.
        ''' </summary>
        Public Property CustGUID() As String
            Get
                Return Me.custGUIDField
            End Get
            Set
                Me.custGUIDField = value
            End Set
        End Property
        
        Public Property ContactInfoProcessed() As Boolean
            Get
                Return Me.contactInfoProcessedField
            End Get
            Set
                Me.contactInfoProcessedField = value
            End Set
        End Property
        
        Public Property DocumentCreateDate() As Date
            Get
                Return Me.documentCreateDateField
            End Get
            Set
                Me.documentCreateDateField = value
            End Set
        End Property
        
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set
                Me.returnStatusField = value
            End Set
        End Property
        
        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set
                Me.returnStatusMessageField = value
            End Set
        End Property
        
        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set
                Me.returnValueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Join record tying a prGUID to a TicketGUID, with its creator and creation date and its own
    ''' copies of the ticket number and title, plus the outcome trio.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class stPRTickets
        
        Private primGUIDField As String
        
        Private prGUIDField As String
        
        Private ticketGUIDField As String
        
        Private createdOnField As Date
        
        Private createdByField As String
        
        ''' <summary>
        ''' These strings repeat values stTicketData also carries; nothing in this class keeps them
        ''' in step with that record.
        ''' </summary>
        Private ticketNumField As String
        
        Private ticketTitleField As String
        
        Private returnStatusField As Boolean
        
        Private returnStatusMessageField As String
        
        Private returnValueField As Integer
        
        Public Property primGUID() As String
            Get
                Return Me.primGUIDField
            End Get
            Set
                Me.primGUIDField = value
            End Set
        End Property
        
        Public Property prGUID() As String
            Get
                Return Me.prGUIDField
            End Get
            Set
                Me.prGUIDField = value
            End Set
        End Property
        
        Public Property TicketGUID() As String
            Get
                Return Me.ticketGUIDField
            End Get
            Set
                Me.ticketGUIDField = value
            End Set
        End Property
        
        Public Property CreatedOn() As Date
            Get
                Return Me.createdOnField
            End Get
            Set
                Me.createdOnField = value
            End Set
        End Property
        
        Public Property CreatedBy() As String
            Get
                Return Me.createdByField
            End Get
            Set
                Me.createdByField = value
            End Set
        End Property
        
        Public Property TicketNum() As String
            Get
                Return Me.ticketNumField
            End Get
            Set
                Me.ticketNumField = value
            End Set
        End Property
        
        Public Property TicketTitle() As String
            Get
                Return Me.ticketTitleField
            End Get
            Set
                Me.ticketTitleField = value
            End Set
        End Property
        
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set
                Me.returnStatusField = value
            End Set
        End Property
        
        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set
                Me.returnStatusMessageField = value
            End Set
        End Property
        
        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set
                Me.returnValueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' One tag per instance: several tags for the same prGUID mean several instances, and nothing
    ''' here stops the same tag appearing twice.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class stPRTagList
        
        Private primGUIDField As String
        
        Private prGUIDField As String
        
        Private tagField As String
        
        Private returnStatusField As Boolean
        
        Private returnStatusMessageField As String
        
        Private returnValueField As Integer
        
        Public Property primGUID() As String
            Get
                Return Me.primGUIDField
            End Get
            Set
                Me.primGUIDField = value
            End Set
        End Property
        
        Public Property prGUID() As String
            Get
                Return Me.prGUIDField
            End Get
            Set
                Me.prGUIDField = value
            End Set
        End Property
        
        Public Property Tag() As String
            Get
                Return Me.tagField
            End Get
            Set
                Me.tagField = value
            End Set
        End Property
        
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set
                Me.returnStatusField = value
            End Set
        End Property
        
        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set
                Me.returnStatusMessageField = value
            End Set
        End Property
        
        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set
                Me.returnValueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Join record placing a prGUID in a list named by PRListGUID, with who added it, when and
    ''' notes, plus the outcome trio.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class stPRListItems
        
        Private primGUIDField As String
        
        Private prGUIDField As String
        
        ''' <summary>
        ''' The field begins pRList but the property is PRListGUID, and the element name follows the
        ''' property; it must equal a stPRLists.primGUID string to refer to that list.
        ''' </summary>
        Private pRListGUIDField As String
        
        Private addedOnField As Date
        
        Private addedByField As String
        
        Private addNotesField As String
        
        Private returnStatusField As Boolean
        
        Private returnStatusMessageField As String
        
        Private returnValueField As Integer
        
        Public Property primGUID() As String
            Get
                Return Me.primGUIDField
            End Get
            Set
                Me.primGUIDField = value
            End Set
        End Property
        
        Public Property prGUID() As String
            Get
                Return Me.prGUIDField
            End Get
            Set
                Me.prGUIDField = value
            End Set
        End Property
        
        Public Property PRListGUID() As String
            Get
                Return Me.pRListGUIDField
            End Get
            Set
                Me.pRListGUIDField = value
            End Set
        End Property
        
        Public Property AddedOn() As Date
            Get
                Return Me.addedOnField
            End Get
            Set
                Me.addedOnField = value
            End Set
        End Property
        
        Public Property AddedBy() As String
            Get
                Return Me.addedByField
            End Get
            Set
                Me.addedByField = value
            End Set
        End Property
        
        Public Property AddNotes() As String
            Get
                Return Me.addNotesField
            End Get
            Set
                Me.addNotesField = value
            End Set
        End Property
        
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set
                Me.returnStatusField = value
            End Set
        End Property
        
        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set
                Me.returnStatusMessageField = value
            End Set
        End Property
        
        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set
                Me.returnValueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' List header: title, notes, creator and creation date, an Active flag with an inactivation
    ''' date and notes, plus the outcome trio. stPRListItems refers to a list only by matching its
    ''' identifier string.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class stPRLists
        
        Private primGUIDField As String
        
        Private listTitleField As String
        
        Private notesField As String
        
        Private createdOnField As Date
        
        Private createdByField As String
        
        ''' <summary>
        ''' Always sent and False by default, so an instance built without setting it reads as
        ''' inactive on the other side.
        ''' </summary>
        Private activeField As Boolean
        
        ''' <summary>
        ''' Cannot be Nothing, so an active list still carries DateTime.MinValue here; decide state
        ''' from Active, not from this date looking empty.
        ''' </summary>
        Private dateInactiveField As Date
        
        Private inactivateNotesField As String
        
        Private returnStatusField As Boolean
        
        Private returnStatusMessageField As String
        
        Private returnValueField As Integer
        
        Public Property primGUID() As String
            Get
                Return Me.primGUIDField
            End Get
            Set
                Me.primGUIDField = value
            End Set
        End Property
        
        Public Property ListTitle() As String
            Get
                Return Me.listTitleField
            End Get
            Set
                Me.listTitleField = value
            End Set
        End Property
        
        Public Property Notes() As String
            Get
                Return Me.notesField
            End Get
            Set
                Me.notesField = value
            End Set
        End Property
        
        Public Property CreatedOn() As Date
            Get
                Return Me.createdOnField
            End Get
            Set
                Me.createdOnField = value
            End Set
        End Property
        
        Public Property CreatedBy() As String
            Get
                Return Me.createdByField
            End Get
            Set
                Me.createdByField = value
            End Set
        End Property
        
        Public Property Active() As Boolean
            Get
                Return Me.activeField
            End Get
            Set
                Me.activeField = value
            End Set
        End Property
        
        Public Property DateInactive() As Date
            Get
                Return Me.dateInactiveField
            End Get
            Set
                Me.dateInactiveField = value
            End Set
        End Property
        
        Public Property InactivateNotes() As String
            Get
                Return Me.inactivateNotesField
            End Get
            Set
                Me.inactivateNotesField = value
            End Set
        End Property
        
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set
                Me.returnStatusField = value
            End Set
        End Property
        
        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set
                Me.returnStatusMessageField = value
            End Set
        End Property
        
        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set
                Me.returnValueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Note record: one notes text attached to a prGUID, with creator and creation date, plus the
    ''' outcome trio; several notes for one prGUID are several instances.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class stPRNotes
        
        Private primGUIDField As String
        
        Private prGUIDField As String
        
        ''' <summary>
        ''' An empty string is written as an empty element and read back as an empty string,
        ''' distinct from Nothing, which is omitted and read back as Nothing.
        ''' </summary>
        Private notesField As String
        
        Private createdOnField As Date
        
        Private createdByField As String
        
        Private returnStatusField As Boolean
        
        Private returnStatusMessageField As String
        
        Private returnValueField As Integer
        
        Public Property primGUID() As String
            Get
                Return Me.primGUIDField
            End Get
            Set
                Me.primGUIDField = value
            End Set
        End Property
        
        Public Property prGUID() As String
            Get
                Return Me.prGUIDField
            End Get
            Set
                Me.prGUIDField = value
            End Set
        End Property
        
        Public Property Notes() As String
            Get
                Return Me.notesField
            End Get
            Set
                Me.notesField = value
            End Set
        End Property
        
        Public Property CreatedOn() As Date
            Get
                Return Me.createdOnField
            End Get
            Set
                Me.createdOnField = value
            End Set
        End Property
        
        Public Property CreatedBy() As String
            Get
                Return Me.createdByField
            End Get
            Set
                Me.createdByField = value
            End Set
        End Property
        
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set
                Me.returnStatusField = value
            End Set
        End Property
        
        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set
                Me.returnStatusMessageField = value
            End Set
        End Property
        
        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set
                Me.returnValueField = value
            End Set
        End Property
    End Class
    
End Namespace
