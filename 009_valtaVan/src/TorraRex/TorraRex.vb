' Defines twelve data-carrier classes that only store and return values. Each public property
' reads and writes one private backing field, with no validation, computed values or links between
' fields. The XmlType attribute places every class in the same XML namespace, so XmlSerializer
' maps each public property to an element named exactly like it and fills a new instance back from
' matching elements. Every class also carries ReturnStatus, ReturnStatusMessage and ReturnValue
' beside its record fields, so one object can hold both data and a status. No class calls another;
' callers create instances through the implicit parameterless constructor, set properties, and
' hand them to serialization.
Namespace TorraRex

    ''' <summary>
    ''' XmlSerializer needs a public parameterless constructor, and the implicit one serves, so
    ''' adding any constructor with parameters must keep a parameterless one. Serializable also lets
    ''' binary formatters copy the private fields by name, so renaming a backing field breaks binary
    ''' data already stored. DebuggerStepThrough makes the debugger step over these accessors
    ''' instead of into them. DesignerCategory("code") keeps the IDE from opening the class in a
    ''' designer view.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")> _
    Public Class stTokenData

        ''' <summary>
        ''' Every backing field starts at its type default: Nothing for strings, 0 for numbers,
        ''' False for flags and DateTime.MinValue for dates. Nothing in this class assigns anything
        ''' else.
        ''' </summary>
        Private serialNumberField As String

        Private programIDField As Integer

        Private disabledField As Boolean

        Private perpetualField As Boolean

        ''' <summary>
        ''' Date is a value type, so it can never be Nothing; when unset it holds DateTime.MinValue
        ''' and is still written out, which a reader cannot tell apart from a deliberate value.
        ''' </summary>
        Private endDateField As Date

        Private startDateField As Date

        Private noContactDropLimitField As Integer

        ''' <summary>
        ''' Kept as text, so no interval is parsed or checked here; the format is whatever the party
        ''' that sets it chooses.
        ''' </summary>
        Private renewalIntervalField As String

        ''' <summary>
        ''' Stored independently of dayCountSinceLastPollField; setting one never updates the other.
        ''' </summary>
        Private lastPoleDateField As Date

        Private dayCountSinceLastPollField As Integer

        Private anchorField As Boolean

        Private lockSerialField As String

        ''' <summary>
        ''' A string, while the matching count below is an Integer; the two are separate values and
        ''' nothing keeps them consistent.
        ''' </summary>
        Private dateTamperField As String

        Private dateTamperCountField As Integer

        Private failedConnectionCountField As Integer

        Private returnStatusField As Boolean

        Private returnStatusMessageField As String

        Private returnValueField As Integer

        ''' <summary>
        ''' The element name on the wire is the property name, and XML names are case-sensitive.
        ''' Renaming or recasing this property changes the serialized contract, and a reader
        ''' expecting the old name leaves the value at Nothing.
        ''' </summary>
        Public Property SerialNumber() As String
            Get
                Return Me.serialNumberField
            End Get
            Set(value As String)
                Me.serialNumberField = value
            End Set
        End Property

        ''' <summary>
        ''' Any Integer is accepted, including 0 and negatives. A missing element on deserialization
        ''' also yields 0, so 0 cannot signal "not supplied" on its own.
        ''' </summary>
        Public Property ProgramID() As Integer
            Get
                Return Me.programIDField
            End Get
            Set(value As Integer)
                Me.programIDField = value
            End Set
        End Property

        ''' <summary>
        ''' Disabled and Perpetual are independent Booleans; both can be True at once, and nothing
        ''' here gives either one priority.
        ''' </summary>
        Public Property Disabled() As Boolean
            Get
                Return Me.disabledField
            End Get
            Set(value As Boolean)
                Me.disabledField = value
            End Set
        End Property

        Public Property Perpetual() As Boolean
            Get
                Return Me.perpetualField
            End Get
            Set(value As Boolean)
                Me.perpetualField = value
            End Set
        End Property

        ''' <summary>
        ''' No check ties EndDate to StartDate. EndDate earlier than StartDate is stored as given,
        ''' and an unset EndDate reads back as DateTime.MinValue, which is earlier than any real
        ''' start.
        ''' </summary>
        Public Property EndDate() As Date
            Get
                Return Me.endDateField
            End Get
            Set(value As Date)
                Me.endDateField = value
            End Set
        End Property

        ''' <summary>
        ''' XmlSerializer writes a Date with Kind Local including its UTC offset and an Unspecified
        ''' one without, so the reading side may see a shifted time if the two disagree on Kind.
        ''' </summary>
        Public Property StartDate() As Date
            Get
                Return Me.startDateField
            End Get
            Set(value As Date)
                Me.startDateField = value
            End Set
        End Property

        ''' <summary>
        ''' Setter stores any Integer, so zero or negative limits pass through unchanged; any range
        ''' rule must be applied before this value is set or after it is read.
        ''' </summary>
        Public Property NoContactDropLimit() As Integer
            Get
                Return Me.noContactDropLimitField
            End Get
            Set(value As Integer)
                Me.noContactDropLimitField = value
            End Set
        End Property

        Public Property RenewalInterval() As String
            Get
                Return Me.renewalIntervalField
            End Get
            Set(value As String)
                Me.renewalIntervalField = value
            End Set
        End Property

        ''' <summary>
        ''' Held as its own Date and set only through this property; DayCountSinceLastPoll is never
        ''' derived from it here.
        ''' </summary>
        Public Property LastPoleDate() As Date
            Get
                Return Me.lastPoleDateField
            End Get
            Set(value As Date)
                Me.lastPoleDateField = value
            End Set
        End Property

        ''' <summary>
        ''' A plain stored number, not computed from LastPoleDate and today. For example,
        ''' LastPoleDate can be five days back while this still reads 0 if nobody set it.
        ''' </summary>
        Public Property DayCountSinceLastPoll() As Integer
            Get
                Return Me.dayCountSinceLastPollField
            End Get
            Set(value As Integer)
                Me.dayCountSinceLastPollField = value
            End Set
        End Property

        ''' <summary>
        ''' Anchor defaults to False, which is also what an object read from XML without this
        ''' element gets.
        ''' </summary>
        Public Property Anchor() As Boolean
            Get
                Return Me.anchorField
            End Get
            Set(value As Boolean)
                Me.anchorField = value
            End Set
        End Property

        ''' <summary>
        ''' Free text with no format check; an empty string and Nothing are different values, and
        ''' only Nothing makes XmlSerializer omit the element.
        ''' </summary>
        Public Property LockSerial() As String
            Get
                Return Me.lockSerialField
            End Get
            Set(value As String)
                Me.lockSerialField = value
            End Set
        End Property

        ''' <summary>
        ''' DateTamper and DateTamperCount are set separately; raising the count does not change
        ''' this string, and the reverse holds too.
        ''' </summary>
        Public Property DateTamper() As String
            Get
                Return Me.dateTamperField
            End Get
            Set(value As String)
                Me.dateTamperField = value
            End Set
        End Property

        ''' <summary>
        ''' Plain Integer with no upper bound here; incrementing it past Integer.MaxValue in VB
        ''' raises OverflowException under default checked arithmetic.
        ''' </summary>
        Public Property DateTamperCount() As Integer
            Get
                Return Me.dateTamperCountField
            End Get
            Set(value As Integer)
                Me.dateTamperCountField = value
            End Set
        End Property

        ''' <summary>
        ''' Stored count only; nothing in this class increments or resets it.
        ''' </summary>
        Public Property FailedConnectionCount() As Integer
            Get
                Return Me.failedConnectionCountField
            End Get
            Set(value As Integer)
                Me.failedConnectionCountField = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults to False, so an object deserialized from XML lacking this element looks the
        ''' same as one explicitly set to False.
        ''' </summary>
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set(value As Boolean)
                Me.returnStatusField = value
            End Set
        End Property

        ''' <summary>
        ''' When Nothing, XmlSerializer leaves the element out entirely; when empty, it writes an
        ''' empty element. Readers of the XML see these two cases differently.
        ''' </summary>
        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set(value As String)
                Me.returnStatusMessageField = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults to 0, indistinguishable from an explicit 0 after a round trip through XML.
        ''' </summary>
        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set(value As Integer)
                Me.returnValueField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' This attribute list uses implicit line continuation with no trailing underscores, unlike the
    ''' other classes; VB accepts both forms and the attributes behave the same. The class holds a
    ''' fuller record than stTokenData: identifiers, issue details, reissue fields and product data
    ''' alongside the shared status trio.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Class stSerialNumbers

        ''' <summary>
        ''' Identifier fields in this class are typed String, so no Guid parsing or format check
        ''' happens here; malformed text is stored and serialized unchanged.
        ''' </summary>
        Private primGUIDField As String

        Private custGUIDField As String

        Private serialNumberField As String

        Private programIDField As Integer

        ''' <summary>
        ''' Both this and endDateField default to DateTime.MinValue and are always serialized, even
        ''' when never set.
        ''' </summary>
        Private startDateField As Date

        Private endDateField As Date

        Private perpetualField As Boolean

        Private renewalIntervalField As String

        Private disabledField As Boolean

        Private reIssueSerialNumberField As Boolean

        ''' <summary>
        ''' Paired by name with the Boolean reIssueSerialNumberField, but the two are set
        ''' independently and nothing keeps them in step.
        ''' </summary>
        Private reIssuedSerialNumberField As String

        Private issuedByField As String

        ''' <summary>
        ''' Not filled automatically at creation; it stays DateTime.MinValue until a caller assigns
        ''' it.
        ''' </summary>
        Private issueDateField As Date

        Private sOWNameField As String

        Private oldSerialNumberField As Boolean

        Private productGUIDField As String

        Private noContactDropLimitField As Integer

        Private anchorField As Boolean

        Private lockSerialGUIDField As String

        Private lockSerialField As String

        Private productCycleField As String

        ''' <summary>
        ''' Defaults to False; the class never sets it, so its value comes only from callers or
        ''' deserialized XML.
        ''' </summary>
        Private existsField As Boolean

        Private returnStatusField As Boolean

        Private returnStatusMessageField As String

        Private returnValueField As Integer

        ''' <summary>
        ''' The lowercase leading letter is part of the XML element name, so XML carrying "PrimGUID"
        ''' would not match and this would stay Nothing.
        ''' </summary>
        Public Property primGUID() As String
            Get
                Return Me.primGUIDField
            End Get
            Set(value As String)
                Me.primGUIDField = value
            End Set
        End Property

        ''' <summary>
        ''' Capitalised here as CustGUID while stTasks uses custGUID; the two classes therefore read
        ''' and write different element names for the same-looking field.
        ''' </summary>
        Public Property CustGUID() As String
            Get
                Return Me.custGUIDField
            End Get
            Set(value As String)
                Me.custGUIDField = value
            End Set
        End Property

        ''' <summary>
        ''' Same property name and type as in stTokenData, but the two classes share no base type,
        ''' so values must be copied across by hand.
        ''' </summary>
        Public Property SerialNumber() As String
            Get
                Return Me.serialNumberField
            End Get
            Set(value As String)
                Me.serialNumberField = value
            End Set
        End Property

        ''' <summary>
        ''' Any Integer is accepted; 0 is both the default and what a missing element yields.
        ''' </summary>
        Public Property ProgramID() As Integer
            Get
                Return Me.programIDField
            End Get
            Set(value As Integer)
                Me.programIDField = value
            End Set
        End Property

        Public Property StartDate() As Date
            Get
                Return Me.startDateField
            End Get
            Set(value As Date)
                Me.startDateField = value
            End Set
        End Property

        ''' <summary>
        ''' No ordering rule against StartDate is enforced; Perpetual being True does not clear or
        ''' ignore this value either.
        ''' </summary>
        Public Property EndDate() As Date
            Get
                Return Me.endDateField
            End Get
            Set(value As Date)
                Me.endDateField = value
            End Set
        End Property

        ''' <summary>
        ''' Independent of EndDate; setting it does not change any date field.
        ''' </summary>
        Public Property Perpetual() As Boolean
            Get
                Return Me.perpetualField
            End Get
            Set(value As Boolean)
                Me.perpetualField = value
            End Set
        End Property

        ''' <summary>
        ''' Text only, so no interval arithmetic happens in this class.
        ''' </summary>
        Public Property RenewalInterval() As String
            Get
                Return Me.renewalIntervalField
            End Get
            Set(value As String)
                Me.renewalIntervalField = value
            End Set
        End Property

        ''' <summary>
        ''' Named Disabled here, while stUsers uses Disable; the element names differ by one letter
        ''' and are not interchangeable.
        ''' </summary>
        Public Property Disabled() As Boolean
            Get
                Return Me.disabledField
            End Get
            Set(value As Boolean)
                Me.disabledField = value
            End Set
        End Property

        ''' <summary>
        ''' A flag stored on its own; setting it True does not fill ReIssuedSerialNumber.
        ''' </summary>
        Public Property ReIssueSerialNumber() As Boolean
            Get
                Return Me.reIssueSerialNumberField
            End Get
            Set(value As Boolean)
                Me.reIssueSerialNumberField = value
            End Set
        End Property

        ''' <summary>
        ''' Free text; Nothing omits the element, an empty string writes an empty one.
        ''' </summary>
        Public Property ReIssuedSerialNumber() As String
            Get
                Return Me.reIssuedSerialNumberField
            End Get
            Set(value As String)
                Me.reIssuedSerialNumberField = value
            End Set
        End Property

        ''' <summary>
        ''' Stored text; nothing here records who made the change automatically.
        ''' </summary>
        Public Property IssuedBy() As String
            Get
                Return Me.issuedByField
            End Get
            Set(value As String)
                Me.issuedByField = value
            End Set
        End Property

        ''' <summary>
        ''' Remains DateTime.MinValue unless a caller assigns it, and that value is serialized like
        ''' any other date.
        ''' </summary>
        Public Property IssueDate() As Date
            Get
                Return Me.issueDateField
            End Get
            Set(value As Date)
                Me.issueDateField = value
            End Set
        End Property

        ''' <summary>
        ''' The property name SOWName fixes the element name; its casing must match exactly on the
        ''' reading side.
        ''' </summary>
        Public Property SOWName() As String
            Get
                Return Me.sOWNameField
            End Get
            Set(value As String)
                Me.sOWNameField = value
            End Set
        End Property

        ''' <summary>
        ''' Despite the noun-like name, this is a Boolean flag and serializes as true or false.
        ''' </summary>
        Public Property OldSerialNumber() As Boolean
            Get
                Return Me.oldSerialNumberField
            End Get
            Set(value As Boolean)
                Me.oldSerialNumberField = value
            End Set
        End Property

        ''' <summary>
        ''' String identifier with no format check, as with the other GUID-named members here.
        ''' </summary>
        Public Property ProductGUID() As String
            Get
                Return Me.productGUIDField
            End Get
            Set(value As String)
                Me.productGUIDField = value
            End Set
        End Property

        ''' <summary>
        ''' Same range behaviour as in stTokenData: any Integer, including negatives, is stored
        ''' unchanged.
        ''' </summary>
        Public Property NoContactDropLimit() As Integer
            Get
                Return Me.noContactDropLimitField
            End Get
            Set(value As Integer)
                Me.noContactDropLimitField = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults to False when unset or when the element is absent.
        ''' </summary>
        Public Property Anchor() As Boolean
            Get
                Return Me.anchorField
            End Get
            Set(value As Boolean)
                Me.anchorField = value
            End Set
        End Property

        ''' <summary>
        ''' LockSerialGUID and LockSerial are separate strings; changing one leaves the other
        ''' untouched.
        ''' </summary>
        Public Property LockSerialGUID() As String
            Get
                Return Me.lockSerialGUIDField
            End Get
            Set(value As String)
                Me.lockSerialGUIDField = value
            End Set
        End Property

        Public Property LockSerial() As String
            Get
                Return Me.lockSerialField
            End Get
            Set(value As String)
                Me.lockSerialField = value
            End Set
        End Property

        ''' <summary>
        ''' Free text; nothing here parses or validates it.
        ''' </summary>
        Public Property ProductCycle() As String
            Get
                Return Me.productCycleField
            End Get
            Set(value As String)
                Me.productCycleField = value
            End Set
        End Property

        ''' <summary>
        ''' Set only by callers or by deserialization; the class never computes it from the other
        ''' members.
        ''' </summary>
        Public Property Exists() As Boolean
            Get
                Return Me.existsField
            End Get
            Set(value As Boolean)
                Me.existsField = value
            End Set
        End Property

        ''' <summary>
        ''' The status trio repeats here with the same defaults: False, Nothing and 0.
        ''' </summary>
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set(value As Boolean)
                Me.returnStatusField = value
            End Set
        End Property

        ''' <summary>
        ''' Nothing omits the element on serialization; set an empty string if an empty element must
        ''' appear.
        ''' </summary>
        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set(value As String)
                Me.returnStatusMessageField = value
            End Set
        End Property

        ''' <summary>
        ''' Integer default 0 doubles as the value for a missing element.
        ''' </summary>
        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set(value As Integer)
                Me.returnValueField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Holds one problem type record with an identifier, a description, a numeric level and a
    ''' subordinateTo reference, plus the shared status trio.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")> _
    Public Class stProblemType

        ''' <summary>
        ''' Text identifier with no format check.
        ''' </summary>
        Private problemTypeGUIDField As String

        Private problemTypeDescField As String

        ''' <summary>
        ''' Any Integer is stored; nothing here limits the range or relates it to subordinateTo.
        ''' </summary>
        Private problemLevelField As Integer

        ''' <summary>
        ''' Free text; nothing here checks it against any problemTypeGUID or prevents it naming the
        ''' record itself.
        ''' </summary>
        Private subordinateToField As String

        Private returnStatusField As Boolean

        Private returnStatusMessageField As String

        Private returnValueField As Integer

        ''' <summary>
        ''' The lowercase name is the exact XML element name; the other properties in this class
        ''' also start in lowercase apart from the status trio.
        ''' </summary>
        Public Property problemTypeGUID() As String
            Get
                Return Me.problemTypeGUIDField
            End Get
            Set(value As String)
                Me.problemTypeGUIDField = value
            End Set
        End Property

        Public Property problemTypeDesc() As String
            Get
                Return Me.problemTypeDescField
            End Get
            Set(value As String)
                Me.problemTypeDescField = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults to 0, so an unset level and an explicit level 0 look the same after a round
        ''' trip.
        ''' </summary>
        Public Property problemLevel() As Integer
            Get
                Return Me.problemLevelField
            End Get
            Set(value As Integer)
                Me.problemLevelField = value
            End Set
        End Property

        ''' <summary>
        ''' Nothing leaves the element out when serialized; an empty string writes it empty.
        ''' </summary>
        Public Property subordinateTo() As String
            Get
                Return Me.subordinateToField
            End Get
            Set(value As String)
                Me.subordinateToField = value
            End Set
        End Property

        ''' <summary>
        ''' The shared status members keep their PascalCase names even though this class's own
        ''' members start in lowercase.
        ''' </summary>
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set(value As Boolean)
                Me.returnStatusField = value
            End Set
        End Property

        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set(value As String)
                Me.returnStatusMessageField = value
            End Set
        End Property

        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set(value As Integer)
                Me.returnValueField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Holds one file request record with separate check-out and check-in sections, each with its
    ''' own file bytes, name, notes, date and user, plus completion flags and the status trio.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")> _
    Public Class stSourceSafeData

        ''' <summary>
        ''' String identifier; no Guid parsing happens here.
        ''' </summary>
        Private primGUIDField As String

        Private fileNameField As String

        ''' <summary>
        ''' Not stamped automatically; stays DateTime.MinValue until assigned.
        ''' </summary>
        Private dateRequestedField As Date

        Private notesField As String

        Private requestedByField As String

        ''' <summary>
        ''' Completed and fulfilledField are separate flags and can differ; nothing ties one to the
        ''' other.
        ''' </summary>
        Private completedField As Boolean

        Private completedByField As String

        ''' <summary>
        ''' checkedOutField and checkedInField are independent, so both can be True at once; no
        ''' state sequence is enforced.
        ''' </summary>
        Private checkedOutField As Boolean

        ''' <summary>
        ''' Holds a reference to whatever array was assigned; this class never copies it.
        ''' </summary>
        Private checkedOutFileField As Byte()

        Private checkedOutFileNameField As String

        Private checkedOutNotesField As String

        Private checkedOutDateField As Date

        Private checkedOutByField As String

        Private checkedInField As Boolean

        ''' <summary>
        ''' Separate from checkedOutFileField; the two arrays may be the same instance if a caller
        ''' assigns one to both.
        ''' </summary>
        Private checkedInFileField As Byte()

        Private checkedInFileNameField As String

        Private checkedInNotesField As String

        Private checkedInDateField As Date

        Private checkedInByField As String

        ''' <summary>
        ''' Set only by callers or deserialization.
        ''' </summary>
        Private fulfilledField As Boolean

        Private returnStatusField As Boolean

        Private returnStatusMessageField As String

        Private returnValueField As Integer

        ''' <summary>
        ''' Lowercase primGUID matches the other classes that use this spelling, but differs from
        ''' any casing a reader might assume.
        ''' </summary>
        Public Property primGUID() As String
            Get
                Return Me.primGUIDField
            End Get
            Set(value As String)
                Me.primGUIDField = value
            End Set
        End Property

        Public Property FileName() As String
            Get
                Return Me.fileNameField
            End Get
            Set(value As String)
                Me.fileNameField = value
            End Set
        End Property

        ''' <summary>
        ''' Remains DateTime.MinValue unless set, and is serialized either way.
        ''' </summary>
        Public Property DateRequested() As Date
            Get
                Return Me.dateRequestedField
            End Get
            Set(value As Date)
                Me.dateRequestedField = value
            End Set
        End Property

        Public Property Notes() As String
            Get
                Return Me.notesField
            End Get
            Set(value As String)
                Me.notesField = value
            End Set
        End Property

        Public Property RequestedBy() As String
            Get
                Return Me.requestedByField
            End Get
            Set(value As String)
                Me.requestedByField = value
            End Set
        End Property

        ''' <summary>
        ''' A flag on its own; it does not set or require CompletedBy.
        ''' </summary>
        Public Property Completed() As Boolean
            Get
                Return Me.completedField
            End Get
            Set(value As Boolean)
                Me.completedField = value
            End Set
        End Property

        Public Property CompletedBy() As String
            Get
                Return Me.completedByField
            End Get
            Set(value As String)
                Me.completedByField = value
            End Set
        End Property

        ''' <summary>
        ''' Setting this True does not fill CheckedOutDate or CheckedOutBy; each must be set
        ''' separately.
        ''' </summary>
        Public Property CheckedOut() As Boolean
            Get
                Return Me.checkedOutField
            End Get
            Set(value As Boolean)
                Me.checkedOutField = value
            End Set
        End Property

        ''' <summary>
        ''' Base64 text grows the payload: every 3 bytes become 4 characters, so a 3,000-byte file
        ''' becomes 4,000 characters of XML. The getter hands back the same array, so changing its
        ''' bytes changes this object, and a Nothing array omits the element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> _
        Public Property CheckedOutFile() As Byte()
            Get
                Return Me.checkedOutFileField
            End Get
            Set(value As Byte())
                Me.checkedOutFileField = value
            End Set
        End Property

        ''' <summary>
        ''' Only a name string; nothing here reads from or writes to the file system.
        ''' </summary>
        Public Property CheckedOutFileName() As String
            Get
                Return Me.checkedOutFileNameField
            End Get
            Set(value As String)
                Me.checkedOutFileNameField = value
            End Set
        End Property

        Public Property CheckedOutNotes() As String
            Get
                Return Me.checkedOutNotesField
            End Get
            Set(value As String)
                Me.checkedOutNotesField = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults to DateTime.MinValue; nothing compares it with CheckedInDate.
        ''' </summary>
        Public Property CheckedOutDate() As Date
            Get
                Return Me.checkedOutDateField
            End Get
            Set(value As Date)
                Me.checkedOutDateField = value
            End Set
        End Property

        Public Property CheckedOutBy() As String
            Get
                Return Me.checkedOutByField
            End Get
            Set(value As String)
                Me.checkedOutByField = value
            End Set
        End Property

        ''' <summary>
        ''' Independent of CheckedOut; a record can report checked in without ever being checked
        ''' out.
        ''' </summary>
        Public Property CheckedIn() As Boolean
            Get
                Return Me.checkedInField
            End Get
            Set(value As Boolean)
                Me.checkedInField = value
            End Set
        End Property

        ''' <summary>
        ''' Same base64 encoding and shared-reference behaviour as CheckedOutFile; size grows by
        ''' about one third once encoded.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> _
        Public Property CheckedInFile() As Byte()
            Get
                Return Me.checkedInFileField
            End Get
            Set(value As Byte())
                Me.checkedInFileField = value
            End Set
        End Property

        ''' <summary>
        ''' Free text with no path or extension check.
        ''' </summary>
        Public Property CheckedInFileName() As String
            Get
                Return Me.checkedInFileNameField
            End Get
            Set(value As String)
                Me.checkedInFileNameField = value
            End Set
        End Property

        Public Property CheckedInNotes() As String
            Get
                Return Me.checkedInNotesField
            End Get
            Set(value As String)
                Me.checkedInNotesField = value
            End Set
        End Property

        ''' <summary>
        ''' Not checked against CheckedOutDate, so a check-in date earlier than the check-out date
        ''' is stored as given.
        ''' </summary>
        Public Property CheckedInDate() As Date
            Get
                Return Me.checkedInDateField
            End Get
            Set(value As Date)
                Me.checkedInDateField = value
            End Set
        End Property

        Public Property CheckedInBy() As String
            Get
                Return Me.checkedInByField
            End Get
            Set(value As String)
                Me.checkedInByField = value
            End Set
        End Property

        ''' <summary>
        ''' Separate from Completed; the two can hold different values.
        ''' </summary>
        Public Property Fulfilled() As Boolean
            Get
                Return Me.fulfilledField
            End Get
            Set(value As Boolean)
                Me.fulfilledField = value
            End Set
        End Property

        ''' <summary>
        ''' Status trio with the usual defaults of False, Nothing and 0.
        ''' </summary>
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set(value As Boolean)
                Me.returnStatusField = value
            End Set
        End Property

        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set(value As String)
                Me.returnStatusMessageField = value
            End Set
        End Property

        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set(value As Integer)
                Me.returnValueField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Holds one attachment record: identifiers, a path and name, a creation stamp kept as text,
    ''' the file bytes, and the status trio.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")> _
    Public Class stAttachments

        ''' <summary>
        ''' Both identifier fields here are strings with no format check.
        ''' </summary>
        Private attachmentGUIDField As String

        Private ticketGUIDField As String

        ''' <summary>
        ''' A path string only; this class does no file access, so the path and FileData need not
        ''' agree.
        ''' </summary>
        Private attachmentPathField As String

        Private attachmentNameField As String

        ''' <summary>
        ''' Stored as String rather than Date, so no date parsing or time zone handling happens
        ''' here; the text passes through exactly as set.
        ''' </summary>
        Private dateCreatedField As String

        ''' <summary>
        ''' Reference to the caller's array; no copy is taken on set or get.
        ''' </summary>
        Private fileDataField As Byte()

        Private returnStatusField As Boolean

        Private returnStatusMessageField As String

        Private returnValueField As Integer

        ''' <summary>
        ''' Lowercase leading letters on this class's own members are the exact XML element names.
        ''' </summary>
        Public Property attachmentGUID() As String
            Get
                Return Me.attachmentGUIDField
            End Get
            Set(value As String)
                Me.attachmentGUIDField = value
            End Set
        End Property

        ''' <summary>
        ''' Text reference with no check that it names anything.
        ''' </summary>
        Public Property ticketGUID() As String
            Get
                Return Me.ticketGUIDField
            End Get
            Set(value As String)
                Me.ticketGUIDField = value
            End Set
        End Property

        Public Property attachmentPath() As String
            Get
                Return Me.attachmentPathField
            End Get
            Set(value As String)
                Me.attachmentPathField = value
            End Set
        End Property

        Public Property attachmentName() As String
            Get
                Return Me.attachmentNameField
            End Get
            Set(value As String)
                Me.attachmentNameField = value
            End Set
        End Property

        ''' <summary>
        ''' Because it is a string, an unset value is Nothing and is omitted from XML, unlike Date
        ''' fields elsewhere, which always appear.
        ''' </summary>
        Public Property dateCreated() As String
            Get
                Return Me.dateCreatedField
            End Get
            Set(value As String)
                Me.dateCreatedField = value
            End Set
        End Property

        ''' <summary>
        ''' Encoded as base64 text, 4 characters for each 3 bytes; an empty array writes an empty
        ''' element, while Nothing omits it.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> _
        Public Property FileData() As Byte()
            Get
                Return Me.fileDataField
            End Get
            Set(value As Byte())
                Me.fileDataField = value
            End Set
        End Property

        ''' <summary>
        ''' Status trio follows with the shared defaults.
        ''' </summary>
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set(value As Boolean)
                Me.returnStatusField = value
            End Set
        End Property

        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set(value As String)
                Me.returnStatusMessageField = value
            End Set
        End Property

        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set(value As Integer)
                Me.returnValueField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Holds two Integers, SerialNumIncrementer and SerialPrefix, plus the status trio; no
    ''' increment or formatting is done here.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")> _
    Public Class stSerialInc

        ''' <summary>
        ''' Only stored; this class never adds to it, so any overflow past Integer.MaxValue would
        ''' come from caller arithmetic.
        ''' </summary>
        Private serialNumIncrementerField As Integer

        ''' <summary>
        ''' As an Integer it keeps no leading zeros: XML text "007" reads back as 7 and is written
        ''' out again as "7".
        ''' </summary>
        Private serialPrefixField As Integer

        Private returnStatusField As Boolean

        Private returnStatusMessageField As String

        Private returnValueField As Integer

        ''' <summary>
        ''' Any Integer, including 0 and negatives, passes through unchanged.
        ''' </summary>
        Public Property SerialNumIncrementer() As Integer
            Get
                Return Me.serialNumIncrementerField
            End Get
            Set(value As Integer)
                Me.serialNumIncrementerField = value
            End Set
        End Property

        ''' <summary>
        ''' Any string padding or width must be applied when the value is formatted, since the
        ''' Integer holds only the number.
        ''' </summary>
        Public Property SerialPrefix() As Integer
            Get
                Return Me.serialPrefixField
            End Get
            Set(value As Integer)
                Me.serialPrefixField = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults to False, the same as an explicit failure flag after a round trip.
        ''' </summary>
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set(value As Boolean)
                Me.returnStatusField = value
            End Set
        End Property

        ''' <summary>
        ''' Nothing omits the element; an empty string keeps it.
        ''' </summary>
        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set(value As String)
                Me.returnStatusMessageField = value
            End Set
        End Property

        ''' <summary>
        ''' Integer default 0 when unset or absent from the XML.
        ''' </summary>
        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set(value As Integer)
                Me.returnValueField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Holds one user record with login fields, names, email, role flags, a text field for
    ''' departments, account flags, a SuccessfullLogin flag and the status trio.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")> _
    Public Class stUsers

        ''' <summary>
        ''' Identifier text with no format check.
        ''' </summary>
        Private userGUIDField As String

        Private loginDField As String

        Private pwdField As String

        Private firstNameField As String

        Private lastNameField As String

        Private emailField As String

        ''' <summary>
        ''' The three role flags are independent; any combination, including all True, is stored as
        ''' given.
        ''' </summary>
        Private isAdminField As Boolean

        Private isTrainerField As Boolean

        Private isPowerUserField As Boolean

        Private idField As String

        ''' <summary>
        ''' One string, so a list of several departments would have to be packed into and parsed out
        ''' of text by callers.
        ''' </summary>
        Private autoAssignDeptsField As String

        ''' <summary>
        ''' Named disableField here, while stTokenData and stSerialNumbers use disabled; their
        ''' element names differ.
        ''' </summary>
        Private disableField As Boolean

        Private unSubscribeField As Boolean

        Private successfullLoginField As Boolean

        Private returnStatusField As Boolean

        Private returnStatusMessageField As String

        Private returnValueField As Integer

        ''' <summary>
        ''' Lowercase leading letters on several members here are the literal element names, and XML
        ''' matching is case-sensitive.
        ''' </summary>
        Public Property userGUID() As String
            Get
                Return Me.userGUIDField
            End Get
            Set(value As String)
                Me.userGUIDField = value
            End Set
        End Property

        ''' <summary>
        ''' Free text; nothing here trims or checks it.
        ''' </summary>
        Public Property loginD() As String
            Get
                Return Me.loginDField
            End Get
            Set(value As String)
                Me.loginDField = value
            End Set
        End Property

        Public Property pwd() As String
            Get
                Return Me.pwdField
            End Get
            Set(value As String)
                Me.pwdField = value
            End Set
        End Property

        Public Property firstName() As String
            Get
                Return Me.firstNameField
            End Get
            Set(value As String)
                Me.firstNameField = value
            End Set
        End Property

        ''' <summary>
        ''' LastName is capitalised while firstName is not, so the two elements differ in casing on
        ''' the wire.
        ''' </summary>
        Public Property LastName() As String
            Get
                Return Me.lastNameField
            End Get
            Set(value As String)
                Me.lastNameField = value
            End Set
        End Property

        ''' <summary>
        ''' Stored as given; no address format check happens here.
        ''' </summary>
        Public Property email() As String
            Get
                Return Me.emailField
            End Get
            Set(value As String)
                Me.emailField = value
            End Set
        End Property

        Public Property isAdmin() As Boolean
            Get
                Return Me.isAdminField
            End Get
            Set(value As Boolean)
                Me.isAdminField = value
            End Set
        End Property

        Public Property isTrainer() As Boolean
            Get
                Return Me.isTrainerField
            End Get
            Set(value As Boolean)
                Me.isTrainerField = value
            End Set
        End Property

        Public Property isPowerUser() As Boolean
            Get
                Return Me.isPowerUserField
            End Get
            Set(value As Boolean)
                Me.isPowerUserField = value
            End Set
        End Property

        ''' <summary>
        ''' A string property whose element name is exactly "id".
        ''' </summary>
        Public Property id() As String
            Get
                Return Me.idField
            End Get
            Set(value As String)
                Me.idField = value
            End Set
        End Property

        ''' <summary>
        ''' Text passes through unchanged; no splitting happens in this class.
        ''' </summary>
        Public Property AutoAssignDepts() As String
            Get
                Return Me.autoAssignDeptsField
            End Get
            Set(value As String)
                Me.autoAssignDeptsField = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults to False when the element is missing.
        ''' </summary>
        Public Property Disable() As Boolean
            Get
                Return Me.disableField
            End Get
            Set(value As Boolean)
                Me.disableField = value
            End Set
        End Property

        Public Property UnSubscribe() As Boolean
            Get
                Return Me.unSubscribeField
            End Get
            Set(value As Boolean)
                Me.unSubscribeField = value
            End Set
        End Property

        ''' <summary>
        ''' The element name follows this exact spelling, so a reader using any other spelling will
        ''' not fill it.
        ''' </summary>
        Public Property SuccessfullLogin() As Boolean
            Get
                Return Me.successfullLoginField
            End Get
            Set(value As Boolean)
                Me.successfullLoginField = value
            End Set
        End Property

        ''' <summary>
        ''' Status trio with the shared defaults.
        ''' </summary>
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set(value As Boolean)
                Me.returnStatusField = value
            End Set
        End Property

        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set(value As String)
                Me.returnStatusMessageField = value
            End Set
        End Property

        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set(value As Integer)
                Me.returnValueField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Holds one row linking a user to a task, with an alert flag, two alert dates and the status
    ''' trio.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")> _
    Public Class stTasksUserXref

        ''' <summary>
        ''' All three identifiers are strings; nothing checks that they refer to existing records.
        ''' </summary>
        Private primGUIDField As String

        Private userGUIDField As String

        Private taskGUIDField As String

        ''' <summary>
        ''' Setting this flag does not change nextAlertField or remindTimeField.
        ''' </summary>
        Private alertField As Boolean

        ''' <summary>
        ''' Both alert dates default to DateTime.MinValue and are always serialized.
        ''' </summary>
        Private nextAlertField As Date

        Private remindTimeField As Date

        Private returnStatusField As Boolean

        Private returnStatusMessageField As String

        Private returnValueField As Integer

        ''' <summary>
        ''' Lowercase primGUID is the element name, matching the other classes that use it.
        ''' </summary>
        Public Property primGUID() As String
            Get
                Return Me.primGUIDField
            End Get
            Set(value As String)
                Me.primGUIDField = value
            End Set
        End Property

        ''' <summary>
        ''' Capitalised UserGUID, as in stTasks, unlike the lowercase userGUID in stUsers; the
        ''' element names differ.
        ''' </summary>
        Public Property UserGUID() As String
            Get
                Return Me.userGUIDField
            End Get
            Set(value As String)
                Me.userGUIDField = value
            End Set
        End Property

        Public Property TaskGUID() As String
            Get
                Return Me.taskGUIDField
            End Get
            Set(value As String)
                Me.taskGUIDField = value
            End Set
        End Property

        Public Property Alert() As Boolean
            Get
                Return Me.alertField
            End Get
            Set(value As Boolean)
                Me.alertField = value
            End Set
        End Property

        ''' <summary>
        ''' No rule links NextAlert to RemindTime; either may be earlier.
        ''' </summary>
        Public Property NextAlert() As Date
            Get
                Return Me.nextAlertField
            End Get
            Set(value As Date)
                Me.nextAlertField = value
            End Set
        End Property

        ''' <summary>
        ''' Stored as a full Date; if only a time of day is meant, the date part still travels with
        ''' it.
        ''' </summary>
        Public Property RemindTime() As Date
            Get
                Return Me.remindTimeField
            End Get
            Set(value As Date)
                Me.remindTimeField = value
            End Set
        End Property

        ''' <summary>
        ''' Status trio follows with its usual defaults.
        ''' </summary>
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set(value As Boolean)
                Me.returnStatusField = value
            End Set
        End Property

        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set(value As String)
                Me.returnStatusMessageField = value
            End Set
        End Property

        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set(value As Integer)
                Me.returnValueField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Holds task alert fields like stTasksUserXref, minus the user and link identifiers, plus a
    ''' DataSet that can carry tabular results with the status trio.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
    System.SerializableAttribute(), _
    System.Diagnostics.DebuggerStepThroughAttribute(), _
    System.ComponentModel.DesignerCategoryAttribute("code"), _
    System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")> _
    Public Class stAttachUserList

        ''' <summary>
        ''' Text identifier with no format check.
        ''' </summary>
        Private taskGUIDField As String

        Private alertField As Boolean

        ''' <summary>
        ''' Defaults to DateTime.MinValue and is serialized even when unset.
        ''' </summary>
        Private nextAlertField As Date

        Private remindTimeField As Date

        Private returnStatusField As Boolean

        Private returnStatusMessageField As String

        Private returnValueField As Integer

        ''' <summary>
        ''' DataSet is named without qualification, so it resolves only through an Imports of
        ''' System.Data.
        ''' </summary>
        Private returnDatasetField As DataSet

        ''' <summary>
        ''' Same name and type as in stTasksUserXref, but the classes are unrelated types and values
        ''' must be copied across by hand.
        ''' </summary>
        Public Property TaskGUID() As String
            Get
                Return Me.taskGUIDField
            End Get
            Set(value As String)
                Me.taskGUIDField = value
            End Set
        End Property

        Public Property Alert() As Boolean
            Get
                Return Me.alertField
            End Get
            Set(value As Boolean)
                Me.alertField = value
            End Set
        End Property

        ''' <summary>
        ''' Not compared with RemindTime; both are stored exactly as given.
        ''' </summary>
        Public Property NextAlert() As Date
            Get
                Return Me.nextAlertField
            End Get
            Set(value As Date)
                Me.nextAlertField = value
            End Set
        End Property

        Public Property RemindTime() As Date
            Get
                Return Me.remindTimeField
            End Get
            Set(value As Date)
                Me.remindTimeField = value
            End Set
        End Property

        ''' <summary>
        ''' Status trio repeated, each member with its usual default.
        ''' </summary>
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set(value As Boolean)
                Me.returnStatusField = value
            End Set
        End Property

        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set(value As String)
                Me.returnStatusMessageField = value
            End Set
        End Property

        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set(value As Integer)
                Me.returnValueField = value
            End Set
        End Property

        ''' <summary>
        ''' DataSet implements IXmlSerializable, so XmlSerializer lets it write its own schema and
        ''' rows into the element. The getter returns the same instance that was set, so changes to
        ''' its tables show through this object, and Nothing omits the element.
        ''' </summary>
        Public Property ReturnDataset() As DataSet
            Get
                Return Me.returnDatasetField
            End Get
            Set(value As DataSet)
                Me.returnDatasetField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Holds one task record: identifiers, created and edited stamps, an interval, alert and
    ''' reminder dates, priority, a dependent-task reference, description and notes, completion
    ''' fields and the status trio.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")> _
    Public Class stTasks

        ''' <summary>
        ''' All identifier fields here are strings with no check that they refer to anything.
        ''' </summary>
        Private primGUIDField As String

        Private custGUIDField As String

        Private userGUIDField As String

        Private ticketGUIDField As String

        Private dateCreatedField As Date

        ''' <summary>
        ''' A Long, so it holds 64-bit values; the unit is not fixed by this class.
        ''' </summary>
        Private intervalField As Long

        Private nextAlertField As Date

        ''' <summary>
        ''' Any Integer is accepted; no ordering or range applies here.
        ''' </summary>
        Private priorityField As Integer

        ''' <summary>
        ''' Free text; nothing stops it naming this task's own primGUID.
        ''' </summary>
        Private dependentTaskField As String

        Private descriptionField As String

        ''' <summary>
        ''' completeField and percentageField are independent, so Complete can be True while
        ''' Percentage is 40.
        ''' </summary>
        Private completeField As Boolean

        Private percentageField As Integer

        Private alertField As Boolean

        Private dateEditedField As Date

        Private editedByField As String

        Private machineGUIDField As String

        Private notesField As String

        Private remindTimeField As Date

        ''' <summary>
        ''' Defaults to DateTime.MinValue and is always serialized; nothing compares it with
        ''' DateCreated.
        ''' </summary>
        Private dueDateField As Date

        Private returnStatusField As Boolean

        Private returnStatusMessageField As String

        Private returnValueField As Integer

        ''' <summary>
        ''' Lowercase primGUID is the element name.
        ''' </summary>
        Public Property primGUID() As String
            Get
                Return Me.primGUIDField
            End Get
            Set(value As String)
                Me.primGUIDField = value
            End Set
        End Property

        ''' <summary>
        ''' Lowercase custGUID here differs from CustGUID in stSerialNumbers, so the two classes use
        ''' different element names.
        ''' </summary>
        Public Property custGUID() As String
            Get
                Return Me.custGUIDField
            End Get
            Set(value As String)
                Me.custGUIDField = value
            End Set
        End Property

        Public Property UserGUID() As String
            Get
                Return Me.userGUIDField
            End Get
            Set(value As String)
                Me.userGUIDField = value
            End Set
        End Property

        Public Property TicketGUID() As String
            Get
                Return Me.ticketGUIDField
            End Get
            Set(value As String)
                Me.ticketGUIDField = value
            End Set
        End Property

        ''' <summary>
        ''' Not set automatically on creation; it stays DateTime.MinValue until assigned.
        ''' </summary>
        Public Property DateCreated() As Date
            Get
                Return Me.dateCreatedField
            End Get
            Set(value As Date)
                Me.dateCreatedField = value
            End Set
        End Property

        ''' <summary>
        ''' No conversion to TimeSpan happens here; the number is stored and serialized as given.
        ''' </summary>
        Public Property Interval() As Long
            Get
                Return Me.intervalField
            End Get
            Set(value As Long)
                Me.intervalField = value
            End Set
        End Property

        ''' <summary>
        ''' Not derived from Interval or DateCreated; adding Interval to an earlier alert is left to
        ''' callers.
        ''' </summary>
        Public Property NextAlert() As Date
            Get
                Return Me.nextAlertField
            End Get
            Set(value As Date)
                Me.nextAlertField = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults to 0 when unset or absent.
        ''' </summary>
        Public Property Priority() As Integer
            Get
                Return Me.priorityField
            End Get
            Set(value As Integer)
                Me.priorityField = value
            End Set
        End Property

        Public Property DependentTask() As String
            Get
                Return Me.dependentTaskField
            End Get
            Set(value As String)
                Me.dependentTaskField = value
            End Set
        End Property

        Public Property Description() As String
            Get
                Return Me.descriptionField
            End Get
            Set(value As String)
                Me.descriptionField = value
            End Set
        End Property

        ''' <summary>
        ''' Setting this True does not set Percentage to 100.
        ''' </summary>
        Public Property Complete() As Boolean
            Get
                Return Me.completeField
            End Get
            Set(value As Boolean)
                Me.completeField = value
            End Set
        End Property

        ''' <summary>
        ''' Any Integer is stored: 150 or -5 pass through unchanged, since nothing limits the value
        ''' to 0 through 100.
        ''' </summary>
        Public Property Percentage() As Integer
            Get
                Return Me.percentageField
            End Get
            Set(value As Integer)
                Me.percentageField = value
            End Set
        End Property

        Public Property Alert() As Boolean
            Get
                Return Me.alertField
            End Get
            Set(value As Boolean)
                Me.alertField = value
            End Set
        End Property

        ''' <summary>
        ''' Neither DateEdited nor EditedBy is updated by the setters of other properties; callers
        ''' must set both.
        ''' </summary>
        Public Property DateEdited() As Date
            Get
                Return Me.dateEditedField
            End Get
            Set(value As Date)
                Me.dateEditedField = value
            End Set
        End Property

        Public Property EditedBy() As String
            Get
                Return Me.editedByField
            End Get
            Set(value As String)
                Me.editedByField = value
            End Set
        End Property

        ''' <summary>
        ''' String identifier with no format check.
        ''' </summary>
        Public Property MachineGUID() As String
            Get
                Return Me.machineGUIDField
            End Get
            Set(value As String)
                Me.machineGUIDField = value
            End Set
        End Property

        Public Property Notes() As String
            Get
                Return Me.notesField
            End Get
            Set(value As String)
                Me.notesField = value
            End Set
        End Property

        ''' <summary>
        ''' Stored separately from NextAlert and DueDate; no rule relates the three.
        ''' </summary>
        Public Property RemindTime() As Date
            Get
                Return Me.remindTimeField
            End Get
            Set(value As Date)
                Me.remindTimeField = value
            End Set
        End Property

        Public Property DueDate() As Date
            Get
                Return Me.dueDateField
            End Get
            Set(value As Date)
                Me.dueDateField = value
            End Set
        End Property

        ''' <summary>
        ''' Status trio with the shared defaults of False, Nothing and 0.
        ''' </summary>
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set(value As Boolean)
                Me.returnStatusField = value
            End Set
        End Property

        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set(value As String)
                Me.returnStatusMessageField = value
            End Set
        End Property

        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set(value As Integer)
                Me.returnValueField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Holds one milestone record: identifiers, description, target and review dates, notes, a
    ''' completion flag with its date and notes, and the status trio.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")> _
    Public Class stProjectMileStone

        ''' <summary>
        ''' Identifier strings with no format check.
        ''' </summary>
        Private primGUIDField As String

        Private projectGUIDField As String

        Private milestoneDescField As String

        ''' <summary>
        ''' Each Date here defaults to DateTime.MinValue and appears in XML even when unset.
        ''' </summary>
        Private targetDateField As Date

        Private nextReviewDateField As Date

        Private milestoneNotesField As String

        ''' <summary>
        ''' Setting targetCompleteField does not fill completeDateField; the two are independent.
        ''' </summary>
        Private targetCompleteField As Boolean

        Private completeDateField As Date

        Private completionNotesField As String

        Private returnStatusField As Boolean

        Private returnStatusMessageField As String

        Private returnValueField As Integer

        ''' <summary>
        ''' Lowercase primGUID is the exact element name.
        ''' </summary>
        Public Property primGUID() As String
            Get
                Return Me.primGUIDField
            End Get
            Set(value As String)
                Me.primGUIDField = value
            End Set
        End Property

        ''' <summary>
        ''' Lowercase projectGUID here but ProjectGUID in stTimeOnProject, so the element names
        ''' differ between the two classes.
        ''' </summary>
        Public Property projectGUID() As String
            Get
                Return Me.projectGUIDField
            End Get
            Set(value As String)
                Me.projectGUIDField = value
            End Set
        End Property

        Public Property MilestoneDesc() As String
            Get
                Return Me.milestoneDescField
            End Get
            Set(value As String)
                Me.milestoneDescField = value
            End Set
        End Property

        Public Property TargetDate() As Date
            Get
                Return Me.targetDateField
            End Get
            Set(value As Date)
                Me.targetDateField = value
            End Set
        End Property

        ''' <summary>
        ''' Not compared with TargetDate; either may be earlier.
        ''' </summary>
        Public Property NextReviewDate() As Date
            Get
                Return Me.nextReviewDateField
            End Get
            Set(value As Date)
                Me.nextReviewDateField = value
            End Set
        End Property

        Public Property MilestoneNotes() As String
            Get
                Return Me.milestoneNotesField
            End Get
            Set(value As String)
                Me.milestoneNotesField = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults to False; True does not require CompleteDate to be set.
        ''' </summary>
        Public Property TargetComplete() As Boolean
            Get
                Return Me.targetCompleteField
            End Get
            Set(value As Boolean)
                Me.targetCompleteField = value
            End Set
        End Property

        ''' <summary>
        ''' Stays DateTime.MinValue unless assigned, even when TargetComplete is True.
        ''' </summary>
        Public Property CompleteDate() As Date
            Get
                Return Me.completeDateField
            End Get
            Set(value As Date)
                Me.completeDateField = value
            End Set
        End Property

        Public Property CompletionNotes() As String
            Get
                Return Me.completionNotesField
            End Get
            Set(value As String)
                Me.completionNotesField = value
            End Set
        End Property

        ''' <summary>
        ''' Status trio follows with its usual defaults.
        ''' </summary>
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set(value As Boolean)
                Me.returnStatusField = value
            End Set
        End Property

        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set(value As String)
                Me.returnStatusMessageField = value
            End Set
        End Property

        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set(value As Integer)
                Me.returnValueField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Holds one time entry: identifier, description, entry date, start and end times, creator
    ''' fields, project and user references, and the status trio. No duration is computed.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")> _
    Public Class stTimeOnProject

        ''' <summary>
        ''' Text identifier with no format check.
        ''' </summary>
        Private topGUIDField As String

        Private descriptionField As String

        Private dateOfEntryField As Date

        ''' <summary>
        ''' timeStartField and timeEndField are separate Dates; no ordering between them is
        ''' enforced.
        ''' </summary>
        Private timeStartField As Date

        Private timeEndField As Date

        Private createdByField As String

        ''' <summary>
        ''' Kept as String while dateOfEntryField is a Date, so this value is never parsed or
        ''' converted here.
        ''' </summary>
        Private createdOnField As String

        Private projectGUIDField As String

        ''' <summary>
        ''' Free text reference; nothing checks it against any user record.
        ''' </summary>
        Private userOnProjectField As String

        Private returnStatusField As Boolean

        Private returnStatusMessageField As String

        Private returnValueField As Integer

        ''' <summary>
        ''' Lowercase topGUID is the element name on the wire.
        ''' </summary>
        Public Property topGUID() As String
            Get
                Return Me.topGUIDField
            End Get
            Set(value As String)
                Me.topGUIDField = value
            End Set
        End Property

        Public Property Description() As String
            Get
                Return Me.descriptionField
            End Get
            Set(value As String)
                Me.descriptionField = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults to DateTime.MinValue when unset, and is serialized regardless.
        ''' </summary>
        Public Property DateOfEntry() As Date
            Get
                Return Me.dateOfEntryField
            End Get
            Set(value As Date)
                Me.dateOfEntryField = value
            End Set
        End Property

        ''' <summary>
        ''' A duration must be derived by callers as TimeEnd minus TimeStart: 09:00 to 10:30 gives a
        ''' TimeSpan of 90 minutes, and an end before the start gives a negative span.
        ''' </summary>
        Public Property TimeStart() As Date
            Get
                Return Me.timeStartField
            End Get
            Set(value As Date)
                Me.timeStartField = value
            End Set
        End Property

        ''' <summary>
        ''' Not checked against TimeStart or DateOfEntry; any Date is stored.
        ''' </summary>
        Public Property TimeEnd() As Date
            Get
                Return Me.timeEndField
            End Get
            Set(value As Date)
                Me.timeEndField = value
            End Set
        End Property

        Public Property CreatedBy() As String
            Get
                Return Me.createdByField
            End Get
            Set(value As String)
                Me.createdByField = value
            End Set
        End Property

        ''' <summary>
        ''' Because it is a string, Nothing omits the element, unlike the Date members, which are
        ''' always written.
        ''' </summary>
        Public Property CreatedOn() As String
            Get
                Return Me.createdOnField
            End Get
            Set(value As String)
                Me.createdOnField = value
            End Set
        End Property

        ''' <summary>
        ''' Capitalised ProjectGUID here, unlike projectGUID in stProjectMileStone.
        ''' </summary>
        Public Property ProjectGUID() As String
            Get
                Return Me.projectGUIDField
            End Get
            Set(value As String)
                Me.projectGUIDField = value
            End Set
        End Property

        Public Property UserOnProject() As String
            Get
                Return Me.userOnProjectField
            End Get
            Set(value As String)
                Me.userOnProjectField = value
            End Set
        End Property

        ''' <summary>
        ''' Status trio with the shared defaults.
        ''' </summary>
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set(value As Boolean)
                Me.returnStatusField = value
            End Set
        End Property

        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set(value As String)
                Me.returnStatusMessageField = value
            End Set
        End Property

        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set(value As Integer)
                Me.returnValueField = value
            End Set
        End Property
    End Class

End Namespace
