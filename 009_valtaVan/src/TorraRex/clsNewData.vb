Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TorraRex
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBinding(Name:="clsNewDataSoap", [Namespace]:="http://tempuri.org/")>  _
    Partial Public Class clsNewData
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each field below holds the completion callback for one web method, named after the
        ''' method with OperationCompleted appended. SendOrPostCallback is the delegate that
        ''' SynchronizationContext.Post runs; it takes one Object argument and returns nothing.
        ''' SoapHttpClientProtocol.InvokeAsync takes such a callback and runs it through the
        ''' SynchronizationContext that was current when the call began. Under Windows Forms, a call
        ''' begun on the UI thread therefore completes on the UI thread. A call begun on a
        ''' thread-pool thread, where no context is installed, completes on a pool thread instead,
        ''' and its handler must not touch controls directly. InvokeAsync also rejects a non-Nothing
        ''' userState that is already in use by a call still pending on the same instance, so
        ''' overlapping calls need distinct state objects. The fields are per instance and start as
        ''' Nothing.
        ''' </summary>
        Private GetPRTestingAssigneeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetPRTestingAssigneeAll has its own callback apart from GetPRTestingAssignee. A screen
        ''' that loads one assignee and the full list at the same time needs a handler on each
        ''' event, and either one may finish first.
        ''' </summary>
        Private GetPRTestingAssigneeAllOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completions carry no order. A list that must show the deletion should be requested from
        ''' the DeletePRTestingAssigneeCompleted handler, not started alongside the delete.
        ''' </summary>
        Private DeletePRTestingAssigneeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The note insert, update, single read, list read and delete each have their own callback.
        ''' A form that saves a note and then reloads the list starts GetPRNoteListAll from
        ''' InsertPRNoteCompleted, so the reload begins only after the save has come back.
        ''' </summary>
        Private InsertPRNoteOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' UpdatePRNote reports only through UpdatePRNoteCompleted. A handler written for
        ''' InsertPRNoteCompleted does not run after an update, even though both change notes.
        ''' </summary>
        Private UpdatePRNoteOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetPRNoteData and GetPRNoteListAll feed different events. A single-note viewer and a
        ''' list view can share one client object without receiving each other's results.
        ''' </summary>
        Private GetPRNoteDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPRNoteListAllOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' A refresh that must reflect the deletion belongs in the DeletePRNoteCompleted handler. A
        ''' list read started at the same moment may come back before the delete does.
        ''' </summary>
        Private DeletePRNoteOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Insert, Update, Deactivate and Delete for PR lists are four separate operations with
        ''' four separate events. A form offering several of them must attach a handler to each.
        ''' </summary>
        Private InsertPRListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdatePRListOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' DeactivatePRList is a different operation from DeletePRList. A handler on
        ''' DeletePRListCompleted hears nothing when a deactivation finishes.
        ''' </summary>
        Private DeactivatePRListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPRListDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetPRListAll and GetPRListData report on different events, so a combo box filled from
        ''' the list is not disturbed by a single-record read.
        ''' </summary>
        Private GetPRListAllOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeletePRListOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The list item operations mirror the list operations under their own names. None of them
        ''' shares a callback or an event with the list-level members above.
        ''' </summary>
        Private InsertPRListItemOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdatePRListItemOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPRListItemDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetPRListItemAllByList is the list-scoped read in this group, and its event is separate
        ''' from GetPRListAllCompleted. Loading a list and then its items means starting this call
        ''' from the GetPRListDataCompleted or GetPRListAllCompleted handler.
        ''' </summary>
        Private GetPRListItemAllByListOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' After DeletePRListItem, a reload of the items for that list should start from
        ''' DeletePRListItemCompleted, since no order ties the two completions together.
        ''' </summary>
        Private DeletePRListItemOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The PR tag list operations use the suffix Data on insert, update, single read and
        ''' delete, but not on GetPRTagListAll or GetPRTagListUnique. A text search for one pattern
        ''' therefore misses some of them.
        ''' </summary>
        Private InsertPRTagListDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdatePRTagListDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPRTagListDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPRTagListAllOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeletePRTagListDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetPRTagListUnique and GetPRTagListAll are different reads with different events. A
        ''' handler filling a tag picker must be attached to whichever of the two the picker calls.
        ''' </summary>
        Private GetPRTagListUniqueOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The PR ticket link operations are distinct from the ticket operations further down, such
        ''' as InsertTicket and DeleteTicket. Each pair raises its own event.
        ''' </summary>
        Private InsertPRTicketOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdatePRTicketOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPRTicketDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPRTicketListAllOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' DeletePRTicket completes through DeletePRTicketCompleted only. Code that removes a link
        ''' and then lists the remaining ones starts GetPRTicketListAll from that handler.
        ''' </summary>
        Private DeletePRTicketOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetSOWData and GetSOWDataByName are separate operations. A lookup that tries by name
        ''' first and then by key must chain the second call from the first one's handler.
        ''' </summary>
        Private GetSOWDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSOWDataByNameOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' InsertSOW and EditSOW use Insert and Edit, not Update. A search for UpdateSOW finds only
        ''' the narrower UpdateSOWContactInfoProcessedByCustGUID and UpdateSOWDocumentCreateDate
        ''' members.
        ''' </summary>
        Private InsertSOWOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EditSOWOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The field, the event and the call must keep this exact name, apart from letter case,
        ''' which Visual Basic ignores. Dropping any one word yields a different identifier that
        ''' resolves to nothing.
        ''' </summary>
        Private UpdateSOWContactInfoProcessedByCustGUIDOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' A list read by document date that must include the new date should start
        ''' GetSOWsByDocumentCreateDate from UpdateSOWDocumentCreateDateCompleted. Started beside
        ''' it, the read may come back first.
        ''' </summary>
        Private UpdateSOWDocumentCreateDateOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSOWsByDocumentCreateDateOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSOWsByCustomerOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetSOWsAll and GetSOWsAllNotProcessed raise different events. A grid that switches
        ''' between the two filters needs both handlers, or one handler attached to both events.
        ''' </summary>
        Private GetSOWsAllOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSOWsAllNotProcessedOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' DeleteSOW is separate from DeleteTicketsFromSOW, DeleteTasksFromSOW,
        ''' DeleteSerialNumberBySOW, DeleteRemoteAuthBySOW and DeleteProductListItembySOW. Starting
        ''' it raises none of their events. Code that needs several of them in sequence must chain
        ''' each from the previous handler.
        ''' </summary>
        Private DeleteSOWOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ScanSOWFolder completes on its own schedule. A list read meant to follow the scan
        ''' belongs in the ScanSOWFolderCompleted handler.
        ''' </summary>
        Private ScanSOWFolderOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetNextTicketNum and InsertTicket complete independently. A number obtained here reaches
        ''' its handler on its own schedule, unrelated to any InsertTicket call already in flight.
        ''' </summary>
        Private GetNextTicketNumOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The name reads InsertTicketsNote, with a plural Tickets, while the read is
        ''' GetTicketNotes. A text search for InsertTicketNote does not find this member.
        ''' </summary>
        Private InsertTicketsNoteOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetTicketAncillData has its own event, GetTicketAncillDataCompleted. It is not raised by
        ''' GetTicket, so a ticket form that needs both must handle both.
        ''' </summary>
        Private GetTicketAncillDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' A form that must reload a ticket after saving it starts GetTicket from
        ''' InsertTicketCompleted. A GetTicket started in parallel has no guaranteed order against
        ''' the insert.
        ''' </summary>
        Private InsertTicketOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' UpdateTicket and InsertTicket report on different events. A shared save routine that
        ''' calls either one must handle both, or its completion logic runs for only one path.
        ''' </summary>
        Private UpdateTicketOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetTicket and GetTicketSingleTicket are different operations. A handler on
        ''' GetTicketCompleted never receives the result of GetTicketSingleTicket.
        ''' </summary>
        Private GetTicketOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTicketNotesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetTickets_PerUser and GetTickets_PerUser_v2 both exist with separate callbacks. A
        ''' caller moved to the v2 form must also move its handler.
        ''' </summary>
        Private GetTickets_PerUserOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetTickets_ByProdSerialNumber has its own event apart from the other GetTickets_
        ''' filters. Switching a grid between filters means handling each filter's event.
        ''' </summary>
        Private GetTickets_ByProdSerialNumberOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' This name uses a lowercase v where most versioned members use _V2. Since case is
        ''' ignored, a GetTickets_PerUser_V2OperationCompleted field would collide with this one. It
        ''' remains separate from the GetTickets_PerUser callback.
        ''' </summary>
        Private GetTickets_PerUser_v2OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetTicketActivityByDate is separate from GetTickets_OpenedOnDateRange and
        ''' GetTickets_TouchedOnDateRange. The three date-based reads each complete through their
        ''' own callback.
        ''' </summary>
        Private GetTicketActivityByDateOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetTicketsCompanyContains and GetTicketsByCustomer are distinct reads with distinct
        ''' events. Both may be started for the same screen and finish in either order.
        ''' </summary>
        Private GetTicketsCompanyContainsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetTicketsMachineDown completes on its own event. No other ticket list event carries its
        ''' rows.
        ''' </summary>
        Private GetTicketsMachineDownOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' UpdateTicketCustGUID and FixTicketCustGUID are two operations. Each raises only its own
        ''' event, so code that may call either needs both handlers.
        ''' </summary>
        Private UpdateTicketCustGUIDOperationCompleted As System.Threading.SendOrPostCallback
        
        Private FixTicketCustGUIDOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetTicketsByCustomer is not GetTasksByCustomer further down. The names differ by a few
        ''' letters, so check which event a handler is wired to.
        ''' </summary>
        Private GetTicketsByCustomerOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetTicketSingleTicket completes apart from GetTicket. Code that moves from one to the
        ''' other must move its handler too.
        ''' </summary>
        Private GetTicketSingleTicketOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Asynchronous calls complete independently, and nothing here orders their events.
        ''' IsTicketCheckedOutCompleted may arrive after a CheckTicketOutCompleted from a later
        ''' call. Code that needs the check first should start the checkout from inside the first
        ''' handler.
        ''' </summary>
        Private IsTicketCheckedOutOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' CheckTicketOut and CheckTicketIn are two operations with two events. A checkout toggle
        ''' must handle both. GetTickets_CheckedOut is a third, separate list read.
        ''' </summary>
        Private CheckTicketOutOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' A list of checked-out tickets that must reflect a check-in should be requested from
        ''' CheckTicketInCompleted, since completions carry no order.
        ''' </summary>
        Private CheckTicketInOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' DeleteTicket and CloseTicket are separate operations. A handler on CloseTicketCompleted
        ''' does not run after a delete, and the reverse holds too.
        ''' </summary>
        Private DeleteTicketOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CloseTicketOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' CleanRMA and UpdateRMAGUID each have their own callback. Code that needs the update to
        ''' follow the clean starts it from CleanRMACompleted.
        ''' </summary>
        Private CleanRMAOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateRMAGUIDOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' UpdateTicketWithAttachedUser reports through its own event. It is not
        ''' UpdateTicketCompleted, even though both change a ticket.
        ''' </summary>
        Private UpdateTicketWithAttachedUserOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetTicketsByTagName is a ticket read. The tag reads, such as GetTagsAllPerTicket, sit in
        ''' the tag group further down with their own events.
        ''' </summary>
        Private GetTicketsByTagNameOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The ticket status operations use Get, Insert and Edit. There is no UpdateTicketStatus
        ''' name here, so searches for Update miss EditTicketStatus.
        ''' </summary>
        Private GetTicketStatusDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertTicketStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EditTicketStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' KeywordSearch, DynamicSearch and KBKeywordSearch are three operations with three events.
        ''' Overlapping calls to one of them return in any order. Suppose a search is started for
        ''' "Ac" and then for "Acm". If the "Ac" reply arrives second, the handler shows the older
        ''' results last unless it checks which query each result belongs to.
        ''' </summary>
        Private KeywordSearchOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' DynamicSearch reports only through DynamicSearchCompleted, apart from KeywordSearch.
        ''' Overlapping calls that share one userState object run into the in-use rule on
        ''' InvokeAsync. Passing Nothing, or a new object for each call, avoids that.
        ''' </summary>
        Private DynamicSearchOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Among the GetTickets_ filters, OpenedOnDateRange and TouchedOnDateRange are separate
        ''' operations, so a date filter switch must handle whichever event matches the chosen call.
        ''' </summary>
        Private GetTickets_OpenedOnDateRangeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTickets_TouchedOnDateRangeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetTickets_Open, GetTickets_Closed, GetTickets_Active and GetTickets_CheckedOut each
        ''' have a callback of their own. A status filter drop-down needs a handler on every event
        ''' it can trigger.
        ''' </summary>
        Private GetTickets_OpenOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTickets_ClosedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTickets_ActiveOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTickets_CheckedOutOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' KBKeywordSearch is separate from KeywordSearch. A handler on KeywordSearchCompleted
        ''' never receives knowledge base results.
        ''' </summary>
        Private KBKeywordSearchOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' UpdateSubscription and GetSubscription are singular, while DeleteSubscriptions is
        ''' plural. Each name must be spelled exactly for its event to resolve.
        ''' </summary>
        Private UpdateSubscriptionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSubscriptionOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The plural s is part of this name. The matching event is DeleteSubscriptionsCompleted,
        ''' not DeleteSubscriptionCompleted.
        ''' </summary>
        Private DeleteSubscriptionsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' IsCustomerAuthorizedForCloudnest and its _V2 form raise separate events. An
        ''' authorisation check wired to one does not see answers from the other.
        ''' </summary>
        Private IsCustomerAuthorizedForCloudnestOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The lowercase xref is part of the name. Case is ignored, so
        ''' Insertxref_Subscriptions_Cust and InsertXREF_Subscriptions_Cust refer to the same field.
        ''' </summary>
        Private Insertxref_Subscriptions_CustOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetAuthorizedLockSerialByCustomer and its _V2 form each have their own callback. A
        ''' handler on one never sees the other's result.
        ''' </summary>
        Private GetAuthorizedLockSerialByCustomerOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The insert ends in _Cust while this delete ends in _Customer. A search for one tail
        ''' misses the other.
        ''' </summary>
        Private Deletexref_Subscriptions_CustomerOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Each IncrementNestCount call is its own request. Two overlapping calls give two
        ''' completions in either order, so a handler must not assume the first reply belongs to the
        ''' first call.
        ''' </summary>
        Private IncrementNestCountOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The _V2 operations from here on each have their own callback, separate from the
        ''' unversioned ones above. A handler wired to UpdateSubscriptionCompleted never fires for
        ''' UpdateSubscription_V2, and the reverse holds too.
        ''' </summary>
        Private UpdateSubscription_V2OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetSubscription_V2 completes apart from GetSubscription. A form that reads with one form
        ''' of the call and writes with the other needs handlers on both families.
        ''' </summary>
        Private GetSubscription_V2OperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAuthorizedLockSerialByCustomer_V2OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Insertxref_Subscriptions_Cust_V2 keeps the lowercase xref and the _Cust tail of the
        ''' unversioned call, but has its own event.
        ''' </summary>
        Private Insertxref_Subscriptions_Cust_V2OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' A caller that checks authorisation with the _V2 call must read
        ''' IsCustomerAuthorizedForCloudnest_V2Completed. The unversioned event never carries this
        ''' answer.
        ''' </summary>
        Private IsCustomerAuthorizedForCloudnest_V2OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The lock log group has Get, Insert, Edit and Delete for single rows, plus several
        ''' filtered reads. Each member raises only the event whose name it carries.
        ''' </summary>
        Private GetLockLogDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertLockLogOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' InsertHTTPRequestHeader completes through its own callback, apart from InsertLockLog.
        ''' Code that needs both rows written must handle both events.
        ''' </summary>
        Private InsertHTTPRequestHeaderOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' EditLockLog uses Edit rather than Update, so a search for UpdateLockLog finds nothing.
        ''' </summary>
        Private EditLockLogOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetLockLogByLockSerialOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetLockLogByProdSerialOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetLockLogByDateRange is separate from the extended-detail reads below that also filter
        ''' by date. Their events do not share results.
        ''' </summary>
        Private GetLockLogByDateRangeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteLockLogOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The GetLockLogAllExtendedDetail family has six members: the base call and the ByDate,
        ''' ByDateByCust, ByDateByLockSerial, ByAnchored and ByAnchoredWrongLock forms. The whole
        ''' suffix is part of each name, and each has its own event.
        ''' </summary>
        Private GetLockLogAllExtendedDetailOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetLockLogAllExtendedDetailByDateOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetLockLogAllExtendedDetailByDateByCustOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetLockLogAllExtendedDetailByDateByLockSerialOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetLockLogAllExtendedDetailByAnchoredOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ByAnchoredWrongLock extends the ByAnchored name. They are separate operations, and a
        ''' handler on the shorter event never hears this one.
        ''' </summary>
        Private GetLockLogAllExtendedDetailByAnchoredWrongLockOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The spreadsheet data operations include Insert, Edit and Delete, plus reads filtered by
        ''' customer, assignment and status. Every one has its own event.
        ''' </summary>
        Private GetSpreadSheetDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertSpreadSheetDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EditSpreadSheetDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSpreadSheetDataByCustOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetSpreadSheetDataUnAssigned and GetSpreadSheetDataAssigned are separate reads. A view
        ''' that toggles between them must handle both events.
        ''' </summary>
        Private GetSpreadSheetDataUnAssignedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteSpreadSheetDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSpreadSheetDataAllOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' A filtered read that must reflect a new record status should start from
        ''' UpdateSpreadSheetDataRecStatusCompleted, since no order is kept otherwise.
        ''' </summary>
        Private UpdateSpreadSheetDataRecStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSpreadSheetDataAssignedOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' UpdateSpreadSheetDataMarkAsValid and UpdateSpreadSheetDataMarkAsNotValid form a pair of
        ''' separate operations. A validity toggle must handle both events.
        ''' </summary>
        Private UpdateSpreadSheetDataMarkAsValidOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateSpreadSheetDataMarkAsNotValidOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The product cycle operations include Insert, Update, a single read, a full list, a combo
        ''' fill and Delete. GetCurrentProductCycleData sits apart, in the custom report group
        ''' further down.
        ''' </summary>
        Private InsertProductCycleOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateProductCycleOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProductCycleDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProductCycleListAllOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetProductCycleListPopulateCombo differs from GetProductCatalogListPopulateCombo by one
        ''' word. Check which event a combo box handler is attached to.
        ''' </summary>
        Private GetProductCycleListPopulateComboOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteProductCycleOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The product catalog group is the largest here. Its insert, update, reads, checks and
        ''' item flag updates each have their own callback.
        ''' </summary>
        Private InsertProductCatalogOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' UpdateProductCatalogItemAsAffectingPriorContract is separate from UpdateProductCatalog.
        ''' A plain catalog update does not raise this event.
        ''' </summary>
        Private UpdateProductCatalogItemAsAffectingPriorContractOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateProductCatalogOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProductCatalogDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetProductCatalogDataByID and GetProductCatalogData are two reads with two events. Code
        ''' must wait on the one matching the call it made.
        ''' </summary>
        Private GetProductCatalogDataByIDOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProductCatalogAutoGenDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' An existence check followed by an insert should start InsertProductCatalog from
        ''' DoesProductCatalogItemExistCompleted. Started together, the insert may come back before
        ''' the check.
        ''' </summary>
        Private DoesProductCatalogItemExistOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' IsProductCatalogItemEligibleForSupport and IsProductCatalogItemEligibleForMaint are
        ''' separate checks. Asking both means two handlers, and the answers may arrive in either
        ''' order.
        ''' </summary>
        Private IsProductCatalogItemEligibleForSupportOperationCompleted As System.Threading.SendOrPostCallback
        
        Private IsProductCatalogItemEligibleForMaintOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Several list reads follow, each a separate operation with its own event: All,
        ''' AllUpgradeStatusUnAssigned, AllIncludeInUpgrade_Value_1 and _Value_2,
        ''' AllIncludeInUpgradeNotSelected, AllNextGenIsSame, AllForSelection and
        ''' AllForSelectionSearch.
        ''' </summary>
        Private GetProductCatalogListAllOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProductCatalogListAllUpgradeStatusUnAssignedOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' _Value_1 and _Value_2 are separate operations with separate callbacks and events. A
        ''' handler on one does not observe the other.
        ''' </summary>
        Private GetProductCatalogListAllIncludeInUpgrade_Value_1OperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProductCatalogListAllIncludeInUpgrade_Value_2OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetProductCatalogListAllIncludeInUpgradeNotSelected is distinct from both _Value_ forms
        ''' above and raises only its own event.
        ''' </summary>
        Private GetProductCatalogListAllIncludeInUpgradeNotSelectedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProductCatalogListAllNextGenIsSameOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteProductCatalogOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' UpdateProductItemSupportEligible and UpdateProductItemMaintEligible are separate writes.
        ''' IsProductCatalogItemEligibleForSupport and IsProductCatalogItemEligibleForMaint are the
        ''' matching checks, each with its own event.
        ''' </summary>
        Private UpdateProductItemSupportEligibleOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateProductItemProductCycleOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' UpdateProductItemNextGenProductNumberGUID and UpdateProductItemPriorProductNumberGUID
        ''' are separate writes. Linking both directions means two calls and two handlers.
        ''' </summary>
        Private UpdateProductItemNextGenProductNumberGUIDOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateProductItemPriorProductNumberGUIDOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateProductItemMaintEligibleOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' IsProductCatalogItemSuppressed has its own event. It is not one of the eligibility
        ''' checks, though it sits near them.
        ''' </summary>
        Private IsProductCatalogItemSuppressedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProductCatalogListPopulateComboOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' UpdateProductItemIncludeInMaintPackage and UpdateProductItemExcludeFromMaintPackage form
        ''' a pair of operations, with UpdateProductItemProductGroup declared between them. A form
        ''' toggling package membership must handle both events.
        ''' </summary>
        Private UpdateProductItemIncludeInMaintPackageOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateProductItemProductGroupOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateProductItemExcludeFromMaintPackageOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetProductCatalogListAllForSelection and its Search form are separate. A picker that
        ''' filters as the user types raises the Search event, not the plain one.
        ''' </summary>
        Private GetProductCatalogListAllForSelectionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProductCatalogListAllForSelectionSearchOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Each On and Off pair below is two operations, so a form that toggles a setting must
        ''' handle both events.
        ''' </summary>
        Private UpdateProductItemRequiresProductSerialOnOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The Off call has its own callback. A handler attached only to the On event never learns
        ''' that Off finished.
        ''' </summary>
        Private UpdateProductItemRequiresProductSerialOffOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The Autonest serial flag follows the same pattern as the product serial flag: On and Off
        ''' are separate operations with separate events.
        ''' </summary>
        Private UpdateProductItemRequiresAutonestSerialOnOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateProductItemRequiresAutonestSerialOffOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' UpdateProductItemIsAdvancedNest and UpdateProductItemIsNotAdvancedNest form a pair in
        ''' the same way. Setting and clearing the flag raise different events.
        ''' </summary>
        Private UpdateProductItemIsAdvancedNestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateProductItemIsNotAdvancedNestOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The maint run master operations include Insert, Update, reads, Close, populate status,
        ''' population delete, Delete and Populate. Each member reports only on its own event.
        ''' </summary>
        Private InsertMaintRunMasterOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateMaintRunMasterOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetMaintRunMasterOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetCurrentActiveMaintRunMaster is separate from GetMaintRunMaster and
        ''' GetMaintRunMasterAll, and each of the three reads has its own handler.
        ''' </summary>
        Private GetCurrentActiveMaintRunMasterOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' A read that must show the closed state should start from CloseMaintRunMasterCompleted,
        ''' since completions are not ordered.
        ''' </summary>
        Private CloseMaintRunMasterOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SetPopulatedStatusMaintRunMaster and PopulateMaintRunMaster are separate operations. If
        ''' the status is to be set after populating, start it from PopulateMaintRunMasterCompleted.
        ''' </summary>
        Private SetPopulatedStatusMaintRunMasterOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' DeleteMaintRunMasterPopulation and DeleteMaintRunMaster are different operations with
        ''' different events. A handler on one does not run for the other.
        ''' </summary>
        Private DeleteMaintRunMasterPopulationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteMaintRunMasterOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PopulateMaintRunMasterOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetFullMaintenanceReport completes on its own event, apart from
        ''' GetCurrentMaintCustomersReport and the expired reports.
        ''' </summary>
        Private GetFullMaintenanceReportOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetFrank1 is used as it stands. Its event is GetFrank1Completed, with the digit
        ''' included.
        ''' </summary>
        Private GetFrank1OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetExpiredSupportAndMaintByDate, GetExpiredMaintByDate and GetExpiredSupportByDate are
        ''' three separate reads. A report offering all three choices must handle all three events.
        ''' </summary>
        Private GetExpiredSupportAndMaintByDateOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetExpiredMaintByDateOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetExpiredSupportByDateOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetCurrentMaintCustomersReport and GetCurrentMaintCustomers differ only by the Report
        ''' suffix. They are still separate operations with separate events.
        ''' </summary>
        Private GetCurrentMaintCustomersReportOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCurrentMaintCustomersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetMaintRunMasterAllOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The maint run log group mirrors the master group with Insert, Update, Delete, reads,
        ''' Complete and ReverseComplete, each under its own callback.
        ''' </summary>
        Private InsertMaintRunLogOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateMaintRunLogOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteMaintRunLogOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetMaintRunLogOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCurrentActiveMaintRunLogOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The event for this operation is CompleteMaintRunLogCompleted. The doubled word comes
        ''' from appending Completed to an operation whose name starts with Complete.
        ''' </summary>
        Private CompleteMaintRunLogOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ReverseCompleteMaintRunLog is a separate operation from CompleteMaintRunLog. A form that
        ''' can do both must handle both events.
        ''' </summary>
        Private ReverseCompleteMaintRunLogOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetMaintRunLogAllByMaintMaster reads logs for one master. A refresh after a log change
        ''' belongs in that change's completion handler.
        ''' </summary>
        Private GetMaintRunLogAllByMaintMasterOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' TestEmail, SendEmail, SendEmailSpecial1 and SendEmailAsUser are four operations. Each
        ''' completion reaches only the event carrying its own name.
        ''' </summary>
        Private TestEmailOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendEmailOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendEmailSpecial1OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SendEmailAsUser completes apart from SendEmail. A handler that reports send failures
        ''' must be attached to each variant in use.
        ''' </summary>
        Private SendEmailAsUserOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetContactsWithBadData has its own event. It is declared among the email members but is
        ''' not one of them.
        ''' </summary>
        Private GetContactsWithBadDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The _V2 and unversioned problem report operations each raise their own event. Code that
        ''' calls one must handle that one's event.
        ''' </summary>
        Private InsertProblemReport_V2OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The unversioned InsertProblemReport is declared after its _V2 form. Declaration order
        ''' has no effect on which event a call raises.
        ''' </summary>
        Private InsertProblemReportOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateProblemReportOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' UpdateProblemReport_V2 and UpdateProblemReport are separate. A form migrated to one must
        ''' also move its handler.
        ''' </summary>
        Private UpdateProblemReport_V2OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The status updates also come in two forms. UpdateProblemReportStatus_V2 and
        ''' UpdateProblemReportStatus never share an event.
        ''' </summary>
        Private UpdateProblemReportStatus_V2OperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateProblemReportStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' CloseProblemReport is separate from both status update forms. Closing does not raise a
        ''' status update event.
        ''' </summary>
        Private CloseProblemReportOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetPRData_V2 and GetPRData are separate reads, and GetPRDataByPRNum is a third. Each
        ''' completes through its own callback.
        ''' </summary>
        Private GetPRData_V2OperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPRDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPRDataByPRNumOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The problem report list reads differ by filter: user, needs-testing by user, project,
        ''' all, status, active bug, global search, opened on date, active, active detail and
        ''' archive. Each filter raises only its own event.
        ''' </summary>
        Private GetProblemReportListAllUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProblemReportListNeedsTestingByUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProblemReportListAllProjectOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProblemReportListAllOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProblemReportByStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProblemReportListAllActiveBugOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Overlapping GetProblemReportListGlobalSearch calls can return out of order. If "lo" and
        ''' then "log" are searched and the "lo" reply arrives second, the older rows appear last
        ''' unless the handler checks which query they belong to.
        ''' </summary>
        Private GetProblemReportListGlobalSearchOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProblemReportListAllOpenedOnDateOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProblemReportListAllActiveOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProblemReportListAllActiveDetailOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetExclusionReason and GetProblemReportTypes are lookup reads with their own events,
        ''' apart from the list reads around them.
        ''' </summary>
        Private GetExclusionReasonOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProblemReportTypesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProblemReportListAllArchiveOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' A list that must omit the deleted report should be requested from
        ''' DeleteProblemReportCompleted.
        ''' </summary>
        Private DeleteProblemReportOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The PR assignee operations include Insert, Update, Get, ListAll, Delete and
        ''' DeleteByUserAndPR. They are distinct from the testing assignee members, which have their
        ''' own callbacks.
        ''' </summary>
        Private InsertPRAssigneeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdatePRAssigneeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPRAssigneeDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPRAssigneeListAllOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeletePRAssigneeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' DeletePRAssigneeByUserAndPR is a different operation from DeletePRAssignee. A handler on
        ''' DeletePRAssigneeCompleted does not run for it.
        ''' </summary>
        Private DeletePRAssigneeByUserAndPROperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The testing assignee insert and update are declared here, away from their Get and Delete
        ''' fields at the head of the class. The position of a field has no effect on how it is
        ''' used.
        ''' </summary>
        Private InsertPRTestingAssigneeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdatePRTestingAssigneeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' DeleteTicketsFromSOW and DeleteTasksFromSOW are separate operations. Code clearing both
        ''' must handle both events, and they may finish in either order.
        ''' </summary>
        Private DeleteTicketsFromSOWOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteTasksFromSOWOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The project operations include Get, Insert, Edit, MarkAsClosed, several reads and
        ''' Delete. Each member raises only the event whose name it carries.
        ''' </summary>
        Private GetProjectDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertProjectOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EditProjectOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' MarkAsClosedProject and DeleteProject are different operations. A handler on
        ''' DeleteProjectCompleted hears nothing when a project is closed.
        ''' </summary>
        Private MarkAsClosedProjectOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProjectsByTicketOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProjectsByUserCreatedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProjectsByUserAssignedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteProjectOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetProjectsShortList and GetProjectsShortListNew are separate reads with separate
        ''' events. A caller moved from one to the other must move its handler too.
        ''' </summary>
        Private GetProjectsShortListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProjectsShortListNewOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The requirements operations include Get, Insert, Edit, two by-project reads and
        ''' DeleteProjectRequirement, which is singular while the others say Requirements.
        ''' </summary>
        Private GetProjectRequirementsDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertProjectRequirementsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EditProjectRequirementsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProjectRequirementsByProjectOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetProjectRequirementsByProjectActive is separate from the unfiltered by-project read,
        ''' and each has its own handler.
        ''' </summary>
        Private GetProjectRequirementsByProjectActiveOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteProjectRequirementOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertProjectNotesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateProjectNotesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' MarkAsCompleteProjectNotes completes apart from UpdateProjectNotes. A plain update does
        ''' not raise this event.
        ''' </summary>
        Private MarkAsCompleteProjectNotesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProjectsNotesByProjectOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProjectsNotesByProjectRecentOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetUserWorkLog sits among the project note reads but has its own event. No note read
        ''' returns its rows.
        ''' </summary>
        Private GetUserWorkLogOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProjectsNotesByProjectBuildNotesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProjectsNotesByProjectToDoItemOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The project to-do operations include Insert, Update, UpdateComplete, MarkAsComplete,
        ''' several list filters, Delete and a single read. Each has its own callback.
        ''' </summary>
        Private InsertProjectToDoItemOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateProjectToDoItemOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The event for this operation is UpdateProjectToDoItemCompleteCompleted. The doubled
        ''' Complete comes from adding Completed to a name that already ends in Complete.
        ''' </summary>
        Private UpdateProjectToDoItemCompleteOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' MarkAsCompleteProjectToDoItem and UpdateProjectToDoItemComplete are two operations. A
        ''' handler on one does not run for the other.
        ''' </summary>
        Private MarkAsCompleteProjectToDoItemOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The to-do list filters are ByProjectOpen, ByProjectAll, ByProjectByUserOpen, ByUserAll
        ''' and ByProjectByUserAll. Each filter raises only its own event.
        ''' </summary>
        Private GetProjectToDoListByProjectOpenOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProjectToDoListByProjectAllOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProjectToDoListByProjectByUserOpenOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProjectToDoListByUserAllOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProjectToDoListByProjectByUserAllOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteProjectToDoItemOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProjectToDoListDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The TOP item operations include Insert, Update, three by-project reads, Delete and a
        ''' single read. TOP is used as it stands.
        ''' </summary>
        Private InsertTOPItemOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateTOPItemOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTOPByProjectOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTOPByProjectByUserOnProjectOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTOPByProjectByUserAllOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteTOPItemOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTOPDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The milestone operations include Get, Insert, Edit, All, ByProject, ByProjectNotComplete
        ''' and Delete. Each has its own event.
        ''' </summary>
        Private GetProjectMileStoneDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertProjectMileStoneOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EditProjectMileStoneOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProjectMileStoneAllOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProjectMileStoneByProjectOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The event for this read is GetProjectMileStoneByProjectNotCompleteCompleted, with
        ''' Complete followed by Completed.
        ''' </summary>
        Private GetProjectMileStoneByProjectNotCompleteOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteProjectMileStoneOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' FileTransfer and CompleteFileTransfer are separate operations. When the second must
        ''' follow the first, start it from FileTransferCompleted, since nothing else orders them.
        ''' </summary>
        Private FileTransferOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The event for this operation is CompleteFileTransferCompleted. It fires only for this
        ''' call, never for FileTransfer.
        ''' </summary>
        Private CompleteFileTransferOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The task operations include Get, due date read, Insert, Edit, Cancel, Postpone, Delete
        ''' and many list filters. Each completes through its own callback.
        ''' </summary>
        Private GetTaskDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetTaskDueDate is separate from GetTaskData. A form reading both waits on two events
        ''' that may arrive in either order.
        ''' </summary>
        Private GetTaskDueDateOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertTaskOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EditTaskOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' CancelTask and DeleteTask are separate operations. A handler on DeleteTaskCompleted does
        ''' not run after a cancel.
        ''' </summary>
        Private CancelTaskOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetTasksByMachine, GetTasksByCustomer and GetTasksByTicket are separate filters, each
        ''' with its own event.
        ''' </summary>
        Private GetTasksByMachineOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTasksByCustomerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTasksByTicketOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTasksByUserCreatedOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The AllOpen variants are ByUser, CustomerByUser, the plain form, 30, UnAttached and
        ''' NoCustomer. They are separate operations, so a filter switch must handle the event of
        ''' whichever call it makes.
        ''' </summary>
        Private GetTasksAllOpenByUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTasksAllByUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTasksAllOpenCustomerByUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTasksAllOpenOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The digits are part of the name. The event is GetTasksAllOpen30Completed.
        ''' </summary>
        Private GetTasksAllOpen30OperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTasksAllOpenUnAttachedOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetTasksByUserAssigned and GetTasksByUserAssignedRemindToday are separate reads with
        ''' separate events.
        ''' </summary>
        Private GetTasksByUserAssignedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTasksByUserAssignedRemindTodayOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GenerateUserAttachList and GetUserListAttachedToTask are different operations. A handler
        ''' on one never receives the other's list.
        ''' </summary>
        Private GenerateUserAttachListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserListAttachedToTaskOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' PostponeTask and PostponeTaskDueDateReminderDate are separate operations. A form
        ''' offering both kinds of postponement needs both handlers.
        ''' </summary>
        Private PostponeTaskOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PostponeTaskDueDateReminderDateOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteTaskOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTasksAllOpenNoCustomerOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetTasksAllForEveryone completes through its own event, apart from the per-user reads.
        ''' </summary>
        Private GetTasksAllForEveryoneOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Case is ignored, so GetXRefData and GetXREFData name the same field. It is still
        ''' distinct from the GetXREF_ members, whose names contain an underscore.
        ''' </summary>
        Private GetXRefDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' A check followed by InsertTaskXREF should start the insert from
        ''' IsUserAttachedToTaskCompleted. Started together, the insert may finish before the check.
        ''' </summary>
        Private IsUserAttachedToTaskOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' InsertTaskXREF and EditTaskXREF use uppercase XREF. Case is ignored, so any spelling of
        ''' those letters names the same member.
        ''' </summary>
        Private InsertTaskXREFOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EditTaskXREFOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetTasksByUser is separate from GetTasksAllByUser and GetTasksAllOpenByUser. The names
        ''' share words but the events do not share results.
        ''' </summary>
        Private GetTasksByUserOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' DeleteAttachedUser has its own event. Removing an attached user does not raise any task
        ''' read event.
        ''' </summary>
        Private DeleteAttachedUserOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetDepartmentsShort and GetDepartments are separate reads, and each has its own handler.
        ''' </summary>
        Private GetDepartmentsShortOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' EditUser, DisableUser, EnableUser and NewUser are four operations. User creation here is
        ''' NewUser, not InsertUser.
        ''' </summary>
        Private EditUserOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' DisableUser and EnableUser form a pair. A toggle must handle both events.
        ''' </summary>
        Private DisableUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EnableUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private NewUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDepartmentsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetUsers, GetUsersShortList and GetDeptUsers are separate list reads, each completing on
        ''' its own event.
        ''' </summary>
        Private GetUsersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUsersShortListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDeptUsersOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetUserFirstLastName, GetUserShort, GetUserData and GetUserEmailAddress are separate
        ''' single-user reads. A form filling several fields at once receives them in any order.
        ''' </summary>
        Private GetUserFirstLastNameOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserShortOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserEmailAddressOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The Rpt reads are separate operations. GetRptCustomerNoMaintWithZALRELIO and
        ''' GetRptCustomerMaintAnestSerials keep their names as they stand.
        ''' </summary>
        Private GetRptTicketDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetRptCustomerNoMaintWithZALRELIOOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetRptCustomerMaintAnestSerialsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetRptCustomerDataByNameOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' If a read must see the updated incrementer, start GetSerialNumIncrementer from
        ''' UpdateSerialNumIncrementerCompleted.
        ''' </summary>
        Private UpdateSerialNumIncrementerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSerialNumIncrementerOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetNextSerialNumber, ReturnNextSerialSeed and UpdateSerialNumIncrementer each have their
        ''' own callback and event. Their completions carry no ordering between them.
        ''' </summary>
        Private GetNextSerialNumberOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The attachment operations include ByTicket, Get, Insert and Delete, plus DoesFileExist
        ''' and DeleteOrphanedAttachments, each with its own callback.
        ''' </summary>
        Private GetAttachmentsByTicketOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAttachmentOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertAttachmentOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteAttachmentOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' A file check that must come before InsertAttachment should start the insert from
        ''' DoesFileExistCompleted.
        ''' </summary>
        Private DoesFileExistOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' DeleteOrphanedAttachments is separate from DeleteAttachment. A handler on one does not
        ''' see the other's completion.
        ''' </summary>
        Private DeleteOrphanedAttachmentsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The SourceSafe data group includes Get, Insert, Edit and GetPendingSourceSafeRequests.
        ''' It is apart from the source control file group further down.
        ''' </summary>
        Private GetSourceSafeDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertSourceSafeDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EditSourceSafeDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetPendingSourceSafeRequests and GetSourceControlFileRequestAllPendingRequests are
        ''' different reads with different events.
        ''' </summary>
        Private GetPendingSourceSafeRequestsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LoginOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ReturnCurrentServerTimeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' CustomReport1 and CustomReport2 are used as they stand. The digit is part of each name
        ''' and of each event.
        ''' </summary>
        Private CustomReport1OperationCompleted As System.Threading.SendOrPostCallback
        
        Private CustomReport2OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetProductionStatus completes on its own event, apart from the custom reports near it.
        ''' </summary>
        Private GetProductionStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The problem type operations include Get, Insert, Edit, Subordinate read, Delete and an
        ''' in-use check. DeleteProblemTypes is plural.
        ''' </summary>
        Private GetProblemTypeDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertProblemTypeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EditProblemTypeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProblemTypeSubordinateOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteProblemTypesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' A delete that should run only when IsProblemTypeInUse reports no use must start
        ''' DeleteProblemTypes from IsProblemTypeInUseCompleted.
        ''' </summary>
        Private IsProblemTypeInUseOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' DeleteRemoteAuth and DeleteRemoteAuthBySOW are separate operations. Each raises only its
        ''' own event.
        ''' </summary>
        Private DeleteRemoteAuthOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetExpiringSerials and GetExpiringSerials_New are separate reads. A caller moved to _New
        ''' must also move its handler.
        ''' </summary>
        Private GetExpiringSerialsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetRemoteAuthBySOWOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteRemoteAuthBySOWOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetSerialNumberWithCustomerData and GetSerialNumberData are separate reads with separate
        ''' events.
        ''' </summary>
        Private GetSerialNumberWithCustomerDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSerialNumberDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' InsertSerialNumber and EditSerialNumber use Insert and Edit. A form that saves both new
        ''' and existing serials needs both handlers.
        ''' </summary>
        Private InsertSerialNumberOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EditSerialNumberOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The _New serial operations below are separate from the unversioned ones further down,
        ''' such as GetSerialNumberLog and SearchForSerialNumber. Each raises only its own event.
        ''' </summary>
        Private GetSerialNumberLog_NewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SearchForSerialNumber_NewOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SearchSerialNumberByCustName has no _New suffix, though it is declared among the _New
        ''' members. It has its own event.
        ''' </summary>
        Private SearchSerialNumberByCustNameOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetCustGUIDFromSerial_New is separate from GetCustGUIDFromSerial. A handler on one never
        ''' gets the other's answer.
        ''' </summary>
        Private GetCustGUIDFromSerial_NewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DoesZALRELIOSerialExist_NewOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetSerialNumberByCustomer_New and GetSerialNumberByPermAuth_New each complete through
        ''' their own callback.
        ''' </summary>
        Private GetSerialNumberByCustomer_NewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSerialNumberByPermAuth_NewOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetGeneralSerialNumberBySerial, GetSerialNumberBySerial and GetSerialNumberListBySerial
        ''' are three separate reads keyed by serial, each with its own event.
        ''' </summary>
        Private GetGeneralSerialNumberBySerialOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSerialNumberBySerialOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSerialNumberListBySerialOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetCustomersBySerial is separate from SearchCompanyBySerial in the customer group. Their
        ''' events do not share results.
        ''' </summary>
        Private GetCustomersBySerialOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' DoesSerialExist_New is one of several existence checks. The others are _DoesSerialExist,
        ''' DoesSerialExistLocal and DoesSerialExistReturnCustGUID, each with its own event.
        ''' </summary>
        Private DoesSerialExist_NewOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' DeleteSerialNumber and DeleteSerialNumberBySOW are separate operations. Deleting by SOW
        ''' does not raise DeleteSerialNumberCompleted.
        ''' </summary>
        Private DeleteSerialNumberOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetExpiringSerials_NewOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetSerialNumberBySOW and DeleteSerialNumberBySOW complete independently. To confirm a
        ''' deletion, start the read from the delete handler.
        ''' </summary>
        Private GetSerialNumberBySOWOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteSerialNumberBySOWOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' CopyRemoteAuthToToken and GetTokenizedDataBySerial are separate operations. When the
        ''' read must follow the copy, chain it from CopyRemoteAuthToTokenCompleted.
        ''' </summary>
        Private CopyRemoteAuthToTokenOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTokenizedDataBySerialOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetSerialNumberByGUID has its own event, apart from the reads keyed by serial text.
        ''' </summary>
        Private GetSerialNumberByGUIDOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ReturnNextSerialSeedOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' TransferSerialNumber is separate from TransferAnestSerial and TransferProductListItem.
        ''' Each transfer raises only its own event.
        ''' </summary>
        Private TransferSerialNumberOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' DoesSerialExistLocal and DoesSerialExistReturnCustGUID are separate checks. A caller
        ''' that needs the customer key must handle the ReturnCustGUID event.
        ''' </summary>
        Private DoesSerialExistLocalOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DoesSerialExistReturnCustGUIDOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetSerialsWithCustomer and GetDuplicateSerials each complete on their own event.
        ''' </summary>
        Private GetSerialsWithCustomerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDuplicateSerialsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The contact cross-reference operations use XREF_ with an underscore. Insert, Update,
        ''' Get, Delete and three further reads each have their own callback.
        ''' </summary>
        Private InsertXREF_ContactItemOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateXREF_ContactItemOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetXREF_ContactItemOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteXREF_ContactItemOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Get appears twice in GetXREF_GetFirstContactXREFRecord. The name must be kept exactly,
        ''' and its event carries the same wording.
        ''' </summary>
        Private GetXREF_GetFirstContactXREFRecordOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetXREF_ContactGetAllByCustOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetXREF_ContactGetAllByContactOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetContactPhoneType, GetContactAddressType and GetContactEmailType are separate from the
        ''' PhoneType, AddressType and EmailType groups further down.
        ''' </summary>
        Private GetContactPhoneTypeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetContactAddressTypeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetContactEmailTypeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The contact item operations include Insert, Update, a first and last name update,
        ''' several reads, Delete and type changes. Each has its own event.
        ''' </summary>
        Private InsertContactItemOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateContactItemOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' UpdateContactItemFirstLastName is separate from UpdateContactItem. A full update does
        ''' not raise this event.
        ''' </summary>
        Private UpdateContactItemFirstLastNameOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetContactItemData, GetShippingContactItemData, GetPrimaryContactDataShort and
        ''' GetBillingContactItemData are separate reads. A form filling all three roles gets the
        ''' replies in any order.
        ''' </summary>
        Private GetContactItemDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetShippingContactItemDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPrimaryContactDataShortOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetBillingContactItemDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteContactItemOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetContactListCustomer and GetContactListCustomerV2 differ by a V2 suffix with no
        ''' underscore. They are separate operations with separate events.
        ''' </summary>
        Private GetContactListCustomerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetContactListCustomerV2OperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetContactsAllOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' A primary contact change that depends on the existence check should start
        ''' UpdateContactToPrimary from DoesPrimaryContactExistCompleted.
        ''' </summary>
        Private DoesPrimaryContactExistOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' CheckContactStatus completes on its own event. No contact read returns its result.
        ''' </summary>
        Private CheckContactStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetContactTypePickListOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' UpdateContactToPrimary, UpdateContactToShippingContact and UpdateContactToBillingContact
        ''' are separate operations. A form setting several roles needs a handler for each.
        ''' </summary>
        Private UpdateContactToPrimaryOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetContactBasicMigrationList has its own callback. It sits between the role updates but
        ''' is a read.
        ''' </summary>
        Private GetContactBasicMigrationListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateContactToShippingContactOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateContactToBillingContactOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The customer notes group includes Insert, Update and GetCustomerNotesByCustomer.
        ''' UpdateCustomerLegacyNotes in the customer group is separate.
        ''' </summary>
        Private InsertCustomerNotesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateCustomerNotesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCustomerNotesByCustomerOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The OSL operations include Insert, Update, UpdateStatus, Get, ListAll, DeleteAll and
        ''' Delete. OSL is used as it stands.
        ''' </summary>
        Private InsertOSLOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateOSLOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' UpdateOSLStatus is separate from UpdateOSL. A full update does not raise the status
        ''' event.
        ''' </summary>
        Private UpdateOSLStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetOSLDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetOSLListAllOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' DeleteAllOSL and DeleteOSL are two operations. A handler on DeleteOSLCompleted does not
        ''' run when everything is deleted.
        ''' </summary>
        Private DeleteAllOSLOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteOSLOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The Anest serial operations include Insert, Update, Transfer, several reads, an import
        ''' check and Delete. A parallel history group follows.
        ''' </summary>
        Private InsertAnestSerialOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateAnestSerialOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TransferAnestSerialOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAnestSerialDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The name spells ANEST in capitals while its neighbours use Anest. Case is ignored, so
        ''' only the rest of the name sets it apart.
        ''' </summary>
        Private DoesImportedANESTSerialExistOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAnestSerialListAllOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteAnestSerialOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetAnestSerialByCustomer and GetAnestSerialByCustomerRetrieve are separate reads with
        ''' separate events.
        ''' </summary>
        Private GetAnestSerialByCustomerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAnestSerialByCustomerRetrieveOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAnestSerialDataBySerialOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The Anest serial history group mirrors the serial group under History names. No history
        ''' member shares a callback with a serial member.
        ''' </summary>
        Private InsertAnestSerialHistoryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateAnestSerialHistoryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAnestSerialHistoryDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' DoesImportedANESTSerialHistoryExist is separate from DoesImportedANESTSerialExist.
        ''' Checking both means two handlers.
        ''' </summary>
        Private DoesImportedANESTSerialHistoryExistOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAnestSerialHistoryListAllOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteAnestSerialHistoryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAnestSerialHistoryByCustomerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAnestSerialHistoryDataBySerialOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The location operations include Get, Insert, Edit, ByCustomer, All and Delete.
        ''' UpdateCustomerWithLocationGUID in the customer group is separate.
        ''' </summary>
        Private GetLocationDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertLocationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EditLocationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetLocationsByCustomerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetLocationsAllOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteLocationOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The lock serial group includes Get, Insert, Edit, several reads, a clean-up, an
        ''' existence check, Delete and UpdatelockSerialWithProductSerial.
        ''' </summary>
        Private GetLockSerialDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertLockSerialOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Visual Basic ignores case in identifiers, so the lowercase l here does not set this
        ''' field apart from a name spelled EditLockSerialOperationCompleted. A second field
        ''' differing only in case would not compile.
        ''' </summary>
        Private EditlockSerialOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetLockSerialByCustomerDistinct and GetLockSerialByCustomer are separate reads. The
        ''' Distinct suffix alone tells their events apart.
        ''' </summary>
        Private GetLockSerialByCustomerDistinctOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetLockSerialByCustomerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetLockSerialBySerialOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The underscores in Lock_Serial_CleanUpSerialNumber are part of the name, and its event
        ''' keeps them.
        ''' </summary>
        Private Lock_Serial_CleanUpSerialNumberOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' An insert that depends on DoesLockSerialExist must start from that check's handler,
        ''' since no order ties the two completions.
        ''' </summary>
        Private DoesLockSerialExistOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteLockSerialOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetLockSerialByCustomerUnAssigned has its own event, separate from the other by-customer
        ''' reads.
        ''' </summary>
        Private GetLockSerialByCustomerUnAssignedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetLockSerialAllOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetLockSerialAll and GetLockSerialAllDistinct are two operations. A grid toggling
        ''' between them handles both events.
        ''' </summary>
        Private GetLockSerialAllDistinctOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Same case rule as EditlockSerial: a reference spelled with a capital L resolves to this
        ''' same field.
        ''' </summary>
        Private UpdatelockSerialWithProductSerialOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The product list item group includes Insert, Update, seat exclusion, Transfer, reads,
        ''' Breakdown, and Delete by item and by SOW. Each has its own callback.
        ''' </summary>
        Private InsertProductListItemOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateProductListItemOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The underscore in ProductListItem_ExcludeSeatFromCount is part of the name. The
        ''' operation is separate from UpdateProductListItem.
        ''' </summary>
        Private ProductListItem_ExcludeSeatFromCountOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' TransferProductListItem has its own event. Moving an item does not raise
        ''' UpdateProductListItemCompleted.
        ''' </summary>
        Private TransferProductListItemOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProductListItemDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetProductListCustomer and GetProductListCustomerV2 use a V2 suffix with no underscore.
        ''' They are separate reads with separate events.
        ''' </summary>
        Private GetProductListCustomerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProductListCustomerV2OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetProductListAllBundledRecords is separate from GetProductListAll and its Excluded and
        ''' UnAssigned forms.
        ''' </summary>
        Private GetProductListAllBundledRecordsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The Debug variant has its own callback and event, apart from
        ''' BreakdownProductListCustomerV2.
        ''' </summary>
        Private BreakdownProductListCustomerV2DebugOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' BreakdownProductListCustomerV2 and GetCurrentProductListCustomerV2 are separate V2
        ''' operations. Each raises only its own event.
        ''' </summary>
        Private BreakdownProductListCustomerV2OperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCurrentProductListCustomerV2OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetProductListMaintCustomer has its own event, apart from the plain and V2 customer
        ''' reads.
        ''' </summary>
        Private GetProductListMaintCustomerOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetProductListBySOW and GetProductListBySOWWithDateCreated are separate reads. The
        ''' longer name is not an option of the shorter one.
        ''' </summary>
        Private GetProductListBySOWOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProductListBySOWWithDateCreatedOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetProductListAll, GetProductListAllExcluded and GetProductListAllUnAssigned are three
        ''' operations, each with its own handler.
        ''' </summary>
        Private GetProductListAllOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProductListAllExcludedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProductListAllUnAssignedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteProductListItemOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The lowercase b in bySOW is part of how the name is written. Case is ignored, so
        ''' DeleteProductListItemBySOW resolves to this same field.
        ''' </summary>
        Private DeleteProductListItembySOWOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The installed software operations include Update, GetAll, Delete and Get.
        ''' UpdateInstalledSoftwareData is separate from the read that follows it.
        ''' </summary>
        Private UpdateInstalledSoftwareDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAllInstalledSoftwareDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteInstalledSoftwareDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetInstalledSoftwareDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The customer email group includes Get, Insert, Edit, ByCustomer, All, Delete,
        ''' MarkAsValide and NotValidated. Each has its own callback.
        ''' </summary>
        Private GetCustEmailAddressOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertCustEmailAddressOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EditCustEmailAddressOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCustEmailAddressByCustomerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCustEmailAddressAllOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteCustEmailAddressOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' MarkAsValideCustEmailAddress is used as it stands. Its event is spelled
        ''' MarkAsValideCustEmailAddressCompleted, so handler code must use the same spelling.
        ''' </summary>
        Private MarkAsValideCustEmailAddressOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' A list of unvalidated addresses that must omit one just marked should be requested from
        ''' MarkAsValideCustEmailAddressCompleted.
        ''' </summary>
        Private GetCustEmailAddressNotValidatedOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The user to-do list group includes Get, Insert, Edit, several reads, Delete, MarkAsDone
        ''' and categories. It is separate from the project to-do members.
        ''' </summary>
        Private GetUserToDoListDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertUserToDoListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EditUserToDoListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserToDoListAllOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserToDoListAllNotCompleteOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetUserToDoListAllNotCompleteReminderDue and GetUserToDoListAllNotCompleteOverDue are
        ''' separate reads with separate events.
        ''' </summary>
        Private GetUserToDoListAllNotCompleteReminderDueOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserToDoListAllNotCompleteOverDueOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteUserToDoListOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' MarkAsDoneUserToDoListItem is separate from EditUserToDoList. An edit does not raise
        ''' this event.
        ''' </summary>
        Private MarkAsDoneUserToDoListItemOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserToDoListCategoriesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The error report group includes Get, Insert, Edit, by-serial and by-customer reads,
        ''' Delete and MarkAsResolved, each with its own callback.
        ''' </summary>
        Private GetErrorReportDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertErrorReportOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EditErrorReportOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetErrorDataAllBySerialOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetErrorDataAllByCustomerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteErrorReportOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' MarkAsResolvedErrorReportData is separate from EditErrorReport. Resolving does not raise
        ''' the edit event.
        ''' </summary>
        Private MarkAsResolvedErrorReportDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The enhanced stack trace group includes Get, Insert, Edit, ByError and Delete. The
        ''' parameter stack trace group that follows is separate.
        ''' </summary>
        Private GetEnhancedStackTraceDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertEnhancedStackTraceOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EditEnhancedStackTraceOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetEnhancedStackTraceByErrorOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteEnhancedStackTraceOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The parameter stack trace operations mirror the enhanced ones under their own names. No
        ''' member of one group shares an event with the other.
        ''' </summary>
        Private GetParameterStackTraceDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertParameterStackTraceOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EditParameterStackTraceOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetParameterStackTraceByErrorOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteParameterStackTraceOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The customer watch list group includes Get, Insert, Edit, Deactivate, several reads,
        ''' Delete, categories and available lists.
        ''' </summary>
        Private GetCustomerWatchListDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertCustomerWatchListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EditCustomerWatchListOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' DeactivateCustomerWatchList and DeleteCustomerWatchList are separate operations. A
        ''' handler on one does not run for the other.
        ''' </summary>
        Private DeactivateCustomerWatchListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCustomerWatchListAllOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetCustomerWatchListActiveByUser and GetCustomerWatchListAllByUser are separate reads,
        ''' each with its own event.
        ''' </summary>
        Private GetCustomerWatchListActiveByUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCustomerWatchListAllByUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteCustomerWatchListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCustomerWatchListCategoriesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetAvailableWatchLists has its own event, apart from the categories read.
        ''' </summary>
        Private GetAvailableWatchListsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The source control file group includes a batch insert, column updates, reads, Delete, an
        ''' existence check, project lists and requests.
        ''' </summary>
        Private InsertSourceControlFileBatchOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateSourceControlFileOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' UpdateSourceControlFileProjectName, UpdateSourceControlFileSubProject1 and
        ''' UpdateSourceControlFileSubProject2 are separate updates. Changing several columns means
        ''' several calls and several handlers.
        ''' </summary>
        Private UpdateSourceControlFileProjectNameOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateSourceControlFileSubProject1OperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateSourceControlFileSubProject2OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' UpdateSourceControlFileCheckOutStatus has its own event. It is not
        ''' UpdateSourceControlFileCompleted.
        ''' </summary>
        Private UpdateSourceControlFileCheckOutStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSourceControlFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSourceControlFileByNameOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSourceControlFileByProjectOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The Exact reads are separate from the plain by-project and by-sub-project reads. Each
        ''' raises only its own event.
        ''' </summary>
        Private GetSourceControlFileByProjectExactOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSourceControlFileByProjectSub1ExactOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSourceControlFileByProjectSub2ExactOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSourceControlFileBySubProject1OperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSourceControlFileBySubProject2OperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSourceControlFileAllOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteSourceControlFileOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' An insert that depends on DoesSourceControlFileExist should start from
        ''' DoesSourceControlFileExistCompleted.
        ''' </summary>
        Private DoesSourceControlFileExistOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetSourceControlFileAllProjectList and its Level1 and Level2 forms are three reads. A
        ''' tree that loads each level handles each event.
        ''' </summary>
        Private GetSourceControlFileAllProjectListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSourceControlFileAllProjectListLevel1OperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSourceControlFileAllProjectListLevel2OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The source control file request operations include Insert, Update, Get,
        ''' AllPendingRequests and Delete. They are separate from the file members above.
        ''' </summary>
        Private InsertSourceControlFileRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateSourceControlFileRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSourceControlFileRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSourceControlFileRequestAllPendingRequestsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteSourceControlFileRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The machine operations include Insert, Update, MoveCustomerAttacheddata, several reads
        ''' and SearchMachineListBySerial. Each has its own callback.
        ''' </summary>
        Private InsertMachineOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateMachineOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Case is ignored, so a reference spelled MoveCustomerAttachedDataOperationCompleted
        ''' resolves to this field.
        ''' </summary>
        Private MoveCustomerAttacheddataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetMachineDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetMachineListAllOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetMachineListByCustMini and GetMachineListByCust are separate reads. The Mini suffix
        ''' alone tells their events apart.
        ''' </summary>
        Private GetMachineListByCustMiniOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetMachineListByCustOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SearchMachineListBySerial completes on its own event. Overlapping searches may return
        ''' out of order.
        ''' </summary>
        Private SearchMachineListBySerialOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Suffix, Prefix, AddressType, PhoneType and EmailType each have Insert, Update, Get,
        ''' ListAll and Delete under their own names. No member of one group raises another group's
        ''' events.
        ''' </summary>
        Private InsertSuffixOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateSuffixOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSuffixOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSuffixListAllOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteSuffixOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertPrefixOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdatePrefixOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPrefixOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPrefixListAllOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeletePrefixOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' These AddressType members are separate from GetContactAddressType in the contact group.
        ''' Each raises only its own event.
        ''' </summary>
        Private InsertAddressTypeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateAddressTypeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAddressTypeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAddressTypeListAllOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteAddressTypeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' These PhoneType members are separate from GetContactPhoneType in the contact group.
        ''' </summary>
        Private InsertPhoneTypeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdatePhoneTypeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPhoneTypeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPhoneTypeListAllOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeletePhoneTypeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' These EmailType members are separate from GetContactEmailType in the contact group.
        ''' </summary>
        Private InsertEmailTypeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateEmailTypeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetEmailTypeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetEmailTypeListAllOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteEmailTypeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The product group operations include Insert, Update, Get, ListAll and Delete.
        ''' UpdateProductItemProductGroup in the catalog group is separate.
        ''' </summary>
        Private InsertProductGroupOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateProductGroupOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProductGroupDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProductGroupListAllOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteProductGroupOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The KB operations include Insert, Update, Get, ListAll and Delete. KBKeywordSearch in
        ''' the ticket group is separate.
        ''' </summary>
        Private InsertKBOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateKBOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetKBDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetKBListAllOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteKBOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The remote auth operations include Get, Insert and Edit here. The reads by customer,
        ''' PermAuth and serial follow below, and the delete members sit higher up.
        ''' </summary>
        Private GetRemoteAuthDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertRemoteAuthOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EditRemoteAuthOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetSerialNumberLog is the unversioned counterpart of GetSerialNumberLog_New, with its
        ''' own callback.
        ''' </summary>
        Private GetSerialNumberLogOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SearchForSerialNumber is separate from SearchForSerialNumber_New. A caller moved to _New
        ''' must move its handler.
        ''' </summary>
        Private SearchForSerialNumberOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetCustGUIDFromSerial is separate from its _New form. A handler on one never receives
        ''' the other's answer.
        ''' </summary>
        Private GetCustGUIDFromSerialOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The leading underscore is part of the name, and the _DoesZALRELIOSerialExistCompleted event
        ''' carries it too. This is a separate callback from the DoesZALRELIOSerialExist_New field, so
        ''' handlers for one never see completions of the other.
        ''' </summary>
        Private _DoesZALRELIOSerialExistOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetRemoteAuthByCustomer, GetRemoteAuthByPermAuth and GetRemoteAuthBySerial are separate
        ''' reads. GetRemoteAuthBySOW, higher up, is a fourth.
        ''' </summary>
        Private GetRemoteAuthByCustomerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetRemoteAuthByPermAuthOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetRemoteAuthBySerialOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The leading underscore is part of the name. This field is distinct from the
        ''' DoesSerialExist_New, DoesSerialExistLocal and DoesSerialExistReturnCustGUID callbacks,
        ''' and each has its own event.
        ''' </summary>
        Private _DoesSerialExistOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The CloudNest server status operations include a message read, a default message update,
        ''' a current status setter and a reset to default.
        ''' </summary>
        Private GetCurrentCloudNestServerStatusMessageOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateDefaultCloudNestServerStatusMessageOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SetCurrentCloudNestServerStatus and SetCloudNestServerStatusToDefault are separate
        ''' operations. A form that can do both handles both events.
        ''' </summary>
        Private SetCurrentCloudNestServerStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetCloudNestServerStatusToDefaultOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The server map data group includes Insert, Update, Delete and Get, each with its own
        ''' callback.
        ''' </summary>
        Private InsertServerMapDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateServerMapDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteServerMapDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetServerMapDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' This name spells Cloudnest while the status members spell CloudNest. Case is ignored, so
        ''' both spellings are the same identifier text, but a case-sensitive search finds only one.
        ''' </summary>
        Private CloudnestServerCheckInOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The Long variant is a separate operation with its own event, apart from
        ''' CloudnestServerCheckIn.
        ''' </summary>
        Private CloudnestServerCheckInLongOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' InformNestServerIP and UpdateNestServerIPAddress are separate operations. The IP address
        ''' data group also has its own Get and Insert.
        ''' </summary>
        Private InformNestServerIPOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateNestServerIPAddressOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetNestServerIPAddressDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertNestServerIPAddressOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The customer group includes Get, Insert, archive insert, basic insert, Edit, note and
        ''' location updates, searches, pick lists, deletes, clean-up flags and lists.
        ''' </summary>
        Private GetCustomerDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertCustomerOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' InsertCustomerArchive and InsertCustomerBasic are separate from InsertCustomer. Each
        ''' insert raises only its own event.
        ''' </summary>
        Private InsertCustomerArchiveOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertCustomerBasicOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EditCustomerOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' UpdateCustomerLegacyNotes and UpdateCustomerWithLocationGUID are separate updates. An
        ''' EditCustomer call raises neither event.
        ''' </summary>
        Private UpdateCustomerLegacyNotesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateCustomerWithLocationGUIDOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SearchCompany, SearchCompanyFuzzy, SearchCompanyExtended, SearchCompanyBySerial and
        ''' SearchCompanyBySerialExtended are five operations. Overlapping calls return in any
        ''' order. A handler that fills a result list should ignore replies to queries that are no
        ''' longer the latest.
        ''' </summary>
        Private SearchCompanyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SearchCompanyFuzzyOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ReturnCompaniesWithOneContact completes on its own event. It is a read, despite its
        ''' Return prefix.
        ''' </summary>
        Private ReturnCompaniesWithOneContactOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The Custom_Query_ names keep their underscores. Each of the two has its own event.
        ''' </summary>
        Private Custom_Query_AdditionContactDataRecoveryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Custom_Query_CustomersRequiringPurchasedProductVerificationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SearchCompanyExtendedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SearchCompanyBySerialOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SearchCompanyBySerialExtendedOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetCustomerPickList and GetCustomerPickListExtended are separate reads.
        ''' GetCustomerPickListClean, further down, is a third.
        ''' </summary>
        Private GetCustomerPickListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCustomerPickListExtendedOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' DeleteCustomer and DeleteCustomerArchive are separate operations. Each raises only its
        ''' own event.
        ''' </summary>
        Private DeleteCustomerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteCustomerArchiveOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' MarkCleanCustomer and ResetCleanStatus are separate operations. A list of clean
        ''' customers that must reflect either change should be requested from that change's
        ''' handler.
        ''' </summary>
        Private MarkCleanCustomerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCustomerNameOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetCustomerPickListClean, SearchCompanyClean, GetCustomerCompareListClean and
        ''' GetFullCustomerPickNameCompare are separate reads, each with its own event.
        ''' </summary>
        Private GetCustomerPickListCleanOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SearchCompanyCleanOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCustomerCompareListCleanOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetFullCustomerPickNameCompareOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ResetCleanStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The lowercase f in GUIDfrom is part of how the name is written. Case is ignored, so
        ''' GetCustomerGUIDFromMachine resolves to this field.
        ''' </summary>
        Private GetCustomerGUIDfromMachineOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetCustomerListAll, GetCustomerListAllConnectedData, GetCustomerListWithTickets and
        ''' GetProspectList are four list reads with four events.
        ''' </summary>
        Private GetCustomerListAllOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCustomerListAllConnectedDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCustomerListWithTicketsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProspectListOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' RetrieveCustomerLockLogAllWithCount, RetrieveCustomerLockLogAll and
        ''' RetrieveCustomerLockLog_RecordCount are three operations. A count shown beside rows from
        ''' a separate call may come from a different moment than the rows.
        ''' </summary>
        Private RetrieveCustomerLockLogAllWithCountOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RetrieveCustomerLockLogAllOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RetrieveCustomerLockLog_RecordCountOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' RetrieveEntireLockLog is separate from the customer-scoped lock log reads. Its event
        ''' carries only its own result.
        ''' </summary>
        Private RetrieveEntireLockLogOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetExtendedLockLogByLock is separate from the GetLockLogAllExtendedDetail family in the
        ''' lock log group.
        ''' </summary>
        Private GetExtendedLockLogByLockOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ExecuteCannedQuery has its own callback. Overlapping calls need distinct userState
        ''' objects, or Nothing.
        ''' </summary>
        Private ExecuteCannedQueryOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The custom report group includes Insert, Update, Get, All, ByContext and Delete.
        ''' GetCurrentProductCycleData is declared in their midst but belongs to no report member.
        ''' </summary>
        Private InsertCustomReportOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateCustomReportOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCurrentProductCycleDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCustomReportOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCustomReportsAllOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCustomReportsByContextOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteCustomReportOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetCustomRequiringUpgradeSupportVerification and the longer
        ''' GetCustomPurchasedProductsNotUpgradesRequiringUpgradeSupportVerification are separate
        ''' reads with separate events.
        ''' </summary>
        Private GetCustomRequiringUpgradeSupportVerificationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCustomPurchasedProductsNotUpgradesRequiringUpgradeSupportVerificationOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetMonitorListAll completes on its own event.
        ''' </summary>
        Private GetMonitorListAllOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetStates and GetCountries are separate lookups. A form filling both drop-downs receives
        ''' the replies in either order.
        ''' </summary>
        Private GetStatesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCountriesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The company information group includes Insert, Update, Get, All, state lists and Delete,
        ''' each with its own callback.
        ''' </summary>
        Private InsertCompanyInformationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateCompanyInformationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCompanyInformationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCompanyInformationAllOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetStateListAll and GetStates are separate operations. A handler on one never receives
        ''' the other's list.
        ''' </summary>
        Private GetStateListAllOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' This is a separate operation from GetStateListAll, with its own event.
        ''' </summary>
        Private Get_s2StateListAllOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteCompanyInformationOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The Autocad product operations include Insert, Update, Get, All and Delete. Autocad is
        ''' used as it stands.
        ''' </summary>
        Private InsertAutocadProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateAutocadProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAutocadProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAutocadProductAllOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteAutocadProductOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The report recipient group includes Insert, Update, Get, All, AllByReport, Delete and a
        ''' distribution list read.
        ''' </summary>
        Private InsertReportRecipientOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateReportRecipientOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetReportRecipientOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetReportRecipientAllOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetReportRecipientAllByReportOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteReportRecipientOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetReportRecipientDistributionList has its own event, separate from
        ''' GetReportRecipientAllByReport.
        ''' </summary>
        Private GetReportRecipientDistributionListOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The tag group includes Insert, Update, Get, All, AllPerTicket and Delete. The XREF_Tag
        ''' group that follows is separate.
        ''' </summary>
        Private InsertTagOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateTagOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTagOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTagsAllOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetTagsAllPerTicket is separate from GetTicketsByTagName in the ticket group. They read
        ''' in opposite directions and raise different events.
        ''' </summary>
        Private GetTagsAllPerTicketOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteTagOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The XREF_Tag operations include Insert, Update, Get, All and Delete, each under its own
        ''' callback.
        ''' </summary>
        Private InsertXREF_TagOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateXREF_TagOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetXREF_TagOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetXREF_TagAllOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteXREF_TagOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The build data group includes Insert, Update, Get, All, Delete, ProductEntity and
        ''' ByProductAndCycle.
        ''' </summary>
        Private InsertBuildDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateBuildDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetBuildDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetBuildDataAllOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteBuildDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetBuildDataProductEntityOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetBuildDataByProductAndCycle has its own event. Its cycle input may come from
        ''' GetCurrentProductCycleData, whose completion must arrive first, so this call starts from
        ''' that handler.
        ''' </summary>
        Private GetBuildDataByProductAndCycleOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The XREF_CustomerPrimaryToLocation group includes Insert, Update, Get, ListAll,
        ''' ListAllForPrimary and Delete, each with its own event.
        ''' </summary>
        Private InsertXREF_CustomerPrimaryToLocationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateXREF_CustomerPrimaryToLocationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetXREF_CustomerPrimaryToLocationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetXREF_CustomerPrimaryToLocationListAllOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetXREF_CustomerPrimaryToLocationListAllForPrimaryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteXREF_CustomerPrimaryToLocationOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The account flag group includes Insert, Update, Get, All, AllForAccount and Delete, each
        ''' with its own callback.
        ''' </summary>
        Private InsertAccountFlagOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateAccountFlagOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAccountFlagOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAccountFlagAllOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAccountFlagAllForAccountOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteAccountFlagOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' InsertInterClientMessages, UpdateInterClientMessagesAsProcessed and
        ''' GetInterClientMessagesByClient are separate operations. If messages are marked after
        ''' being read, start the mark from GetInterClientMessagesByClientCompleted.
        ''' </summary>
        Private InsertInterClientMessagesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateInterClientMessagesAsProcessedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetInterClientMessagesByClientOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The to-do customer cross-reference group includes Get, an attachment check, Insert and
        ''' Edit. An insert that depends on IsCustomerAttachedToToDoItem should start from that
        ''' check's handler.
        ''' </summary>
        Private GetToDoCustomerXRefDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private IsCustomerAttachedToToDoItemOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertToDoCustomerXRefDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EditToDoCustomerXRefDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' This per-instance flag starts False, as every Boolean field does. It is a separate
        ''' member from the UseDefaultCredentials property of the base class.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Each operation has one Public event here, named after it with Completed appended, and
        ''' one matching OperationCompleted field above. Keep the two lists in step when an
        ''' operation is added or dropped. Visual Basic quietly declares a private backing field for
        ''' every event, named after the event with Event appended, such as
        ''' GetPRTestingAssigneeCompletedEvent. No other member of this class may take such a name.
        ''' RaiseEvent does nothing when no handler is attached, so a completion nobody listens for
        ''' has no effect on the caller. A handler stays attached until it is removed, so adding it
        ''' again before every call makes each later completion run it once for every time it was
        ''' added. These are instance events: a handler on one client object never hears completions
        ''' from another.
        ''' </summary>
        Public Event GetPRTestingAssigneeCompleted As GetPRTestingAssigneeCompletedEventHandler
        
        ''' <summary>
        ''' While a handler is attached, the client holds a reference to the handler's target. A
        ''' form attached to a longer-lived client stays reachable until RemoveHandler runs.
        ''' </summary>
        Public Event GetPRTestingAssigneeAllCompleted As GetPRTestingAssigneeAllCompletedEventHandler
        
        ''' <summary>
        ''' A Handles clause on this event needs the client in a WithEvents field. Code holding it
        ''' in an ordinary variable uses AddHandler instead.
        ''' </summary>
        Public Event DeletePRTestingAssigneeCompleted As DeletePRTestingAssigneeCompletedEventHandler
        
        ''' <summary>
        ''' A handler for this event runs once for each completed InsertPRNote call. Two overlapping
        ''' inserts give two runs, in either order.
        ''' </summary>
        Public Event InsertPRNoteCompleted As InsertPRNoteCompletedEventHandler
        
        Public Event UpdatePRNoteCompleted As UpdatePRNoteCompletedEventHandler
        
        Public Event GetPRNoteDataCompleted As GetPRNoteDataCompletedEventHandler
        
        Public Event GetPRNoteListAllCompleted As GetPRNoteListAllCompletedEventHandler
        
        Public Event DeletePRNoteCompleted As DeletePRNoteCompletedEventHandler
        
        Public Event InsertPRListCompleted As InsertPRListCompletedEventHandler
        
        Public Event UpdatePRListCompleted As UpdatePRListCompletedEventHandler
        
        Public Event DeactivatePRListCompleted As DeactivatePRListCompletedEventHandler
        
        Public Event GetPRListDataCompleted As GetPRListDataCompletedEventHandler
        
        ''' <summary>
        ''' A handler here receives only GetPRListAll results. Item rows arrive through
        ''' GetPRListItemAllByListCompleted.
        ''' </summary>
        Public Event GetPRListAllCompleted As GetPRListAllCompletedEventHandler
        
        Public Event DeletePRListCompleted As DeletePRListCompletedEventHandler
        
        Public Event InsertPRListItemCompleted As InsertPRListItemCompletedEventHandler
        
        Public Event UpdatePRListItemCompleted As UpdatePRListItemCompletedEventHandler
        
        Public Event GetPRListItemDataCompleted As GetPRListItemDataCompletedEventHandler
        
        Public Event GetPRListItemAllByListCompleted As GetPRListItemAllByListCompletedEventHandler
        
        Public Event DeletePRListItemCompleted As DeletePRListItemCompletedEventHandler
        
        Public Event InsertPRTagListDataCompleted As InsertPRTagListDataCompletedEventHandler
        
        Public Event UpdatePRTagListDataCompleted As UpdatePRTagListDataCompletedEventHandler
        
        Public Event GetPRTagListDataCompleted As GetPRTagListDataCompletedEventHandler
        
        Public Event GetPRTagListAllCompleted As GetPRTagListAllCompletedEventHandler
        
        Public Event DeletePRTagListDataCompleted As DeletePRTagListDataCompletedEventHandler
        
        ''' <summary>
        ''' GetPRTagListUniqueCompleted and GetPRTagListAllCompleted carry different reads. A tag
        ''' picker must attach to the one its call raises.
        ''' </summary>
        Public Event GetPRTagListUniqueCompleted As GetPRTagListUniqueCompletedEventHandler
        
        Public Event InsertPRTicketCompleted As InsertPRTicketCompletedEventHandler
        
        Public Event UpdatePRTicketCompleted As UpdatePRTicketCompletedEventHandler
        
        Public Event GetPRTicketDataCompleted As GetPRTicketDataCompletedEventHandler
        
        Public Event GetPRTicketListAllCompleted As GetPRTicketListAllCompletedEventHandler
        
        Public Event DeletePRTicketCompleted As DeletePRTicketCompletedEventHandler
        
        ''' <summary>
        ''' GetSOWDataCompleted does not fire for GetSOWDataByName. That call reports only through
        ''' GetSOWDataByNameCompleted.
        ''' </summary>
        Public Event GetSOWDataCompleted As GetSOWDataCompletedEventHandler
        
        Public Event GetSOWDataByNameCompleted As GetSOWDataByNameCompletedEventHandler
        
        Public Event InsertSOWCompleted As InsertSOWCompletedEventHandler
        
        Public Event EditSOWCompleted As EditSOWCompletedEventHandler
        
        Public Event UpdateSOWContactInfoProcessedByCustGUIDCompleted As UpdateSOWContactInfoProcessedByCustGUIDCompletedEventHandler
        
        Public Event UpdateSOWDocumentCreateDateCompleted As UpdateSOWDocumentCreateDateCompletedEventHandler
        
        Public Event GetSOWsByDocumentCreateDateCompleted As GetSOWsByDocumentCreateDateCompletedEventHandler
        
        Public Event GetSOWsByCustomerCompleted As GetSOWsByCustomerCompletedEventHandler
        
        Public Event GetSOWsAllCompleted As GetSOWsAllCompletedEventHandler
        
        Public Event GetSOWsAllNotProcessedCompleted As GetSOWsAllNotProcessedCompletedEventHandler
        
        Public Event DeleteSOWCompleted As DeleteSOWCompletedEventHandler
        
        ''' <summary>
        ''' Work meant to follow the folder scan should begin in this handler. Completions of other
        ''' SOW calls are not ordered against it.
        ''' </summary>
        Public Event ScanSOWFolderCompleted As ScanSOWFolderCompletedEventHandler
        
        ''' <summary>
        ''' A ticket number read here may reach its handler after an InsertTicket started later has
        ''' already completed.
        ''' </summary>
        Public Event GetNextTicketNumCompleted As GetNextTicketNumCompletedEventHandler
        
        Public Event InsertTicketsNoteCompleted As InsertTicketsNoteCompletedEventHandler
        
        Public Event GetTicketAncillDataCompleted As GetTicketAncillDataCompletedEventHandler
        
        ''' <summary>
        ''' A reload of the saved ticket belongs in this handler, so that it starts after the insert
        ''' has come back.
        ''' </summary>
        Public Event InsertTicketCompleted As InsertTicketCompletedEventHandler
        
        Public Event UpdateTicketCompleted As UpdateTicketCompletedEventHandler
        
        ''' <summary>
        ''' GetTicketCompleted and GetTicketSingleTicketCompleted are raised by different calls. A
        ''' form must attach to the one matching the call it makes.
        ''' </summary>
        Public Event GetTicketCompleted As GetTicketCompletedEventHandler
        
        Public Event GetTicketNotesCompleted As GetTicketNotesCompletedEventHandler
        
        Public Event GetTickets_PerUserCompleted As GetTickets_PerUserCompletedEventHandler
        
        Public Event GetTickets_ByProdSerialNumberCompleted As GetTickets_ByProdSerialNumberCompletedEventHandler
        
        ''' <summary>
        ''' The lowercase v is part of the event name. Handles or AddHandler code must name
        ''' GetTickets_PerUser_v2Completed, which case-insensitively is the same as
        ''' GetTickets_PerUser_V2Completed.
        ''' </summary>
        Public Event GetTickets_PerUser_v2Completed As GetTickets_PerUser_v2CompletedEventHandler
        
        Public Event GetTicketActivityByDateCompleted As GetTicketActivityByDateCompletedEventHandler
        
        Public Event GetTicketsCompanyContainsCompleted As GetTicketsCompanyContainsCompletedEventHandler
        
        Public Event GetTicketsMachineDownCompleted As GetTicketsMachineDownCompletedEventHandler
        
        Public Event UpdateTicketCustGUIDCompleted As UpdateTicketCustGUIDCompletedEventHandler
        
        Public Event FixTicketCustGUIDCompleted As FixTicketCustGUIDCompletedEventHandler
        
        Public Event GetTicketsByCustomerCompleted As GetTicketsByCustomerCompletedEventHandler
        
        Public Event GetTicketSingleTicketCompleted As GetTicketSingleTicketCompletedEventHandler
        
        ''' <summary>
        ''' This event can arrive after CheckTicketOutCompleted or CheckTicketInCompleted for the
        ''' same ticket when the calls overlap. Its result may be stale by the time the handler
        ''' runs.
        ''' </summary>
        Public Event IsTicketCheckedOutCompleted As IsTicketCheckedOutCompletedEventHandler
        
        ''' <summary>
        ''' A checked-out list that must include this checkout should be requested from this
        ''' handler.
        ''' </summary>
        Public Event CheckTicketOutCompleted As CheckTicketOutCompletedEventHandler
        
        ''' <summary>
        ''' A checked-out list that must omit this ticket should be requested from this handler.
        ''' </summary>
        Public Event CheckTicketInCompleted As CheckTicketInCompletedEventHandler
        
        Public Event DeleteTicketCompleted As DeleteTicketCompletedEventHandler
        
        Public Event CloseTicketCompleted As CloseTicketCompletedEventHandler
        
        Public Event CleanRMACompleted As CleanRMACompletedEventHandler
        
        Public Event UpdateRMAGUIDCompleted As UpdateRMAGUIDCompletedEventHandler
        
        Public Event UpdateTicketWithAttachedUserCompleted As UpdateTicketWithAttachedUserCompletedEventHandler
        
        Public Event GetTicketsByTagNameCompleted As GetTicketsByTagNameCompletedEventHandler
        
        Public Event GetTicketStatusDataCompleted As GetTicketStatusDataCompletedEventHandler
        
        Public Event InsertTicketStatusCompleted As InsertTicketStatusCompletedEventHandler
        
        Public Event EditTicketStatusCompleted As EditTicketStatusCompletedEventHandler
        
        ''' <summary>
        ''' Overlapping KeywordSearch calls raise this event once each, in any order. A handler that
        ''' tracks the latest query must ignore older replies.
        ''' </summary>
        Public Event KeywordSearchCompleted As KeywordSearchCompletedEventHandler
        
        Public Event DynamicSearchCompleted As DynamicSearchCompletedEventHandler
        
        Public Event GetTickets_OpenedOnDateRangeCompleted As GetTickets_OpenedOnDateRangeCompletedEventHandler
        
        Public Event GetTickets_TouchedOnDateRangeCompleted As GetTickets_TouchedOnDateRangeCompletedEventHandler
        
        Public Event GetTickets_OpenCompleted As GetTickets_OpenCompletedEventHandler
        
        Public Event GetTickets_ClosedCompleted As GetTickets_ClosedCompletedEventHandler
        
        Public Event GetTickets_ActiveCompleted As GetTickets_ActiveCompletedEventHandler
        
        Public Event GetTickets_CheckedOutCompleted As GetTickets_CheckedOutCompletedEventHandler
        
        Public Event KBKeywordSearchCompleted As KBKeywordSearchCompletedEventHandler
        
        ''' <summary>
        ''' This event carries only unversioned UpdateSubscription completions. The _V2 call raises
        ''' UpdateSubscription_V2Completed.
        ''' </summary>
        Public Event UpdateSubscriptionCompleted As UpdateSubscriptionCompletedEventHandler
        
        Public Event GetSubscriptionCompleted As GetSubscriptionCompletedEventHandler
        
        Public Event DeleteSubscriptionsCompleted As DeleteSubscriptionsCompletedEventHandler
        
        ''' <summary>
        ''' This event carries only unversioned authorisation answers. A check made with the _V2
        ''' call reports elsewhere.
        ''' </summary>
        Public Event IsCustomerAuthorizedForCloudnestCompleted As IsCustomerAuthorizedForCloudnestCompletedEventHandler
        
        ''' <summary>
        ''' The lowercase xref is part of the event name. Case is ignored, so
        ''' Insertxref_Subscriptions_CustCompleted and InsertXREF_Subscriptions_CustCompleted name
        ''' the same event.
        ''' </summary>
        Public Event Insertxref_Subscriptions_CustCompleted As Insertxref_Subscriptions_CustCompletedEventHandler
        
        Public Event GetAuthorizedLockSerialByCustomerCompleted As GetAuthorizedLockSerialByCustomerCompletedEventHandler
        
        ''' <summary>
        ''' The event name ends in _CustomerCompleted, while the insert event ends in
        ''' _CustCompleted. Handler code must match each tail exactly.
        ''' </summary>
        Public Event Deletexref_Subscriptions_CustomerCompleted As Deletexref_Subscriptions_CustomerCompletedEventHandler
        
        ''' <summary>
        ''' Each IncrementNestCount call raises this event once. Overlapping calls raise it in any
        ''' order.
        ''' </summary>
        Public Event IncrementNestCountCompleted As IncrementNestCountCompletedEventHandler
        
        ''' <summary>
        ''' Separate from UpdateSubscriptionCompleted. Code that moves to the _V2 call must move its
        ''' handler to this event as well, or its completions go unheard.
        ''' </summary>
        Public Event UpdateSubscription_V2Completed As UpdateSubscription_V2CompletedEventHandler
        
        Public Event GetSubscription_V2Completed As GetSubscription_V2CompletedEventHandler
        
        Public Event GetAuthorizedLockSerialByCustomer_V2Completed As GetAuthorizedLockSerialByCustomer_V2CompletedEventHandler
        
        Public Event Insertxref_Subscriptions_Cust_V2Completed As Insertxref_Subscriptions_Cust_V2CompletedEventHandler
        
        ''' <summary>
        ''' A caller using the _V2 authorisation check must attach here.
        ''' IsCustomerAuthorizedForCloudnestCompleted never carries this answer.
        ''' </summary>
        Public Event IsCustomerAuthorizedForCloudnest_V2Completed As IsCustomerAuthorizedForCloudnest_V2CompletedEventHandler
        
        Public Event GetLockLogDataCompleted As GetLockLogDataCompletedEventHandler
        
        Public Event InsertLockLogCompleted As InsertLockLogCompletedEventHandler
        
        Public Event InsertHTTPRequestHeaderCompleted As InsertHTTPRequestHeaderCompletedEventHandler
        
        Public Event EditLockLogCompleted As EditLockLogCompletedEventHandler
        
        Public Event GetLockLogByLockSerialCompleted As GetLockLogByLockSerialCompletedEventHandler
        
        Public Event GetLockLogByProdSerialCompleted As GetLockLogByProdSerialCompletedEventHandler
        
        Public Event GetLockLogByDateRangeCompleted As GetLockLogByDateRangeCompletedEventHandler
        
        Public Event DeleteLockLogCompleted As DeleteLockLogCompletedEventHandler
        
        Public Event GetLockLogAllExtendedDetailCompleted As GetLockLogAllExtendedDetailCompletedEventHandler
        
        Public Event GetLockLogAllExtendedDetailByDateCompleted As GetLockLogAllExtendedDetailByDateCompletedEventHandler
        
        Public Event GetLockLogAllExtendedDetailByDateByCustCompleted As GetLockLogAllExtendedDetailByDateByCustCompletedEventHandler
        
        Public Event GetLockLogAllExtendedDetailByDateByLockSerialCompleted As GetLockLogAllExtendedDetailByDateByLockSerialCompletedEventHandler
        
        Public Event GetLockLogAllExtendedDetailByAnchoredCompleted As GetLockLogAllExtendedDetailByAnchoredCompletedEventHandler
        
        ''' <summary>
        ''' The full suffix ByAnchoredWrongLock is part of the event name. A handler on
        ''' GetLockLogAllExtendedDetailByAnchoredCompleted does not run for it.
        ''' </summary>
        Public Event GetLockLogAllExtendedDetailByAnchoredWrongLockCompleted As GetLockLogAllExtendedDetailByAnchoredWrongLockCompletedEventHandler
        
        Public Event GetSpreadSheetDataCompleted As GetSpreadSheetDataCompletedEventHandler
        
        Public Event InsertSpreadSheetDataCompleted As InsertSpreadSheetDataCompletedEventHandler
        
        Public Event EditSpreadSheetDataCompleted As EditSpreadSheetDataCompletedEventHandler
        
        Public Event GetSpreadSheetDataByCustCompleted As GetSpreadSheetDataByCustCompletedEventHandler
        
        Public Event GetSpreadSheetDataUnAssignedCompleted As GetSpreadSheetDataUnAssignedCompletedEventHandler
        
        Public Event DeleteSpreadSheetDataCompleted As DeleteSpreadSheetDataCompletedEventHandler
        
        Public Event GetSpreadSheetDataAllCompleted As GetSpreadSheetDataAllCompletedEventHandler
        
        Public Event UpdateSpreadSheetDataRecStatusCompleted As UpdateSpreadSheetDataRecStatusCompletedEventHandler
        
        Public Event GetSpreadSheetDataAssignedCompleted As GetSpreadSheetDataAssignedCompletedEventHandler
        
        ''' <summary>
        ''' Marking valid and marking not valid raise different events. A validity toggle needs this
        ''' handler and the NotValid one.
        ''' </summary>
        Public Event UpdateSpreadSheetDataMarkAsValidCompleted As UpdateSpreadSheetDataMarkAsValidCompletedEventHandler
        
        Public Event UpdateSpreadSheetDataMarkAsNotValidCompleted As UpdateSpreadSheetDataMarkAsNotValidCompletedEventHandler
        
        Public Event InsertProductCycleCompleted As InsertProductCycleCompletedEventHandler
        
        Public Event UpdateProductCycleCompleted As UpdateProductCycleCompletedEventHandler
        
        Public Event GetProductCycleDataCompleted As GetProductCycleDataCompletedEventHandler
        
        Public Event GetProductCycleListAllCompleted As GetProductCycleListAllCompletedEventHandler
        
        Public Event GetProductCycleListPopulateComboCompleted As GetProductCycleListPopulateComboCompletedEventHandler
        
        Public Event DeleteProductCycleCompleted As DeleteProductCycleCompletedEventHandler
        
        Public Event InsertProductCatalogCompleted As InsertProductCatalogCompletedEventHandler
        
        Public Event UpdateProductCatalogItemAsAffectingPriorContractCompleted As UpdateProductCatalogItemAsAffectingPriorContractCompletedEventHandler
        
        Public Event UpdateProductCatalogCompleted As UpdateProductCatalogCompletedEventHandler
        
        Public Event GetProductCatalogDataCompleted As GetProductCatalogDataCompletedEventHandler
        
        Public Event GetProductCatalogDataByIDCompleted As GetProductCatalogDataByIDCompletedEventHandler
        
        Public Event GetProductCatalogAutoGenDataCompleted As GetProductCatalogAutoGenDataCompletedEventHandler
        
        ''' <summary>
        ''' An insert that depends on this existence answer should start from this handler.
        ''' </summary>
        Public Event DoesProductCatalogItemExistCompleted As DoesProductCatalogItemExistCompletedEventHandler
        
        Public Event IsProductCatalogItemEligibleForSupportCompleted As IsProductCatalogItemEligibleForSupportCompletedEventHandler
        
        Public Event IsProductCatalogItemEligibleForMaintCompleted As IsProductCatalogItemEligibleForMaintCompletedEventHandler
        
        Public Event GetProductCatalogListAllCompleted As GetProductCatalogListAllCompletedEventHandler
        
        Public Event GetProductCatalogListAllUpgradeStatusUnAssignedCompleted As GetProductCatalogListAllUpgradeStatusUnAssignedCompletedEventHandler
        
        Public Event GetProductCatalogListAllIncludeInUpgrade_Value_1Completed As GetProductCatalogListAllIncludeInUpgrade_Value_1CompletedEventHandler
        
        ''' <summary>
        ''' _Value_2 completions arrive only here. A handler on the _Value_1 event does not see
        ''' them.
        ''' </summary>
        Public Event GetProductCatalogListAllIncludeInUpgrade_Value_2Completed As GetProductCatalogListAllIncludeInUpgrade_Value_2CompletedEventHandler
        
        Public Event GetProductCatalogListAllIncludeInUpgradeNotSelectedCompleted As GetProductCatalogListAllIncludeInUpgradeNotSelectedCompletedEventHandler
        
        Public Event GetProductCatalogListAllNextGenIsSameCompleted As GetProductCatalogListAllNextGenIsSameCompletedEventHandler
        
        Public Event DeleteProductCatalogCompleted As DeleteProductCatalogCompletedEventHandler
        
        Public Event UpdateProductItemSupportEligibleCompleted As UpdateProductItemSupportEligibleCompletedEventHandler
        
        Public Event UpdateProductItemProductCycleCompleted As UpdateProductItemProductCycleCompletedEventHandler
        
        Public Event UpdateProductItemNextGenProductNumberGUIDCompleted As UpdateProductItemNextGenProductNumberGUIDCompletedEventHandler
        
        Public Event UpdateProductItemPriorProductNumberGUIDCompleted As UpdateProductItemPriorProductNumberGUIDCompletedEventHandler
        
        Public Event UpdateProductItemMaintEligibleCompleted As UpdateProductItemMaintEligibleCompletedEventHandler
        
        Public Event IsProductCatalogItemSuppressedCompleted As IsProductCatalogItemSuppressedCompletedEventHandler
        
        Public Event GetProductCatalogListPopulateComboCompleted As GetProductCatalogListPopulateComboCompletedEventHandler
        
        Public Event UpdateProductItemIncludeInMaintPackageCompleted As UpdateProductItemIncludeInMaintPackageCompletedEventHandler
        
        Public Event UpdateProductItemProductGroupCompleted As UpdateProductItemProductGroupCompletedEventHandler
        
        Public Event UpdateProductItemExcludeFromMaintPackageCompleted As UpdateProductItemExcludeFromMaintPackageCompletedEventHandler
        
        Public Event GetProductCatalogListAllForSelectionCompleted As GetProductCatalogListAllForSelectionCompletedEventHandler
        
        Public Event GetProductCatalogListAllForSelectionSearchCompleted As GetProductCatalogListAllForSelectionSearchCompletedEventHandler
        
        ''' <summary>
        ''' Only completions of the On call reach this event; the Off call raises
        ''' UpdateProductItemRequiresProductSerialOffCompleted.
        ''' </summary>
        Public Event UpdateProductItemRequiresProductSerialOnCompleted As UpdateProductItemRequiresProductSerialOnCompletedEventHandler
        
        ''' <summary>
        ''' A form that toggles the product serial flag attaches to this event and to the On event.
        ''' </summary>
        Public Event UpdateProductItemRequiresProductSerialOffCompleted As UpdateProductItemRequiresProductSerialOffCompletedEventHandler
        
        Public Event UpdateProductItemRequiresAutonestSerialOnCompleted As UpdateProductItemRequiresAutonestSerialOnCompletedEventHandler
        
        Public Event UpdateProductItemRequiresAutonestSerialOffCompleted As UpdateProductItemRequiresAutonestSerialOffCompletedEventHandler
        
        Public Event UpdateProductItemIsAdvancedNestCompleted As UpdateProductItemIsAdvancedNestCompletedEventHandler
        
        ''' <summary>
        ''' Clearing the advanced nest flag raises this event. Setting it raises
        ''' UpdateProductItemIsAdvancedNestCompleted.
        ''' </summary>
        Public Event UpdateProductItemIsNotAdvancedNestCompleted As UpdateProductItemIsNotAdvancedNestCompletedEventHandler
        
        Public Event InsertMaintRunMasterCompleted As InsertMaintRunMasterCompletedEventHandler
        
        Public Event UpdateMaintRunMasterCompleted As UpdateMaintRunMasterCompletedEventHandler
        
        Public Event GetMaintRunMasterCompleted As GetMaintRunMasterCompletedEventHandler
        
        Public Event GetCurrentActiveMaintRunMasterCompleted As GetCurrentActiveMaintRunMasterCompletedEventHandler
        
        Public Event CloseMaintRunMasterCompleted As CloseMaintRunMasterCompletedEventHandler
        
        Public Event SetPopulatedStatusMaintRunMasterCompleted As SetPopulatedStatusMaintRunMasterCompletedEventHandler
        
        Public Event DeleteMaintRunMasterPopulationCompleted As DeleteMaintRunMasterPopulationCompletedEventHandler
        
        Public Event DeleteMaintRunMasterCompleted As DeleteMaintRunMasterCompletedEventHandler
        
        ''' <summary>
        ''' Work meant to follow population, such as setting the populated status, should begin in
        ''' this handler.
        ''' </summary>
        Public Event PopulateMaintRunMasterCompleted As PopulateMaintRunMasterCompletedEventHandler
        
        Public Event GetFullMaintenanceReportCompleted As GetFullMaintenanceReportCompletedEventHandler
        
        ''' <summary>
        ''' The digit is part of the event name. Handler code must spell GetFrank1Completed.
        ''' </summary>
        Public Event GetFrank1Completed As GetFrank1CompletedEventHandler
        
        Public Event GetExpiredSupportAndMaintByDateCompleted As GetExpiredSupportAndMaintByDateCompletedEventHandler
        
        Public Event GetExpiredMaintByDateCompleted As GetExpiredMaintByDateCompletedEventHandler
        
        Public Event GetExpiredSupportByDateCompleted As GetExpiredSupportByDateCompletedEventHandler
        
        Public Event GetCurrentMaintCustomersReportCompleted As GetCurrentMaintCustomersReportCompletedEventHandler
        
        Public Event GetCurrentMaintCustomersCompleted As GetCurrentMaintCustomersCompletedEventHandler
        
        Public Event GetMaintRunMasterAllCompleted As GetMaintRunMasterAllCompletedEventHandler
        
        Public Event InsertMaintRunLogCompleted As InsertMaintRunLogCompletedEventHandler
        
        Public Event UpdateMaintRunLogCompleted As UpdateMaintRunLogCompletedEventHandler
        
        Public Event DeleteMaintRunLogCompleted As DeleteMaintRunLogCompletedEventHandler
        
        Public Event GetMaintRunLogCompleted As GetMaintRunLogCompletedEventHandler
        
        Public Event GetCurrentActiveMaintRunLogCompleted As GetCurrentActiveMaintRunLogCompletedEventHandler
        
        ''' <summary>
        ''' The event name doubles the word Complete because the operation name starts with it.
        ''' Handler code must spell it in full.
        ''' </summary>
        Public Event CompleteMaintRunLogCompleted As CompleteMaintRunLogCompletedEventHandler
        
        ''' <summary>
        ''' Reversing a completion raises this event, not CompleteMaintRunLogCompleted.
        ''' </summary>
        Public Event ReverseCompleteMaintRunLogCompleted As ReverseCompleteMaintRunLogCompletedEventHandler
        
        Public Event GetMaintRunLogAllByMaintMasterCompleted As GetMaintRunLogAllByMaintMasterCompletedEventHandler
        
        Public Event TestEmailCompleted As TestEmailCompletedEventHandler
        
        Public Event SendEmailCompleted As SendEmailCompletedEventHandler
        
        Public Event SendEmailSpecial1Completed As SendEmailSpecial1CompletedEventHandler
        
        ''' <summary>
        ''' SendEmailAsUser completions arrive only here. A handler for SendEmailCompleted does not
        ''' run for them.
        ''' </summary>
        Public Event SendEmailAsUserCompleted As SendEmailAsUserCompletedEventHandler
        
        Public Event GetContactsWithBadDataCompleted As GetContactsWithBadDataCompletedEventHandler
        
        ''' <summary>
        ''' Distinct from InsertProblemReportCompleted; switching the call without switching the
        ''' handler leaves completions unhandled.
        ''' </summary>
        Public Event InsertProblemReport_V2Completed As InsertProblemReport_V2CompletedEventHandler
        
        Public Event InsertProblemReportCompleted As InsertProblemReportCompletedEventHandler
        
        Public Event UpdateProblemReportCompleted As UpdateProblemReportCompletedEventHandler
        
        ''' <summary>
        ''' UpdateProblemReport_V2 completions arrive only here. A handler for
        ''' UpdateProblemReportCompleted does not run for them.
        ''' </summary>
        Public Event UpdateProblemReport_V2Completed As UpdateProblemReport_V2CompletedEventHandler
        
        Public Event UpdateProblemReportStatus_V2Completed As UpdateProblemReportStatus_V2CompletedEventHandler
        
        Public Event UpdateProblemReportStatusCompleted As UpdateProblemReportStatusCompletedEventHandler
        
        Public Event CloseProblemReportCompleted As CloseProblemReportCompletedEventHandler
        
        ''' <summary>
        ''' GetPRData_V2 results reach only this event. The unversioned and by-number reads each
        ''' have their own.
        ''' </summary>
        Public Event GetPRData_V2Completed As GetPRData_V2CompletedEventHandler
        
        Public Event GetPRDataCompleted As GetPRDataCompletedEventHandler
        
        Public Event GetPRDataByPRNumCompleted As GetPRDataByPRNumCompletedEventHandler
        
        Public Event GetProblemReportListAllUserCompleted As GetProblemReportListAllUserCompletedEventHandler
        
        Public Event GetProblemReportListNeedsTestingByUserCompleted As GetProblemReportListNeedsTestingByUserCompletedEventHandler
        
        Public Event GetProblemReportListAllProjectCompleted As GetProblemReportListAllProjectCompletedEventHandler
        
        Public Event GetProblemReportListAllCompleted As GetProblemReportListAllCompletedEventHandler
        
        Public Event GetProblemReportByStatusCompleted As GetProblemReportByStatusCompletedEventHandler
        
        Public Event GetProblemReportListAllActiveBugCompleted As GetProblemReportListAllActiveBugCompletedEventHandler
        
        ''' <summary>
        ''' Overlapping global searches raise this event once each, in any order. The handler
        ''' decides which reply is current.
        ''' </summary>
        Public Event GetProblemReportListGlobalSearchCompleted As GetProblemReportListGlobalSearchCompletedEventHandler
        
        Public Event GetProblemReportListAllOpenedOnDateCompleted As GetProblemReportListAllOpenedOnDateCompletedEventHandler
        
        Public Event GetProblemReportListAllActiveCompleted As GetProblemReportListAllActiveCompletedEventHandler
        
        Public Event GetProblemReportListAllActiveDetailCompleted As GetProblemReportListAllActiveDetailCompletedEventHandler
        
        Public Event GetExclusionReasonCompleted As GetExclusionReasonCompletedEventHandler
        
        Public Event GetProblemReportTypesCompleted As GetProblemReportTypesCompletedEventHandler
        
        Public Event GetProblemReportListAllArchiveCompleted As GetProblemReportListAllArchiveCompletedEventHandler
        
        Public Event DeleteProblemReportCompleted As DeleteProblemReportCompletedEventHandler
        
        Public Event InsertPRAssigneeCompleted As InsertPRAssigneeCompletedEventHandler
        
        Public Event UpdatePRAssigneeCompleted As UpdatePRAssigneeCompletedEventHandler
        
        Public Event GetPRAssigneeDataCompleted As GetPRAssigneeDataCompletedEventHandler
        
        Public Event GetPRAssigneeListAllCompleted As GetPRAssigneeListAllCompletedEventHandler
        
        Public Event DeletePRAssigneeCompleted As DeletePRAssigneeCompletedEventHandler
        
        ''' <summary>
        ''' DeletePRAssigneeByUserAndPR completions arrive only here, not on
        ''' DeletePRAssigneeCompleted.
        ''' </summary>
        Public Event DeletePRAssigneeByUserAndPRCompleted As DeletePRAssigneeByUserAndPRCompletedEventHandler
        
        Public Event InsertPRTestingAssigneeCompleted As InsertPRTestingAssigneeCompletedEventHandler
        
        Public Event UpdatePRTestingAssigneeCompleted As UpdatePRTestingAssigneeCompletedEventHandler
        
        Public Event DeleteTicketsFromSOWCompleted As DeleteTicketsFromSOWCompletedEventHandler
        
        Public Event DeleteTasksFromSOWCompleted As DeleteTasksFromSOWCompletedEventHandler
        
        Public Event GetProjectDataCompleted As GetProjectDataCompletedEventHandler
        
        Public Event InsertProjectCompleted As InsertProjectCompletedEventHandler
        
        Public Event EditProjectCompleted As EditProjectCompletedEventHandler
        
        ''' <summary>
        ''' Closing a project raises this event. Deleting one raises DeleteProjectCompleted instead.
        ''' </summary>
        Public Event MarkAsClosedProjectCompleted As MarkAsClosedProjectCompletedEventHandler
        
        Public Event GetProjectsByTicketCompleted As GetProjectsByTicketCompletedEventHandler
        
        Public Event GetProjectsByUserCreatedCompleted As GetProjectsByUserCreatedCompletedEventHandler
        
        Public Event GetProjectsByUserAssignedCompleted As GetProjectsByUserAssignedCompletedEventHandler
        
        Public Event DeleteProjectCompleted As DeleteProjectCompletedEventHandler
        
        Public Event GetProjectsShortListCompleted As GetProjectsShortListCompletedEventHandler
        
        Public Event GetProjectsShortListNewCompleted As GetProjectsShortListNewCompletedEventHandler
        
        Public Event GetProjectRequirementsDataCompleted As GetProjectRequirementsDataCompletedEventHandler
        
        Public Event InsertProjectRequirementsCompleted As InsertProjectRequirementsCompletedEventHandler
        
        Public Event EditProjectRequirementsCompleted As EditProjectRequirementsCompletedEventHandler
        
        Public Event GetProjectRequirementsByProjectCompleted As GetProjectRequirementsByProjectCompletedEventHandler
        
        Public Event GetProjectRequirementsByProjectActiveCompleted As GetProjectRequirementsByProjectActiveCompletedEventHandler
        
        Public Event DeleteProjectRequirementCompleted As DeleteProjectRequirementCompletedEventHandler
        
        Public Event InsertProjectNotesCompleted As InsertProjectNotesCompletedEventHandler
        
        Public Event UpdateProjectNotesCompleted As UpdateProjectNotesCompletedEventHandler
        
        Public Event MarkAsCompleteProjectNotesCompleted As MarkAsCompleteProjectNotesCompletedEventHandler
        
        Public Event GetProjectsNotesByProjectCompleted As GetProjectsNotesByProjectCompletedEventHandler
        
        Public Event GetProjectsNotesByProjectRecentCompleted As GetProjectsNotesByProjectRecentCompletedEventHandler
        
        Public Event GetUserWorkLogCompleted As GetUserWorkLogCompletedEventHandler
        
        Public Event GetProjectsNotesByProjectBuildNotesCompleted As GetProjectsNotesByProjectBuildNotesCompletedEventHandler
        
        Public Event GetProjectsNotesByProjectToDoItemCompleted As GetProjectsNotesByProjectToDoItemCompletedEventHandler
        
        Public Event InsertProjectToDoItemCompleted As InsertProjectToDoItemCompletedEventHandler
        
        Public Event UpdateProjectToDoItemCompleted As UpdateProjectToDoItemCompletedEventHandler
        
        ''' <summary>
        ''' The doubled Complete in this event name is expected. Handler code must spell
        ''' UpdateProjectToDoItemCompleteCompleted in full.
        ''' </summary>
        Public Event UpdateProjectToDoItemCompleteCompleted As UpdateProjectToDoItemCompleteCompletedEventHandler
        
        ''' <summary>
        ''' MarkAsCompleteProjectToDoItem raises this event, not the UpdateProjectToDoItemComplete
        ''' one.
        ''' </summary>
        Public Event MarkAsCompleteProjectToDoItemCompleted As MarkAsCompleteProjectToDoItemCompletedEventHandler
        
        Public Event GetProjectToDoListByProjectOpenCompleted As GetProjectToDoListByProjectOpenCompletedEventHandler
        
        Public Event GetProjectToDoListByProjectAllCompleted As GetProjectToDoListByProjectAllCompletedEventHandler
        
        Public Event GetProjectToDoListByProjectByUserOpenCompleted As GetProjectToDoListByProjectByUserOpenCompletedEventHandler
        
        Public Event GetProjectToDoListByUserAllCompleted As GetProjectToDoListByUserAllCompletedEventHandler
        
        Public Event GetProjectToDoListByProjectByUserAllCompleted As GetProjectToDoListByProjectByUserAllCompletedEventHandler
        
        Public Event DeleteProjectToDoItemCompleted As DeleteProjectToDoItemCompletedEventHandler
        
        Public Event GetProjectToDoListDataCompleted As GetProjectToDoListDataCompletedEventHandler
        
        Public Event InsertTOPItemCompleted As InsertTOPItemCompletedEventHandler
        
        Public Event UpdateTOPItemCompleted As UpdateTOPItemCompletedEventHandler
        
        Public Event GetTOPByProjectCompleted As GetTOPByProjectCompletedEventHandler
        
        Public Event GetTOPByProjectByUserOnProjectCompleted As GetTOPByProjectByUserOnProjectCompletedEventHandler
        
        Public Event GetTOPByProjectByUserAllCompleted As GetTOPByProjectByUserAllCompletedEventHandler
        
        Public Event DeleteTOPItemCompleted As DeleteTOPItemCompletedEventHandler
        
        Public Event GetTOPDataCompleted As GetTOPDataCompletedEventHandler
        
        Public Event GetProjectMileStoneDataCompleted As GetProjectMileStoneDataCompletedEventHandler
        
        Public Event InsertProjectMileStoneCompleted As InsertProjectMileStoneCompletedEventHandler
        
        Public Event EditProjectMileStoneCompleted As EditProjectMileStoneCompletedEventHandler
        
        Public Event GetProjectMileStoneAllCompleted As GetProjectMileStoneAllCompletedEventHandler
        
        Public Event GetProjectMileStoneByProjectCompleted As GetProjectMileStoneByProjectCompletedEventHandler
        
        ''' <summary>
        ''' The event name is GetProjectMileStoneByProjectNotCompleteCompleted, with Complete
        ''' followed by Completed.
        ''' </summary>
        Public Event GetProjectMileStoneByProjectNotCompleteCompleted As GetProjectMileStoneByProjectNotCompleteCompletedEventHandler
        
        Public Event DeleteProjectMileStoneCompleted As DeleteProjectMileStoneCompletedEventHandler
        
        ''' <summary>
        ''' A CompleteFileTransfer call that must follow the transfer should start from this
        ''' handler.
        ''' </summary>
        Public Event FileTransferCompleted As FileTransferCompletedEventHandler
        
        ''' <summary>
        ''' This event fires only for CompleteFileTransfer. FileTransfer completions arrive on
        ''' FileTransferCompleted.
        ''' </summary>
        Public Event CompleteFileTransferCompleted As CompleteFileTransferCompletedEventHandler
        
        Public Event GetTaskDataCompleted As GetTaskDataCompletedEventHandler
        
        Public Event GetTaskDueDateCompleted As GetTaskDueDateCompletedEventHandler
        
        Public Event InsertTaskCompleted As InsertTaskCompletedEventHandler
        
        Public Event EditTaskCompleted As EditTaskCompletedEventHandler
        
        ''' <summary>
        ''' A cancel raises this event. A delete raises DeleteTaskCompleted instead.
        ''' </summary>
        Public Event CancelTaskCompleted As CancelTaskCompletedEventHandler
        
        Public Event GetTasksByMachineCompleted As GetTasksByMachineCompletedEventHandler
        
        Public Event GetTasksByCustomerCompleted As GetTasksByCustomerCompletedEventHandler
        
        Public Event GetTasksByTicketCompleted As GetTasksByTicketCompletedEventHandler
        
        Public Event GetTasksByUserCreatedCompleted As GetTasksByUserCreatedCompletedEventHandler
        
        Public Event GetTasksAllOpenByUserCompleted As GetTasksAllOpenByUserCompletedEventHandler
        
        Public Event GetTasksAllByUserCompleted As GetTasksAllByUserCompletedEventHandler
        
        Public Event GetTasksAllOpenCustomerByUserCompleted As GetTasksAllOpenCustomerByUserCompletedEventHandler
        
        Public Event GetTasksAllOpenCompleted As GetTasksAllOpenCompletedEventHandler
        
        ''' <summary>
        ''' The digits are part of the event name. Handler code must spell
        ''' GetTasksAllOpen30Completed.
        ''' </summary>
        Public Event GetTasksAllOpen30Completed As GetTasksAllOpen30CompletedEventHandler
        
        Public Event GetTasksAllOpenUnAttachedCompleted As GetTasksAllOpenUnAttachedCompletedEventHandler
        
        Public Event GetTasksByUserAssignedCompleted As GetTasksByUserAssignedCompletedEventHandler
        
        Public Event GetTasksByUserAssignedRemindTodayCompleted As GetTasksByUserAssignedRemindTodayCompletedEventHandler
        
        Public Event GenerateUserAttachListCompleted As GenerateUserAttachListCompletedEventHandler
        
        Public Event GetUserListAttachedToTaskCompleted As GetUserListAttachedToTaskCompletedEventHandler
        
        Public Event PostponeTaskCompleted As PostponeTaskCompletedEventHandler
        
        Public Event PostponeTaskDueDateReminderDateCompleted As PostponeTaskDueDateReminderDateCompletedEventHandler
        
        Public Event DeleteTaskCompleted As DeleteTaskCompletedEventHandler
        
        Public Event GetTasksAllOpenNoCustomerCompleted As GetTasksAllOpenNoCustomerCompletedEventHandler
        
        Public Event GetTasksAllForEveryoneCompleted As GetTasksAllForEveryoneCompletedEventHandler
        
        Public Event GetXRefDataCompleted As GetXRefDataCompletedEventHandler
        
        ''' <summary>
        ''' An InsertTaskXREF that depends on this answer should start from this handler.
        ''' </summary>
        Public Event IsUserAttachedToTaskCompleted As IsUserAttachedToTaskCompletedEventHandler
        
        Public Event InsertTaskXREFCompleted As InsertTaskXREFCompletedEventHandler
        
        Public Event EditTaskXREFCompleted As EditTaskXREFCompletedEventHandler
        
        Public Event GetTasksByUserCompleted As GetTasksByUserCompletedEventHandler
        
        Public Event DeleteAttachedUserCompleted As DeleteAttachedUserCompletedEventHandler
        
        Public Event GetDepartmentsShortCompleted As GetDepartmentsShortCompletedEventHandler
        
        Public Event EditUserCompleted As EditUserCompletedEventHandler
        
        ''' <summary>
        ''' Disabling a user raises this event. Enabling one raises EnableUserCompleted.
        ''' </summary>
        Public Event DisableUserCompleted As DisableUserCompletedEventHandler
        
        Public Event EnableUserCompleted As EnableUserCompletedEventHandler
        
        Public Event NewUserCompleted As NewUserCompletedEventHandler
        
        Public Event GetDepartmentsCompleted As GetDepartmentsCompletedEventHandler
        
        Public Event GetUsersCompleted As GetUsersCompletedEventHandler
        
        Public Event GetUsersShortListCompleted As GetUsersShortListCompletedEventHandler
        
        Public Event GetDeptUsersCompleted As GetDeptUsersCompletedEventHandler
        
        Public Event GetUserFirstLastNameCompleted As GetUserFirstLastNameCompletedEventHandler
        
        Public Event GetUserShortCompleted As GetUserShortCompletedEventHandler
        
        Public Event GetUserDataCompleted As GetUserDataCompletedEventHandler
        
        Public Event GetUserEmailAddressCompleted As GetUserEmailAddressCompletedEventHandler
        
        Public Event GetRptTicketDataCompleted As GetRptTicketDataCompletedEventHandler
        
        Public Event GetRptCustomerNoMaintWithZALRELIOCompleted As GetRptCustomerNoMaintWithZALRELIOCompletedEventHandler
        
        Public Event GetRptCustomerMaintAnestSerialsCompleted As GetRptCustomerMaintAnestSerialsCompletedEventHandler
        
        Public Event GetRptCustomerDataByNameCompleted As GetRptCustomerDataByNameCompletedEventHandler
        
        ''' <summary>
        ''' A read that must see the new incrementer should start GetSerialNumIncrementer from this
        ''' handler.
        ''' </summary>
        Public Event UpdateSerialNumIncrementerCompleted As UpdateSerialNumIncrementerCompletedEventHandler
        
        Public Event GetSerialNumIncrementerCompleted As GetSerialNumIncrementerCompletedEventHandler
        
        Public Event GetNextSerialNumberCompleted As GetNextSerialNumberCompletedEventHandler
        
        Public Event GetAttachmentsByTicketCompleted As GetAttachmentsByTicketCompletedEventHandler
        
        Public Event GetAttachmentCompleted As GetAttachmentCompletedEventHandler
        
        Public Event InsertAttachmentCompleted As InsertAttachmentCompletedEventHandler
        
        Public Event DeleteAttachmentCompleted As DeleteAttachmentCompletedEventHandler
        
        ''' <summary>
        ''' An attachment insert that depends on this answer should start from this handler.
        ''' </summary>
        Public Event DoesFileExistCompleted As DoesFileExistCompletedEventHandler
        
        Public Event DeleteOrphanedAttachmentsCompleted As DeleteOrphanedAttachmentsCompletedEventHandler
        
        Public Event GetSourceSafeDataCompleted As GetSourceSafeDataCompletedEventHandler
        
        Public Event InsertSourceSafeDataCompleted As InsertSourceSafeDataCompletedEventHandler
        
        Public Event EditSourceSafeDataCompleted As EditSourceSafeDataCompletedEventHandler
        
        Public Event GetPendingSourceSafeRequestsCompleted As GetPendingSourceSafeRequestsCompletedEventHandler
        
        ''' <summary>
        ''' Login completes through the same context rule as every call here: begun on the UI
        ''' thread, it completes on the UI thread. Any call that depends on the login result must be
        ''' started from this event's handler, because completions are not otherwise ordered.
        ''' </summary>
        Public Event LoginCompleted As LoginCompletedEventHandler
        
        Public Event ReturnCurrentServerTimeCompleted As ReturnCurrentServerTimeCompletedEventHandler
        
        Public Event CustomReport1Completed As CustomReport1CompletedEventHandler
        
        Public Event CustomReport2Completed As CustomReport2CompletedEventHandler
        
        Public Event GetProductionStatusCompleted As GetProductionStatusCompletedEventHandler
        
        Public Event GetProblemTypeDataCompleted As GetProblemTypeDataCompletedEventHandler
        
        Public Event InsertProblemTypeCompleted As InsertProblemTypeCompletedEventHandler
        
        Public Event EditProblemTypeCompleted As EditProblemTypeCompletedEventHandler
        
        Public Event GetProblemTypeSubordinateCompleted As GetProblemTypeSubordinateCompletedEventHandler
        
        Public Event DeleteProblemTypesCompleted As DeleteProblemTypesCompletedEventHandler
        
        ''' <summary>
        ''' A delete that depends on this answer should start DeleteProblemTypes from this handler.
        ''' </summary>
        Public Event IsProblemTypeInUseCompleted As IsProblemTypeInUseCompletedEventHandler
        
        Public Event DeleteRemoteAuthCompleted As DeleteRemoteAuthCompletedEventHandler
        
        Public Event GetExpiringSerialsCompleted As GetExpiringSerialsCompletedEventHandler
        
        Public Event GetRemoteAuthBySOWCompleted As GetRemoteAuthBySOWCompletedEventHandler
        
        Public Event DeleteRemoteAuthBySOWCompleted As DeleteRemoteAuthBySOWCompletedEventHandler
        
        Public Event GetSerialNumberWithCustomerDataCompleted As GetSerialNumberWithCustomerDataCompletedEventHandler
        
        Public Event GetSerialNumberDataCompleted As GetSerialNumberDataCompletedEventHandler
        
        Public Event InsertSerialNumberCompleted As InsertSerialNumberCompletedEventHandler
        
        Public Event EditSerialNumberCompleted As EditSerialNumberCompletedEventHandler
        
        Public Event GetSerialNumberLog_NewCompleted As GetSerialNumberLog_NewCompletedEventHandler
        
        Public Event SearchForSerialNumber_NewCompleted As SearchForSerialNumber_NewCompletedEventHandler
        
        Public Event SearchSerialNumberByCustNameCompleted As SearchSerialNumberByCustNameCompletedEventHandler
        
        Public Event GetCustGUIDFromSerial_NewCompleted As GetCustGUIDFromSerial_NewCompletedEventHandler
        
        ''' <summary>
        ''' This event is separate from _DoesZALRELIOSerialExistCompleted, which carries a leading
        ''' underscore.
        ''' </summary>
        Public Event DoesZALRELIOSerialExist_NewCompleted As DoesZALRELIOSerialExist_NewCompletedEventHandler
        
        Public Event GetSerialNumberByCustomer_NewCompleted As GetSerialNumberByCustomer_NewCompletedEventHandler
        
        Public Event GetSerialNumberByPermAuth_NewCompleted As GetSerialNumberByPermAuth_NewCompletedEventHandler
        
        Public Event GetGeneralSerialNumberBySerialCompleted As GetGeneralSerialNumberBySerialCompletedEventHandler
        
        Public Event GetSerialNumberBySerialCompleted As GetSerialNumberBySerialCompletedEventHandler
        
        Public Event GetSerialNumberListBySerialCompleted As GetSerialNumberListBySerialCompletedEventHandler
        
        Public Event GetCustomersBySerialCompleted As GetCustomersBySerialCompletedEventHandler
        
        ''' <summary>
        ''' This is the _New existence answer. The other existence checks each report on their own
        ''' events.
        ''' </summary>
        Public Event DoesSerialExist_NewCompleted As DoesSerialExist_NewCompletedEventHandler
        
        Public Event DeleteSerialNumberCompleted As DeleteSerialNumberCompletedEventHandler
        
        Public Event GetExpiringSerials_NewCompleted As GetExpiringSerials_NewCompletedEventHandler
        
        Public Event GetSerialNumberBySOWCompleted As GetSerialNumberBySOWCompletedEventHandler
        
        Public Event DeleteSerialNumberBySOWCompleted As DeleteSerialNumberBySOWCompletedEventHandler
        
        ''' <summary>
        ''' A GetTokenizedDataBySerial read that must follow the copy should start from this
        ''' handler.
        ''' </summary>
        Public Event CopyRemoteAuthToTokenCompleted As CopyRemoteAuthToTokenCompletedEventHandler
        
        Public Event GetTokenizedDataBySerialCompleted As GetTokenizedDataBySerialCompletedEventHandler
        
        Public Event GetSerialNumberByGUIDCompleted As GetSerialNumberByGUIDCompletedEventHandler
        
        Public Event ReturnNextSerialSeedCompleted As ReturnNextSerialSeedCompletedEventHandler
        
        Public Event TransferSerialNumberCompleted As TransferSerialNumberCompletedEventHandler
        
        Public Event DoesSerialExistLocalCompleted As DoesSerialExistLocalCompletedEventHandler
        
        Public Event DoesSerialExistReturnCustGUIDCompleted As DoesSerialExistReturnCustGUIDCompletedEventHandler
        
        Public Event GetSerialsWithCustomerCompleted As GetSerialsWithCustomerCompletedEventHandler
        
        Public Event GetDuplicateSerialsCompleted As GetDuplicateSerialsCompletedEventHandler
        
        Public Event InsertXREF_ContactItemCompleted As InsertXREF_ContactItemCompletedEventHandler
        
        Public Event UpdateXREF_ContactItemCompleted As UpdateXREF_ContactItemCompletedEventHandler
        
        Public Event GetXREF_ContactItemCompleted As GetXREF_ContactItemCompletedEventHandler
        
        Public Event DeleteXREF_ContactItemCompleted As DeleteXREF_ContactItemCompletedEventHandler
        
        Public Event GetXREF_GetFirstContactXREFRecordCompleted As GetXREF_GetFirstContactXREFRecordCompletedEventHandler
        
        Public Event GetXREF_ContactGetAllByCustCompleted As GetXREF_ContactGetAllByCustCompletedEventHandler
        
        Public Event GetXREF_ContactGetAllByContactCompleted As GetXREF_ContactGetAllByContactCompletedEventHandler
        
        Public Event GetContactPhoneTypeCompleted As GetContactPhoneTypeCompletedEventHandler
        
        Public Event GetContactAddressTypeCompleted As GetContactAddressTypeCompletedEventHandler
        
        Public Event GetContactEmailTypeCompleted As GetContactEmailTypeCompletedEventHandler
        
        Public Event InsertContactItemCompleted As InsertContactItemCompletedEventHandler
        
        Public Event UpdateContactItemCompleted As UpdateContactItemCompletedEventHandler
        
        Public Event UpdateContactItemFirstLastNameCompleted As UpdateContactItemFirstLastNameCompletedEventHandler
        
        Public Event GetContactItemDataCompleted As GetContactItemDataCompletedEventHandler
        
        Public Event GetShippingContactItemDataCompleted As GetShippingContactItemDataCompletedEventHandler
        
        Public Event GetPrimaryContactDataShortCompleted As GetPrimaryContactDataShortCompletedEventHandler
        
        Public Event GetBillingContactItemDataCompleted As GetBillingContactItemDataCompletedEventHandler
        
        Public Event DeleteContactItemCompleted As DeleteContactItemCompletedEventHandler
        
        Public Event GetContactListCustomerCompleted As GetContactListCustomerCompletedEventHandler
        
        ''' <summary>
        ''' V2 without an underscore is part of the event name. It is separate from
        ''' GetContactListCustomerCompleted.
        ''' </summary>
        Public Event GetContactListCustomerV2Completed As GetContactListCustomerV2CompletedEventHandler
        
        Public Event GetContactsAllCompleted As GetContactsAllCompletedEventHandler
        
        ''' <summary>
        ''' An UpdateContactToPrimary call that depends on this answer should start from this
        ''' handler.
        ''' </summary>
        Public Event DoesPrimaryContactExistCompleted As DoesPrimaryContactExistCompletedEventHandler
        
        Public Event CheckContactStatusCompleted As CheckContactStatusCompletedEventHandler
        
        Public Event GetContactTypePickListCompleted As GetContactTypePickListCompletedEventHandler
        
        Public Event UpdateContactToPrimaryCompleted As UpdateContactToPrimaryCompletedEventHandler
        
        Public Event GetContactBasicMigrationListCompleted As GetContactBasicMigrationListCompletedEventHandler
        
        Public Event UpdateContactToShippingContactCompleted As UpdateContactToShippingContactCompletedEventHandler
        
        Public Event UpdateContactToBillingContactCompleted As UpdateContactToBillingContactCompletedEventHandler
        
        Public Event InsertCustomerNotesCompleted As InsertCustomerNotesCompletedEventHandler
        
        Public Event UpdateCustomerNotesCompleted As UpdateCustomerNotesCompletedEventHandler
        
        Public Event GetCustomerNotesByCustomerCompleted As GetCustomerNotesByCustomerCompletedEventHandler
        
        Public Event InsertOSLCompleted As InsertOSLCompletedEventHandler
        
        Public Event UpdateOSLCompleted As UpdateOSLCompletedEventHandler
        
        Public Event UpdateOSLStatusCompleted As UpdateOSLStatusCompletedEventHandler
        
        Public Event GetOSLDataCompleted As GetOSLDataCompletedEventHandler
        
        Public Event GetOSLListAllCompleted As GetOSLListAllCompletedEventHandler
        
        ''' <summary>
        ''' Deleting all OSL rows raises this event. A single delete raises DeleteOSLCompleted.
        ''' </summary>
        Public Event DeleteAllOSLCompleted As DeleteAllOSLCompletedEventHandler
        
        Public Event DeleteOSLCompleted As DeleteOSLCompletedEventHandler
        
        Public Event InsertAnestSerialCompleted As InsertAnestSerialCompletedEventHandler
        
        Public Event UpdateAnestSerialCompleted As UpdateAnestSerialCompletedEventHandler
        
        Public Event TransferAnestSerialCompleted As TransferAnestSerialCompletedEventHandler
        
        Public Event GetAnestSerialDataCompleted As GetAnestSerialDataCompletedEventHandler
        
        ''' <summary>
        ''' ANEST in capitals is part of how the event name is written. Case is ignored, so any
        ''' capitalisation of those letters works in handler code.
        ''' </summary>
        Public Event DoesImportedANESTSerialExistCompleted As DoesImportedANESTSerialExistCompletedEventHandler
        
        Public Event GetAnestSerialListAllCompleted As GetAnestSerialListAllCompletedEventHandler
        
        Public Event DeleteAnestSerialCompleted As DeleteAnestSerialCompletedEventHandler
        
        Public Event GetAnestSerialByCustomerCompleted As GetAnestSerialByCustomerCompletedEventHandler
        
        Public Event GetAnestSerialByCustomerRetrieveCompleted As GetAnestSerialByCustomerRetrieveCompletedEventHandler
        
        Public Event GetAnestSerialDataBySerialCompleted As GetAnestSerialDataBySerialCompletedEventHandler
        
        Public Event InsertAnestSerialHistoryCompleted As InsertAnestSerialHistoryCompletedEventHandler
        
        Public Event UpdateAnestSerialHistoryCompleted As UpdateAnestSerialHistoryCompletedEventHandler
        
        Public Event GetAnestSerialHistoryDataCompleted As GetAnestSerialHistoryDataCompletedEventHandler
        
        Public Event DoesImportedANESTSerialHistoryExistCompleted As DoesImportedANESTSerialHistoryExistCompletedEventHandler
        
        Public Event GetAnestSerialHistoryListAllCompleted As GetAnestSerialHistoryListAllCompletedEventHandler
        
        Public Event DeleteAnestSerialHistoryCompleted As DeleteAnestSerialHistoryCompletedEventHandler
        
        Public Event GetAnestSerialHistoryByCustomerCompleted As GetAnestSerialHistoryByCustomerCompletedEventHandler
        
        Public Event GetAnestSerialHistoryDataBySerialCompleted As GetAnestSerialHistoryDataBySerialCompletedEventHandler
        
        Public Event GetLocationDataCompleted As GetLocationDataCompletedEventHandler
        
        Public Event InsertLocationCompleted As InsertLocationCompletedEventHandler
        
        Public Event EditLocationCompleted As EditLocationCompletedEventHandler
        
        Public Event GetLocationsByCustomerCompleted As GetLocationsByCustomerCompletedEventHandler
        
        Public Event GetLocationsAllCompleted As GetLocationsAllCompletedEventHandler
        
        Public Event DeleteLocationCompleted As DeleteLocationCompletedEventHandler
        
        Public Event GetLockSerialDataCompleted As GetLockSerialDataCompletedEventHandler
        
        Public Event InsertLockSerialCompleted As InsertLockSerialCompletedEventHandler
        
        ''' <summary>
        ''' The lowercase l is part of how the event name is written. Case is ignored, so a Handles
        ''' clause naming EditLockSerialCompleted resolves to this event.
        ''' </summary>
        Public Event EditlockSerialCompleted As EditlockSerialCompletedEventHandler
        
        Public Event GetLockSerialByCustomerDistinctCompleted As GetLockSerialByCustomerDistinctCompletedEventHandler
        
        Public Event GetLockSerialByCustomerCompleted As GetLockSerialByCustomerCompletedEventHandler
        
        Public Event GetLockSerialBySerialCompleted As GetLockSerialBySerialCompletedEventHandler
        
        Public Event Lock_Serial_CleanUpSerialNumberCompleted As Lock_Serial_CleanUpSerialNumberCompletedEventHandler
        
        ''' <summary>
        ''' A lock serial insert that depends on this answer should start from this handler.
        ''' </summary>
        Public Event DoesLockSerialExistCompleted As DoesLockSerialExistCompletedEventHandler
        
        Public Event DeleteLockSerialCompleted As DeleteLockSerialCompletedEventHandler
        
        Public Event GetLockSerialByCustomerUnAssignedCompleted As GetLockSerialByCustomerUnAssignedCompletedEventHandler
        
        Public Event GetLockSerialAllCompleted As GetLockSerialAllCompletedEventHandler
        
        Public Event GetLockSerialAllDistinctCompleted As GetLockSerialAllDistinctCompletedEventHandler
        
        ''' <summary>
        ''' The lowercase l is kept here too. UpdateLockSerialWithProductSerialCompleted in handler
        ''' code resolves to this event.
        ''' </summary>
        Public Event UpdatelockSerialWithProductSerialCompleted As UpdatelockSerialWithProductSerialCompletedEventHandler
        
        Public Event InsertProductListItemCompleted As InsertProductListItemCompletedEventHandler
        
        Public Event UpdateProductListItemCompleted As UpdateProductListItemCompletedEventHandler
        
        ''' <summary>
        ''' The underscore is part of the event name. Handler code must spell
        ''' ProductListItem_ExcludeSeatFromCountCompleted.
        ''' </summary>
        Public Event ProductListItem_ExcludeSeatFromCountCompleted As ProductListItem_ExcludeSeatFromCountCompletedEventHandler
        
        Public Event TransferProductListItemCompleted As TransferProductListItemCompletedEventHandler
        
        Public Event GetProductListItemDataCompleted As GetProductListItemDataCompletedEventHandler
        
        Public Event GetProductListCustomerCompleted As GetProductListCustomerCompletedEventHandler
        
        Public Event GetProductListCustomerV2Completed As GetProductListCustomerV2CompletedEventHandler
        
        Public Event GetProductListAllBundledRecordsCompleted As GetProductListAllBundledRecordsCompletedEventHandler
        
        ''' <summary>
        ''' Debug completions arrive only here, apart from BreakdownProductListCustomerV2Completed.
        ''' </summary>
        Public Event BreakdownProductListCustomerV2DebugCompleted As BreakdownProductListCustomerV2DebugCompletedEventHandler
        
        Public Event BreakdownProductListCustomerV2Completed As BreakdownProductListCustomerV2CompletedEventHandler
        
        Public Event GetCurrentProductListCustomerV2Completed As GetCurrentProductListCustomerV2CompletedEventHandler
        
        Public Event GetProductListMaintCustomerCompleted As GetProductListMaintCustomerCompletedEventHandler
        
        Public Event GetProductListBySOWCompleted As GetProductListBySOWCompletedEventHandler
        
        Public Event GetProductListBySOWWithDateCreatedCompleted As GetProductListBySOWWithDateCreatedCompletedEventHandler
        
        Public Event GetProductListAllCompleted As GetProductListAllCompletedEventHandler
        
        Public Event GetProductListAllExcludedCompleted As GetProductListAllExcludedCompletedEventHandler
        
        Public Event GetProductListAllUnAssignedCompleted As GetProductListAllUnAssignedCompletedEventHandler
        
        Public Event DeleteProductListItemCompleted As DeleteProductListItemCompletedEventHandler
        
        ''' <summary>
        ''' The lowercase b is part of how the event name is written. Case is ignored, so
        ''' DeleteProductListItemBySOWCompleted names this same event.
        ''' </summary>
        Public Event DeleteProductListItembySOWCompleted As DeleteProductListItembySOWCompletedEventHandler
        
        Public Event UpdateInstalledSoftwareDataCompleted As UpdateInstalledSoftwareDataCompletedEventHandler
        
        Public Event GetAllInstalledSoftwareDataCompleted As GetAllInstalledSoftwareDataCompletedEventHandler
        
        Public Event DeleteInstalledSoftwareDataCompleted As DeleteInstalledSoftwareDataCompletedEventHandler
        
        Public Event GetInstalledSoftwareDataCompleted As GetInstalledSoftwareDataCompletedEventHandler
        
        Public Event GetCustEmailAddressCompleted As GetCustEmailAddressCompletedEventHandler
        
        Public Event InsertCustEmailAddressCompleted As InsertCustEmailAddressCompletedEventHandler
        
        Public Event EditCustEmailAddressCompleted As EditCustEmailAddressCompletedEventHandler
        
        Public Event GetCustEmailAddressByCustomerCompleted As GetCustEmailAddressByCustomerCompletedEventHandler
        
        Public Event GetCustEmailAddressAllCompleted As GetCustEmailAddressAllCompletedEventHandler
        
        Public Event DeleteCustEmailAddressCompleted As DeleteCustEmailAddressCompletedEventHandler
        
        ''' <summary>
        ''' The event keeps the spelling MarkAsValide. Handler code must use that spelling.
        ''' </summary>
        Public Event MarkAsValideCustEmailAddressCompleted As MarkAsValideCustEmailAddressCompletedEventHandler
        
        Public Event GetCustEmailAddressNotValidatedCompleted As GetCustEmailAddressNotValidatedCompletedEventHandler
        
        Public Event GetUserToDoListDataCompleted As GetUserToDoListDataCompletedEventHandler
        
        Public Event InsertUserToDoListCompleted As InsertUserToDoListCompletedEventHandler
        
        Public Event EditUserToDoListCompleted As EditUserToDoListCompletedEventHandler
        
        Public Event GetUserToDoListAllCompleted As GetUserToDoListAllCompletedEventHandler
        
        Public Event GetUserToDoListAllNotCompleteCompleted As GetUserToDoListAllNotCompleteCompletedEventHandler
        
        Public Event GetUserToDoListAllNotCompleteReminderDueCompleted As GetUserToDoListAllNotCompleteReminderDueCompletedEventHandler
        
        Public Event GetUserToDoListAllNotCompleteOverDueCompleted As GetUserToDoListAllNotCompleteOverDueCompletedEventHandler
        
        Public Event DeleteUserToDoListCompleted As DeleteUserToDoListCompletedEventHandler
        
        ''' <summary>
        ''' Marking an item done raises this event. An edit raises EditUserToDoListCompleted
        ''' instead.
        ''' </summary>
        Public Event MarkAsDoneUserToDoListItemCompleted As MarkAsDoneUserToDoListItemCompletedEventHandler
        
        Public Event GetUserToDoListCategoriesCompleted As GetUserToDoListCategoriesCompletedEventHandler
        
        Public Event GetErrorReportDataCompleted As GetErrorReportDataCompletedEventHandler
        
        Public Event InsertErrorReportCompleted As InsertErrorReportCompletedEventHandler
        
        Public Event EditErrorReportCompleted As EditErrorReportCompletedEventHandler
        
        Public Event GetErrorDataAllBySerialCompleted As GetErrorDataAllBySerialCompletedEventHandler
        
        Public Event GetErrorDataAllByCustomerCompleted As GetErrorDataAllByCustomerCompletedEventHandler
        
        Public Event DeleteErrorReportCompleted As DeleteErrorReportCompletedEventHandler
        
        ''' <summary>
        ''' Resolving an error report raises this event, not EditErrorReportCompleted.
        ''' </summary>
        Public Event MarkAsResolvedErrorReportDataCompleted As MarkAsResolvedErrorReportDataCompletedEventHandler
        
        Public Event GetEnhancedStackTraceDataCompleted As GetEnhancedStackTraceDataCompletedEventHandler
        
        Public Event InsertEnhancedStackTraceCompleted As InsertEnhancedStackTraceCompletedEventHandler
        
        Public Event EditEnhancedStackTraceCompleted As EditEnhancedStackTraceCompletedEventHandler
        
        Public Event GetEnhancedStackTraceByErrorCompleted As GetEnhancedStackTraceByErrorCompletedEventHandler
        
        Public Event DeleteEnhancedStackTraceCompleted As DeleteEnhancedStackTraceCompletedEventHandler
        
        Public Event GetParameterStackTraceDataCompleted As GetParameterStackTraceDataCompletedEventHandler
        
        Public Event InsertParameterStackTraceCompleted As InsertParameterStackTraceCompletedEventHandler
        
        Public Event EditParameterStackTraceCompleted As EditParameterStackTraceCompletedEventHandler
        
        Public Event GetParameterStackTraceByErrorCompleted As GetParameterStackTraceByErrorCompletedEventHandler
        
        Public Event DeleteParameterStackTraceCompleted As DeleteParameterStackTraceCompletedEventHandler
        
        Public Event GetCustomerWatchListDataCompleted As GetCustomerWatchListDataCompletedEventHandler
        
        Public Event InsertCustomerWatchListCompleted As InsertCustomerWatchListCompletedEventHandler
        
        Public Event EditCustomerWatchListCompleted As EditCustomerWatchListCompletedEventHandler
        
        ''' <summary>
        ''' Deactivating a watch list raises this event. Deleting one raises
        ''' DeleteCustomerWatchListCompleted.
        ''' </summary>
        Public Event DeactivateCustomerWatchListCompleted As DeactivateCustomerWatchListCompletedEventHandler
        
        Public Event GetCustomerWatchListAllCompleted As GetCustomerWatchListAllCompletedEventHandler
        
        Public Event GetCustomerWatchListActiveByUserCompleted As GetCustomerWatchListActiveByUserCompletedEventHandler
        
        Public Event GetCustomerWatchListAllByUserCompleted As GetCustomerWatchListAllByUserCompletedEventHandler
        
        Public Event DeleteCustomerWatchListCompleted As DeleteCustomerWatchListCompletedEventHandler
        
        Public Event GetCustomerWatchListCategoriesCompleted As GetCustomerWatchListCategoriesCompletedEventHandler
        
        Public Event GetAvailableWatchListsCompleted As GetAvailableWatchListsCompletedEventHandler
        
        Public Event InsertSourceControlFileBatchCompleted As InsertSourceControlFileBatchCompletedEventHandler
        
        Public Event UpdateSourceControlFileCompleted As UpdateSourceControlFileCompletedEventHandler
        
        Public Event UpdateSourceControlFileProjectNameCompleted As UpdateSourceControlFileProjectNameCompletedEventHandler
        
        Public Event UpdateSourceControlFileSubProject1Completed As UpdateSourceControlFileSubProject1CompletedEventHandler
        
        Public Event UpdateSourceControlFileSubProject2Completed As UpdateSourceControlFileSubProject2CompletedEventHandler
        
        ''' <summary>
        ''' Check-out status changes arrive only here. A handler for
        ''' UpdateSourceControlFileCompleted does not run for them.
        ''' </summary>
        Public Event UpdateSourceControlFileCheckOutStatusCompleted As UpdateSourceControlFileCheckOutStatusCompletedEventHandler
        
        Public Event GetSourceControlFileCompleted As GetSourceControlFileCompletedEventHandler
        
        Public Event GetSourceControlFileByNameCompleted As GetSourceControlFileByNameCompletedEventHandler
        
        Public Event GetSourceControlFileByProjectCompleted As GetSourceControlFileByProjectCompletedEventHandler
        
        Public Event GetSourceControlFileByProjectExactCompleted As GetSourceControlFileByProjectExactCompletedEventHandler
        
        Public Event GetSourceControlFileByProjectSub1ExactCompleted As GetSourceControlFileByProjectSub1ExactCompletedEventHandler
        
        Public Event GetSourceControlFileByProjectSub2ExactCompleted As GetSourceControlFileByProjectSub2ExactCompletedEventHandler
        
        Public Event GetSourceControlFileBySubProject1Completed As GetSourceControlFileBySubProject1CompletedEventHandler
        
        Public Event GetSourceControlFileBySubProject2Completed As GetSourceControlFileBySubProject2CompletedEventHandler
        
        Public Event GetSourceControlFileAllCompleted As GetSourceControlFileAllCompletedEventHandler
        
        Public Event DeleteSourceControlFileCompleted As DeleteSourceControlFileCompletedEventHandler
        
        ''' <summary>
        ''' An insert that depends on this answer should start from this handler.
        ''' </summary>
        Public Event DoesSourceControlFileExistCompleted As DoesSourceControlFileExistCompletedEventHandler
        
        Public Event GetSourceControlFileAllProjectListCompleted As GetSourceControlFileAllProjectListCompletedEventHandler
        
        Public Event GetSourceControlFileAllProjectListLevel1Completed As GetSourceControlFileAllProjectListLevel1CompletedEventHandler
        
        Public Event GetSourceControlFileAllProjectListLevel2Completed As GetSourceControlFileAllProjectListLevel2CompletedEventHandler
        
        Public Event InsertSourceControlFileRequestCompleted As InsertSourceControlFileRequestCompletedEventHandler
        
        Public Event UpdateSourceControlFileRequestCompleted As UpdateSourceControlFileRequestCompletedEventHandler
        
        Public Event GetSourceControlFileRequestCompleted As GetSourceControlFileRequestCompletedEventHandler
        
        Public Event GetSourceControlFileRequestAllPendingRequestsCompleted As GetSourceControlFileRequestAllPendingRequestsCompletedEventHandler
        
        Public Event DeleteSourceControlFileRequestCompleted As DeleteSourceControlFileRequestCompletedEventHandler
        
        Public Event InsertMachineCompleted As InsertMachineCompletedEventHandler
        
        Public Event UpdateMachineCompleted As UpdateMachineCompletedEventHandler
        
        ''' <summary>
        ''' The lowercase d is part of how the event name is written. Case is ignored, so
        ''' MoveCustomerAttachedDataCompleted names this same event.
        ''' </summary>
        Public Event MoveCustomerAttacheddataCompleted As MoveCustomerAttacheddataCompletedEventHandler
        
        Public Event GetMachineDataCompleted As GetMachineDataCompletedEventHandler
        
        Public Event GetMachineListAllCompleted As GetMachineListAllCompletedEventHandler
        
        Public Event GetMachineListByCustMiniCompleted As GetMachineListByCustMiniCompletedEventHandler
        
        Public Event GetMachineListByCustCompleted As GetMachineListByCustCompletedEventHandler
        
        Public Event SearchMachineListBySerialCompleted As SearchMachineListBySerialCompletedEventHandler
        
        Public Event InsertSuffixCompleted As InsertSuffixCompletedEventHandler
        
        Public Event UpdateSuffixCompleted As UpdateSuffixCompletedEventHandler
        
        Public Event GetSuffixCompleted As GetSuffixCompletedEventHandler
        
        Public Event GetSuffixListAllCompleted As GetSuffixListAllCompletedEventHandler
        
        Public Event DeleteSuffixCompleted As DeleteSuffixCompletedEventHandler
        
        Public Event InsertPrefixCompleted As InsertPrefixCompletedEventHandler
        
        Public Event UpdatePrefixCompleted As UpdatePrefixCompletedEventHandler
        
        Public Event GetPrefixCompleted As GetPrefixCompletedEventHandler
        
        Public Event GetPrefixListAllCompleted As GetPrefixListAllCompletedEventHandler
        
        Public Event DeletePrefixCompleted As DeletePrefixCompletedEventHandler
        
        Public Event InsertAddressTypeCompleted As InsertAddressTypeCompletedEventHandler
        
        Public Event UpdateAddressTypeCompleted As UpdateAddressTypeCompletedEventHandler
        
        Public Event GetAddressTypeCompleted As GetAddressTypeCompletedEventHandler
        
        Public Event GetAddressTypeListAllCompleted As GetAddressTypeListAllCompletedEventHandler
        
        Public Event DeleteAddressTypeCompleted As DeleteAddressTypeCompletedEventHandler
        
        Public Event InsertPhoneTypeCompleted As InsertPhoneTypeCompletedEventHandler
        
        Public Event UpdatePhoneTypeCompleted As UpdatePhoneTypeCompletedEventHandler
        
        Public Event GetPhoneTypeCompleted As GetPhoneTypeCompletedEventHandler
        
        Public Event GetPhoneTypeListAllCompleted As GetPhoneTypeListAllCompletedEventHandler
        
        Public Event DeletePhoneTypeCompleted As DeletePhoneTypeCompletedEventHandler
        
        Public Event InsertEmailTypeCompleted As InsertEmailTypeCompletedEventHandler
        
        Public Event UpdateEmailTypeCompleted As UpdateEmailTypeCompletedEventHandler
        
        Public Event GetEmailTypeCompleted As GetEmailTypeCompletedEventHandler
        
        Public Event GetEmailTypeListAllCompleted As GetEmailTypeListAllCompletedEventHandler
        
        Public Event DeleteEmailTypeCompleted As DeleteEmailTypeCompletedEventHandler
        
        Public Event InsertProductGroupCompleted As InsertProductGroupCompletedEventHandler
        
        Public Event UpdateProductGroupCompleted As UpdateProductGroupCompletedEventHandler
        
        Public Event GetProductGroupDataCompleted As GetProductGroupDataCompletedEventHandler
        
        Public Event GetProductGroupListAllCompleted As GetProductGroupListAllCompletedEventHandler
        
        Public Event DeleteProductGroupCompleted As DeleteProductGroupCompletedEventHandler
        
        Public Event InsertKBCompleted As InsertKBCompletedEventHandler
        
        Public Event UpdateKBCompleted As UpdateKBCompletedEventHandler
        
        Public Event GetKBDataCompleted As GetKBDataCompletedEventHandler
        
        Public Event GetKBListAllCompleted As GetKBListAllCompletedEventHandler
        
        Public Event DeleteKBCompleted As DeleteKBCompletedEventHandler
        
        Public Event GetRemoteAuthDataCompleted As GetRemoteAuthDataCompletedEventHandler
        
        Public Event InsertRemoteAuthCompleted As InsertRemoteAuthCompletedEventHandler
        
        Public Event EditRemoteAuthCompleted As EditRemoteAuthCompletedEventHandler
        
        ''' <summary>
        ''' Distinct from GetSerialNumberLog_NewCompleted; a handler on one never receives the
        ''' other's results.
        ''' </summary>
        Public Event GetSerialNumberLogCompleted As GetSerialNumberLogCompletedEventHandler
        
        ''' <summary>
        ''' Unversioned search results arrive only here. SearchForSerialNumber_New reports on its
        ''' own event.
        ''' </summary>
        Public Event SearchForSerialNumberCompleted As SearchForSerialNumberCompletedEventHandler
        
        ''' <summary>
        ''' Unversioned customer key answers arrive only here, apart from
        ''' GetCustGUIDFromSerial_NewCompleted.
        ''' </summary>
        Public Event GetCustGUIDFromSerialCompleted As GetCustGUIDFromSerialCompletedEventHandler
        
        ''' <summary>
        ''' A Handles clause or AddHandler for this event must spell the leading underscore. It is a
        ''' different event from DoesZALRELIOSerialExist_NewCompleted.
        ''' </summary>
        Public Event _DoesZALRELIOSerialExistCompleted As _DoesZALRELIOSerialExistCompletedEventHandler
        
        Public Event GetRemoteAuthByCustomerCompleted As GetRemoteAuthByCustomerCompletedEventHandler
        
        Public Event GetRemoteAuthByPermAuthCompleted As GetRemoteAuthByPermAuthCompletedEventHandler
        
        Public Event GetRemoteAuthBySerialCompleted As GetRemoteAuthBySerialCompletedEventHandler
        
        ''' <summary>
        ''' A Handles clause or AddHandler for this event must spell the leading underscore. It is a
        ''' different event from DoesSerialExist_NewCompleted.
        ''' </summary>
        Public Event _DoesSerialExistCompleted As _DoesSerialExistCompletedEventHandler
        
        Public Event GetCurrentCloudNestServerStatusMessageCompleted As GetCurrentCloudNestServerStatusMessageCompletedEventHandler
        
        Public Event UpdateDefaultCloudNestServerStatusMessageCompleted As UpdateDefaultCloudNestServerStatusMessageCompletedEventHandler
        
        ''' <summary>
        ''' Setting the current status raises this event. A reset to default raises
        ''' SetCloudNestServerStatusToDefaultCompleted.
        ''' </summary>
        Public Event SetCurrentCloudNestServerStatusCompleted As SetCurrentCloudNestServerStatusCompletedEventHandler
        
        Public Event SetCloudNestServerStatusToDefaultCompleted As SetCloudNestServerStatusToDefaultCompletedEventHandler
        
        Public Event InsertServerMapDataCompleted As InsertServerMapDataCompletedEventHandler
        
        Public Event UpdateServerMapDataCompleted As UpdateServerMapDataCompletedEventHandler
        
        Public Event DeleteServerMapDataCompleted As DeleteServerMapDataCompletedEventHandler
        
        Public Event GetServerMapDataCompleted As GetServerMapDataCompletedEventHandler
        
        ''' <summary>
        ''' The event name spells Cloudnest, matching its field. A case-sensitive search for
        ''' CloudNest misses it.
        ''' </summary>
        Public Event CloudnestServerCheckInCompleted As CloudnestServerCheckInCompletedEventHandler
        
        ''' <summary>
        ''' Completions of the Long variant arrive only here. A handler for
        ''' CloudnestServerCheckInCompleted does not run for them.
        ''' </summary>
        Public Event CloudnestServerCheckInLongCompleted As CloudnestServerCheckInLongCompletedEventHandler
        
        Public Event InformNestServerIPCompleted As InformNestServerIPCompletedEventHandler
        
        Public Event UpdateNestServerIPAddressCompleted As UpdateNestServerIPAddressCompletedEventHandler
        
        Public Event GetNestServerIPAddressDataCompleted As GetNestServerIPAddressDataCompletedEventHandler
        
        Public Event InsertNestServerIPAddressCompleted As InsertNestServerIPAddressCompletedEventHandler
        
        Public Event GetCustomerDataCompleted As GetCustomerDataCompletedEventHandler
        
        Public Event InsertCustomerCompleted As InsertCustomerCompletedEventHandler
        
        Public Event InsertCustomerArchiveCompleted As InsertCustomerArchiveCompletedEventHandler
        
        Public Event InsertCustomerBasicCompleted As InsertCustomerBasicCompletedEventHandler
        
        Public Event EditCustomerCompleted As EditCustomerCompletedEventHandler
        
        Public Event UpdateCustomerLegacyNotesCompleted As UpdateCustomerLegacyNotesCompletedEventHandler
        
        Public Event UpdateCustomerWithLocationGUIDCompleted As UpdateCustomerWithLocationGUIDCompletedEventHandler
        
        ''' <summary>
        ''' Overlapping SearchCompany calls raise this event once each, in any order. A handler that
        ''' fills a result grid should ignore replies to superseded queries.
        ''' </summary>
        Public Event SearchCompanyCompleted As SearchCompanyCompletedEventHandler
        
        ''' <summary>
        ''' Fuzzy search results arrive only here, apart from SearchCompanyCompleted.
        ''' </summary>
        Public Event SearchCompanyFuzzyCompleted As SearchCompanyFuzzyCompletedEventHandler
        
        Public Event ReturnCompaniesWithOneContactCompleted As ReturnCompaniesWithOneContactCompletedEventHandler
        
        Public Event Custom_Query_AdditionContactDataRecoveryCompleted As Custom_Query_AdditionContactDataRecoveryCompletedEventHandler
        
        Public Event Custom_Query_CustomersRequiringPurchasedProductVerificationCompleted As Custom_Query_CustomersRequiringPurchasedProductVerificationCompletedEventHandler
        
        Public Event SearchCompanyExtendedCompleted As SearchCompanyExtendedCompletedEventHandler
        
        Public Event SearchCompanyBySerialCompleted As SearchCompanyBySerialCompletedEventHandler
        
        Public Event SearchCompanyBySerialExtendedCompleted As SearchCompanyBySerialExtendedCompletedEventHandler
        
        Public Event GetCustomerPickListCompleted As GetCustomerPickListCompletedEventHandler
        
        Public Event GetCustomerPickListExtendedCompleted As GetCustomerPickListExtendedCompletedEventHandler
        
        Public Event DeleteCustomerCompleted As DeleteCustomerCompletedEventHandler
        
        Public Event DeleteCustomerArchiveCompleted As DeleteCustomerArchiveCompletedEventHandler
        
        ''' <summary>
        ''' Marking a customer clean raises this event. ResetCleanStatus reports on its own event.
        ''' </summary>
        Public Event MarkCleanCustomerCompleted As MarkCleanCustomerCompletedEventHandler
        
        Public Event GetCustomerNameCompleted As GetCustomerNameCompletedEventHandler
        
        Public Event GetCustomerPickListCleanCompleted As GetCustomerPickListCleanCompletedEventHandler
        
        Public Event SearchCompanyCleanCompleted As SearchCompanyCleanCompletedEventHandler
        
        Public Event GetCustomerCompareListCleanCompleted As GetCustomerCompareListCleanCompletedEventHandler
        
        Public Event GetFullCustomerPickNameCompareCompleted As GetFullCustomerPickNameCompareCompletedEventHandler
        
        Public Event ResetCleanStatusCompleted As ResetCleanStatusCompletedEventHandler
        
        ''' <summary>
        ''' The lowercase f is part of how the event name is written. Case is ignored, so
        ''' GetCustomerGUIDFromMachineCompleted names this same event.
        ''' </summary>
        Public Event GetCustomerGUIDfromMachineCompleted As GetCustomerGUIDfromMachineCompletedEventHandler
        
        Public Event GetCustomerListAllCompleted As GetCustomerListAllCompletedEventHandler
        
        Public Event GetCustomerListAllConnectedDataCompleted As GetCustomerListAllConnectedDataCompletedEventHandler
        
        Public Event GetCustomerListWithTicketsCompleted As GetCustomerListWithTicketsCompletedEventHandler
        
        Public Event GetProspectListCompleted As GetProspectListCompletedEventHandler
        
        Public Event RetrieveCustomerLockLogAllWithCountCompleted As RetrieveCustomerLockLogAllWithCountCompletedEventHandler
        
        Public Event RetrieveCustomerLockLogAllCompleted As RetrieveCustomerLockLogAllCompletedEventHandler
        
        ''' <summary>
        ''' The underscore is part of the event name. A count delivered here may not match rows
        ''' delivered by a separate RetrieveCustomerLockLogAll call.
        ''' </summary>
        Public Event RetrieveCustomerLockLog_RecordCountCompleted As RetrieveCustomerLockLog_RecordCountCompletedEventHandler
        
        Public Event RetrieveEntireLockLogCompleted As RetrieveEntireLockLogCompletedEventHandler
        
        Public Event GetExtendedLockLogByLockCompleted As GetExtendedLockLogByLockCompletedEventHandler
        
        ''' <summary>
        ''' Each ExecuteCannedQuery call raises this event once. Overlapping calls arrive in any
        ''' order.
        ''' </summary>
        Public Event ExecuteCannedQueryCompleted As ExecuteCannedQueryCompletedEventHandler
        
        Public Event InsertCustomReportCompleted As InsertCustomReportCompletedEventHandler
        
        Public Event UpdateCustomReportCompleted As UpdateCustomReportCompletedEventHandler
        
        ''' <summary>
        ''' GetCurrentProductCycleData reports here. Reads that need its result should start from
        ''' this handler.
        ''' </summary>
        Public Event GetCurrentProductCycleDataCompleted As GetCurrentProductCycleDataCompletedEventHandler
        
        Public Event GetCustomReportCompleted As GetCustomReportCompletedEventHandler
        
        Public Event GetCustomReportsAllCompleted As GetCustomReportsAllCompletedEventHandler
        
        Public Event GetCustomReportsByContextCompleted As GetCustomReportsByContextCompletedEventHandler
        
        Public Event DeleteCustomReportCompleted As DeleteCustomReportCompletedEventHandler
        
        Public Event GetCustomRequiringUpgradeSupportVerificationCompleted As GetCustomRequiringUpgradeSupportVerificationCompletedEventHandler
        
        Public Event GetCustomPurchasedProductsNotUpgradesRequiringUpgradeSupportVerificationCompleted As GetCustomPurchasedProductsNotUpgradesRequiringUpgradeSupportVerificationCompletedEventHandler
        
        Public Event GetMonitorListAllCompleted As GetMonitorListAllCompletedEventHandler
        
        Public Event GetStatesCompleted As GetStatesCompletedEventHandler
        
        Public Event GetCountriesCompleted As GetCountriesCompletedEventHandler
        
        Public Event InsertCompanyInformationCompleted As InsertCompanyInformationCompletedEventHandler
        
        Public Event UpdateCompanyInformationCompleted As UpdateCompanyInformationCompletedEventHandler
        
        Public Event GetCompanyInformationCompleted As GetCompanyInformationCompletedEventHandler
        
        Public Event GetCompanyInformationAllCompleted As GetCompanyInformationAllCompletedEventHandler
        
        Public Event GetStateListAllCompleted As GetStateListAllCompletedEventHandler
        
        ''' <summary>
        ''' This event is separate from GetStateListAllCompleted. The _s2 part of the name must be
        ''' spelled exactly.
        ''' </summary>
        Public Event Get_s2StateListAllCompleted As Get_s2StateListAllCompletedEventHandler
        
        Public Event DeleteCompanyInformationCompleted As DeleteCompanyInformationCompletedEventHandler
        
        Public Event InsertAutocadProductCompleted As InsertAutocadProductCompletedEventHandler
        
        Public Event UpdateAutocadProductCompleted As UpdateAutocadProductCompletedEventHandler
        
        Public Event GetAutocadProductCompleted As GetAutocadProductCompletedEventHandler
        
        Public Event GetAutocadProductAllCompleted As GetAutocadProductAllCompletedEventHandler
        
        Public Event DeleteAutocadProductCompleted As DeleteAutocadProductCompletedEventHandler
        
        Public Event InsertReportRecipientCompleted As InsertReportRecipientCompletedEventHandler
        
        Public Event UpdateReportRecipientCompleted As UpdateReportRecipientCompletedEventHandler
        
        Public Event GetReportRecipientCompleted As GetReportRecipientCompletedEventHandler
        
        Public Event GetReportRecipientAllCompleted As GetReportRecipientAllCompletedEventHandler
        
        Public Event GetReportRecipientAllByReportCompleted As GetReportRecipientAllByReportCompletedEventHandler
        
        Public Event DeleteReportRecipientCompleted As DeleteReportRecipientCompletedEventHandler
        
        Public Event GetReportRecipientDistributionListCompleted As GetReportRecipientDistributionListCompletedEventHandler
        
        Public Event InsertTagCompleted As InsertTagCompletedEventHandler
        
        Public Event UpdateTagCompleted As UpdateTagCompletedEventHandler
        
        Public Event GetTagCompleted As GetTagCompletedEventHandler
        
        Public Event GetTagsAllCompleted As GetTagsAllCompletedEventHandler
        
        ''' <summary>
        ''' Per-ticket tag results arrive only here, apart from GetTicketsByTagNameCompleted.
        ''' </summary>
        Public Event GetTagsAllPerTicketCompleted As GetTagsAllPerTicketCompletedEventHandler
        
        Public Event DeleteTagCompleted As DeleteTagCompletedEventHandler
        
        Public Event InsertXREF_TagCompleted As InsertXREF_TagCompletedEventHandler
        
        Public Event UpdateXREF_TagCompleted As UpdateXREF_TagCompletedEventHandler
        
        Public Event GetXREF_TagCompleted As GetXREF_TagCompletedEventHandler
        
        Public Event GetXREF_TagAllCompleted As GetXREF_TagAllCompletedEventHandler
        
        Public Event DeleteXREF_TagCompleted As DeleteXREF_TagCompletedEventHandler
        
        Public Event InsertBuildDataCompleted As InsertBuildDataCompletedEventHandler
        
        Public Event UpdateBuildDataCompleted As UpdateBuildDataCompletedEventHandler
        
        Public Event GetBuildDataCompleted As GetBuildDataCompletedEventHandler
        
        Public Event GetBuildDataAllCompleted As GetBuildDataAllCompletedEventHandler
        
        Public Event DeleteBuildDataCompleted As DeleteBuildDataCompletedEventHandler
        
        Public Event GetBuildDataProductEntityCompleted As GetBuildDataProductEntityCompletedEventHandler
        
        Public Event GetBuildDataByProductAndCycleCompleted As GetBuildDataByProductAndCycleCompletedEventHandler
        
        Public Event InsertXREF_CustomerPrimaryToLocationCompleted As InsertXREF_CustomerPrimaryToLocationCompletedEventHandler
        
        Public Event UpdateXREF_CustomerPrimaryToLocationCompleted As UpdateXREF_CustomerPrimaryToLocationCompletedEventHandler
        
        Public Event GetXREF_CustomerPrimaryToLocationCompleted As GetXREF_CustomerPrimaryToLocationCompletedEventHandler
        
        Public Event GetXREF_CustomerPrimaryToLocationListAllCompleted As GetXREF_CustomerPrimaryToLocationListAllCompletedEventHandler
        
        Public Event GetXREF_CustomerPrimaryToLocationListAllForPrimaryCompleted As GetXREF_CustomerPrimaryToLocationListAllForPrimaryCompletedEventHandler
        
        Public Event DeleteXREF_CustomerPrimaryToLocationCompleted As DeleteXREF_CustomerPrimaryToLocationCompletedEventHandler
        
        Public Event InsertAccountFlagCompleted As InsertAccountFlagCompletedEventHandler
        
        Public Event UpdateAccountFlagCompleted As UpdateAccountFlagCompletedEventHandler
        
        Public Event GetAccountFlagCompleted As GetAccountFlagCompletedEventHandler
        
        Public Event GetAccountFlagAllCompleted As GetAccountFlagAllCompletedEventHandler
        
        Public Event GetAccountFlagAllForAccountCompleted As GetAccountFlagAllForAccountCompletedEventHandler
        
        Public Event DeleteAccountFlagCompleted As DeleteAccountFlagCompletedEventHandler
        
        Public Event InsertInterClientMessagesCompleted As InsertInterClientMessagesCompletedEventHandler
        
        Public Event UpdateInterClientMessagesAsProcessedCompleted As UpdateInterClientMessagesAsProcessedCompletedEventHandler
        
        ''' <summary>
        ''' If messages are marked processed after being read, the mark call should start from this
        ''' handler.
        ''' </summary>
        Public Event GetInterClientMessagesByClientCompleted As GetInterClientMessagesByClientCompletedEventHandler
        
        Public Event GetToDoCustomerXRefDataCompleted As GetToDoCustomerXRefDataCompletedEventHandler
        
        ''' <summary>
        ''' An insert of a to-do customer link that depends on this answer should start from this
        ''' handler.
        ''' </summary>
        Public Event IsCustomerAttachedToToDoItemCompleted As IsCustomerAttachedToToDoItemCompletedEventHandler
        
        Public Event InsertToDoCustomerXRefDataCompleted As InsertToDoCustomerXRefDataCompletedEventHandler
        
        ''' <summary>
        ''' EditToDoCustomerXRefData reports only through this event, apart from the insert.
        ''' </summary>
        Public Event EditToDoCustomerXRefDataCompleted As EditToDoCustomerXRefDataCompletedEventHandler
        
    End Class
    
End Namespace
