' Holds plain data classes in the TorraRex namespace for exchange as XML. They cover address
' types, name prefixes and suffixes, machines, source-control files and requests, customer watch
' items and emails, error reports with stack frames and parameters, to-do items, installed
' software serials and product group counts. Each class pairs one private backing field with one
' public read/write property and contains no logic, so a value that is set is read back unchanged.
' The XmlType attribute places every class in one fixed XML namespace, and XmlSerializer maps each
' public property to an element with the same name. Every class except stProductGroupCount ends
' with the same ReturnStatus, ReturnStatusMessage and ReturnValue fields, and no class holds
' shared state or requires calls in a set order.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TorraRex
    
    ''' <summary>
    ''' Carries one address-type entry: a key, the type text and the status fields.
    ''' SerializableAttribute lets runtime serializers copy the private fields directly.
    ''' DebuggerStepThroughAttribute makes the debugger step over these accessors rather than into
    ''' them. No constructor is declared, so the implicit parameterless one exists, and
    ''' XmlSerializer needs it to create instances while reading XML.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class stAddressType
        
        ''' <summary>
        ''' The key is kept as text rather than System.Guid, so nothing parses or checks its format.
        ''' Any string is accepted, including an empty one or Nothing. A key left as Nothing is
        ''' omitted from XmlSerializer output instead of being written as an empty element.
        ''' </summary>
        Private primGUIDField As String
        
        Private addressTypeField As String
        
        ''' <summary>
        ''' A Boolean defaults to False when never assigned, so this field alone cannot tell an
        ''' unset status from an explicit False.
        ''' </summary>
        Private returnStatusField As Boolean
        
        Private returnStatusMessageField As String
        
        ''' <summary>
        ''' Defaults to 0 until something assigns it. This class gives the number no meaning; that
        ''' is decided by the code that fills and reads it.
        ''' </summary>
        Private returnValueField As Integer
        
        ''' <summary>
        ''' XmlSerializer takes the element name from the property name, including the lower-case
        ''' start, and not from the field name. Renaming this property changes the XML that senders
        ''' and receivers must match, while renaming the backing field does not.
        ''' </summary>
        Public Property primGUID() As String
            Get
                Return Me.primGUIDField
            End Get
            Set
                ' The setter stores the value with no validation, trimming or copying of its own,
                ' so a later get returns exactly this reference.
                Me.primGUIDField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The type text is kept exactly as given. Two values that differ only in case or
        ''' surrounding spaces stay distinct.
        ''' </summary>
        Public Property AddressType() As String
            Get
                Return Me.addressTypeField
            End Get
            Set
                Me.addressTypeField = value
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
        
        ''' <summary>
        ''' A free-text companion to ReturnStatus. It starts as Nothing and stays out of the XML
        ''' until assigned.
        ''' </summary>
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
    ''' Same shape as stAddressType, with Prefix in place of AddressType. The two classes share no
    ''' base type, so a change to one is not reflected in the other.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class stPrefix
        
        ''' <summary>
        ''' A key string with the same rules as on every other class here: no format check, and
        ''' Nothing is omitted when serialized.
        ''' </summary>
        Private primGUIDField As String
        
        Private prefixField As String
        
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
        ''' The prefix text is stored as given, so a value with a trailing space stays different
        ''' from the same value without it.
        ''' </summary>
        Public Property Prefix() As String
            Get
                Return Me.prefixField
            End Get
            Set
                Me.prefixField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Starts as False like every Boolean here, so a freshly built object reports a False
        ''' status until it is set.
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
        ''' An Int32 with the full Int32 range, starting at 0.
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
    ''' Same shape as stPrefix, with Suffix in place of Prefix. The two classes are independent
    ''' copies, not a shared type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class stSuffix
        
        Private primGUIDField As String
        
        ''' <summary>
        ''' The suffix text is stored unchanged; nothing here adds a separator or joins it to a
        ''' name.
        ''' </summary>
        Private suffixField As String
        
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
        ''' The element name Suffix comes from this property, so a receiver must use exactly this
        ''' casing.
        ''' </summary>
        Public Property Suffix() As String
            Get
                Return Me.suffixField
            End Get
            Set
                Me.suffixField = value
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
        
        ''' <summary>
        ''' Shares the default of 0 with every other ReturnValue, so a zero cannot be told apart
        ''' from a value never set.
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
    ''' Carries one machine record: its owner key, type and serial, warranty and parts-discount
    ''' periods, control details, site address and build, shipping and in-port milestones. Each
    ''' milestone is stored as an estimated date, an actual date and a flag. Nothing here ties a
    ''' flag to its dates, so Shipped can be True while ActShipDate still holds its default, or the
    ''' reverse.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class stMachine
        
        ''' <summary>
        ''' The machine's own key is named machineGUID rather than primGUID, unlike every other
        ''' keyed class in this namespace.
        ''' </summary>
        Private machineGUIDField As String
        
        ''' <summary>
        ''' A key string that links the machine to a customer. The same lower-case name appears on
        ''' stCustomerWatchList and stCustomerEmails, while stErrorData spells it CustGUID.
        ''' </summary>
        Private custGUIDField As String
        
        Private machineTypeField As String
        
        Private serialNumField As String
        
        ''' <summary>
        ''' Date is a value type, so an unset warranty start holds DateTime.MinValue rather than
        ''' Nothing. XmlSerializer always writes that value, so the element is never missing from
        ''' the output.
        ''' </summary>
        Private warrantyStartDateField As Date
        
        ''' <summary>
        ''' Nothing checks that the end falls after the start. An end date earlier than the start is
        ''' stored and sent unchanged.
        ''' </summary>
        Private warrantyEndDateField As Date
        
        ''' <summary>
        ''' Control type and control serial number are free text with no format rule, and they are
        ''' kept apart from the machine's own serialNum.
        ''' </summary>
        Private controlTypeField As String
        
        Private controlSerialNumField As String
        
        Private lansatorSoftwareField As String
        
        ''' <summary>
        ''' Stored only as a string. Nothing here checks that the path exists or joins it with a
        ''' file name.
        ''' </summary>
        Private pathToPicturesField As String
        
        ''' <summary>
        ''' The site address is split into two lines, city, state and zip, all stored as text. The
        ''' zip stays a string, so leading zeros are kept.
        ''' </summary>
        Private addr1Field As String
        
        Private addr2Field As String
        
        Private cityField As String
        
        Private stateField As String
        
        Private zipField As String
        
        Private shipToNumberField As String
        
        ''' <summary>
        ''' Unlike the warranty fields, the created and updated stamps are strings. Their format is
        ''' whatever the sender wrote, and they are never parsed or compared as dates here.
        ''' </summary>
        Private dateCreatedField As String
        
        Private dateUpdateField As String
        
        ''' <summary>
        ''' The parts warranty has its own start and end dates, separate from warrantyStartDate and
        ''' warrantyEndDate, and both default to DateTime.MinValue.
        ''' </summary>
        Private partsWarrStartDateField As Date
        
        Private partsWarrEndDateField As Date
        
        ''' <summary>
        ''' The discount percent is kept as text, so "15" and "15%" are both stored unchanged. Any
        ''' calculation needs the caller to parse the value first, and a parse can fail on either
        ''' form.
        ''' </summary>
        Private partsDiscPctField As String
        
        ''' <summary>
        ''' The discount's start and end dates. They are independent of partsDiscPct, so a period
        ''' can be set while the percent is still Nothing.
        ''' </summary>
        Private partsDiscStartDateField As Date
        
        Private partsDiscEndDateField As Date
        
        ''' <summary>
        ''' This flag sits beside the lansatorSoftware text, and setting one does not change the
        ''' other.
        ''' </summary>
        Private softwareField As Boolean
        
        ''' <summary>
        ''' The estimated and actual build completion dates pair with the InAssembly flag. The code
        ''' never compares or sets them together.
        ''' </summary>
        Private estimateBuildCompDateField As Date
        
        Private actBuildCompDateField As Date
        
        Private inAssemblyField As Boolean
        
        Private estimatedShipDateField As Date
        
        Private actShipDateField As Date
        
        Private shippedField As Boolean
        
        ''' <summary>
        ''' The estimated in-port date has no Estimate prefix, unlike the other milestone pairs.
        ''' ActMachineInPortDate holds the actual value, and MachineInPort is the flag for this
        ''' milestone.
        ''' </summary>
        Private machineInPortDateField As Date
        
        Private actMachineInPortDateField As Date
        
        Private machineInPortField As Boolean
        
        Private returnStatusField As Boolean
        
        Private returnStatusMessageField As String
        
        Private returnValueField As Integer
        
        ''' <summary>
        ''' This key property starts lower-case, so the XML element is machineGUID, exactly as
        ''' written here.
        ''' </summary>
        Public Property machineGUID() As String
            Get
                Return Me.machineGUIDField
            End Get
            Set
                Me.machineGUIDField = value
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
        
        Public Property machineType() As String
            Get
                Return Me.machineTypeField
            End Get
            Set
                Me.machineTypeField = value
            End Set
        End Property
        
        Public Property serialNum() As String
            Get
                Return Me.serialNumField
            End Get
            Set
                Me.serialNumField = value
            End Set
        End Property
        
        Public Property warrantyStartDate() As Date
            Get
                Return Me.warrantyStartDateField
            End Get
            Set
                Me.warrantyStartDateField = value
            End Set
        End Property
        
        Public Property warrantyEndDate() As Date
            Get
                Return Me.warrantyEndDateField
            End Get
            Set
                Me.warrantyEndDateField = value
            End Set
        End Property
        
        Public Property controlType() As String
            Get
                Return Me.controlTypeField
            End Get
            Set
                Me.controlTypeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This property starts upper-case while its neighbours start lower-case. Because
        ''' XmlSerializer uses property names as element names, a receiver must match
        ''' ControlSerialNum with exactly this casing.
        ''' </summary>
        Public Property ControlSerialNum() As String
            Get
                Return Me.controlSerialNumField
            End Get
            Set
                Me.controlSerialNumField = value
            End Set
        End Property
        
        Public Property lansatorSoftware() As String
            Get
                Return Me.lansatorSoftwareField
            End Get
            Set
                Me.lansatorSoftwareField = value
            End Set
        End Property
        
        Public Property pathToPictures() As String
            Get
                Return Me.pathToPicturesField
            End Get
            Set
                Me.pathToPicturesField = value
            End Set
        End Property
        
        Public Property addr1() As String
            Get
                Return Me.addr1Field
            End Get
            Set
                Me.addr1Field = value
            End Set
        End Property
        
        Public Property addr2() As String
            Get
                Return Me.addr2Field
            End Get
            Set
                Me.addr2Field = value
            End Set
        End Property
        
        Public Property city() As String
            Get
                Return Me.cityField
            End Get
            Set
                Me.cityField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The property named state is stored as a plain string, with no check of length or format.
        ''' </summary>
        Public Property state() As String
            Get
                Return Me.stateField
            End Get
            Set
                Me.stateField = value
            End Set
        End Property
        
        Public Property zip() As String
            Get
                Return Me.zipField
            End Get
            Set
                Me.zipField = value
            End Set
        End Property
        
        Public Property shipToNumber() As String
            Get
                Return Me.shipToNumberField
            End Get
            Set
                Me.shipToNumberField = value
            End Set
        End Property
        
        Public Property dateCreated() As String
            Get
                Return Me.dateCreatedField
            End Get
            Set
                Me.dateCreatedField = value
            End Set
        End Property
        
        Public Property dateUpdate() As String
            Get
                Return Me.dateUpdateField
            End Get
            Set
                Me.dateUpdateField = value
            End Set
        End Property
        
        Public Property partsWarrStartDate() As Date
            Get
                Return Me.partsWarrStartDateField
            End Get
            Set
                Me.partsWarrStartDateField = value
            End Set
        End Property
        
        Public Property partsWarrEndDate() As Date
            Get
                Return Me.partsWarrEndDateField
            End Get
            Set
                Me.partsWarrEndDateField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The getter returns the raw text, so a caller cannot assume it holds only digits.
        ''' </summary>
        Public Property partsDiscPct() As String
            Get
                Return Me.partsDiscPctField
            End Get
            Set
                Me.partsDiscPctField = value
            End Set
        End Property
        
        Public Property partsDiscStartDate() As Date
            Get
                Return Me.partsDiscStartDateField
            End Get
            Set
                Me.partsDiscStartDateField = value
            End Set
        End Property
        
        Public Property partsDiscEndDate() As Date
            Get
                Return Me.partsDiscEndDateField
            End Get
            Set
                Me.partsDiscEndDateField = value
            End Set
        End Property
        
        ''' <summary>
        ''' From this property on, names switch to an upper-case start, which changes the casing of
        ''' the matching XML elements.
        ''' </summary>
        Public Property Software() As Boolean
            Get
                Return Me.softwareField
            End Get
            Set
                Me.softwareField = value
            End Set
        End Property
        
        Public Property EstimateBuildCompDate() As Date
            Get
                Return Me.estimateBuildCompDateField
            End Get
            Set
                Me.estimateBuildCompDateField = value
            End Set
        End Property
        
        Public Property ActBuildCompDate() As Date
            Get
                Return Me.actBuildCompDateField
            End Get
            Set
                Me.actBuildCompDateField = value
            End Set
        End Property
        
        Public Property InAssembly() As Boolean
            Get
                Return Me.inAssemblyField
            End Get
            Set
                Me.inAssemblyField = value
            End Set
        End Property
        
        Public Property EstimatedShipDate() As Date
            Get
                Return Me.estimatedShipDateField
            End Get
            Set
                Me.estimatedShipDateField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Defaults to DateTime.MinValue. A receiver that reads that value cannot tell "not yet
        ''' shipped" from "date never sent" through this field alone.
        ''' </summary>
        Public Property ActShipDate() As Date
            Get
                Return Me.actShipDateField
            End Get
            Set
                Me.actShipDateField = value
            End Set
        End Property
        
        Public Property Shipped() As Boolean
            Get
                Return Me.shippedField
            End Get
            Set
                Me.shippedField = value
            End Set
        End Property
        
        Public Property MachineInPortDate() As Date
            Get
                Return Me.machineInPortDateField
            End Get
            Set
                Me.machineInPortDateField = value
            End Set
        End Property
        
        Public Property ActMachineInPortDate() As Date
            Get
                Return Me.actMachineInPortDateField
            End Get
            Set
                Me.actMachineInPortDateField = value
            End Set
        End Property
        
        Public Property MachineInPort() As Boolean
            Get
                Return Me.machineInPortField
            End Get
            Set
                Me.machineInPortField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The same status fields close this record, so a reply can return the machine data and an
        ''' outcome in one object.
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
    ''' Records one request on a source-control file. It holds its own key, a second key string
    ''' named scGUID, who asked and when, whether the request was honored or rejected, and notes.
    ''' Honored and Rejected are separate flags, and nothing here stops both from being True, or
    ''' both False, at once.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class stSourceControlFileRequest
        
        Private primGUIDField As String
        
        ''' <summary>
        ''' A key string kept beside primGUID. The two are never compared or required to differ.
        ''' </summary>
        Private scGUIDField As String
        
        ''' <summary>
        ''' Stores who asked as free text, with no link to any user key.
        ''' </summary>
        Private requestedByField As String
        
        ''' <summary>
        ''' The date of the request, which defaults to DateTime.MinValue when the sender leaves it
        ''' unset.
        ''' </summary>
        Private dateRequestedField As Date
        
        Private honoredField As Boolean
        
        Private dateHonoredField As Boolean
        
        ''' <summary>
        ''' Free-text notes that are stored whatever state the flags are in.
        ''' </summary>
        Private notesField As String
        
        Private rejectedField As Boolean
        
        ''' <summary>
        ''' The reason text is kept even while Rejected is False, because the two are set
        ''' independently.
        ''' </summary>
        Private rejectedReasonField As String
        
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
        
        Public Property scGUID() As String
            Get
                Return Me.scGUIDField
            End Get
            Set
                Me.scGUIDField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The element name RequestedBy is taken from this property, with the same casing.
        ''' </summary>
        Public Property RequestedBy() As String
            Get
                Return Me.requestedByField
            End Get
            Set
                Me.requestedByField = value
            End Set
        End Property
        
        Public Property DateRequested() As Date
            Get
                Return Me.dateRequestedField
            End Get
            Set
                Me.dateRequestedField = value
            End Set
        End Property
        
        Public Property Honored() As Boolean
            Get
                Return Me.honoredField
            End Get
            Set
                Me.honoredField = value
            End Set
        End Property
        
        Public Property DateHonored() As Boolean
            Get
                Return Me.dateHonoredField
            End Get
            Set
                Me.dateHonoredField = value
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
        
        ''' <summary>
        ''' Setting this flag does not change Honored or RejectedReason, so the caller must keep all
        ''' three in step.
        ''' </summary>
        Public Property Rejected() As Boolean
            Get
                Return Me.rejectedField
            End Get
            Set
                Me.rejectedField = value
            End Set
        End Property
        
        Public Property RejectedReason() As String
            Get
                Return Me.rejectedReasonField
            End Get
            Set
                Me.rejectedReasonField = value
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
    ''' Describes one tracked file: its folder and file name, the project with up to two sub-project
    ''' levels, checkout state and holder, notes, and whether the file is missing from the source
    ''' folder. SourcePath and FileName are stored apart and never joined here, so a caller that
    ''' needs a full path must combine them itself.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class stSourceControlFileStructure
        
        Private primGUIDField As String
        
        ''' <summary>
        ''' Stored as given. Nothing adds or removes a trailing separator, so joining it to FileName
        ''' must handle either form.
        ''' </summary>
        Private sourcePathField As String
        
        Private fileNameField As String
        
        Private projectNameField As String
        
        ''' <summary>
        ''' IsCheckedOut, CheckedOutBy and LastCheckedOutDate are set independently. A checked-in
        ''' entry can still carry the last holder's name and date, because nothing here clears them.
        ''' </summary>
        Private isCheckedOutField As Boolean
        
        Private checkedOutByField As String
        
        ''' <summary>
        ''' Defaults to DateTime.MinValue for a file that was never checked out.
        ''' </summary>
        Private lastCheckedOutDateField As Date
        
        Private notesField As String
        
        ''' <summary>
        ''' There are only two fixed sub-project slots, so a deeper hierarchy has nowhere to go. An
        ''' unused level stays Nothing and is left out of the XML.
        ''' </summary>
        Private subProjectLevel1Field As String
        
        Private subProjectLevel2Field As String
        
        ''' <summary>
        ''' A plain flag set by whoever fills the object. This class does not check the file system.
        ''' </summary>
        Private isMissingFromSourceFolderField As Boolean
        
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
        
        Public Property SourcePath() As String
            Get
                Return Me.sourcePathField
            End Get
            Set
                Me.sourcePathField = value
            End Set
        End Property
        
        Public Property FileName() As String
            Get
                Return Me.fileNameField
            End Get
            Set
                Me.fileNameField = value
            End Set
        End Property
        
        Public Property ProjectName() As String
            Get
                Return Me.projectNameField
            End Get
            Set
                Me.projectNameField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A reader should not take CheckedOutBy as current unless this flag is True, since neither
        ''' property updates the other.
        ''' </summary>
        Public Property IsCheckedOut() As Boolean
            Get
                Return Me.isCheckedOutField
            End Get
            Set
                Me.isCheckedOutField = value
            End Set
        End Property
        
        Public Property CheckedOutBy() As String
            Get
                Return Me.checkedOutByField
            End Get
            Set
                Me.checkedOutByField = value
            End Set
        End Property
        
        Public Property LastCheckedOutDate() As Date
            Get
                Return Me.lastCheckedOutDateField
            End Get
            Set
                Me.lastCheckedOutDateField = value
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
        
        Public Property SubProjectLevel1() As String
            Get
                Return Me.subProjectLevel1Field
            End Get
            Set
                Me.subProjectLevel1Field = value
            End Set
        End Property
        
        Public Property SubProjectLevel2() As String
            Get
                Return Me.subProjectLevel2Field
            End Get
            Set
                Me.subProjectLevel2Field = value
            End Set
        End Property
        
        Public Property IsMissingFromSourceFolder() As Boolean
            Get
                Return Me.isMissingFromSourceFolderField
            End Get
            Set
                Me.isMissingFromSourceFolderField = value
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
    ''' Holds one watch entry for a customer: title, description, category, a global flag, the
    ''' owning user key, who created and last edited it and when, and whether it is active. Active
    ''' and DateDeactivated are separate, so clearing Active does not stamp the deactivation date; a
    ''' caller must set both.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class stCustomerWatchList
        
        Private primGUIDField As String
        
        Private custGUIDField As String
        
        ''' <summary>
        ''' This flag is stored alongside UserGUID, and nothing here makes the two exclusive, so an
        ''' entry can carry both.
        ''' </summary>
        Private globalWatchField As Boolean
        
        Private watchTitleField As String
        
        Private watchDescriptionField As String
        
        Private createdByField As String
        
        ''' <summary>
        ''' The created and edited pairs each join a free-text name with a Date. The edit fields
        ''' stay at Nothing and DateTime.MinValue for an entry that was never edited.
        ''' </summary>
        Private createdOnField As Date
        
        Private editedByField As String
        
        Private editedOnField As Date
        
        ''' <summary>
        ''' Defaults to False, so a new object reads as inactive until the flag is set.
        ''' </summary>
        Private activeField As Boolean
        
        ''' <summary>
        ''' Keeps its DateTime.MinValue default while the entry is active, unless a value is
        ''' assigned explicitly.
        ''' </summary>
        Private dateDeactivatedField As Date
        
        Private userGUIDField As String
        
        ''' <summary>
        ''' Free-text category with no fixed list of values here.
        ''' </summary>
        Private categoryField As String
        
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
        
        ''' <summary>
        ''' The element is GlobalWatch, upper-case, while the customer key element beside it is
        ''' custGUID, lower-case.
        ''' </summary>
        Public Property GlobalWatch() As Boolean
            Get
                Return Me.globalWatchField
            End Get
            Set
                Me.globalWatchField = value
            End Set
        End Property
        
        Public Property WatchTitle() As String
            Get
                Return Me.watchTitleField
            End Get
            Set
                Me.watchTitleField = value
            End Set
        End Property
        
        Public Property WatchDescription() As String
            Get
                Return Me.watchDescriptionField
            End Get
            Set
                Me.watchDescriptionField = value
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
        
        Public Property Active() As Boolean
            Get
                Return Me.activeField
            End Get
            Set
                Me.activeField = value
            End Set
        End Property
        
        Public Property DateDeactivated() As Date
            Get
                Return Me.dateDeactivatedField
            End Get
            Set
                Me.dateDeactivatedField = value
            End Set
        End Property
        
        Public Property UserGUID() As String
            Get
                Return Me.userGUIDField
            End Get
            Set
                Me.userGUIDField = value
            End Set
        End Property
        
        Public Property Category() As String
            Get
                Return Me.categoryField
            End Get
            Set
                Me.categoryField = value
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
    ''' Holds one parameter entry: its own key, a key string named StackGUID, and the parameter's
    ''' name and type name as text.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class stParameter
        
        Private primGUIDField As String
        
        ''' <summary>
        ''' A key string held next to primGUID. The two are never compared here.
        ''' </summary>
        Private stackGUIDField As String
        
        Private parameterNameField As String
        
        ''' <summary>
        ''' The type name is kept as a string, so no type is loaded or resolved when the object is
        ''' built, serialized or read.
        ''' </summary>
        Private parameterTypeNameField As String
        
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
        
        Public Property StackGUID() As String
            Get
                Return Me.stackGUIDField
            End Get
            Set
                Me.stackGUIDField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The name is stored as given. Duplicate names under the same StackGUID are not prevented
        ''' here.
        ''' </summary>
        Public Property ParameterName() As String
            Get
                Return Me.parameterNameField
            End Get
            Set
                Me.parameterNameField = value
            End Set
        End Property
        
        Public Property ParameterTypeName() As String
            Get
                Return Me.parameterTypeNameField
            End Get
            Set
                Me.parameterTypeNameField = value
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
    ''' Holds one stack frame: the declaring namespace and name, the member name, the code base, the
    ''' native offset, and the source file with its line and column. ErrorGUID is a separate key
    ''' string stored beside primGUID.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class stEnhancedStackTrace
        
        Private primGUIDField As String
        
        Private errorGUIDField As String
        
        Private declaringTypeNamespaceField As String
        
        Private declaringNameField As String
        
        Private nameField As String
        
        Private codeBaseField As String
        
        ''' <summary>
        ''' NativeOffset, LineNumber and ColumnNumber are strings rather than numbers. Sorting
        ''' frames by line needs parsing first, because as text "10" sorts before "9".
        ''' </summary>
        Private nativeOffsetField As String
        
        ''' <summary>
        ''' The file name is stored as text and may be Nothing when a frame has no source
        ''' information. In that case it is left out of the XML.
        ''' </summary>
        Private fileNameField As String
        
        Private lineNumberField As String
        
        Private columnNumberField As String
        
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
        
        Public Property ErrorGUID() As String
            Get
                Return Me.errorGUIDField
            End Get
            Set
                Me.errorGUIDField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The namespace and declaring name are kept in two fields and never joined here, so a full
        ''' type name must be built by the reader.
        ''' </summary>
        Public Property DeclaringTypeNamespace() As String
            Get
                Return Me.declaringTypeNamespaceField
            End Get
            Set
                Me.declaringTypeNamespaceField = value
            End Set
        End Property
        
        Public Property DeclaringName() As String
            Get
                Return Me.declaringNameField
            End Get
            Set
                Me.declaringNameField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The element is Name, a short and common name, so a receiver matching on it should rely
        ''' on the enclosing stEnhancedStackTrace element.
        ''' </summary>
        Public Property Name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Stored as text, with no check that it names a reachable location.
        ''' </summary>
        Public Property CodeBase() As String
            Get
                Return Me.codeBaseField
            End Get
            Set
                Me.codeBaseField = value
            End Set
        End Property
        
        Public Property NativeOffset() As String
            Get
                Return Me.nativeOffsetField
            End Get
            Set
                Me.nativeOffsetField = value
            End Set
        End Property
        
        Public Property FileName() As String
            Get
                Return Me.fileNameField
            End Get
            Set
                Me.fileNameField = value
            End Set
        End Property
        
        Public Property LineNumber() As String
            Get
                Return Me.lineNumberField
            End Get
            Set
                Me.lineNumberField = value
            End Set
        End Property
        
        Public Property ColumnNumber() As String
            Get
                Return Me.columnNumberField
            End Get
            Set
                Me.columnNumberField = value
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
    ''' Holds one error report: where it came from (component, serial number, file and function),
    ''' the messages, the machine, user, monitor size, boot mode, OS version and application name, a
    ''' resolved flag and a customer key. Every field is set by the caller; nothing is captured
    ''' automatically when the object is created.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class stErrorData
        
        Private primGUIDField As String
        
        ''' <summary>
        ''' A plain flag. What it changes is decided by the code that reads it.
        ''' </summary>
        Private silentProcessField As Boolean
        
        Private componentNameField As String
        
        Private serialNumberField As String
        
        Private applicationDefinedNameField As String
        
        Private fileNameField As String
        
        Private functionNameField As String
        
        ''' <summary>
        ''' The report time holds only what the sender assigns. An unset value stays at
        ''' DateTime.MinValue.
        ''' </summary>
        Private currentDateAndTimeField As Date
        
        Private errorMessageField As String
        
        ''' <summary>
        ''' Holds only the inner exception's message text, not the exception itself, so exceptions
        ''' nested more than one level deep have no slot here.
        ''' </summary>
        Private innerExceptionMessageField As String
        
        Private machineNameField As String
        
        Private userNameField As String
        
        ''' <summary>
        ''' Monitor size and boot mode are free text, so no width, height or mode values are parsed.
        ''' </summary>
        Private monitorSizeField As String
        
        Private bootModeField As String
        
        ''' <summary>
        ''' The backing field is named oSVersionField, but XmlSerializer names the element after the
        ''' property, OSVersion.
        ''' </summary>
        Private oSVersionField As String
        
        Private appNameField As String
        
        ''' <summary>
        ''' Defaults to False, so every new report starts unresolved until the flag is set.
        ''' </summary>
        Private resolvedField As Boolean
        
        Private custGUIDField As String
        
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
        
        Public Property SilentProcess() As Boolean
            Get
                Return Me.silentProcessField
            End Get
            Set
                Me.silentProcessField = value
            End Set
        End Property
        
        Public Property ComponentName() As String
            Get
                Return Me.componentNameField
            End Get
            Set
                Me.componentNameField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This serial number is independent of stMachine.serialNum, and nothing here links the
        ''' two.
        ''' </summary>
        Public Property SerialNumber() As String
            Get
                Return Me.serialNumberField
            End Get
            Set
                Me.serialNumberField = value
            End Set
        End Property
        
        Public Property ApplicationDefinedName() As String
            Get
                Return Me.applicationDefinedNameField
            End Get
            Set
                Me.applicationDefinedNameField = value
            End Set
        End Property
        
        Public Property FileName() As String
            Get
                Return Me.fileNameField
            End Get
            Set
                Me.fileNameField = value
            End Set
        End Property
        
        Public Property FunctionName() As String
            Get
                Return Me.functionNameField
            End Get
            Set
                Me.functionNameField = value
            End Set
        End Property
        
        Public Property CurrentDateAndTime() As Date
            Get
                Return Me.currentDateAndTimeField
            End Get
            Set
                Me.currentDateAndTimeField = value
            End Set
        End Property
        
        Public Property ErrorMessage() As String
            Get
                Return Me.errorMessageField
            End Get
            Set
                Me.errorMessageField = value
            End Set
        End Property
        
        Public Property InnerExceptionMessage() As String
            Get
                Return Me.innerExceptionMessageField
            End Get
            Set
                Me.innerExceptionMessageField = value
            End Set
        End Property
        
        Public Property MachineName() As String
            Get
                Return Me.machineNameField
            End Get
            Set
                Me.machineNameField = value
            End Set
        End Property
        
        Public Property UserName() As String
            Get
                Return Me.userNameField
            End Get
            Set
                Me.userNameField = value
            End Set
        End Property
        
        Public Property MonitorSize() As String
            Get
                Return Me.monitorSizeField
            End Get
            Set
                Me.monitorSizeField = value
            End Set
        End Property
        
        Public Property BootMode() As String
            Get
                Return Me.bootModeField
            End Get
            Set
                Me.bootModeField = value
            End Set
        End Property
        
        Public Property OSVersion() As String
            Get
                Return Me.oSVersionField
            End Get
            Set
                Me.oSVersionField = value
            End Set
        End Property
        
        Public Property AppName() As String
            Get
                Return Me.appNameField
            End Get
            Set
                Me.appNameField = value
            End Set
        End Property
        
        Public Property Resolved() As Boolean
            Get
                Return Me.resolvedField
            End Get
            Set
                Me.resolvedField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Spelled CustGUID, upper-case, here but custGUID on stMachine, stCustomerWatchList and
        ''' stCustomerEmails, so the XML element names differ in case between these types.
        ''' </summary>
        Public Property CustGUID() As String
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
    ''' Holds one to-do item for a user: when it was added, when it is due, when to prompt, a
    ''' description, a category and a completion flag.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class stUserToDoList
        
        Private primGUIDField As String
        
        ''' <summary>
        ''' DateAdded is a string while RequiredDate and PromptDate are Date values. Only the latter
        ''' two are written in XML date-time form and default to DateTime.MinValue; DateAdded
        ''' defaults to Nothing.
        ''' </summary>
        Private dateAddedField As String
        
        Private requiredDateField As Date
        
        Private descriptionField As String
        
        ''' <summary>
        ''' A plain flag. Nothing here clears PromptDate or RequiredDate when it becomes True.
        ''' </summary>
        Private completeField As Boolean
        
        Private userGUIDField As String
        
        Private categoryField As String
        
        ''' <summary>
        ''' No check ties the prompt date to the required date, so a prompt set after the due date
        ''' is stored unchanged.
        ''' </summary>
        Private promptDateField As Date
        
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
        
        Public Property DateAdded() As String
            Get
                Return Me.dateAddedField
            End Get
            Set
                Me.dateAddedField = value
            End Set
        End Property
        
        Public Property RequiredDate() As Date
            Get
                Return Me.requiredDateField
            End Get
            Set
                Me.requiredDateField = value
            End Set
        End Property
        
        Public Property Description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
        
        Public Property Complete() As Boolean
            Get
                Return Me.completeField
            End Get
            Set
                Me.completeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The user key as text. It is the only owner link on this type.
        ''' </summary>
        Public Property UserGUID() As String
            Get
                Return Me.userGUIDField
            End Get
            Set
                Me.userGUIDField = value
            End Set
        End Property
        
        Public Property Category() As String
            Get
                Return Me.categoryField
            End Get
            Set
                Me.categoryField = value
            End Set
        End Property
        
        Public Property PromptDate() As Date
            Get
                Return Me.promptDateField
            End Get
            Set
                Me.promptDateField = value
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
    ''' Holds one email address tied to a customer key. A customer with several addresses needs
    ''' several objects that share the same custGUID.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class stCustomerEmails
        
        Private primGUIDField As String
        
        Private custGUIDField As String
        
        ''' <summary>
        ''' The address is stored as given. Validated is a separate flag, and nothing here checks
        ''' the address format.
        ''' </summary>
        Private emailAddressField As String
        
        ''' <summary>
        ''' Free text describing where the address was taken from, with no fixed set of values.
        ''' </summary>
        Private extractedFromWhereField As String
        
        Private validatedField As Boolean
        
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
        
        Public Property EmailAddress() As String
            Get
                Return Me.emailAddressField
            End Get
            Set
                Me.emailAddressField = value
            End Set
        End Property
        
        Public Property ExtractedFromWhere() As String
            Get
                Return Me.extractedFromWhereField
            End Get
            Set
                Me.extractedFromWhereField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Defaults to False, so an address counts as unvalidated until a caller sets the flag.
        ''' </summary>
        Public Property Validated() As Boolean
            Get
                Return Me.validatedField
            End Get
            Set
                Me.validatedField = value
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
    ''' Holds the serials for one installed product as four fixed pairs of label and value, plus
    ''' notes. A fifth serial has no slot, and unused pairs stay Nothing and are left out of the
    ''' XML.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class stInstalledSoftwareData
        
        Private primGUIDField As String
        
        ''' <summary>
        ''' The product name is free text and is the only field here that names the product.
        ''' </summary>
        Private productNameField As String
        
        ''' <summary>
        ''' Each SerialDescN pairs with the SerialN that shares its number. The link exists only in
        ''' the names; nothing keeps a label and its value set together.
        ''' </summary>
        Private serialDesc1Field As String
        
        Private serial1Field As String
        
        Private serialDesc2Field As String
        
        Private serial2Field As String
        
        Private serialDesc3Field As String
        
        Private serial3Field As String
        
        Private serialDesc4Field As String
        
        Private serial4Field As String
        
        Private notesField As String
        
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
        
        Public Property ProductName() As String
            Get
                Return Me.productNameField
            End Get
            Set
                Me.productNameField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The element names carry the digit, such as SerialDesc1, so the position of each pair is
        ''' fixed in the XML.
        ''' </summary>
        Public Property SerialDesc1() As String
            Get
                Return Me.serialDesc1Field
            End Get
            Set
                Me.serialDesc1Field = value
            End Set
        End Property
        
        Public Property Serial1() As String
            Get
                Return Me.serial1Field
            End Get
            Set
                Me.serial1Field = value
            End Set
        End Property
        
        Public Property SerialDesc2() As String
            Get
                Return Me.serialDesc2Field
            End Get
            Set
                Me.serialDesc2Field = value
            End Set
        End Property
        
        Public Property Serial2() As String
            Get
                Return Me.serial2Field
            End Get
            Set
                Me.serial2Field = value
            End Set
        End Property
        
        Public Property SerialDesc3() As String
            Get
                Return Me.serialDesc3Field
            End Get
            Set
                Me.serialDesc3Field = value
            End Set
        End Property
        
        Public Property Serial3() As String
            Get
                Return Me.serial3Field
            End Get
            Set
                Me.serial3Field = value
            End Set
        End Property
        
        Public Property SerialDesc4() As String
            Get
                Return Me.serialDesc4Field
            End Get
            Set
                Me.serialDesc4Field = value
            End Set
        End Property
        
        Public Property Serial4() As String
            Get
                Return Me.serial4Field
            End Get
            Set
                Me.serial4Field = value
            End Set
        End Property
        
        ''' <summary>
        ''' Notes that apply to the whole product rather than to any one serial pair.
        ''' </summary>
        Public Property Notes() As String
            Get
                Return Me.notesField
            End Get
            Set
                Me.notesField = value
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
    ''' Holds a count for one product group and cycle. It is the only class here with no key and no
    ''' status fields, so a list of these carries no status for each row.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class stProductGroupCount
        
        ''' <summary>
        ''' The group and cycle names are plain text, and together they label what Count refers to.
        ''' </summary>
        Private productGroupNameField As String
        
        Private productCycleNameField As String
        
        ''' <summary>
        ''' An Int32 that defaults to 0, so an unset count and a real zero look the same. Negative
        ''' values are not rejected.
        ''' </summary>
        Private countField As Integer
        
        Public Property ProductGroupName() As String
            Get
                Return Me.productGroupNameField
            End Get
            Set
                Me.productGroupNameField = value
            End Set
        End Property
        
        Public Property ProductCycleName() As String
            Get
                Return Me.productCycleNameField
            End Get
            Set
                Me.productCycleNameField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written to XML as an integer element named Count.
        ''' </summary>
        Public Property Count() As Integer
            Get
                Return Me.countField
            End Get
            Set
                Me.countField = value
            End Set
        End Property
    End Class
    
End Namespace
