' Declares ten record types for XML serialization: project to-do entries, project notes,
' requirements, project headers, problem reports, maintenance-run log and master rows, catalog
' products, product cycles and spreadsheet rows. Each type is only private fields behind
' read/write properties, and XmlSerializer turns every public property into an XML element of the
' same name. Data goes in through the setters or through deserialization, and comes out through
' the getters or serialization. Every type ends with ReturnStatus, ReturnStatusMessage and
' ReturnValue. No getter or setter validates, converts or derives a value, so the order of set
' calls never changes the result. Option Strict Off changes nothing in this file, because every
' setter assigns a value of its own field's type.
Option Strict Off
Option Explicit On

Imports System.ServiceModel

Namespace TorraRex
    
    ''' <summary>
    ''' Holds one to-do entry linked to a project, with creation and edit stamps, two assignee
    ''' strings, a due date, an integer status and a byte-array detail body. XmlType gives the type
    ''' a fixed XML namespace, so a peer must use the same namespace to read it. Serializable lets
    ''' runtime serialization store the private fields by name. DebuggerStepThrough makes the
    ''' debugger step over these accessors when stepping into a property call.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class stProjectToDoList
        Inherits Object
        
        ''' <summary>
        ''' Identifiers are kept as String rather than System.Guid, so no format check is made. Any
        ''' text, or Nothing, is stored and returned unchanged, and every class in this file follows
        ''' the same pattern.
        ''' </summary>
        Private primGUIDField As String
        
        ''' <summary>
        ''' Holds a project identifier only as a value. Nothing here checks that it equals some
        ''' stProjects.primGUID or that such a project exists.
        ''' </summary>
        Private projectGUIDField As String
        
        ''' <summary>
        ''' Date is a value type, so an entry whose creation date was never set holds Date.MinValue
        ''' (year 1, midnight). The serializer writes that as 0001-01-01T00:00:00 instead of leaving
        ''' the element out. If the element is missing on read, the field keeps that same default.
        ''' </summary>
        Private dateCreatedField As Date
        
        Private createdByField As String
        
        ''' <summary>
        ''' DateEdited is stored independently of DateCreated. An edit date earlier than the
        ''' creation date is accepted without complaint.
        ''' </summary>
        Private dateEditedField As Date
        
        Private editedByField As String
        
        Private toDoTitleField As String
        
        Private toDoDetailField As String
        
        ''' <summary>
        ''' PrimaryAssignee and AssistAssignee are free text with no rule between them. An assistant
        ''' with no primary assignee, or the same name in both, is stored as given.
        ''' </summary>
        Private primaryAssigneeField As String
        
        Private assistAssigneeField As String
        
        ''' <summary>
        ''' DueBy has no range check. A due date before DateCreated, or one left at Date.MinValue,
        ''' is kept as it is.
        ''' </summary>
        Private dueByField As Date
        
        ''' <summary>
        ''' Status is an Integer whose meanings are not defined in this file, and any Int32 value,
        ''' including negatives, is stored. stProblemReport also uses an Integer Status, but
        ''' stProjectRequirements and stProjects use a String, so moving a status between those
        ''' types needs an explicit conversion.
        ''' </summary>
        Private statusField As Integer
        
        ''' <summary>
        ''' The byte array is held by reference: the getter returns the same instance the setter
        ''' received. A caller that later changes that array's bytes therefore also changes what
        ''' this object returns and serializes.
        ''' </summary>
        Private toDoRichDetailField() As Byte
        
        ''' <summary>
        ''' An untouched instance reads as ReturnStatus False, ReturnStatusMessage Nothing and
        ''' ReturnValue 0. The three return fields have no link to the record fields above them or
        ''' to each other, so setting one never changes another.
        ''' </summary>
        Private returnStatusField As Boolean
        
        Private returnStatusMessageField As String
        
        Private returnValueField As Integer
        
        ''' <summary>
        ''' The element name is exactly the property name, so primGUID (lower-case p) and PrimGUID
        ''' would be different elements to XmlSerializer. Renaming any property in this file
        ''' therefore renames its XML element, and a peer still using the old name no longer fills
        ''' the property on read.
        ''' </summary>
        Public Property primGUID() As String
            Get
                Return Me.primGUIDField
            End Get
            Set
                Me.primGUIDField = value
            End Set
        End Property
        
        Public Property ProjectGUID() As String
            Get
                Return Me.projectGUIDField
            End Get
            Set
                Me.projectGUIDField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The serializer writes DateCreated as an xs:dateTime. A Local value carries its offset, a
        ''' Utc value ends in Z, and an Unspecified value has no zone at all. Callers that mix kinds
        ''' get mixed text forms for the same instant.
        ''' </summary>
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
        
        Public Property DateEdited() As Date
            Get
                Return Me.dateEditedField
            End Get
            Set
                Me.dateEditedField = value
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
        
        Public Property ToDoTitle() As String
            Get
                Return Me.toDoTitleField
            End Get
            Set
                Me.toDoTitleField = value
            End Set
        End Property
        
        Public Property ToDoDetail() As String
            Get
                Return Me.toDoDetailField
            End Get
            Set
                Me.toDoDetailField = value
            End Set
        End Property
        
        Public Property PrimaryAssignee() As String
            Get
                Return Me.primaryAssigneeField
            End Get
            Set
                Me.primaryAssigneeField = value
            End Set
        End Property
        
        Public Property AssistAssignee() As String
            Get
                Return Me.assistAssigneeField
            End Get
            Set
                Me.assistAssigneeField = value
            End Set
        End Property
        
        Public Property DueBy() As Date
            Get
                Return Me.dueByField
            End Get
            Set
                Me.dueByField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Whatever Integer is set comes back unchanged; there is no enumeration or range behind
        ''' it.
        ''' </summary>
        Public Property Status() As Integer
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public Property ToDoRichDetail() As Byte()
            Get
                Return Me.toDoRichDetailField
            End Get
            Set
                Me.toDoRichDetailField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Like the same members in every class here, ReturnStatus, ReturnStatusMessage and
        ''' ReturnValue are written as ordinary elements beside the record data. Reading them back
        ''' therefore needs no special handling.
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
    ''' Holds one note for a project, optionally tied to a to-do entry, with two Boolean flags. It
    ''' carries the same three return members as the other classes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class stProjectNotes
        Inherits Object
        
        ''' <summary>
        ''' Same string-identifier pattern as stProjectToDoList.primGUID; nothing here keeps two
        ''' notes from sharing a value.
        ''' </summary>
        Private primGUIDField As String
        
        Private projectGUIDField As String
        
        ''' <summary>
        ''' Notes may be any length or Nothing. A Nothing value is simply missing from the
        ''' serialized XML, and on read a missing element leaves the property Nothing.
        ''' </summary>
        Private notesField As String
        
        ''' <summary>
        ''' Unlike the DateAdded of stProjectRequirements, this one is a String, so date text is
        ''' kept exactly as supplied and never parsed. If it is compared as a string, the comparison
        ''' works on characters: "10/1" sorts before "9/1" in ordinal order.
        ''' </summary>
        Private dateAddedField As String
        
        Private addedByField As String
        
        ''' <summary>
        ''' NotesAreBuildInfo and NotesHaveBeenIncluded are independent Booleans. All four
        ''' True/False combinations can be stored, including "included" on a note not marked as
        ''' build information.
        ''' </summary>
        Private notesAreBuildInfoField As Boolean
        
        Private notesHaveBeenIncludedField As Boolean
        
        ''' <summary>
        ''' Links the note to a to-do entry by value, matching the String type of
        ''' stProjectToDoList.primGUID. Nothing is a valid state and leaves the element out of the
        ''' XML.
        ''' </summary>
        Private projectToDoItemGUIDField As String
        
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
        
        Public Property ProjectGUID() As String
            Get
                Return Me.projectGUIDField
            End Get
            Set
                Me.projectGUIDField = value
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
        ''' The element carries whatever text was set; a peer that expects an xs:dateTime here must
        ''' still treat it as a plain string, since the type is String.
        ''' </summary>
        Public Property DateAdded() As String
            Get
                Return Me.dateAddedField
            End Get
            Set
                Me.dateAddedField = value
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
        
        Public Property NotesAreBuildInfo() As Boolean
            Get
                Return Me.notesAreBuildInfoField
            End Get
            Set
                Me.notesAreBuildInfoField = value
            End Set
        End Property
        
        Public Property NotesHaveBeenIncluded() As Boolean
            Get
                Return Me.notesHaveBeenIncludedField
            End Get
            Set
                Me.notesHaveBeenIncludedField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The setter accepts a to-do identifier even when it belongs to a different project than
        ''' ProjectGUID; no cross-check exists in this class.
        ''' </summary>
        Public Property ProjectToDoItemGUID() As String
            Get
                Return Me.projectToDoItemGUIDField
            End Get
            Set
                Me.projectToDoItemGUIDField = value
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
    ''' Holds one requirement of a project: a title, a description, added and due dates, a text
    ''' status, and an xrefGUID reference whose target is not named in this file.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class stProjectRequirements
        Inherits Object
        
        Private primGUIDField As String
        
        Private projectGUIDField As String
        
        Private projectRequirementTitleField As String
        
        Private projectRequirementDescField As String
        
        ''' <summary>
        ''' DateAdded here is a real Date, so unset values read as Date.MinValue rather than
        ''' Nothing, unlike the String DateAdded of stProjectNotes.
        ''' </summary>
        Private dateAddedField As Date
        
        Private addedByField As String
        
        ''' <summary>
        ''' DueDate may precede DateAdded or stay at Date.MinValue; both are stored without error.
        ''' </summary>
        Private dueDateField As Date
        
        ''' <summary>
        ''' Status is text here, so values such as "Open" and "open" are different strings unless a
        ''' caller normalizes them.
        ''' </summary>
        Private statusField As String
        
        ''' <summary>
        ''' xrefGUID is kept as it stands, a free String value that nothing here resolves or
        ''' validates.
        ''' </summary>
        Private xrefGUIDField As String
        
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
        ''' This property starts with a lower-case p, so its XML element is projectGUID. The other
        ''' classes use ProjectGUID, so code matching elements by name must use each class's own
        ''' spelling.
        ''' </summary>
        Public Property projectGUID() As String
            Get
                Return Me.projectGUIDField
            End Get
            Set
                Me.projectGUIDField = value
            End Set
        End Property
        
        Public Property ProjectRequirementTitle() As String
            Get
                Return Me.projectRequirementTitleField
            End Get
            Set
                Me.projectRequirementTitleField = value
            End Set
        End Property
        
        Public Property ProjectRequirementDesc() As String
            Get
                Return Me.projectRequirementDescField
            End Get
            Set
                Me.projectRequirementDescField = value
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
        
        Public Property AddedBy() As String
            Get
                Return Me.addedByField
            End Get
            Set
                Me.addedByField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The setter stores any Date, including one far in the past; no comparison with DateAdded
        ''' happens.
        ''' </summary>
        Public Property DueDate() As Date
            Get
                Return Me.dueDateField
            End Get
            Set
                Me.dueDateField = value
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
        
        Public Property xrefGUID() As String
            Get
                Return Me.xrefGUIDField
            End Get
            Set
                Me.xrefGUIDField = value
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
    ''' Holds one project header: name, description, customer, ticket and prGUID links, creation and
    ''' edit stamps, a completion percentage, a Complete flag and a text status.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class stProjects
        Inherits Object
        
        Private primGUIDField As String
        
        Private projectNameField As String
        
        Private projectDescField As String
        
        ''' <summary>
        ''' custGUID, ticketGUID and prGUID are three independent string links. Any of them may be
        ''' Nothing, and Nothing leaves that element out of the XML.
        ''' </summary>
        Private custGUIDField As String
        
        Private ticketGUIDField As String
        
        Private prGUIDField As String
        
        Private createdByField As String
        
        ''' <summary>
        ''' Same Date.MinValue default as the other Date fields; a project created but never stamped
        ''' serializes a year-1 date.
        ''' </summary>
        Private createdOnField As Date
        
        Private editedByField As String
        
        Private editedOnField As Date
        
        ''' <summary>
        ''' PercentageComplete is not bounded to 0–100 and is not tied to Complete. For example, 100
        ''' with Complete False, or 40 with Complete True, are both stored as set, and negative
        ''' values are stored too.
        ''' </summary>
        Private percentageCompleteField As Integer
        
        Private completeField As Boolean
        
        ''' <summary>
        ''' Status is text, unlike the Integer Status of stProjectToDoList.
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
        
        Public Property ProjectName() As String
            Get
                Return Me.projectNameField
            End Get
            Set
                Me.projectNameField = value
            End Set
        End Property
        
        Public Property ProjectDesc() As String
            Get
                Return Me.projectDescField
            End Get
            Set
                Me.projectDescField = value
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
        
        Public Property ticketGUID() As String
            Get
                Return Me.ticketGUIDField
            End Get
            Set
                Me.ticketGUIDField = value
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
        
        ''' <summary>
        ''' Integer, so fractional progress such as 62.5 percent cannot be held; a caller must round
        ''' before setting.
        ''' </summary>
        Public Property PercentageComplete() As Integer
            Get
                Return Me.percentageCompleteField
            End Get
            Set
                Me.percentageCompleteField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The property is named Complete; stMaintRunMaster uses Completed, so their XML elements
        ''' differ by name.
        ''' </summary>
        Public Property Complete() As Boolean
            Get
                Return Me.completeField
            End Get
            Set
                Me.completeField = value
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
    ''' Holds one problem report: title, description, integer status and priority, a text type and a
    ''' text Active value, creation, edit and close stamps, a Long PRNum, an owning project, three
    ''' build strings with a position, a base64 Testingspecs payload, and flags for the follow-up
    ''' material required.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class stProblemReport
        Inherits Object
        
        Private primGUIDField As String
        
        Private problemTitleField As String
        
        Private problemDescField As String
        
        ''' <summary>
        ''' Status and Priority are both Integer with no ordering rule in this file. Whether a lower
        ''' or higher priority number ranks first is decided outside this class.
        ''' </summary>
        Private statusField As Integer
        
        ''' <summary>
        ''' The Type property name shadows nothing at run time. Inside this class, though, a bare
        ''' reference to Type means this property rather than System.Type, so code added here must
        ''' qualify System.Type.
        ''' </summary>
        Private typeField As String
        
        Private priorityField As Integer
        
        Private createdOnField As Date
        
        Private createdByField As String
        
        Private editedOnField As Date
        
        Private editedByField As String
        
        ''' <summary>
        ''' Active is a String while IsActiveBug is a Boolean. They are stored separately and can
        ''' disagree, for example Active "No" with IsActiveBug True.
        ''' </summary>
        Private activeField As String
        
        ''' <summary>
        ''' PRNum is an Int64, written by the serializer as an xs:long element. A caller assigning
        ''' it to an Integer under Option Strict Off compiles, but a value above 2,147,483,647
        ''' throws OverflowException at run time.
        ''' </summary>
        Private pRNumField As Long
        
        Private isActiveBugField As Boolean
        
        ''' <summary>
        ''' Ties the report to a project by value only; a report with ProjectGUID Nothing is stored
        ''' and serializes without that element.
        ''' </summary>
        Private projectGUIDField As String
        
        ''' <summary>
        ''' ClosedBy and ClosedDate are not required to be set together. A ClosedDate never set
        ''' reads as Date.MinValue, and the serializer writes it as an ordinary date.
        ''' </summary>
        Private closedByField As String
        
        Private closedDateField As Date
        
        ''' <summary>
        ''' BuildPosition is an Integer stored apart from the three build strings. Nothing here maps
        ''' a position value to AlphaBuild, BetaBuild or ReleaseBuild, and all three strings may be
        ''' filled at once.
        ''' </summary>
        Private buildPositionField As Integer
        
        Private alphaBuildField As String
        
        Private betaBuildField As String
        
        Private releaseBuildField As String
        
        ''' <summary>
        ''' TrackBuildData is a flag only; the build strings are kept whether it is True or False.
        ''' </summary>
        Private trackBuildDataField As Boolean
        
        Private testingspecsField() As Byte
        
        ''' <summary>
        ''' EndUserNotesRequired does not make EndUserNotes non-empty, and TestingSpecsRequired does
        ''' not check Testingspecs. DocumentationRequired has no matching content field in this
        ''' class at all.
        ''' </summary>
        Private endUserNotesRequiredField As Boolean
        
        Private endUserNotesField As String
        
        Private testingSpecsRequiredField As Boolean
        
        Private documentationRequiredField As Boolean
        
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
        
        Public Property ProblemTitle() As String
            Get
                Return Me.problemTitleField
            End Get
            Set
                Me.problemTitleField = value
            End Set
        End Property
        
        Public Property ProblemDesc() As String
            Get
                Return Me.problemDescField
            End Get
            Set
                Me.problemDescField = value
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
        
        Public Property Type() As String
            Get
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
            End Set
        End Property
        
        Public Property Priority() As Integer
            Get
                Return Me.priorityField
            End Get
            Set
                Me.priorityField = value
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
        
        Public Property Active() As String
            Get
                Return Me.activeField
            End Get
            Set
                Me.activeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The getter returns the full 64-bit value; no formatting or prefix is applied to the
        ''' number.
        ''' </summary>
        Public Property PRNum() As Long
            Get
                Return Me.pRNumField
            End Get
            Set
                Me.pRNumField = value
            End Set
        End Property
        
        Public Property IsActiveBug() As Boolean
            Get
                Return Me.isActiveBugField
            End Get
            Set
                Me.isActiveBugField = value
            End Set
        End Property
        
        Public Property ProjectGUID() As String
            Get
                Return Me.projectGUIDField
            End Get
            Set
                Me.projectGUIDField = value
            End Set
        End Property
        
        Public Property ClosedBy() As String
            Get
                Return Me.closedByField
            End Get
            Set
                Me.closedByField = value
            End Set
        End Property
        
        Public Property ClosedDate() As Date
            Get
                Return Me.closedDateField
            End Get
            Set
                Me.closedDateField = value
            End Set
        End Property
        
        Public Property BuildPosition() As Integer
            Get
                Return Me.buildPositionField
            End Get
            Set
                Me.buildPositionField = value
            End Set
        End Property
        
        Public Property AlphaBuild() As String
            Get
                Return Me.alphaBuildField
            End Get
            Set
                Me.alphaBuildField = value
            End Set
        End Property
        
        Public Property BetaBuild() As String
            Get
                Return Me.betaBuildField
            End Get
            Set
                Me.betaBuildField = value
            End Set
        End Property
        
        Public Property ReleaseBuild() As String
            Get
                Return Me.releaseBuildField
            End Get
            Set
                Me.releaseBuildField = value
            End Set
        End Property
        
        Public Property TrackBuildData() As Boolean
            Get
                Return Me.trackBuildDataField
            End Get
            Set
                Me.trackBuildDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The element is named Testingspecs with a lower-case s, while the flag is
        ''' TestingSpecsRequired. Both spellings are XML names, so changing either on one side only
        ''' breaks reading on the other.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public Property Testingspecs() As Byte()
            Get
                Return Me.testingspecsField
            End Get
            Set
                Me.testingspecsField = value
            End Set
        End Property
        
        Public Property EndUserNotesRequired() As Boolean
            Get
                Return Me.endUserNotesRequiredField
            End Get
            Set
                Me.endUserNotesRequiredField = value
            End Set
        End Property
        
        Public Property EndUserNotes() As String
            Get
                Return Me.endUserNotesField
            End Get
            Set
                Me.endUserNotesField = value
            End Set
        End Property
        
        Public Property TestingSpecsRequired() As Boolean
            Get
                Return Me.testingSpecsRequiredField
            End Get
            Set
                Me.testingSpecsRequiredField = value
            End Set
        End Property
        
        Public Property DocumentationRequired() As Boolean
            Get
                Return Me.documentationRequiredField
            End Get
            Set
                Me.documentationRequiredField = value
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
    ''' Holds one log row of a maintenance run for a customer: a link to the run's master row, a
    ''' customer link, the processing date, a Complete flag and notes. It adds ReturnRecordFound to
    ''' the three shared return members.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class stMaintRunLog
        Inherits Object
        
        Private primGUIDField As String
        
        ''' <summary>
        ''' Refers to a stMaintRunMaster row by the same String identifier type. Nothing limits how
        ''' many log rows share one value, so one master can have any number of rows.
        ''' </summary>
        Private maintMasterGUIDField As String
        
        Private custGUIDField As String
        
        ''' <summary>
        ''' DateProcessed keeps Date.MinValue until set. The Complete flag is independent, so a row
        ''' can be Complete with no processing date.
        ''' </summary>
        Private dateProcessedField As Date
        
        Private completeField As Boolean
        
        Private notesField As String
        
        ''' <summary>
        ''' ReturnRecordFound is separate from ReturnStatus, so all four combinations can be
        ''' carried, including ReturnStatus True with ReturnRecordFound False. This class sets
        ''' neither value.
        ''' </summary>
        Private returnRecordFoundField As Boolean
        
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
        
        Public Property MaintMasterGUID() As String
            Get
                Return Me.maintMasterGUIDField
            End Get
            Set
                Me.maintMasterGUIDField = value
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
        
        Public Property DateProcessed() As Date
            Get
                Return Me.dateProcessedField
            End Get
            Set
                Me.dateProcessedField = value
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
        
        Public Property Notes() As String
            Get
                Return Me.notesField
            End Get
            Set
                Me.notesField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Defaults to False, so a row deserialized from XML lacking this element reads as "not
        ''' found" whatever the other fields hold.
        ''' </summary>
        Public Property ReturnRecordFound() As Boolean
            Get
                Return Me.returnRecordFoundField
            End Get
            Set
                Me.returnRecordFoundField = value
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
    ''' Holds the header of a maintenance run: a title, start, completion and cut-off dates,
    ''' Completed and Populated flags, notes, and a product-cycle string. It adds ReturnRecordFound
    ''' to the shared return members.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class stMaintRunMaster
        Inherits Object
        
        Private primGUIDField As String
        
        Private maintenanceRunTitleField As String
        
        Private dateStartedField As Date
        
        ''' <summary>
        ''' DateCompleted and Completed are stored on their own, so Completed True with
        ''' DateCompleted at Date.MinValue is possible, as is the reverse.
        ''' </summary>
        Private dateCompletedField As Date
        
        Private completedField As Boolean
        
        Private notesField As String
        
        ''' <summary>
        ''' Populated is an independent flag. Nothing here counts or checks stMaintRunLog rows
        ''' pointing at this master.
        ''' </summary>
        Private populatedField As Boolean
        
        ''' <summary>
        ''' ProductCycle is text, not a typed key. stProductCycle exposes both primGUID and
        ''' CycleName as strings, so which of the two this holds is decided by the code that fills
        ''' it; the same holds for stProductCatalog.ProductCycle.
        ''' </summary>
        Private productCycleField As String
        
        ''' <summary>
        ''' CutOffDate may fall before DateStarted or after DateCompleted; no ordering among the
        ''' three dates is enforced.
        ''' </summary>
        Private cutOffDateField As Date
        
        Private returnStatusField As Boolean
        
        Private returnRecordFoundField As Boolean
        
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
        
        Public Property MaintenanceRunTitle() As String
            Get
                Return Me.maintenanceRunTitleField
            End Get
            Set
                Me.maintenanceRunTitleField = value
            End Set
        End Property
        
        Public Property DateStarted() As Date
            Get
                Return Me.dateStartedField
            End Get
            Set
                Me.dateStartedField = value
            End Set
        End Property
        
        Public Property DateCompleted() As Date
            Get
                Return Me.dateCompletedField
            End Get
            Set
                Me.dateCompletedField = value
            End Set
        End Property
        
        Public Property Completed() As Boolean
            Get
                Return Me.completedField
            End Get
            Set
                Me.completedField = value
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
        
        Public Property Populated() As Boolean
            Get
                Return Me.populatedField
            End Get
            Set
                Me.populatedField = value
            End Set
        End Property
        
        Public Property ProductCycle() As String
            Get
                Return Me.productCycleField
            End Get
            Set
                Me.productCycleField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The getter returns the stored Date with its original Kind, so comparisons against it
        ''' depend on how the caller set it.
        ''' </summary>
        Public Property CutOffDate() As Date
            Get
                Return Me.cutOffDateField
            End Get
            Set
                Me.cutOffDateField = value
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
        
        Public Property ReturnRecordFound() As Boolean
            Get
                Return Me.returnRecordFoundField
            End Get
            Set
                Me.returnRecordFoundField = value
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
    ''' Holds one catalog product: identifiers and descriptions, eight Decimal price, discount and
    ''' cost amounts, eligibility flags, settings for tickets and tasks raised with the product,
    ''' serial-number options, links to earlier and later product numbers, upgrade and group
    ''' settings, and bundle contents.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class stProductCatalog
        Inherits Object
        
        Private primGUIDField As String
        
        ''' <summary>
        ''' ProductID and primGUID are separate strings, and nothing keeps either unique across
        ''' instances.
        ''' </summary>
        Private productIDField As String
        
        Private productNameField As String
        
        Private productDescField As String
        
        ''' <summary>
        ''' Every price, discount and cost is an independent Decimal; no property computes one from
        ''' another. For example, ListPriceEach 100 with CustDisc 10 leaves NetToCustomer at 0 until
        ''' it is set. Decimal keeps base-10 amounts exactly, so 0.1 + 0.2 is exactly 0.3, unlike
        ''' Double.
        ''' </summary>
        Private listPriceEachField As Decimal
        
        Private totalListPriceField As Decimal
        
        Private custDiscField As Decimal
        
        Private netToCustomerField As Decimal
        
        ''' <summary>
        ''' DealerDiscRate and DealerDiscComm are stored separately. Setting a rate does not produce
        ''' a commission amount, and whether either holds a fraction such as 0.15 or a whole number
        ''' such as 15 is not fixed here.
        ''' </summary>
        Private dealerDiscRateField As Decimal
        
        Private dealerDiscCommField As Decimal
        
        Private netToCompanyField As Decimal
        
        Private costField As Decimal
        
        ''' <summary>
        ''' MaintEligible and SupportEligible are separate flags; either can be True without the
        ''' other.
        ''' </summary>
        Private maintEligibleField As Boolean
        
        Private supportEligibleField As Boolean
        
        ''' <summary>
        ''' AutoGenTicket and the four ticket fields after it are independent. The type, subject,
        ''' notes and department may be filled while AutoGenTicket is False, and it may be True with
        ''' them left Nothing or 0.
        ''' </summary>
        Private autoGenTicketField As Boolean
        
        Private ticketTypeField As Integer
        
        Private ticketSubjectField As String
        
        Private ticketNotesField As String
        
        Private ticketDepartmentField As String
        
        ''' <summary>
        ''' The task group works the same way as the ticket group: AutoGenTask does not require
        ''' TaskTitle, TaskNotes or TaskDepartment to be set.
        ''' </summary>
        Private autoGenTaskField As Boolean
        
        Private taskTitleField As String
        
        Private taskNotesField As String
        
        Private taskDepartmentField As String
        
        ''' <summary>
        ''' A day count, not a date; no date arithmetic happens in this class. A caller wanting a
        ''' date computes it, for example with Date.Today.AddDays(14), and zero and negative counts
        ''' are stored as given.
        ''' </summary>
        Private dueDateDaysFromCurrentField As Integer
        
        ''' <summary>
        ''' RemindOnDaysFromCurrent has no relation to DueDateDaysFromCurrent, so a reminder count
        ''' larger than the due count is accepted.
        ''' </summary>
        Private remindOnDaysFromCurrentField As Integer
        
        ''' <summary>
        ''' The serial flags from here on are four independent Booleans. Any combination of them is
        ''' storable; no rule in this class ties, for example, an upgrade flag to the flag before
        ''' it.
        ''' </summary>
        Private autoGenSerialField As Boolean
        
        Private suppressMultipleRecordsField As Boolean
        
        Private requiresAutoNestSerialField As Boolean
        
        Private upgradeAutoNestSeatField As Boolean
        
        ''' <summary>
        ''' SerialDesignator is an Integer whose values are not defined in this file; 0 is both the
        ''' default and a storable value.
        ''' </summary>
        Private serialDesignatorField As Integer
        
        Private advancedNestField As Boolean
        
        Private productCycleField As String
        
        ''' <summary>
        ''' Forward and backward product links are stored separately. A product's next link can name
        ''' another product whose prior link does not point back, and a product can even name
        ''' itself.
        ''' </summary>
        Private nextGenProductNumberGUIDField As String
        
        Private priorProductNumberGUIDField As String
        
        ''' <summary>
        ''' IncludeInUpgrade is an Integer, not a Boolean like the neighboring flags, so it can hold
        ''' more than two states. Their meanings are not defined here.
        ''' </summary>
        Private includeInUpgradeField As Integer
        
        Private productGroupField As String
        
        ''' <summary>
        ''' BundleContents is one String, and how items are separated inside it is not fixed by this
        ''' class. It may be set while Bundle is False, and Bundle may be True with BundleContents
        ''' Nothing.
        ''' </summary>
        Private bundleField As Boolean
        
        Private bundleContentsField As String
        
        Private canAffectPriorContractsField As Boolean
        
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
        
        Public Property ProductID() As String
            Get
                Return Me.productIDField
            End Get
            Set
                Me.productIDField = value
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
        
        Public Property ProductDesc() As String
            Get
                Return Me.productDescField
            End Get
            Set
                Me.productDescField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Serialized as xs:decimal text. Values keep their scale, so 10.50 and 10.5 are equal as
        ''' Decimals but may not print the same.
        ''' </summary>
        Public Property ListPriceEach() As Decimal
            Get
                Return Me.listPriceEachField
            End Get
            Set
                Me.listPriceEachField = value
            End Set
        End Property
        
        Public Property TotalListPrice() As Decimal
            Get
                Return Me.totalListPriceField
            End Get
            Set
                Me.totalListPriceField = value
            End Set
        End Property
        
        Public Property CustDisc() As Decimal
            Get
                Return Me.custDiscField
            End Get
            Set
                Me.custDiscField = value
            End Set
        End Property
        
        Public Property NetToCustomer() As Decimal
            Get
                Return Me.netToCustomerField
            End Get
            Set
                Me.netToCustomerField = value
            End Set
        End Property
        
        Public Property DealerDiscRate() As Decimal
            Get
                Return Me.dealerDiscRateField
            End Get
            Set
                Me.dealerDiscRateField = value
            End Set
        End Property
        
        Public Property DealerDiscComm() As Decimal
            Get
                Return Me.dealerDiscCommField
            End Get
            Set
                Me.dealerDiscCommField = value
            End Set
        End Property
        
        Public Property NetToCompany() As Decimal
            Get
                Return Me.netToCompanyField
            End Get
            Set
                Me.netToCompanyField = value
            End Set
        End Property
        
        Public Property Cost() As Decimal
            Get
                Return Me.costField
            End Get
            Set
                Me.costField = value
            End Set
        End Property
        
        Public Property MaintEligible() As Boolean
            Get
                Return Me.maintEligibleField
            End Get
            Set
                Me.maintEligibleField = value
            End Set
        End Property
        
        Public Property SupportEligible() As Boolean
            Get
                Return Me.supportEligibleField
            End Get
            Set
                Me.supportEligibleField = value
            End Set
        End Property
        
        Public Property AutoGenTicket() As Boolean
            Get
                Return Me.autoGenTicketField
            End Get
            Set
                Me.autoGenTicketField = value
            End Set
        End Property
        
        Public Property TicketType() As Integer
            Get
                Return Me.ticketTypeField
            End Get
            Set
                Me.ticketTypeField = value
            End Set
        End Property
        
        Public Property TicketSubject() As String
            Get
                Return Me.ticketSubjectField
            End Get
            Set
                Me.ticketSubjectField = value
            End Set
        End Property
        
        Public Property TicketNotes() As String
            Get
                Return Me.ticketNotesField
            End Get
            Set
                Me.ticketNotesField = value
            End Set
        End Property
        
        Public Property TicketDepartment() As String
            Get
                Return Me.ticketDepartmentField
            End Get
            Set
                Me.ticketDepartmentField = value
            End Set
        End Property
        
        Public Property AutoGenTask() As Boolean
            Get
                Return Me.autoGenTaskField
            End Get
            Set
                Me.autoGenTaskField = value
            End Set
        End Property
        
        Public Property TaskTitle() As String
            Get
                Return Me.taskTitleField
            End Get
            Set
                Me.taskTitleField = value
            End Set
        End Property
        
        Public Property TaskNotes() As String
            Get
                Return Me.taskNotesField
            End Get
            Set
                Me.taskNotesField = value
            End Set
        End Property
        
        Public Property TaskDepartment() As String
            Get
                Return Me.taskDepartmentField
            End Get
            Set
                Me.taskDepartmentField = value
            End Set
        End Property
        
        Public Property DueDateDaysFromCurrent() As Integer
            Get
                Return Me.dueDateDaysFromCurrentField
            End Get
            Set
                Me.dueDateDaysFromCurrentField = value
            End Set
        End Property
        
        Public Property RemindOnDaysFromCurrent() As Integer
            Get
                Return Me.remindOnDaysFromCurrentField
            End Get
            Set
                Me.remindOnDaysFromCurrentField = value
            End Set
        End Property
        
        Public Property AutoGenSerial() As Boolean
            Get
                Return Me.autoGenSerialField
            End Get
            Set
                Me.autoGenSerialField = value
            End Set
        End Property
        
        Public Property SuppressMultipleRecords() As Boolean
            Get
                Return Me.suppressMultipleRecordsField
            End Get
            Set
                Me.suppressMultipleRecordsField = value
            End Set
        End Property
        
        Public Property RequiresAutoNestSerial() As Boolean
            Get
                Return Me.requiresAutoNestSerialField
            End Get
            Set
                Me.requiresAutoNestSerialField = value
            End Set
        End Property
        
        Public Property UpgradeAutoNestSeat() As Boolean
            Get
                Return Me.upgradeAutoNestSeatField
            End Get
            Set
                Me.upgradeAutoNestSeatField = value
            End Set
        End Property
        
        Public Property SerialDesignator() As Integer
            Get
                Return Me.serialDesignatorField
            End Get
            Set
                Me.serialDesignatorField = value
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
        
        Public Property ProductCycle() As String
            Get
                Return Me.productCycleField
            End Get
            Set
                Me.productCycleField = value
            End Set
        End Property
        
        Public Property NextGenProductNumberGUID() As String
            Get
                Return Me.nextGenProductNumberGUIDField
            End Get
            Set
                Me.nextGenProductNumberGUIDField = value
            End Set
        End Property
        
        Public Property PriorProductNumberGUID() As String
            Get
                Return Me.priorProductNumberGUIDField
            End Get
            Set
                Me.priorProductNumberGUIDField = value
            End Set
        End Property
        
        Public Property IncludeInUpgrade() As Integer
            Get
                Return Me.includeInUpgradeField
            End Get
            Set
                Me.includeInUpgradeField = value
            End Set
        End Property
        
        Public Property ProductGroup() As String
            Get
                Return Me.productGroupField
            End Get
            Set
                Me.productGroupField = value
            End Set
        End Property
        
        Public Property Bundle() As Boolean
            Get
                Return Me.bundleField
            End Get
            Set
                Me.bundleField = value
            End Set
        End Property
        
        Public Property BundleContents() As String
            Get
                Return Me.bundleContentsField
            End Get
            Set
                Me.bundleContentsField = value
            End Set
        End Property
        
        Public Property CanAffectPriorContracts() As Boolean
            Get
                Return Me.canAffectPriorContractsField
            End Get
            Set
                Me.canAffectPriorContractsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The same three return members close this class as every other class here.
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
    ''' Holds one product cycle: its name, four state flags and notes, plus ReturnRecordFound beside
    ''' the shared return members.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class stProductCycle
        Inherits Object
        
        Private primGUIDField As String
        
        ''' <summary>
        ''' CycleName is free text; two cycles with the same name are not prevented here.
        ''' </summary>
        Private cycleNameField As String
        
        ''' <summary>
        ''' Active, IsCurrent, Closed and PreRelease are four separate Booleans, so combinations
        ''' such as Closed and IsCurrent both True are storable. Nothing here keeps only one
        ''' instance marked current.
        ''' </summary>
        Private activeField As Boolean
        
        Private isCurrentField As Boolean
        
        Private closedField As Boolean
        
        Private preReleaseField As Boolean
        
        Private notesField As String
        
        Private returnStatusField As Boolean
        
        Private returnRecordFoundField As Boolean
        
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
        
        Public Property CycleName() As String
            Get
                Return Me.cycleNameField
            End Get
            Set
                Me.cycleNameField = value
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
        
        Public Property IsCurrent() As Boolean
            Get
                Return Me.isCurrentField
            End Get
            Set
                Me.isCurrentField = value
            End Set
        End Property
        
        Public Property Closed() As Boolean
            Get
                Return Me.closedField
            End Get
            Set
                Me.closedField = value
            End Set
        End Property
        
        Public Property PreRelease() As Boolean
            Get
                Return Me.preReleaseField
            End Get
            Set
                Me.preReleaseField = value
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
        
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set
                Me.returnStatusField = value
            End Set
        End Property
        
        ''' <summary>
        ''' As in stMaintRunLog, this flag is independent of ReturnStatus and defaults to False.
        ''' </summary>
        Public Property ReturnRecordFound() As Boolean
            Get
                Return Me.returnRecordFoundField
            End Get
            Set
                Me.returnRecordFoundField = value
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
    ''' Holds one row of spreadsheet data: a customer link, a product serial, ship date, customer
    ''' name, product, sales order number, three note strings, a numeric key and three flags.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class stSpreadSheetData
        Inherits Object
        
        Private primGUIDField As String
        
        Private custGUIDField As String
        
        ''' <summary>
        ''' ProductSerialNumber is text, so leading zeros and letters are kept as given.
        ''' </summary>
        Private productSerialNumberField As String
        
        ''' <summary>
        ''' ShipDate is a String, not a Date. Date text from the row is stored without parsing, so
        ''' an unreadable value causes no error here, and no time-zone handling applies.
        ''' </summary>
        Private shipDateField As String
        
        ''' <summary>
        ''' CustomerName and custGUID are stored independently. A row may name a customer different
        ''' from the one its custGUID identifies, and nothing here compares them.
        ''' </summary>
        Private customerNameField As String
        
        Private productField As String
        
        ''' <summary>
        ''' SalesOrderNumber is text even if it looks numeric, so "0042" and "42" are different
        ''' values.
        ''' </summary>
        Private salesOrderNumberField As String
        
        ''' <summary>
        ''' NestSerialNotes, LockReturnNotes and Notes are three separate strings, and setting one
        ''' never fills another.
        ''' </summary>
        Private nestSerialNotesField As String
        
        Private lockReturnNotesField As String
        
        Private notesField As String
        
        ''' <summary>
        ''' KeyNum defaults to 0, so an unset key cannot be told apart from a row whose key really
        ''' is 0.
        ''' </summary>
        Private keyNumField As Integer
        
        ''' <summary>
        ''' ProdSerialRec, AnestSerialRec and MarkAsValid are independent flags. MarkAsValid being
        ''' True does not require either of the other two.
        ''' </summary>
        Private prodSerialRecField As Boolean
        
        Private anestSerialRecField As Boolean
        
        Private markAsValidField As Boolean
        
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
        
        Public Property ProductSerialNumber() As String
            Get
                Return Me.productSerialNumberField
            End Get
            Set
                Me.productSerialNumberField = value
            End Set
        End Property
        
        Public Property ShipDate() As String
            Get
                Return Me.shipDateField
            End Get
            Set
                Me.shipDateField = value
            End Set
        End Property
        
        Public Property CustomerName() As String
            Get
                Return Me.customerNameField
            End Get
            Set
                Me.customerNameField = value
            End Set
        End Property
        
        Public Property Product() As String
            Get
                Return Me.productField
            End Get
            Set
                Me.productField = value
            End Set
        End Property
        
        Public Property SalesOrderNumber() As String
            Get
                Return Me.salesOrderNumberField
            End Get
            Set
                Me.salesOrderNumberField = value
            End Set
        End Property
        
        Public Property NestSerialNotes() As String
            Get
                Return Me.nestSerialNotesField
            End Get
            Set
                Me.nestSerialNotesField = value
            End Set
        End Property
        
        Public Property LockReturnNotes() As String
            Get
                Return Me.lockReturnNotesField
            End Get
            Set
                Me.lockReturnNotesField = value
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
        ''' An Int32, so values above 2,147,483,647 cannot be held; a caller converting a larger
        ''' spreadsheet number under Option Strict Off gets an OverflowException.
        ''' </summary>
        Public Property KeyNum() As Integer
            Get
                Return Me.keyNumField
            End Get
            Set
                Me.keyNumField = value
            End Set
        End Property
        
        Public Property ProdSerialRec() As Boolean
            Get
                Return Me.prodSerialRecField
            End Get
            Set
                Me.prodSerialRecField = value
            End Set
        End Property
        
        Public Property AnestSerialRec() As Boolean
            Get
                Return Me.anestSerialRecField
            End Get
            Set
                Me.anestSerialRecField = value
            End Set
        End Property
        
        Public Property MarkAsValid() As Boolean
            Get
                Return Me.markAsValidField
            End Get
            Set
                Me.markAsValidField = value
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
        ''' ReturnValue is written as an xs:int element even when it is still 0, because value-type
        ''' properties are never omitted by the serializer.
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
    
End Namespace
