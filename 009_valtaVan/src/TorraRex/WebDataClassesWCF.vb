Namespace TorraRex

    ''' <summary>
    ''' Each class in this file carries the same five attributes. Serializable allows runtime
    ''' serialization, DebuggerStepThrough makes the debugger step over the property accessors
    ''' instead of into them, and XmlType sets the XML namespace the serializer uses for the type.
    ''' The classes hold data only: none has a method, and every member is an auto-implemented
    ''' property with a public getter and setter.
    ''' </summary>
    <Serializable()>
    <System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.8.3752.0")>
    <DebuggerStepThrough()>
    <System.ComponentModel.DesignerCategory("code")>
    <System.Xml.Serialization.XmlType(Namespace:="http://tempuri.org/")>
    Public Class stReportRecipients

        ''' <summary>
        ''' primGUID is typed String rather than Guid, so no format is checked. Any text the sender
        ''' supplies is kept as it arrives.
        ''' </summary>
        Public Property primGUID As String

        Public Property ReportGUID As String

        ''' <summary>
        ''' The address is plain text. Nothing in this class checks its form or removes duplicate
        ''' recipients.
        ''' </summary>
        Public Property RecipientEmailAddress As String

        ''' <summary>
        ''' Date is a value type, so a missing element reads as Date.MinValue (1 January 0001), not
        ''' Nothing. Test for that value rather than for Nothing.
        ''' </summary>
        Public Property DateAdded As Date

        ''' <summary>
        ''' AddedBy and CSVFileName are free text, and a missing element leaves them as Nothing.
        ''' </summary>
        Public Property AddedBy As String

        Public Property CSVFileName As String

        ''' <summary>
        ''' ReturnStatus, ReturnStatusMessage and ReturnValue repeat on every record type in this
        ''' file, so each record carries its own status alongside its data. They read as False,
        ''' Nothing and 0 when the elements are absent.
        ''' </summary>
        Public Property ReturnStatus As Boolean

        Public Property ReturnStatusMessage As String

        Public Property ReturnValue As Integer

    End Class

    <Serializable()>
    <System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.8.3752.0")>
    <DebuggerStepThrough()>
    <System.ComponentModel.DesignerCategory("code")>
    <System.Xml.Serialization.XmlType(Namespace:="http://tempuri.org/")>
    Public Class stAutocadProduct

        ''' <summary>
        ''' stAutocadProduct pairs a product name with an install code. Neither string is checked
        ''' against the other here.
        ''' </summary>
        Public Property primGUID As String

        Public Property AutodeskProduct As String

        Public Property InstallCode As String

        Public Property ReturnStatus As Boolean

        Public Property ReturnStatusMessage As String

        Public Property ReturnValue As Integer

    End Class

    <Serializable()>
    <System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.8.3752.0")>
    <DebuggerStepThrough()>
    <System.ComponentModel.DesignerCategory("code")>
    <System.Xml.Serialization.XmlType(Namespace:="http://tempuri.org/")>
    Public Class stCompanyInformation

        ''' <summary>
        ''' stCompanyInformation is a flat record. Each address and contact part is its own String
        ''' member, and a missing element leaves that member as Nothing.
        ''' </summary>
        Public Property primGUID As String

        Public Property CompanyName As String

        Public Property CompanyAddress1 As String

        Public Property CompanyAddress2 As String

        Public Property CompanyCity As String

        Public Property CompanyState As String

        Public Property CompanyZip As String

        Public Property CompanyPhone As String

        Public Property CompanyFax As String

        Public Property CompanyEmail As String

        Public Property CompanyWebsite As String

        ''' <summary>
        ''' The serial, paths, account fields and links are stored as plain strings, exactly as
        ''' received. None of them is parsed or checked in this class.
        ''' </summary>
        Public Property AutodeskSerial As String

        Public Property AutodeskADNPath As String

        Public Property MSDNUserName As String

        Public Property MSDNPassword As String

        Public Property MSDNLink As String

        Public Property AutodeskSupportDeskLink As String

        Public Property ReturnStatus As Boolean

        Public Property ReturnStatusMessage As String

        Public Property ReturnValue As Integer

    End Class

    <Serializable()>
    <System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.8.3752.0")>
    <DebuggerStepThrough()>
    <System.ComponentModel.DesignerCategory("code")>
    <System.Xml.Serialization.XmlType(Namespace:="http://tempuri.org/")>
    Public Class stCurrentProductCycleData

        ''' <summary>
        ''' stCurrentProductCycleData has no primGUID member, unlike most types in this file.
        ''' </summary>
        Public Property MaintenanceRunTitle As String

        ''' <summary>
        ''' A missing DateStarted reads as Date.MinValue.
        ''' </summary>
        Public Property DateStarted As Date

        Public Property CycleName As String

        ''' <summary>
        ''' Because SortID is an Integer, a missing element and an explicit 0 cannot be told apart.
        ''' </summary>
        Public Property SortID As Integer

        ''' <summary>
        ''' A missing Completed element reads as False, the same as an explicit False.
        ''' </summary>
        Public Property Completed As Boolean

        Public Property ReturnStatus As Boolean

        Public Property ReturnStatusMessage As String

        Public Property ReturnValue As Integer

    End Class

    <Serializable()>
    <System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.8.3752.0")>
    <DebuggerStepThrough()>
    <System.ComponentModel.DesignerCategory("code")>
    <System.Xml.Serialization.XmlType(Namespace:="http://tempuri.org/")>
    Public Class stCustomReport

        Public Property primGUID As String

        Public Property ReportTitle As String

        ''' <summary>
        ''' The stored procedure name is only carried as text. Nothing in this class runs it or
        ''' checks that it exists.
        ''' </summary>
        Public Property StoreProcedureName As String

        ''' <summary>
        ''' ContextType is a plain Integer rather than an Enum, so any whole number is accepted and
        ''' a missing element gives 0.
        ''' </summary>
        Public Property ContextType As Integer

        Public Property ReturnStatus As Boolean

        Public Property ReturnStatusMessage As String

        Public Property ReturnValue As Integer

    End Class

    ''' <summary>
    ''' Customer record with a primary address set and a second set of S2-prefixed members. The
    ''' empty parentheses on some property declarations make no difference to the XML element names.
    ''' </summary>
    <Serializable()>
    <System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.8.3752.0")>
    <DebuggerStepThrough()>
    <System.ComponentModel.DesignerCategory("code")>
    <System.Xml.Serialization.XmlType(Namespace:="http://tempuri.org/")>
    Public Class stCustomer
        ' Members
        Public Property custGUID() As String
        ''' <summary>
        ''' The XML serializer takes element names from the property names, and matching is
        ''' case-sensitive. Renaming firstName to FirstName would therefore change the expected
        ''' element, and existing XML would no longer fill the member.
        ''' </summary>
        Public Property firstName() As String
        Public Property lastName() As String
        Public Property company() As String
        Public Property email() As String
        Public Property phone1() As String
        Public Property fax() As String
        Public Property addr1() As String
        Public Property addr2() As String
        Public Property city() As String
        Public Property state() As String
        Public Property zip() As String
        ''' <summary>
        ''' additionalcontacts and notes are single strings, so any structure inside them is up to
        ''' the code that writes them.
        ''' </summary>
        Public Property additionalcontacts() As String
        Public Property notes() As String
        ''' <summary>
        ''' Status holds text and is separate from ReturnStatus, which is the Boolean result flag
        ''' shared by every type here.
        ''' </summary>
        Public Property Status() As String
        ''' <summary>
        ''' Both support dates are Date, so an absent start or end reads as Date.MinValue, not
        ''' Nothing.
        ''' </summary>
        Public Property srvcPhoneSuppStart() As Date
        Public Property srvcPhoneSuppEnd() As Date
        Public Property Industry() As String
        ''' <summary>
        ''' datecreated and dateupdated are String, unlike the Date members of this class. They
        ''' carry whatever text arrives and are never parsed or checked as dates here.
        ''' </summary>
        Public Property datecreated() As String
        Public Property dateupdated() As String
        ''' <summary>
        ''' S2Addr1 through S2Email follow the same pattern as addr1 through email. S2LocationName
        ''' and S2Country are declared further down the class.
        ''' </summary>
        Public Property S2Addr1() As String
        Public Property S2Addr2() As String
        Public Property S2City() As String
        Public Property S2State() As String
        Public Property S2Zip() As String
        Public Property S2Name() As String
        Public Property S2ContactFirstName() As String
        Public Property S2ContactLastName() As String
        Public Property S2Phone() As String
        Public Property S2Fax() As String
        Public Property S2Email() As String
        ''' <summary>
        ''' PrimaryLocation is a Boolean flag and PrimaryLocationGUID a separate String. Nothing
        ''' here requires the GUID to be set when the flag is True.
        ''' </summary>
        Public Property PrimaryLocation() As Boolean
        Public Property PrimaryLocationGUID() As String
        Public Property AliasName() As String
        Public Property Country() As String
        ''' <summary>
        ''' These location members are Integer while PrimaryLocation is Boolean, so any whole number
        ''' passes through unchanged. A missing element gives 0.
        ''' </summary>
        Public Property BillingLocation() As Integer
        Public Property ShippingLocation() As Integer
        Public Property ReceivingLocation() As Integer
        Public Property ITLocation() As Integer
        Public Property MachineLocation() As Integer
        Public Property SoftwareLocation() As Integer

        ''' <summary>
        ''' S2LocationName and S2Country belong to the S2 set even though they are declared apart
        ''' from it.
        ''' </summary>
        Public Property S2LocationName As String

        Public Property S2Country As String

        Public Property DealerName As String

        Public Property DealerContact As String

        Public Property LeadSource As String

        ''' <summary>
        ''' A missing PurchasedProductsVerified element reads as False, the same as an explicit
        ''' False.
        ''' </summary>
        Public Property PurchasedProductsVerified As Boolean

        Public Property ReturnStatus As Boolean

        Public Property ReturnStatusMessage As String

        Public Property ReturnValue As Integer

    End Class

    <Serializable()>
    <System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.8.3752.0")>
    <DebuggerStepThrough()>
    <System.ComponentModel.DesignerCategory("code")>
    <System.Xml.Serialization.XmlType(Namespace:="http://tempuri.org/")>
    Public Class stNestServerIPAddress

        ''' <summary>
        ''' stNestServerIPAddress holds one server address and URL with an availability flag.
        ''' </summary>
        Public Property primGUID As String

        Public Property ServerIP As String

        Public Property PrimaryURL As String

        ''' <summary>
        ''' A missing Available element reads as False, so the server is treated the same as one
        ''' marked unavailable.
        ''' </summary>
        Public Property Available As Boolean

        Public Property ReturnStatus As Boolean

        Public Property ReturnStatusMessage As String

        Public Property ReturnValue As Integer

    End Class

    <Serializable()>
    <System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.8.3752.0")>
    <DebuggerStepThrough()>
    <System.ComponentModel.DesignerCategory("code")>
    <System.Xml.Serialization.XmlType(Namespace:="http://tempuri.org/")>
    Public Class stCloudnestServerCheckIn

        ''' <summary>
        ''' ServerGUID, ServerIP, PrimaryURL, PendingNests, LastCheckIn and MaxNestsPending have the
        ''' same names and types here as in stCloudnestServerMap. Values can therefore be copied
        ''' member by member between the two types without conversion.
        ''' </summary>
        Public Property ServerGUID As String

        Public Property ServerIP As String

        Public Property PrimaryURL As String

        ''' <summary>
        ''' PendingNests and MaxNestsPending are Long here and in stCloudnestServerMap. Narrowing
        ''' either to Integer would make deserialisation throw on counts above 2,147,483,647.
        ''' </summary>
        Public Property PendingNests As Long

        ''' <summary>
        ''' A missing LastCheckIn reads as Date.MinValue.
        ''' </summary>
        Public Property LastCheckIn As Date

        ''' <summary>
        ''' A missing MaxNestsPending reads as 0. Nothing in this class compares it with
        ''' PendingNests.
        ''' </summary>
        Public Property MaxNestsPending As Long

        Public Property ReturnStatus As Boolean

        Public Property ReturnStatusMessage As String

        Public Property ReturnValue As Integer

    End Class

    <Serializable()>
    <System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.8.3752.0")>
    <DebuggerStepThrough()>
    <System.ComponentModel.DesignerCategory("code")>
    <System.Xml.Serialization.XmlType(Namespace:="http://tempuri.org/")>
    Public Class stCloudnestServerMap

        Public Property ServerGUID As String

        Public Property ServerIP As String

        Public Property PrimaryURL As String

        Public Property PendingNests As Long

        ''' <summary>
        ''' Available and DefaultServer are independent flags. Nothing in this class stops several
        ''' records from being marked DefaultServer, or a default server from being unavailable.
        ''' </summary>
        Public Property Available As Boolean

        Public Property DefaultServer As Boolean

        ''' <summary>
        ''' Priority is a plain Integer with no range check, and a missing element gives 0.
        ''' </summary>
        Public Property Priority As Integer

        Public Property LastCheckIn As Date

        ''' <summary>
        ''' NestVersion is Decimal, so a value such as 2.1 round-trips exactly, without the binary
        ''' rounding a Double would bring.
        ''' </summary>
        Public Property NestVersion As Decimal

        Public Property RCIMGUID As String

        ''' <summary>
        ''' ServerName is free text and is not required to match ServerIP or PrimaryURL.
        ''' </summary>
        Public Property ServerName As String

        Public Property MaxNestsPending As Long

        Public Property ReturnStatus As Boolean

        Public Property ReturnStatusMessage As String

        Public Property ReturnValue As Integer

    End Class

    <Serializable()>
    <System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.8.3752.0")>
    <DebuggerStepThrough()>
    <System.ComponentModel.DesignerCategory("code")>
    <System.Xml.Serialization.XmlType(Namespace:="http://tempuri.org/")>
    Public Class stRemoteAuth

        ''' <summary>
        ''' stRemoteAuth links a record to a customer through custGUID, held as text like the other
        ''' GUID members.
        ''' </summary>
        Public Property primGUID As String

        Public Property custGUID As String

        ''' <summary>
        ''' Serial is the text value, while OldSerial is a separate Boolean flag that this class
        ''' never derives from Serial.
        ''' </summary>
        Public Property Serial As String

        ''' <summary>
        ''' Active and PermAuth are stored independently. A missing element sets either one to
        ''' False.
        ''' </summary>
        Public Property Active As Boolean

        Public Property CreatedOn As Date

        ''' <summary>
        ''' A missing DeActivateDate reads as Date.MinValue, the same as CreatedOn and SystemDate. A
        ''' missing DaysLeft reads as 0.
        ''' </summary>
        Public Property DeActivateDate As Date

        Public Property Exists As Boolean

        Public Property PermAuth As Boolean

        ''' <summary>
        ''' DaysLeft is not computed from CreatedOn, DeActivateDate or SystemDate. It carries
        ''' whatever number arrives.
        ''' </summary>
        Public Property DaysLeft As Integer

        Public Property SystemDate As Date

        Public Property OldSerial As Boolean

        ''' <summary>
        ''' SOWName and ProdGUID are plain strings, and a missing element leaves them as Nothing.
        ''' </summary>
        Public Property SOWName As String

        Public Property ProdGUID As String

        Public Property ReturnStatus As Boolean

        Public Property ReturnStatusMessage As String

        Public Property ReturnValue As Integer

    End Class

    <Serializable()>
    <System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.8.3752.0")>
    <DebuggerStepThrough()>
    <System.ComponentModel.DesignerCategory("code")>
    <System.Xml.Serialization.XmlType(Namespace:="http://tempuri.org/")>
    Public Class stKB

        ''' <summary>
        ''' stKB holds both primGUID as text and KBID as a Long. Nothing here checks that the two
        ''' identify the same entry.
        ''' </summary>
        Public Property primGUID As String

        Public Property KBTitle As String

        ''' <summary>
        ''' KBProblem and KBSolution are single strings, so any formatting inside them passes
        ''' through unchanged.
        ''' </summary>
        Public Property KBProblem As String

        Public Property KBSolution As String

        Public Property CreatedOn As Date

        Public Property CreatedBy As String

        ''' <summary>
        ''' An entry that was never edited reads EditedOn as Date.MinValue when the element is
        ''' absent.
        ''' </summary>
        Public Property EditedOn As Date

        Public Property EditedBy As String

        ''' <summary>
        ''' KBID is a Long, and a missing element gives 0.
        ''' </summary>
        Public Property KBID As Long

        Public Property ReturnStatus As Boolean

        Public Property ReturnStatusMessage As String

        Public Property ReturnValue As Integer

    End Class

    <Serializable()>
    <System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.8.3752.0")>
    <DebuggerStepThrough()>
    <System.ComponentModel.DesignerCategory("code")>
    <System.Xml.Serialization.XmlType(Namespace:="http://tempuri.org/")>
    Public Class stProductGrouping

        ''' <summary>
        ''' stProductGrouping carries a name and description beside its primGUID.
        ''' </summary>
        Public Property primGUID As String

        Public Property ProductName As String

        Public Property ProductDescription As String

        ''' <summary>
        ''' ReturnStatus and ReturnRecordFound are separate flags. A call can report success while
        ''' finding no record, or the reverse, and each reads False when absent.
        ''' </summary>
        Public Property ReturnStatus As Boolean

        ''' <summary>
        ''' ReturnRecordFound appears only on this type. Code that handles just the three shared
        ''' result members will not read it.
        ''' </summary>
        Public Property ReturnRecordFound As Boolean

        Public Property ReturnStatusMessage As String

        Public Property ReturnValue As Integer

    End Class

    <Serializable()>
    <System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.8.3752.0")>
    <DebuggerStepThrough()>
    <System.ComponentModel.DesignerCategory("code")>
    <System.Xml.Serialization.XmlType(Namespace:="http://tempuri.org/")>
    Public Class stEmailType

        ''' <summary>
        ''' stEmailType and stPhoneType have the same shape, differing only in the name of their
        ''' text member.
        ''' </summary>
        Public Property primGUID As String

        Public Property EmailType As String

        Public Property ReturnStatus As Boolean

        Public Property ReturnStatusMessage As String

        Public Property ReturnValue As Integer

    End Class

    <Serializable()>
    <System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.8.3752.0")>
    <DebuggerStepThrough()>
    <System.ComponentModel.DesignerCategory("code")>
    <System.Xml.Serialization.XmlType(Namespace:="http://tempuri.org/")>
    Public Class stPhoneType

        Public Property primGUID As String

        ''' <summary>
        ''' PhoneType is free text, with no fixed list of allowed values in this class.
        ''' </summary>
        Public Property PhoneType As String

        Public Property ReturnStatus As Boolean

        Public Property ReturnStatusMessage As String

        Public Property ReturnValue As Integer

    End Class

End Namespace
