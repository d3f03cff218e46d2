' Holds the records that are sent and received as XML elements in the namespace named by each
' XmlType attribute, one public class per record shape. Each class is a plain holder: a private
' field per value, and a public read/write property that gets or sets that field. When the
' XmlSerializer reads a message, it fills each property from the element of the same name, and
' writing works the same way in reverse. The types never call one another; the only link is that
' stContacts holds an stXREF_Contact in XREFData. No state is shared and no call order is
' required, because every setter stores its value as given, with no check.
Namespace TorraRex
''' <summary>
''' The attribute block repeats on every class, and each attribute has a job. GeneratedCode marks
''' the class as output of the System.Xml generation tool, so running that tool again would replace
''' any hand edits. Serializable lets runtime serialization copy the private fields.
''' DebuggerStepThrough makes the debugger step over the accessors instead of into them. XmlType
''' puts the type's elements in the service namespace, so the serializer only matches elements that
''' carry that exact namespace.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class stProductList
    Inherits System.Object
    
    ''' <summary>
    ''' A String field starts as Nothing. When the serializer writes a Nothing string, it leaves the
    ''' element out entirely. An empty string is written as an empty element and reads back as "".
    ''' So a value that was never set and a value set to "" look different on the wire.
    ''' </summary>
    Private primGUIDField As String
    
    Private custGUIDField As String
    
    Private productIDField As String
    
    ''' <summary>
    ''' Date is a value type, so an unset field holds Date.MinValue instead of Nothing. If the
    ''' element is missing from an incoming message, the field keeps that minimum. Readers can only
    ''' tell "no date" by comparing against Date.MinValue, because the type offers no null.
    ''' </summary>
    Private maintStartDateField As Date
    
    Private maintEndDateField As Date
    
    Private supportStartDateField As Date
    
    Private supportEndDateField As Date
    
    ''' <summary>
    ''' Boolean fields default to False. A missing element and an explicit false both read back as
    ''' False. XML input may spell the value true, false, 1 or 0; output is always written as true
    ''' or false.
    ''' </summary>
    Private hasSupportField As Boolean
    
    Private hasMaintField As Boolean
    
    Private dateCreatedField As Date
    
    Private createdByField As String
    
    Private sOWFileNameField As String
    
    Private descField As String
    
    Private unBundledField As Boolean
    
    Private bundledGUIDField As String
    
    Private excludeSeatFromCountField As Boolean
    
    Private reasonForExclusionField As String
    
    Private returnStatusField As Boolean
    
    Private returnStatusMessageField As String
    
    Private returnValueField As Integer
    
    ''' <summary>
    ''' The serializer takes each element name from the property name, case included. This class
    ''' writes primGUID with a lower-case first letter but ProductID with a capital. Renaming or
    ''' recasing any property here changes the element name, and a peer that still uses the old name
    ''' will no longer fill or read that value.
    ''' </summary>
    Public Property primGUID() As String
        Get
            Return Me.primGUIDField
        End Get
        Set
            Me.primGUIDField = value
        End Set
    End Property
    
    ''' <summary>
    ''' This class spells the property custGUID. stLockSerial and stANESTSerial use CustGUID, while
    ''' stCustomerNotes and stXREF_Contact use custGUID. Because the serializer matches case, XML
    ''' copied from one of these records cannot feed a class that uses the other casing.
    ''' </summary>
    Public Property custGUID() As String
        Get
            Return Me.custGUIDField
        End Get
        Set
            Me.custGUIDField = value
        End Set
    End Property
    
    Public Property ProductID() As String
        Get
            Return Me.productIDField
        End Get
        Set
            Me.productIDField = value
        End Set
    End Property
    
    ''' <summary>
    ''' The four maintenance and support dates are separate Date values beside the HasMaint and
    ''' HasSupport flags. Nothing here keeps a start date before its end date or ties a flag to its
    ''' dates; for example, HasSupport can be True while both support dates are still Date.MinValue.
    ''' </summary>
    Public Property MaintStartDate() As Date
        Get
            Return Me.maintStartDateField
        End Get
        Set
            Me.maintStartDateField = value
        End Set
    End Property
    
    Public Property MaintEndDate() As Date
        Get
            Return Me.maintEndDateField
        End Get
        Set
            Me.maintEndDateField = value
        End Set
    End Property
    
    Public Property SupportStartDate() As Date
        Get
            Return Me.supportStartDateField
        End Get
        Set
            Me.supportStartDateField = value
        End Set
    End Property
    
    Public Property SupportEndDate() As Date
        Get
            Return Me.supportEndDateField
        End Get
        Set
            Me.supportEndDateField = value
        End Set
    End Property
    
    Public Property HasSupport() As Boolean
        Get
            Return Me.hasSupportField
        End Get
        Set
            Me.hasSupportField = value
        End Set
    End Property
    
    Public Property HasMaint() As Boolean
        Get
            Return Me.hasMaintField
        End Get
        Set
            Me.hasMaintField = value
        End Set
    End Property
    
    Public Property DateCreated() As Date
        Get
            Return Me.dateCreatedField
        End Get
        Set
            Me.dateCreatedField = value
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
    
    Public Property SOWFileName() As String
        Get
            Return Me.sOWFileNameField
        End Get
        Set
            Me.sOWFileNameField = value
        End Set
    End Property
    
    Public Property Desc() As String
        Get
            Return Me.descField
        End Get
        Set
            Me.descField = value
        End Set
    End Property
    
    Public Property UnBundled() As Boolean
        Get
            Return Me.unBundledField
        End Get
        Set
            Me.unBundledField = value
        End Set
    End Property
    
    Public Property BundledGUID() As String
        Get
            Return Me.bundledGUIDField
        End Get
        Set
            Me.bundledGUIDField = value
        End Set
    End Property
    
    ''' <summary>
    ''' ExcludeSeatFromCount and ReasonForExclusion are stored apart. A reason string can be present
    ''' while the flag is False, or the flag can be True with a Nothing reason that is then left out
    ''' of the XML.
    ''' </summary>
    Public Property ExcludeSeatFromCount() As Boolean
        Get
            Return Me.excludeSeatFromCountField
        End Get
        Set
            Me.excludeSeatFromCountField = value
        End Set
    End Property
    
    Public Property ReasonForExclusion() As String
        Get
            Return Me.reasonForExclusionField
        End Get
        Set
            Me.reasonForExclusionField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Every class in this namespace ends with the same three members: ReturnStatus,
    ''' ReturnStatusMessage and ReturnValue. They travel in the same element as the record's own
    ''' data, so one object carries both the record and the outcome values. The defaults are False,
    ''' Nothing and 0.
    ''' </summary>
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
    
    ''' <summary>
    ''' ReturnValue is an Integer written as a 32-bit XML int. Incoming text beyond that range, such
    ''' as 3000000000, makes the deserialization fail instead of being clamped.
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
''' stLockSerial pairs a LockSerial string with a set of per-product Boolean flags, the Active and
''' Exists flags, and creation details. It uses the same attributes as the other classes, so it
''' keeps a public parameterless constructor; adding a constructor with parameters would need an
''' explicit empty one to keep XmlSerializer working.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class stLockSerial
    Inherits System.Object
    
    Private primGUIDField As String
    
    Private lockSerialField As String
    
    Private custGUIDField As String
    
    ''' <summary>
    ''' Each authorization is its own Boolean, and all default to False. The property for this field
    ''' is spelled ZALRELIOAuthorized, so that spelling, not the field's, is the XML element name.
    ''' Adding a product means adding a field and a property, which adds a new element that older
    ''' peers simply ignore.
    ''' </summary>
    Private sCIMAuthorizedField As Boolean
    
    Private zalreLioAuthorizedField As Boolean
    
    Private iLAuthorizedField As Boolean
    
    Private productA_AuthorizedField As Boolean
    
    Private productB_AuthorizedField As Boolean
    
    Private productC_AuthorizedField As Boolean
    
    Private productD_AuthorizedField As Boolean
    
    Private activeField As Boolean
    
    Private createdByField As String
    
    Private serialNumberGUIDField As String
    
    ''' <summary>
    ''' Exists is an ordinary stored flag that a sender sets. No member in this class computes it
    ''' from primGUID or from any other value.
    ''' </summary>
    Private existsField As Boolean
    
    Private dateCreatedField As Date
    
    ''' <summary>
    ''' TrialDateEnd is a String, unlike DateCreated, so its text passes through unparsed. A value
    ''' such as "not set" survives a round trip unchanged, and any conversion to a date, with the
    ''' culture rules that brings, is left to whatever code reads it.
    ''' </summary>
    Private trialDateEndField As String
    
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
    
    ''' <summary>
    ''' LockSerial and SerialNumberGUID are separate strings. No member here derives one from the
    ''' other or checks that they agree.
    ''' </summary>
    Public Property LockSerial() As String
        Get
            Return Me.lockSerialField
        End Get
        Set
            Me.lockSerialField = value
        End Set
    End Property
    
    Public Property CustGUID() As String
        Get
            Return Me.custGUIDField
        End Get
        Set
            Me.custGUIDField = value
        End Set
    End Property
    
    Public Property SCIMAuthorized() As Boolean
        Get
            Return Me.sCIMAuthorizedField
        End Get
        Set
            Me.sCIMAuthorizedField = value
        End Set
    End Property
    
    Public Property ZALRELIOAuthorized() As Boolean
        Get
            Return Me.zalreLioAuthorizedField
        End Get
        Set
            Me.zalreLioAuthorizedField = value
        End Set
    End Property
    
    Public Property ILAuthorized() As Boolean
        Get
            Return Me.iLAuthorizedField
        End Get
        Set
            Me.iLAuthorizedField = value
        End Set
    End Property
    
    Public Property ProductA_Authorized() As Boolean
        Get
            Return Me.productA_AuthorizedField
        End Get
        Set
            Me.productA_AuthorizedField = value
        End Set
    End Property
    
    Public Property ProductB_Authorized() As Boolean
        Get
            Return Me.productB_AuthorizedField
        End Get
        Set
            Me.productB_AuthorizedField = value
        End Set
    End Property
    
    Public Property ProductC_Authorized() As Boolean
        Get
            Return Me.productC_AuthorizedField
        End Get
        Set
            Me.productC_AuthorizedField = value
        End Set
    End Property
    
    Public Property ProductD_Authorized() As Boolean
        Get
            Return Me.productD_AuthorizedField
        End Get
        Set
            Me.productD_AuthorizedField = value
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
    
    Public Property CreatedBy() As String
        Get
            Return Me.createdByField
        End Get
        Set
            Me.createdByField = value
        End Set
    End Property
    
    Public Property SerialNumberGUID() As String
        Get
            Return Me.serialNumberGUIDField
        End Get
        Set
            Me.serialNumberGUIDField = value
        End Set
    End Property
    
    Public Property Exists() As Boolean
        Get
            Return Me.existsField
        End Get
        Set
            Me.existsField = value
        End Set
    End Property
    
    Public Property DateCreated() As Date
        Get
            Return Me.dateCreatedField
        End Get
        Set
            Me.dateCreatedField = value
        End Set
    End Property
    
    Public Property TrialDateEnd() As String
        Get
            Return Me.trialDateEndField
        End Get
        Set
            Me.trialDateEndField = value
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
''' stLocations is a named group record with notes and audit fields for creation and editing. It
''' follows the same field-then-property layout as the other classes, with the shared return trio at
''' the end.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class stLocations
    Inherits System.Object
    
    Private primGUIDField As String
    
    Private groupNameField As String
    
    Private notesField As String
    
    Private createdByField As String
    
    ''' <summary>
    ''' CreatedOn and EditedOn are non-nullable Dates. A record that has never been edited still
    ''' serializes an EditedOn element holding Date.MinValue, and the serializer writes the time
    ''' part as well as the date.
    ''' </summary>
    Private createdOnField As Date
    
    Private editedByField As String
    
    Private editedOnField As Date
    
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
    
    ''' <summary>
    ''' GroupName has no length or uniqueness rule in this class. Two stLocations objects can hold
    ''' the same name, and Nothing drops the element from the XML.
    ''' </summary>
    Public Property GroupName() As String
        Get
            Return Me.groupNameField
        End Get
        Set
            Me.groupNameField = value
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
    
    Public Property CreatedBy() As String
        Get
            Return Me.createdByField
        End Get
        Set
            Me.createdByField = value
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
    
    Public Property EditedBy() As String
        Get
            Return Me.editedByField
        End Get
        Set
            Me.editedByField = value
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
''' A nesting-module serial record. It is linked to a customer by CustGUID and to a lock by the
''' ZALRELIOSerial text.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class stANESTSerial
    Inherits System.Object
    
    Private primGUIDField As String
    
    ''' <summary>
    ''' The serial number is kept as text, so leading zeros and letters are preserved exactly, and
    ''' no numeric range applies.
    ''' </summary>
    Private anestSerialNumField As String
    
    Private notesField As String
    
    Private dateCreatedField As Date
    
    Private createdByField As String
    
    ''' <summary>
    ''' Lost and Returned are independent Booleans, so both can be True at once. Any rule between
    ''' them lives outside this class.
    ''' </summary>
    Private lostField As Boolean
    
    Private custGUIDField As String
    
    Private advancedNestField As Boolean
    
    ''' <summary>
    ''' ShipDate defaults to Date.MinValue. A unit that has not shipped therefore still sends a
    ''' ShipDate element, and readers have to treat the minimum as "none".
    ''' </summary>
    Private shipDateField As Date
    
    ''' <summary>
    ''' The field name differs in case from the property ZALRELIOSerial. For serialization only the
    ''' property spelling matters, while runtime serialization of this Serializable class keys on
    ''' the field name. Renaming either one therefore affects a different format.
    ''' </summary>
    Private zalreLioSerialField As String
    
    Private returnedField As Boolean
    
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
    
    Public Property anestSerialNum() As String
        Get
            Return Me.anestSerialNumField
        End Get
        Set
            Me.anestSerialNumField = value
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
    
    Public Property DateCreated() As Date
        Get
            Return Me.dateCreatedField
        End Get
        Set
            Me.dateCreatedField = value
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
    
    Public Property Lost() As Boolean
        Get
            Return Me.lostField
        End Get
        Set
            Me.lostField = value
        End Set
    End Property
    
    Public Property CustGUID() As String
        Get
            Return Me.custGUIDField
        End Get
        Set
            Me.custGUIDField = value
        End Set
    End Property
    
    Public Property AdvancedNest() As Boolean
        Get
            Return Me.advancedNestField
        End Get
        Set
            Me.advancedNestField = value
        End Set
    End Property
    
    Public Property ShipDate() As Date
        Get
            Return Me.shipDateField
        End Get
        Set
            Me.shipDateField = value
        End Set
    End Property
    
    Public Property ZALRELIOSerial() As String
        Get
            Return Me.zalreLioSerialField
        End Get
        Set
            Me.zalreLioSerialField = value
        End Set
    End Property
    
    Public Property Returned() As Boolean
        Get
            Return Me.returnedField
        End Get
        Set
            Me.returnedField = value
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
''' stOSL carries eight generic string columns, col_A to col_H, plus a Status string. The class
''' gives the columns no meaning, so their content is whatever the sender put in each slot, and an
''' unset column is left out of the XML.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class stOSL
    Inherits System.Object
    
    Private primGUIDField As String
    
    Private col_AField As String
    
    Private col_BField As String
    
    Private col_CField As String
    
    Private col_DField As String
    
    Private col_EField As String
    
    Private col_FField As String
    
    Private col_GField As String
    
    Private col_HField As String
    
    ''' <summary>
    ''' Status is a free String, unlike the Boolean ReturnStatus below it. The two are unrelated in
    ''' this class, so a record can hold any Status text while ReturnStatus is False.
    ''' </summary>
    Private statusField As String
    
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
    
    Public Property col_A() As String
        Get
            Return Me.col_AField
        End Get
        Set
            Me.col_AField = value
        End Set
    End Property
    
    Public Property col_B() As String
        Get
            Return Me.col_BField
        End Get
        Set
            Me.col_BField = value
        End Set
    End Property
    
    Public Property col_C() As String
        Get
            Return Me.col_CField
        End Get
        Set
            Me.col_CField = value
        End Set
    End Property
    
    Public Property col_D() As String
        Get
            Return Me.col_DField
        End Get
        Set
            Me.col_DField = value
        End Set
    End Property
    
    Public Property col_E() As String
        Get
            Return Me.col_EField
        End Get
        Set
            Me.col_EField = value
        End Set
    End Property
    
    Public Property col_F() As String
        Get
            Return Me.col_FField
        End Get
        Set
            Me.col_FField = value
        End Set
    End Property
    
    Public Property col_G() As String
        Get
            Return Me.col_GField
        End Get
        Set
            Me.col_GField = value
        End Set
    End Property
    
    Public Property col_H() As String
        Get
            Return Me.col_HField
        End Get
        Set
            Me.col_HField = value
        End Set
    End Property
    
    Public Property Status() As String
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
''' stCustomerNotes attaches a Notes string to a customer through custGUID, along with who added it
''' and two Date values. As elsewhere, the class stores the values and checks none of them.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class stCustomerNotes
    Inherits System.Object
    
    Private primGUIDField As String
    
    Private custGUIDField As String
    
    Private notesField As String
    
    Private addedByField As String
    
    ''' <summary>
    ''' TimeStamp and DateAdded are two separate Date fields. This class does not copy one into the
    ''' other, so a sender that fills only DateAdded leaves TimeStamp at Date.MinValue.
    ''' </summary>
    Private timeStampField As Date
    
    Private dateAddedField As Date
    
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
    
    Public Property Notes() As String
        Get
            Return Me.notesField
        End Get
        Set
            Me.notesField = value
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
    
    Public Property TimeStamp() As Date
        Get
            Return Me.timeStampField
        End Get
        Set
            Me.timeStampField = value
        End Set
    End Property
    
    Public Property DateAdded() As Date
        Get
            Return Me.dateAddedField
        End Get
        Set
            Me.dateAddedField = value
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
''' ContactStatus is the widest result holder here. After the three contact-role flags and the
''' shared return trio, it adds a DataSet, a Date, four strings, a Boolean and a byte array as extra
''' result slots. Which slot a given reply uses is not set by this class; unused ones stay at their
''' defaults and, for reference types, are left out of the XML.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class ContactStatus
    Inherits System.Object
    
    Private primaryContactField As Boolean
    
    Private shipToContactField As Boolean
    
    Private billToContactField As Boolean
    
    Private returnStatusField As Boolean
    
    Private returnStatusMessageField As String
    
    Private returnValueField As Integer
    
    ''' <summary>
    ''' A DataSet is written into the XML with its schema alongside its data, so a reply can be much
    ''' larger than the tabular content alone suggests. Nothing leaves the element out. Because the
    ''' class is Serializable, the DataSet also travels with the object during runtime
    ''' serialization.
    ''' </summary>
    Private returnDatasetField As System.Data.DataSet
    
    Private returnDateValueField As Date
    
    ''' <summary>
    ''' ReturnStringValue and ReturnStringValue1 to ReturnStringValue3 are four independent strings.
    ''' The numbers only tell them apart; no member joins or orders their contents.
    ''' </summary>
    Private returnStringValueField As String
    
    Private returnStringValue1Field As String
    
    Private returnStringValue2Field As String
    
    Private returnStringValue3Field As String
    
    Private returnBooleanValueField As Boolean
    
    ''' <summary>
    ''' The array field is stored by reference. A caller that sets ReturnByteValue and then changes
    ''' its own array also changes what this object will serialize.
    ''' </summary>
    Private returnByteValueField() As Byte
    
    Public Property PrimaryContact() As Boolean
        Get
            Return Me.primaryContactField
        End Get
        Set
            Me.primaryContactField = value
        End Set
    End Property
    
    Public Property ShipToContact() As Boolean
        Get
            Return Me.shipToContactField
        End Get
        Set
            Me.shipToContactField = value
        End Set
    End Property
    
    Public Property BillToContact() As Boolean
        Get
            Return Me.billToContactField
        End Get
        Set
            Me.billToContactField = value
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
    
    ''' <summary>
    ''' The base64Binary data type makes the serializer write the bytes as Base64 text. Every 3
    ''' bytes become 4 characters, with padding at the end, so 3 bytes give 4 characters and 4 bytes
    ''' give 8. A Nothing array leaves the element out, while an empty array writes an empty
    ''' element.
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
''' stContactShort holds only a contact GUID, first and last name, and the return trio. It is a
''' smaller shape than stContacts with separate classes, so neither converts into the other
''' automatically.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class stContactShort
    Inherits System.Object
    
    Private contactGUIDField As String
    
    Private firstNameField As String
    
    Private lastNameField As String
    
    Private returnStatusField As Boolean
    
    Private returnStatusMessageField As String
    
    Private returnValueField As Integer
    
    ''' <summary>
    ''' The lower-case contactGUID spelling matches stContacts and stXREF_Contact, so this element
    ''' name is the same across all three contact shapes.
    ''' </summary>
    Public Property contactGUID() As String
        Get
            Return Me.contactGUIDField
        End Get
        Set
            Me.contactGUIDField = value
        End Set
    End Property
    
    Public Property FirstName() As String
        Get
            Return Me.firstNameField
        End Get
        Set
            Me.firstNameField = value
        End Set
    End Property
    
    Public Property LastName() As String
        Get
            Return Me.lastNameField
        End Get
        Set
            Me.lastNameField = value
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
''' stContacts is the full contact record: names, three email slots, five phone slots, two
''' addresses, audit and follow-up dates, descriptors, and a nested stXREF_Contact. All members are
''' flat stored values except XREFData, which serializes as a child element with its own fields.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class stContacts
    Inherits System.Object
    
    Private contactGUIDField As String
    
    Private firstNameField As String
    
    Private middleField As String
    
    Private lastNameField As String
    
    Private prefixField As String
    
    Private suffixField As String
    
    Private jobTitleField As String
    
    ''' <summary>
    ''' Each email address has a matching description string with the same number. Nothing enforces
    ''' the pairing, so a description can be present without its address.
    ''' </summary>
    Private email1Field As String
    
    Private emailDesc1Field As String
    
    Private email2Field As String
    
    Private emailDesc2Field As String
    
    Private email3Field As String
    
    Private emailDesc3Field As String
    
    Private webPageAddressField As String
    
    Private iMAddressField As String
    
    ''' <summary>
    ''' Five phone numbers each pair with an extension and a description of the same number. Numbers
    ''' and extensions are strings, so formatting characters and leading zeros are kept exactly as
    ''' sent.
    ''' </summary>
    Private phone1Field As String
    
    Private ext1Field As String
    
    Private phone2Field As String
    
    Private ext2Field As String
    
    Private phone3Field As String
    
    Private ext3Field As String
    
    Private phone4Field As String
    
    Private ext4Field As String
    
    Private phone5Field As String
    
    Private ext5Field As String
    
    Private phoneDesc1Field As String
    
    Private phoneDesc2Field As String
    
    Private phoneDesc3Field As String
    
    Private phoneDesc4Field As String
    
    Private phoneDesc5Field As String
    
    ''' <summary>
    ''' Each of the two addresses is a group of fields sharing one digit: two line fields, a
    ''' description, city, state, zip and country. Zip is text, so codes with letters or leading
    ''' zeros survive unchanged.
    ''' </summary>
    Private add1_1Field As String
    
    Private add1_2Field As String
    
    Private add1DescField As String
    
    Private city1Field As String
    
    Private state1Field As String
    
    Private zip1Field As String
    
    Private country1Field As String
    
    Private add2_1Field As String
    
    Private add2_2Field As String
    
    Private add2DescField As String
    
    Private city2Field As String
    
    Private state2Field As String
    
    Private zip2Field As String
    
    Private country2Field As String
    
    Private notesField As String
    
    Private createdByField As String
    
    Private createdOnField As Date
    
    Private editedByField As String
    
    Private editedOnField As Date
    
    ''' <summary>
    ''' LastContactDate and NextContactDate are non-nullable Dates. A contact with no follow-up
    ''' still carries Date.MinValue in both, and nothing checks that the next date falls after the
    ''' last.
    ''' </summary>
    Private lastContactDateField As Date
    
    Private nextContactDateField As Date
    
    ''' <summary>
    ''' DoNotContact is a plain stored flag. No member of this class looks at it, and it has no
    ''' effect on NextContactDate.
    ''' </summary>
    Private doNotContactField As Boolean
    
    ''' <summary>
    ''' PersonalityType is an Integer with no listed set of values in this class. An absent element
    ''' reads back as 0, so 0 cannot be told apart from "not sent".
    ''' </summary>
    Private personalityTypeField As Integer
    
    Private descriptor1Field As String
    
    Private descriptor2Field As String
    
    Private descriptor3Field As String
    
    ''' <summary>
    ''' Company and Title are stored beside JobTitle without any link to it; the three strings can
    ''' hold unrelated text.
    ''' </summary>
    Private companyField As String
    
    Private titleField As String
    
    ''' <summary>
    ''' The nested record defaults to Nothing. While it is Nothing the serializer writes no XREFData
    ''' element, and reading XML without that element leaves it Nothing. Code that reads XREFData's
    ''' flags must check for Nothing first.
    ''' </summary>
    Private xREFDataField As stXREF_Contact
    
    Private returnStatusField As Boolean
    
    Private returnStatusMessageField As String
    
    Private returnValueField As Integer
    
    Public Property contactGUID() As String
        Get
            Return Me.contactGUIDField
        End Get
        Set
            Me.contactGUIDField = value
        End Set
    End Property
    
    Public Property FirstName() As String
        Get
            Return Me.firstNameField
        End Get
        Set
            Me.firstNameField = value
        End Set
    End Property
    
    Public Property Middle() As String
        Get
            Return Me.middleField
        End Get
        Set
            Me.middleField = value
        End Set
    End Property
    
    Public Property LastName() As String
        Get
            Return Me.lastNameField
        End Get
        Set
            Me.lastNameField = value
        End Set
    End Property
    
    Public Property Prefix() As String
        Get
            Return Me.prefixField
        End Get
        Set
            Me.prefixField = value
        End Set
    End Property
    
    Public Property Suffix() As String
        Get
            Return Me.suffixField
        End Get
        Set
            Me.suffixField = value
        End Set
    End Property
    
    Public Property JobTitle() As String
        Get
            Return Me.jobTitleField
        End Get
        Set
            Me.jobTitleField = value
        End Set
    End Property
    
    Public Property Email1() As String
        Get
            Return Me.email1Field
        End Get
        Set
            Me.email1Field = value
        End Set
    End Property
    
    Public Property EmailDesc1() As String
        Get
            Return Me.emailDesc1Field
        End Get
        Set
            Me.emailDesc1Field = value
        End Set
    End Property
    
    Public Property Email2() As String
        Get
            Return Me.email2Field
        End Get
        Set
            Me.email2Field = value
        End Set
    End Property
    
    Public Property EmailDesc2() As String
        Get
            Return Me.emailDesc2Field
        End Get
        Set
            Me.emailDesc2Field = value
        End Set
    End Property
    
    Public Property Email3() As String
        Get
            Return Me.email3Field
        End Get
        Set
            Me.email3Field = value
        End Set
    End Property
    
    Public Property EmailDesc3() As String
        Get
            Return Me.emailDesc3Field
        End Get
        Set
            Me.emailDesc3Field = value
        End Set
    End Property
    
    Public Property WebPageAddress() As String
        Get
            Return Me.webPageAddressField
        End Get
        Set
            Me.webPageAddressField = value
        End Set
    End Property
    
    Public Property IMAddress() As String
        Get
            Return Me.iMAddressField
        End Get
        Set
            Me.iMAddressField = value
        End Set
    End Property
    
    Public Property Phone1() As String
        Get
            Return Me.phone1Field
        End Get
        Set
            Me.phone1Field = value
        End Set
    End Property
    
    Public Property Ext1() As String
        Get
            Return Me.ext1Field
        End Get
        Set
            Me.ext1Field = value
        End Set
    End Property
    
    Public Property Phone2() As String
        Get
            Return Me.phone2Field
        End Get
        Set
            Me.phone2Field = value
        End Set
    End Property
    
    Public Property Ext2() As String
        Get
            Return Me.ext2Field
        End Get
        Set
            Me.ext2Field = value
        End Set
    End Property
    
    Public Property Phone3() As String
        Get
            Return Me.phone3Field
        End Get
        Set
            Me.phone3Field = value
        End Set
    End Property
    
    Public Property Ext3() As String
        Get
            Return Me.ext3Field
        End Get
        Set
            Me.ext3Field = value
        End Set
    End Property
    
    Public Property Phone4() As String
        Get
            Return Me.phone4Field
        End Get
        Set
            Me.phone4Field = value
        End Set
    End Property
    
    Public Property Ext4() As String
        Get
            Return Me.ext4Field
        End Get
        Set
            Me.ext4Field = value
        End Set
    End Property
    
    Public Property Phone5() As String
        Get
            Return Me.phone5Field
        End Get
        Set
            Me.phone5Field = value
        End Set
    End Property
    
    Public Property Ext5() As String
        Get
            Return Me.ext5Field
        End Get
        Set
            Me.ext5Field = value
        End Set
    End Property
    
    Public Property PhoneDesc1() As String
        Get
            Return Me.phoneDesc1Field
        End Get
        Set
            Me.phoneDesc1Field = value
        End Set
    End Property
    
    Public Property PhoneDesc2() As String
        Get
            Return Me.phoneDesc2Field
        End Get
        Set
            Me.phoneDesc2Field = value
        End Set
    End Property
    
    Public Property PhoneDesc3() As String
        Get
            Return Me.phoneDesc3Field
        End Get
        Set
            Me.phoneDesc3Field = value
        End Set
    End Property
    
    Public Property PhoneDesc4() As String
        Get
            Return Me.phoneDesc4Field
        End Get
        Set
            Me.phoneDesc4Field = value
        End Set
    End Property
    
    Public Property PhoneDesc5() As String
        Get
            Return Me.phoneDesc5Field
        End Get
        Set
            Me.phoneDesc5Field = value
        End Set
    End Property
    
    Public Property add1_1() As String
        Get
            Return Me.add1_1Field
        End Get
        Set
            Me.add1_1Field = value
        End Set
    End Property
    
    Public Property add1_2() As String
        Get
            Return Me.add1_2Field
        End Get
        Set
            Me.add1_2Field = value
        End Set
    End Property
    
    Public Property Add1Desc() As String
        Get
            Return Me.add1DescField
        End Get
        Set
            Me.add1DescField = value
        End Set
    End Property
    
    Public Property City1() As String
        Get
            Return Me.city1Field
        End Get
        Set
            Me.city1Field = value
        End Set
    End Property
    
    Public Property State1() As String
        Get
            Return Me.state1Field
        End Get
        Set
            Me.state1Field = value
        End Set
    End Property
    
    Public Property Zip1() As String
        Get
            Return Me.zip1Field
        End Get
        Set
            Me.zip1Field = value
        End Set
    End Property
    
    Public Property Country1() As String
        Get
            Return Me.country1Field
        End Get
        Set
            Me.country1Field = value
        End Set
    End Property
    
    Public Property add2_1() As String
        Get
            Return Me.add2_1Field
        End Get
        Set
            Me.add2_1Field = value
        End Set
    End Property
    
    Public Property add2_2() As String
        Get
            Return Me.add2_2Field
        End Get
        Set
            Me.add2_2Field = value
        End Set
    End Property
    
    Public Property Add2Desc() As String
        Get
            Return Me.add2DescField
        End Get
        Set
            Me.add2DescField = value
        End Set
    End Property
    
    Public Property City2() As String
        Get
            Return Me.city2Field
        End Get
        Set
            Me.city2Field = value
        End Set
    End Property
    
    Public Property State2() As String
        Get
            Return Me.state2Field
        End Get
        Set
            Me.state2Field = value
        End Set
    End Property
    
    Public Property Zip2() As String
        Get
            Return Me.zip2Field
        End Get
        Set
            Me.zip2Field = value
        End Set
    End Property
    
    Public Property Country2() As String
        Get
            Return Me.country2Field
        End Get
        Set
            Me.country2Field = value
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
    
    Public Property CreatedBy() As String
        Get
            Return Me.createdByField
        End Get
        Set
            Me.createdByField = value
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
    
    Public Property EditedBy() As String
        Get
            Return Me.editedByField
        End Get
        Set
            Me.editedByField = value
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
    
    Public Property LastContactDate() As Date
        Get
            Return Me.lastContactDateField
        End Get
        Set
            Me.lastContactDateField = value
        End Set
    End Property
    
    Public Property NextContactDate() As Date
        Get
            Return Me.nextContactDateField
        End Get
        Set
            Me.nextContactDateField = value
        End Set
    End Property
    
    Public Property DoNotContact() As Boolean
        Get
            Return Me.doNotContactField
        End Get
        Set
            Me.doNotContactField = value
        End Set
    End Property
    
    Public Property PersonalityType() As Integer
        Get
            Return Me.personalityTypeField
        End Get
        Set
            Me.personalityTypeField = value
        End Set
    End Property
    
    Public Property Descriptor1() As String
        Get
            Return Me.descriptor1Field
        End Get
        Set
            Me.descriptor1Field = value
        End Set
    End Property
    
    Public Property Descriptor2() As String
        Get
            Return Me.descriptor2Field
        End Get
        Set
            Me.descriptor2Field = value
        End Set
    End Property
    
    Public Property Descriptor3() As String
        Get
            Return Me.descriptor3Field
        End Get
        Set
            Me.descriptor3Field = value
        End Set
    End Property
    
    Public Property Company() As String
        Get
            Return Me.companyField
        End Get
        Set
            Me.companyField = value
        End Set
    End Property
    
    Public Property Title() As String
        Get
            Return Me.titleField
        End Get
        Set
            Me.titleField = value
        End Set
    End Property
    
    ''' <summary>
    ''' The getter returns the same stXREF_Contact instance that is stored, so changing its
    ''' properties through this getter changes this contact's nested data as well.
    ''' </summary>
    Public Property XREFData() As stXREF_Contact
        Get
            Return Me.xREFDataField
        End Get
        Set
            Me.xREFDataField = value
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
''' stXREF_Contact links a contact to a customer through contactGUID and custGUID, with its own
''' primGUID, role flags and a ContactType string. It is serialized on its own or nested as XREFData
''' inside stContacts, and it keeps the same element names either way.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class stXREF_Contact
    Inherits System.Object
    
    Private primGUIDField As String
    
    Private custGUIDField As String
    
    Private contactGUIDField As String
    
    ''' <summary>
    ''' These three role flags repeat the names used in ContactStatus, but the two classes are
    ''' separate types. Values have to be copied by hand from one to the other, and no rule here
    ''' limits how many contacts may be primary.
    ''' </summary>
    Private primaryContactField As Boolean
    
    Private shipToContactField As Boolean
    
    Private billToContactField As Boolean
    
    ''' <summary>
    ''' ContactType is free text beside the Boolean role flags. The class neither derives it from
    ''' those flags nor checks it against them.
    ''' </summary>
    Private contactTypeField As String
    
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
    
    Public Property contactGUID() As String
        Get
            Return Me.contactGUIDField
        End Get
        Set
            Me.contactGUIDField = value
        End Set
    End Property
    
    Public Property PrimaryContact() As Boolean
        Get
            Return Me.primaryContactField
        End Get
        Set
            Me.primaryContactField = value
        End Set
    End Property
    
    Public Property ShipToContact() As Boolean
        Get
            Return Me.shipToContactField
        End Get
        Set
            Me.shipToContactField = value
        End Set
    End Property
    
    Public Property BillToContact() As Boolean
        Get
            Return Me.billToContactField
        End Get
        Set
            Me.billToContactField = value
        End Set
    End Property
    
    Public Property ContactType() As String
        Get
            Return Me.contactTypeField
        End Get
        Set
            Me.contactTypeField = value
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
            ' Like every setter in this namespace, this one only stores the value, so a record's
            ' result fields always hold whatever was last assigned or deserialized.
            Me.returnValueField = value
        End Set
    End Property
End Class

End Namespace
