Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TorraRex
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetToDoCustomerXRefDataByToDoItemCompletedEventHandler(ByVal sender As Object, ByVal e As GetToDoCustomerXRefDataByToDoItemCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub IsContactAlreadyAttachedToCustomerCompletedEventHandler(ByVal sender As Object, ByVal e As IsContactAlreadyAttachedToCustomerCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteToDoCustomerXRefDataCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertWebLeadsCompletedEventHandler(ByVal sender As Object, ByVal e As InsertWebLeadsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateWebLeadsCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateWebLeadsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetWebLeadsCompletedEventHandler(ByVal sender As Object, ByVal e As GetWebLeadsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertInstalledSoftwareDataCompletedEventHandler(ByVal sender As Object, ByVal e As InsertInstalledSoftwareDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetPRTestingAssigneeCompletedEventHandler(ByVal sender As Object, ByVal e As GetPRTestingAssigneeCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetPRTestingAssigneeAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetPRTestingAssigneeAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeletePRTestingAssigneeCompletedEventHandler(ByVal sender As Object, ByVal e As DeletePRTestingAssigneeCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertPRNoteCompletedEventHandler(ByVal sender As Object, ByVal e As InsertPRNoteCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdatePRNoteCompletedEventHandler(ByVal sender As Object, ByVal e As UpdatePRNoteCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetPRNoteDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetPRNoteDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetPRNoteListAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetPRNoteListAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeletePRNoteCompletedEventHandler(ByVal sender As Object, ByVal e As DeletePRNoteCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertPRListCompletedEventHandler(ByVal sender As Object, ByVal e As InsertPRListCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdatePRListCompletedEventHandler(ByVal sender As Object, ByVal e As UpdatePRListCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeactivatePRListCompletedEventHandler(ByVal sender As Object, ByVal e As DeactivatePRListCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetPRListDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetPRListDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetPRListAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetPRListAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeletePRListCompletedEventHandler(ByVal sender As Object, ByVal e As DeletePRListCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertPRListItemCompletedEventHandler(ByVal sender As Object, ByVal e As InsertPRListItemCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdatePRListItemCompletedEventHandler(ByVal sender As Object, ByVal e As UpdatePRListItemCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetPRListItemDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetPRListItemDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetPRListItemAllByListCompletedEventHandler(ByVal sender As Object, ByVal e As GetPRListItemAllByListCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeletePRListItemCompletedEventHandler(ByVal sender As Object, ByVal e As DeletePRListItemCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertPRTagListDataCompletedEventHandler(ByVal sender As Object, ByVal e As InsertPRTagListDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdatePRTagListDataCompletedEventHandler(ByVal sender As Object, ByVal e As UpdatePRTagListDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetPRTagListDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetPRTagListDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetPRTagListAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetPRTagListAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeletePRTagListDataCompletedEventHandler(ByVal sender As Object, ByVal e As DeletePRTagListDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetPRTagListUniqueCompletedEventHandler(ByVal sender As Object, ByVal e As GetPRTagListUniqueCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertPRTicketCompletedEventHandler(ByVal sender As Object, ByVal e As InsertPRTicketCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdatePRTicketCompletedEventHandler(ByVal sender As Object, ByVal e As UpdatePRTicketCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetPRTicketDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetPRTicketDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetPRTicketListAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetPRTicketListAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeletePRTicketCompletedEventHandler(ByVal sender As Object, ByVal e As DeletePRTicketCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetSOWDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetSOWDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetSOWDataByNameCompletedEventHandler(ByVal sender As Object, ByVal e As GetSOWDataByNameCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertSOWCompletedEventHandler(ByVal sender As Object, ByVal e As InsertSOWCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub EditSOWCompletedEventHandler(ByVal sender As Object, ByVal e As EditSOWCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateSOWContactInfoProcessedByCustGUIDCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateSOWContactInfoProcessedByCustGUIDCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateSOWDocumentCreateDateCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateSOWDocumentCreateDateCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetSOWsByDocumentCreateDateCompletedEventHandler(ByVal sender As Object, ByVal e As GetSOWsByDocumentCreateDateCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetSOWsByCustomerCompletedEventHandler(ByVal sender As Object, ByVal e As GetSOWsByCustomerCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetSOWsAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetSOWsAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetSOWsAllNotProcessedCompletedEventHandler(ByVal sender As Object, ByVal e As GetSOWsAllNotProcessedCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteSOWCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub ScanSOWFolderCompletedEventHandler(ByVal sender As Object, ByVal e As ScanSOWFolderCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetNextTicketNumCompletedEventHandler(ByVal sender As Object, ByVal e As GetNextTicketNumCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertTicketsNoteCompletedEventHandler(ByVal sender As Object, ByVal e As InsertTicketsNoteCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTicketAncillDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetTicketAncillDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertTicketCompletedEventHandler(ByVal sender As Object, ByVal e As InsertTicketCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateTicketCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateTicketCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTicketCompletedEventHandler(ByVal sender As Object, ByVal e As GetTicketCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTicketNotesCompletedEventHandler(ByVal sender As Object, ByVal e As GetTicketNotesCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTickets_PerUserCompletedEventHandler(ByVal sender As Object, ByVal e As GetTickets_PerUserCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTickets_ByProdSerialNumberCompletedEventHandler(ByVal sender As Object, ByVal e As GetTickets_ByProdSerialNumberCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTickets_PerUser_v2CompletedEventHandler(ByVal sender As Object, ByVal e As GetTickets_PerUser_v2CompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTicketActivityByDateCompletedEventHandler(ByVal sender As Object, ByVal e As GetTicketActivityByDateCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTicketsCompanyContainsCompletedEventHandler(ByVal sender As Object, ByVal e As GetTicketsCompanyContainsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTicketsMachineDownCompletedEventHandler(ByVal sender As Object, ByVal e As GetTicketsMachineDownCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateTicketCustGUIDCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateTicketCustGUIDCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub FixTicketCustGUIDCompletedEventHandler(ByVal sender As Object, ByVal e As FixTicketCustGUIDCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTicketsByCustomerCompletedEventHandler(ByVal sender As Object, ByVal e As GetTicketsByCustomerCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTicketSingleTicketCompletedEventHandler(ByVal sender As Object, ByVal e As GetTicketSingleTicketCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub IsTicketCheckedOutCompletedEventHandler(ByVal sender As Object, ByVal e As IsTicketCheckedOutCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub CheckTicketOutCompletedEventHandler(ByVal sender As Object, ByVal e As CheckTicketOutCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub CheckTicketInCompletedEventHandler(ByVal sender As Object, ByVal e As CheckTicketInCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteTicketCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteTicketCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub CloseTicketCompletedEventHandler(ByVal sender As Object, ByVal e As CloseTicketCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub CleanRMACompletedEventHandler(ByVal sender As Object, ByVal e As CleanRMACompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateRMAGUIDCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateRMAGUIDCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateTicketWithAttachedUserCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateTicketWithAttachedUserCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTicketsByTagNameCompletedEventHandler(ByVal sender As Object, ByVal e As GetTicketsByTagNameCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTicketStatusDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetTicketStatusDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertTicketStatusCompletedEventHandler(ByVal sender As Object, ByVal e As InsertTicketStatusCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub EditTicketStatusCompletedEventHandler(ByVal sender As Object, ByVal e As EditTicketStatusCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub KeywordSearchCompletedEventHandler(ByVal sender As Object, ByVal e As KeywordSearchCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DynamicSearchCompletedEventHandler(ByVal sender As Object, ByVal e As DynamicSearchCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTickets_OpenedOnDateRangeCompletedEventHandler(ByVal sender As Object, ByVal e As GetTickets_OpenedOnDateRangeCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTickets_TouchedOnDateRangeCompletedEventHandler(ByVal sender As Object, ByVal e As GetTickets_TouchedOnDateRangeCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTickets_OpenCompletedEventHandler(ByVal sender As Object, ByVal e As GetTickets_OpenCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTickets_ClosedCompletedEventHandler(ByVal sender As Object, ByVal e As GetTickets_ClosedCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTickets_ActiveCompletedEventHandler(ByVal sender As Object, ByVal e As GetTickets_ActiveCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTickets_CheckedOutCompletedEventHandler(ByVal sender As Object, ByVal e As GetTickets_CheckedOutCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub KBKeywordSearchCompletedEventHandler(ByVal sender As Object, ByVal e As KBKeywordSearchCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateSubscriptionCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateSubscriptionCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetSubscriptionCompletedEventHandler(ByVal sender As Object, ByVal e As GetSubscriptionCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteSubscriptionsCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteSubscriptionsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub IsCustomerAuthorizedForCloudnestCompletedEventHandler(ByVal sender As Object, ByVal e As IsCustomerAuthorizedForCloudnestCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub Insertxref_Subscriptions_CustCompletedEventHandler(ByVal sender As Object, ByVal e As Insertxref_Subscriptions_CustCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetAuthorizedLockSerialByCustomerCompletedEventHandler(ByVal sender As Object, ByVal e As GetAuthorizedLockSerialByCustomerCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub Deletexref_Subscriptions_CustomerCompletedEventHandler(ByVal sender As Object, ByVal e As Deletexref_Subscriptions_CustomerCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub IncrementNestCountCompletedEventHandler(ByVal sender As Object, ByVal e As IncrementNestCountCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateSubscription_V2CompletedEventHandler(ByVal sender As Object, ByVal e As UpdateSubscription_V2CompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetSubscription_V2CompletedEventHandler(ByVal sender As Object, ByVal e As GetSubscription_V2CompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetAuthorizedLockSerialByCustomer_V2CompletedEventHandler(ByVal sender As Object, ByVal e As GetAuthorizedLockSerialByCustomer_V2CompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub Insertxref_Subscriptions_Cust_V2CompletedEventHandler(ByVal sender As Object, ByVal e As Insertxref_Subscriptions_Cust_V2CompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub IsCustomerAuthorizedForCloudnest_V2CompletedEventHandler(ByVal sender As Object, ByVal e As IsCustomerAuthorizedForCloudnest_V2CompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetLockLogDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetLockLogDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertLockLogCompletedEventHandler(ByVal sender As Object, ByVal e As InsertLockLogCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertHTTPRequestHeaderCompletedEventHandler(ByVal sender As Object, ByVal e As InsertHTTPRequestHeaderCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub EditLockLogCompletedEventHandler(ByVal sender As Object, ByVal e As EditLockLogCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetLockLogByLockSerialCompletedEventHandler(ByVal sender As Object, ByVal e As GetLockLogByLockSerialCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetLockLogByProdSerialCompletedEventHandler(ByVal sender As Object, ByVal e As GetLockLogByProdSerialCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetLockLogByDateRangeCompletedEventHandler(ByVal sender As Object, ByVal e As GetLockLogByDateRangeCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteLockLogCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteLockLogCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetLockLogAllExtendedDetailCompletedEventHandler(ByVal sender As Object, ByVal e As GetLockLogAllExtendedDetailCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetLockLogAllExtendedDetailByDateCompletedEventHandler(ByVal sender As Object, ByVal e As GetLockLogAllExtendedDetailByDateCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetLockLogAllExtendedDetailByDateByCustCompletedEventHandler(ByVal sender As Object, ByVal e As GetLockLogAllExtendedDetailByDateByCustCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetLockLogAllExtendedDetailByDateByLockSerialCompletedEventHandler(ByVal sender As Object, ByVal e As GetLockLogAllExtendedDetailByDateByLockSerialCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetLockLogAllExtendedDetailByAnchoredCompletedEventHandler(ByVal sender As Object, ByVal e As GetLockLogAllExtendedDetailByAnchoredCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetLockLogAllExtendedDetailByAnchoredWrongLockCompletedEventHandler(ByVal sender As Object, ByVal e As GetLockLogAllExtendedDetailByAnchoredWrongLockCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetSpreadSheetDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetSpreadSheetDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertSpreadSheetDataCompletedEventHandler(ByVal sender As Object, ByVal e As InsertSpreadSheetDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub EditSpreadSheetDataCompletedEventHandler(ByVal sender As Object, ByVal e As EditSpreadSheetDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetSpreadSheetDataByCustCompletedEventHandler(ByVal sender As Object, ByVal e As GetSpreadSheetDataByCustCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetSpreadSheetDataUnAssignedCompletedEventHandler(ByVal sender As Object, ByVal e As GetSpreadSheetDataUnAssignedCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteSpreadSheetDataCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteSpreadSheetDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetSpreadSheetDataAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetSpreadSheetDataAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateSpreadSheetDataRecStatusCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateSpreadSheetDataRecStatusCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetSpreadSheetDataAssignedCompletedEventHandler(ByVal sender As Object, ByVal e As GetSpreadSheetDataAssignedCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateSpreadSheetDataMarkAsValidCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateSpreadSheetDataMarkAsValidCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateSpreadSheetDataMarkAsNotValidCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateSpreadSheetDataMarkAsNotValidCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertProductCycleCompletedEventHandler(ByVal sender As Object, ByVal e As InsertProductCycleCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateProductCycleCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateProductCycleCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProductCycleDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetProductCycleDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProductCycleListAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetProductCycleListAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProductCycleListPopulateComboCompletedEventHandler(ByVal sender As Object, ByVal e As GetProductCycleListPopulateComboCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteProductCycleCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteProductCycleCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertProductCatalogCompletedEventHandler(ByVal sender As Object, ByVal e As InsertProductCatalogCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateProductCatalogItemAsAffectingPriorContractCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateProductCatalogItemAsAffectingPriorContractCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateProductCatalogCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateProductCatalogCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProductCatalogDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetProductCatalogDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProductCatalogDataByIDCompletedEventHandler(ByVal sender As Object, ByVal e As GetProductCatalogDataByIDCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProductCatalogAutoGenDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetProductCatalogAutoGenDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DoesProductCatalogItemExistCompletedEventHandler(ByVal sender As Object, ByVal e As DoesProductCatalogItemExistCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub IsProductCatalogItemEligibleForSupportCompletedEventHandler(ByVal sender As Object, ByVal e As IsProductCatalogItemEligibleForSupportCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub IsProductCatalogItemEligibleForMaintCompletedEventHandler(ByVal sender As Object, ByVal e As IsProductCatalogItemEligibleForMaintCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProductCatalogListAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetProductCatalogListAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProductCatalogListAllUpgradeStatusUnAssignedCompletedEventHandler(ByVal sender As Object, ByVal e As GetProductCatalogListAllUpgradeStatusUnAssignedCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProductCatalogListAllIncludeInUpgrade_Value_1CompletedEventHandler(ByVal sender As Object, ByVal e As GetProductCatalogListAllIncludeInUpgrade_Value_1CompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProductCatalogListAllIncludeInUpgrade_Value_2CompletedEventHandler(ByVal sender As Object, ByVal e As GetProductCatalogListAllIncludeInUpgrade_Value_2CompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProductCatalogListAllIncludeInUpgradeNotSelectedCompletedEventHandler(ByVal sender As Object, ByVal e As GetProductCatalogListAllIncludeInUpgradeNotSelectedCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProductCatalogListAllNextGenIsSameCompletedEventHandler(ByVal sender As Object, ByVal e As GetProductCatalogListAllNextGenIsSameCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteProductCatalogCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteProductCatalogCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateProductItemSupportEligibleCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateProductItemSupportEligibleCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateProductItemProductCycleCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateProductItemProductCycleCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateProductItemNextGenProductNumberGUIDCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateProductItemNextGenProductNumberGUIDCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateProductItemPriorProductNumberGUIDCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateProductItemPriorProductNumberGUIDCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateProductItemMaintEligibleCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateProductItemMaintEligibleCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub IsProductCatalogItemSuppressedCompletedEventHandler(ByVal sender As Object, ByVal e As IsProductCatalogItemSuppressedCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProductCatalogListPopulateComboCompletedEventHandler(ByVal sender As Object, ByVal e As GetProductCatalogListPopulateComboCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateProductItemIncludeInMaintPackageCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateProductItemIncludeInMaintPackageCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateProductItemProductGroupCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateProductItemProductGroupCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateProductItemExcludeFromMaintPackageCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateProductItemExcludeFromMaintPackageCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProductCatalogListAllForSelectionCompletedEventHandler(ByVal sender As Object, ByVal e As GetProductCatalogListAllForSelectionCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProductCatalogListAllForSelectionSearchCompletedEventHandler(ByVal sender As Object, ByVal e As GetProductCatalogListAllForSelectionSearchCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateProductItemRequiresProductSerialOnCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateProductItemRequiresProductSerialOnCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateProductItemRequiresProductSerialOffCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateProductItemRequiresProductSerialOffCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateProductItemRequiresAutonestSerialOnCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateProductItemRequiresAutonestSerialOnCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateProductItemRequiresAutonestSerialOffCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateProductItemRequiresAutonestSerialOffCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateProductItemIsAdvancedNestCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateProductItemIsAdvancedNestCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateProductItemIsNotAdvancedNestCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateProductItemIsNotAdvancedNestCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertMaintRunMasterCompletedEventHandler(ByVal sender As Object, ByVal e As InsertMaintRunMasterCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateMaintRunMasterCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateMaintRunMasterCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetMaintRunMasterCompletedEventHandler(ByVal sender As Object, ByVal e As GetMaintRunMasterCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetCurrentActiveMaintRunMasterCompletedEventHandler(ByVal sender As Object, ByVal e As GetCurrentActiveMaintRunMasterCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub CloseMaintRunMasterCompletedEventHandler(ByVal sender As Object, ByVal e As CloseMaintRunMasterCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub SetPopulatedStatusMaintRunMasterCompletedEventHandler(ByVal sender As Object, ByVal e As SetPopulatedStatusMaintRunMasterCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteMaintRunMasterPopulationCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteMaintRunMasterPopulationCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteMaintRunMasterCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteMaintRunMasterCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub PopulateMaintRunMasterCompletedEventHandler(ByVal sender As Object, ByVal e As PopulateMaintRunMasterCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetFullMaintenanceReportCompletedEventHandler(ByVal sender As Object, ByVal e As GetFullMaintenanceReportCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetFrank1CompletedEventHandler(ByVal sender As Object, ByVal e As GetFrank1CompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetExpiredSupportAndMaintByDateCompletedEventHandler(ByVal sender As Object, ByVal e As GetExpiredSupportAndMaintByDateCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetExpiredMaintByDateCompletedEventHandler(ByVal sender As Object, ByVal e As GetExpiredMaintByDateCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetExpiredSupportByDateCompletedEventHandler(ByVal sender As Object, ByVal e As GetExpiredSupportByDateCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetCurrentMaintCustomersReportCompletedEventHandler(ByVal sender As Object, ByVal e As GetCurrentMaintCustomersReportCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetCurrentMaintCustomersCompletedEventHandler(ByVal sender As Object, ByVal e As GetCurrentMaintCustomersCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetMaintRunMasterAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetMaintRunMasterAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertMaintRunLogCompletedEventHandler(ByVal sender As Object, ByVal e As InsertMaintRunLogCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateMaintRunLogCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateMaintRunLogCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteMaintRunLogCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteMaintRunLogCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetMaintRunLogCompletedEventHandler(ByVal sender As Object, ByVal e As GetMaintRunLogCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetCurrentActiveMaintRunLogCompletedEventHandler(ByVal sender As Object, ByVal e As GetCurrentActiveMaintRunLogCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub CompleteMaintRunLogCompletedEventHandler(ByVal sender As Object, ByVal e As CompleteMaintRunLogCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub ReverseCompleteMaintRunLogCompletedEventHandler(ByVal sender As Object, ByVal e As ReverseCompleteMaintRunLogCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetMaintRunLogAllByMaintMasterCompletedEventHandler(ByVal sender As Object, ByVal e As GetMaintRunLogAllByMaintMasterCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub TestEmailCompletedEventHandler(ByVal sender As Object, ByVal e As TestEmailCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub SendEmailCompletedEventHandler(ByVal sender As Object, ByVal e As SendEmailCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub SendEmailSpecial1CompletedEventHandler(ByVal sender As Object, ByVal e As SendEmailSpecial1CompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub SendEmailAsUserCompletedEventHandler(ByVal sender As Object, ByVal e As SendEmailAsUserCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetContactsWithBadDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetContactsWithBadDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertProblemReport_V2CompletedEventHandler(ByVal sender As Object, ByVal e As InsertProblemReport_V2CompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertProblemReportCompletedEventHandler(ByVal sender As Object, ByVal e As InsertProblemReportCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateProblemReportCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateProblemReportCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateProblemReport_V2CompletedEventHandler(ByVal sender As Object, ByVal e As UpdateProblemReport_V2CompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateProblemReportStatus_V2CompletedEventHandler(ByVal sender As Object, ByVal e As UpdateProblemReportStatus_V2CompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateProblemReportStatusCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateProblemReportStatusCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub CloseProblemReportCompletedEventHandler(ByVal sender As Object, ByVal e As CloseProblemReportCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetPRData_V2CompletedEventHandler(ByVal sender As Object, ByVal e As GetPRData_V2CompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetPRDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetPRDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetPRDataByPRNumCompletedEventHandler(ByVal sender As Object, ByVal e As GetPRDataByPRNumCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProblemReportListAllUserCompletedEventHandler(ByVal sender As Object, ByVal e As GetProblemReportListAllUserCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProblemReportListNeedsTestingByUserCompletedEventHandler(ByVal sender As Object, ByVal e As GetProblemReportListNeedsTestingByUserCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProblemReportListAllProjectCompletedEventHandler(ByVal sender As Object, ByVal e As GetProblemReportListAllProjectCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProblemReportListAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetProblemReportListAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProblemReportByStatusCompletedEventHandler(ByVal sender As Object, ByVal e As GetProblemReportByStatusCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProblemReportListAllActiveBugCompletedEventHandler(ByVal sender As Object, ByVal e As GetProblemReportListAllActiveBugCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProblemReportListGlobalSearchCompletedEventHandler(ByVal sender As Object, ByVal e As GetProblemReportListGlobalSearchCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProblemReportListAllOpenedOnDateCompletedEventHandler(ByVal sender As Object, ByVal e As GetProblemReportListAllOpenedOnDateCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProblemReportListAllActiveCompletedEventHandler(ByVal sender As Object, ByVal e As GetProblemReportListAllActiveCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProblemReportListAllActiveDetailCompletedEventHandler(ByVal sender As Object, ByVal e As GetProblemReportListAllActiveDetailCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetExclusionReasonCompletedEventHandler(ByVal sender As Object, ByVal e As GetExclusionReasonCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProblemReportTypesCompletedEventHandler(ByVal sender As Object, ByVal e As GetProblemReportTypesCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProblemReportListAllArchiveCompletedEventHandler(ByVal sender As Object, ByVal e As GetProblemReportListAllArchiveCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteProblemReportCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteProblemReportCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertPRAssigneeCompletedEventHandler(ByVal sender As Object, ByVal e As InsertPRAssigneeCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdatePRAssigneeCompletedEventHandler(ByVal sender As Object, ByVal e As UpdatePRAssigneeCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetPRAssigneeDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetPRAssigneeDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetPRAssigneeListAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetPRAssigneeListAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeletePRAssigneeCompletedEventHandler(ByVal sender As Object, ByVal e As DeletePRAssigneeCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeletePRAssigneeByUserAndPRCompletedEventHandler(ByVal sender As Object, ByVal e As DeletePRAssigneeByUserAndPRCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertPRTestingAssigneeCompletedEventHandler(ByVal sender As Object, ByVal e As InsertPRTestingAssigneeCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdatePRTestingAssigneeCompletedEventHandler(ByVal sender As Object, ByVal e As UpdatePRTestingAssigneeCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteTicketsFromSOWCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteTicketsFromSOWCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteTasksFromSOWCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteTasksFromSOWCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProjectDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetProjectDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertProjectCompletedEventHandler(ByVal sender As Object, ByVal e As InsertProjectCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub EditProjectCompletedEventHandler(ByVal sender As Object, ByVal e As EditProjectCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub MarkAsClosedProjectCompletedEventHandler(ByVal sender As Object, ByVal e As MarkAsClosedProjectCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProjectsByTicketCompletedEventHandler(ByVal sender As Object, ByVal e As GetProjectsByTicketCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProjectsByUserCreatedCompletedEventHandler(ByVal sender As Object, ByVal e As GetProjectsByUserCreatedCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProjectsByUserAssignedCompletedEventHandler(ByVal sender As Object, ByVal e As GetProjectsByUserAssignedCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteProjectCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteProjectCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProjectsShortListCompletedEventHandler(ByVal sender As Object, ByVal e As GetProjectsShortListCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProjectsShortListNewCompletedEventHandler(ByVal sender As Object, ByVal e As GetProjectsShortListNewCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProjectRequirementsDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetProjectRequirementsDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertProjectRequirementsCompletedEventHandler(ByVal sender As Object, ByVal e As InsertProjectRequirementsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub EditProjectRequirementsCompletedEventHandler(ByVal sender As Object, ByVal e As EditProjectRequirementsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProjectRequirementsByProjectCompletedEventHandler(ByVal sender As Object, ByVal e As GetProjectRequirementsByProjectCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProjectRequirementsByProjectActiveCompletedEventHandler(ByVal sender As Object, ByVal e As GetProjectRequirementsByProjectActiveCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteProjectRequirementCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteProjectRequirementCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertProjectNotesCompletedEventHandler(ByVal sender As Object, ByVal e As InsertProjectNotesCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateProjectNotesCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateProjectNotesCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub MarkAsCompleteProjectNotesCompletedEventHandler(ByVal sender As Object, ByVal e As MarkAsCompleteProjectNotesCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProjectsNotesByProjectCompletedEventHandler(ByVal sender As Object, ByVal e As GetProjectsNotesByProjectCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProjectsNotesByProjectRecentCompletedEventHandler(ByVal sender As Object, ByVal e As GetProjectsNotesByProjectRecentCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetUserWorkLogCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserWorkLogCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProjectsNotesByProjectBuildNotesCompletedEventHandler(ByVal sender As Object, ByVal e As GetProjectsNotesByProjectBuildNotesCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProjectsNotesByProjectToDoItemCompletedEventHandler(ByVal sender As Object, ByVal e As GetProjectsNotesByProjectToDoItemCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertProjectToDoItemCompletedEventHandler(ByVal sender As Object, ByVal e As InsertProjectToDoItemCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateProjectToDoItemCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateProjectToDoItemCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateProjectToDoItemCompleteCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateProjectToDoItemCompleteCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub MarkAsCompleteProjectToDoItemCompletedEventHandler(ByVal sender As Object, ByVal e As MarkAsCompleteProjectToDoItemCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProjectToDoListByProjectOpenCompletedEventHandler(ByVal sender As Object, ByVal e As GetProjectToDoListByProjectOpenCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProjectToDoListByProjectAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetProjectToDoListByProjectAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProjectToDoListByProjectByUserOpenCompletedEventHandler(ByVal sender As Object, ByVal e As GetProjectToDoListByProjectByUserOpenCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProjectToDoListByUserAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetProjectToDoListByUserAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProjectToDoListByProjectByUserAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetProjectToDoListByProjectByUserAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteProjectToDoItemCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteProjectToDoItemCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProjectToDoListDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetProjectToDoListDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertTOPItemCompletedEventHandler(ByVal sender As Object, ByVal e As InsertTOPItemCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateTOPItemCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateTOPItemCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTOPByProjectCompletedEventHandler(ByVal sender As Object, ByVal e As GetTOPByProjectCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTOPByProjectByUserOnProjectCompletedEventHandler(ByVal sender As Object, ByVal e As GetTOPByProjectByUserOnProjectCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTOPByProjectByUserAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetTOPByProjectByUserAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteTOPItemCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteTOPItemCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTOPDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetTOPDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProjectMileStoneDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetProjectMileStoneDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertProjectMileStoneCompletedEventHandler(ByVal sender As Object, ByVal e As InsertProjectMileStoneCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub EditProjectMileStoneCompletedEventHandler(ByVal sender As Object, ByVal e As EditProjectMileStoneCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProjectMileStoneAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetProjectMileStoneAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProjectMileStoneByProjectCompletedEventHandler(ByVal sender As Object, ByVal e As GetProjectMileStoneByProjectCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProjectMileStoneByProjectNotCompleteCompletedEventHandler(ByVal sender As Object, ByVal e As GetProjectMileStoneByProjectNotCompleteCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteProjectMileStoneCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteProjectMileStoneCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub FileTransferCompletedEventHandler(ByVal sender As Object, ByVal e As FileTransferCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub CompleteFileTransferCompletedEventHandler(ByVal sender As Object, ByVal e As CompleteFileTransferCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTaskDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetTaskDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTaskDueDateCompletedEventHandler(ByVal sender As Object, ByVal e As GetTaskDueDateCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertTaskCompletedEventHandler(ByVal sender As Object, ByVal e As InsertTaskCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub EditTaskCompletedEventHandler(ByVal sender As Object, ByVal e As EditTaskCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub CancelTaskCompletedEventHandler(ByVal sender As Object, ByVal e As CancelTaskCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTasksByMachineCompletedEventHandler(ByVal sender As Object, ByVal e As GetTasksByMachineCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTasksByCustomerCompletedEventHandler(ByVal sender As Object, ByVal e As GetTasksByCustomerCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTasksByTicketCompletedEventHandler(ByVal sender As Object, ByVal e As GetTasksByTicketCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTasksByUserCreatedCompletedEventHandler(ByVal sender As Object, ByVal e As GetTasksByUserCreatedCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTasksAllOpenByUserCompletedEventHandler(ByVal sender As Object, ByVal e As GetTasksAllOpenByUserCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTasksAllByUserCompletedEventHandler(ByVal sender As Object, ByVal e As GetTasksAllByUserCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTasksAllOpenCustomerByUserCompletedEventHandler(ByVal sender As Object, ByVal e As GetTasksAllOpenCustomerByUserCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTasksAllOpenCompletedEventHandler(ByVal sender As Object, ByVal e As GetTasksAllOpenCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTasksAllOpen30CompletedEventHandler(ByVal sender As Object, ByVal e As GetTasksAllOpen30CompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTasksAllOpenUnAttachedCompletedEventHandler(ByVal sender As Object, ByVal e As GetTasksAllOpenUnAttachedCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTasksByUserAssignedCompletedEventHandler(ByVal sender As Object, ByVal e As GetTasksByUserAssignedCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTasksByUserAssignedRemindTodayCompletedEventHandler(ByVal sender As Object, ByVal e As GetTasksByUserAssignedRemindTodayCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GenerateUserAttachListCompletedEventHandler(ByVal sender As Object, ByVal e As GenerateUserAttachListCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetUserListAttachedToTaskCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserListAttachedToTaskCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub PostponeTaskCompletedEventHandler(ByVal sender As Object, ByVal e As PostponeTaskCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub PostponeTaskDueDateReminderDateCompletedEventHandler(ByVal sender As Object, ByVal e As PostponeTaskDueDateReminderDateCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteTaskCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteTaskCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTasksAllOpenNoCustomerCompletedEventHandler(ByVal sender As Object, ByVal e As GetTasksAllOpenNoCustomerCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTasksAllForEveryoneCompletedEventHandler(ByVal sender As Object, ByVal e As GetTasksAllForEveryoneCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetXRefDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetXRefDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub IsUserAttachedToTaskCompletedEventHandler(ByVal sender As Object, ByVal e As IsUserAttachedToTaskCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertTaskXREFCompletedEventHandler(ByVal sender As Object, ByVal e As InsertTaskXREFCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub EditTaskXREFCompletedEventHandler(ByVal sender As Object, ByVal e As EditTaskXREFCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTasksByUserCompletedEventHandler(ByVal sender As Object, ByVal e As GetTasksByUserCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteAttachedUserCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetDepartmentsShortCompletedEventHandler(ByVal sender As Object, ByVal e As GetDepartmentsShortCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub EditUserCompletedEventHandler(ByVal sender As Object, ByVal e As EditUserCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DisableUserCompletedEventHandler(ByVal sender As Object, ByVal e As DisableUserCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub EnableUserCompletedEventHandler(ByVal sender As Object, ByVal e As EnableUserCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub NewUserCompletedEventHandler(ByVal sender As Object, ByVal e As NewUserCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetDepartmentsCompletedEventHandler(ByVal sender As Object, ByVal e As GetDepartmentsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetUsersCompletedEventHandler(ByVal sender As Object, ByVal e As GetUsersCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetUsersShortListCompletedEventHandler(ByVal sender As Object, ByVal e As GetUsersShortListCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetDeptUsersCompletedEventHandler(ByVal sender As Object, ByVal e As GetDeptUsersCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetUserFirstLastNameCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserFirstLastNameCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetUserShortCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserShortCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetUserDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetUserEmailAddressCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserEmailAddressCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetRptTicketDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetRptTicketDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetRptCustomerNoMaintWithZALRELIOCompletedEventHandler(ByVal sender As Object, ByVal e As GetRptCustomerNoMaintWithZALRELIOCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetRptCustomerMaintAnestSerialsCompletedEventHandler(ByVal sender As Object, ByVal e As GetRptCustomerMaintAnestSerialsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetRptCustomerDataByNameCompletedEventHandler(ByVal sender As Object, ByVal e As GetRptCustomerDataByNameCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateSerialNumIncrementerCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateSerialNumIncrementerCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetSerialNumIncrementerCompletedEventHandler(ByVal sender As Object, ByVal e As GetSerialNumIncrementerCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetNextSerialNumberCompletedEventHandler(ByVal sender As Object, ByVal e As GetNextSerialNumberCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetAttachmentsByTicketCompletedEventHandler(ByVal sender As Object, ByVal e As GetAttachmentsByTicketCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetAttachmentCompletedEventHandler(ByVal sender As Object, ByVal e As GetAttachmentCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertAttachmentCompletedEventHandler(ByVal sender As Object, ByVal e As InsertAttachmentCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteAttachmentCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteAttachmentCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DoesFileExistCompletedEventHandler(ByVal sender As Object, ByVal e As DoesFileExistCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteOrphanedAttachmentsCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteOrphanedAttachmentsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetSourceSafeDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetSourceSafeDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertSourceSafeDataCompletedEventHandler(ByVal sender As Object, ByVal e As InsertSourceSafeDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub EditSourceSafeDataCompletedEventHandler(ByVal sender As Object, ByVal e As EditSourceSafeDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetPendingSourceSafeRequestsCompletedEventHandler(ByVal sender As Object, ByVal e As GetPendingSourceSafeRequestsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub LoginCompletedEventHandler(ByVal sender As Object, ByVal e As LoginCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetDuplicateSerialsCompletedEventHandler(ByVal sender As Object, ByVal e As GetDuplicateSerialsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertXREF_ContactItemCompletedEventHandler(ByVal sender As Object, ByVal e As InsertXREF_ContactItemCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateXREF_ContactItemCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateXREF_ContactItemCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetXREF_ContactItemCompletedEventHandler(ByVal sender As Object, ByVal e As GetXREF_ContactItemCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteXREF_ContactItemCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteXREF_ContactItemCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetXREF_GetFirstContactXREFRecordCompletedEventHandler(ByVal sender As Object, ByVal e As GetXREF_GetFirstContactXREFRecordCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetXREF_ContactGetAllByCustCompletedEventHandler(ByVal sender As Object, ByVal e As GetXREF_ContactGetAllByCustCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetXREF_ContactGetAllByContactCompletedEventHandler(ByVal sender As Object, ByVal e As GetXREF_ContactGetAllByContactCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetContactPhoneTypeCompletedEventHandler(ByVal sender As Object, ByVal e As GetContactPhoneTypeCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetContactAddressTypeCompletedEventHandler(ByVal sender As Object, ByVal e As GetContactAddressTypeCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetContactEmailTypeCompletedEventHandler(ByVal sender As Object, ByVal e As GetContactEmailTypeCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertContactItemCompletedEventHandler(ByVal sender As Object, ByVal e As InsertContactItemCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateContactItemCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateContactItemCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateContactItemFirstLastNameCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateContactItemFirstLastNameCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetContactItemDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetContactItemDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetShippingContactItemDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetShippingContactItemDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetPrimaryContactDataShortCompletedEventHandler(ByVal sender As Object, ByVal e As GetPrimaryContactDataShortCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetBillingContactItemDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetBillingContactItemDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteContactItemCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteContactItemCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetContactListCustomerCompletedEventHandler(ByVal sender As Object, ByVal e As GetContactListCustomerCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetContactListCustomerV2CompletedEventHandler(ByVal sender As Object, ByVal e As GetContactListCustomerV2CompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetContactsAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetContactsAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DoesPrimaryContactExistCompletedEventHandler(ByVal sender As Object, ByVal e As DoesPrimaryContactExistCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub CheckContactStatusCompletedEventHandler(ByVal sender As Object, ByVal e As CheckContactStatusCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetContactTypePickListCompletedEventHandler(ByVal sender As Object, ByVal e As GetContactTypePickListCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateContactToPrimaryCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateContactToPrimaryCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetContactBasicMigrationListCompletedEventHandler(ByVal sender As Object, ByVal e As GetContactBasicMigrationListCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateContactToShippingContactCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateContactToShippingContactCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateContactToBillingContactCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateContactToBillingContactCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertCustomerNotesCompletedEventHandler(ByVal sender As Object, ByVal e As InsertCustomerNotesCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateCustomerNotesCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateCustomerNotesCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetCustomerNotesByCustomerCompletedEventHandler(ByVal sender As Object, ByVal e As GetCustomerNotesByCustomerCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertOSLCompletedEventHandler(ByVal sender As Object, ByVal e As InsertOSLCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateOSLCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateOSLCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateOSLStatusCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateOSLStatusCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetOSLDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetOSLDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetOSLListAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetOSLListAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteAllOSLCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteAllOSLCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteOSLCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteOSLCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertAnestSerialCompletedEventHandler(ByVal sender As Object, ByVal e As InsertAnestSerialCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateAnestSerialCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateAnestSerialCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub TransferAnestSerialCompletedEventHandler(ByVal sender As Object, ByVal e As TransferAnestSerialCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetAnestSerialDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetAnestSerialDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DoesImportedANESTSerialExistCompletedEventHandler(ByVal sender As Object, ByVal e As DoesImportedANESTSerialExistCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetAnestSerialListAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetAnestSerialListAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteAnestSerialCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteAnestSerialCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetAnestSerialByCustomerCompletedEventHandler(ByVal sender As Object, ByVal e As GetAnestSerialByCustomerCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetAnestSerialByCustomerRetrieveCompletedEventHandler(ByVal sender As Object, ByVal e As GetAnestSerialByCustomerRetrieveCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetAnestSerialDataBySerialCompletedEventHandler(ByVal sender As Object, ByVal e As GetAnestSerialDataBySerialCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertAnestSerialHistoryCompletedEventHandler(ByVal sender As Object, ByVal e As InsertAnestSerialHistoryCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateAnestSerialHistoryCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateAnestSerialHistoryCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetAnestSerialHistoryDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetAnestSerialHistoryDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DoesImportedANESTSerialHistoryExistCompletedEventHandler(ByVal sender As Object, ByVal e As DoesImportedANESTSerialHistoryExistCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetAnestSerialHistoryListAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetAnestSerialHistoryListAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteAnestSerialHistoryCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteAnestSerialHistoryCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetAnestSerialHistoryByCustomerCompletedEventHandler(ByVal sender As Object, ByVal e As GetAnestSerialHistoryByCustomerCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetAnestSerialHistoryDataBySerialCompletedEventHandler(ByVal sender As Object, ByVal e As GetAnestSerialHistoryDataBySerialCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetLocationDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetLocationDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertLocationCompletedEventHandler(ByVal sender As Object, ByVal e As InsertLocationCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub EditLocationCompletedEventHandler(ByVal sender As Object, ByVal e As EditLocationCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetLocationsByCustomerCompletedEventHandler(ByVal sender As Object, ByVal e As GetLocationsByCustomerCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetLocationsAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetLocationsAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteLocationCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetLockSerialDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetLockSerialDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertLockSerialCompletedEventHandler(ByVal sender As Object, ByVal e As InsertLockSerialCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub EditlockSerialCompletedEventHandler(ByVal sender As Object, ByVal e As EditlockSerialCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetLockSerialByCustomerDistinctCompletedEventHandler(ByVal sender As Object, ByVal e As GetLockSerialByCustomerDistinctCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetLockSerialByCustomerCompletedEventHandler(ByVal sender As Object, ByVal e As GetLockSerialByCustomerCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetLockSerialBySerialCompletedEventHandler(ByVal sender As Object, ByVal e As GetLockSerialBySerialCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub Lock_Serial_CleanUpSerialNumberCompletedEventHandler(ByVal sender As Object, ByVal e As Lock_Serial_CleanUpSerialNumberCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DoesLockSerialExistCompletedEventHandler(ByVal sender As Object, ByVal e As DoesLockSerialExistCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteLockSerialCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteLockSerialCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetLockSerialByCustomerUnAssignedCompletedEventHandler(ByVal sender As Object, ByVal e As GetLockSerialByCustomerUnAssignedCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetLockSerialAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetLockSerialAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetLockSerialAllDistinctCompletedEventHandler(ByVal sender As Object, ByVal e As GetLockSerialAllDistinctCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdatelockSerialWithProductSerialCompletedEventHandler(ByVal sender As Object, ByVal e As UpdatelockSerialWithProductSerialCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertProductListItemCompletedEventHandler(ByVal sender As Object, ByVal e As InsertProductListItemCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateProductListItemCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateProductListItemCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub ProductListItem_ExcludeSeatFromCountCompletedEventHandler(ByVal sender As Object, ByVal e As ProductListItem_ExcludeSeatFromCountCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub TransferProductListItemCompletedEventHandler(ByVal sender As Object, ByVal e As TransferProductListItemCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProductListItemDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetProductListItemDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProductListCustomerCompletedEventHandler(ByVal sender As Object, ByVal e As GetProductListCustomerCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProductListCustomerV2CompletedEventHandler(ByVal sender As Object, ByVal e As GetProductListCustomerV2CompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProductListAllBundledRecordsCompletedEventHandler(ByVal sender As Object, ByVal e As GetProductListAllBundledRecordsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub BreakdownProductListCustomerV2DebugCompletedEventHandler(ByVal sender As Object, ByVal e As BreakdownProductListCustomerV2DebugCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub BreakdownProductListCustomerV2CompletedEventHandler(ByVal sender As Object, ByVal e As BreakdownProductListCustomerV2CompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetCurrentProductListCustomerV2CompletedEventHandler(ByVal sender As Object, ByVal e As GetCurrentProductListCustomerV2CompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProductListMaintCustomerCompletedEventHandler(ByVal sender As Object, ByVal e As GetProductListMaintCustomerCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProductListBySOWCompletedEventHandler(ByVal sender As Object, ByVal e As GetProductListBySOWCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProductListBySOWWithDateCreatedCompletedEventHandler(ByVal sender As Object, ByVal e As GetProductListBySOWWithDateCreatedCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProductListAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetProductListAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProductListAllExcludedCompletedEventHandler(ByVal sender As Object, ByVal e As GetProductListAllExcludedCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProductListAllUnAssignedCompletedEventHandler(ByVal sender As Object, ByVal e As GetProductListAllUnAssignedCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteProductListItemCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteProductListItemCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteProductListItembySOWCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteProductListItembySOWCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateInstalledSoftwareDataCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateInstalledSoftwareDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetAllInstalledSoftwareDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetAllInstalledSoftwareDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteInstalledSoftwareDataCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetInstalledSoftwareDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetInstalledSoftwareDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetCustEmailAddressCompletedEventHandler(ByVal sender As Object, ByVal e As GetCustEmailAddressCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertCustEmailAddressCompletedEventHandler(ByVal sender As Object, ByVal e As InsertCustEmailAddressCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub EditCustEmailAddressCompletedEventHandler(ByVal sender As Object, ByVal e As EditCustEmailAddressCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetCustEmailAddressByCustomerCompletedEventHandler(ByVal sender As Object, ByVal e As GetCustEmailAddressByCustomerCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetCustEmailAddressAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetCustEmailAddressAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteCustEmailAddressCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteCustEmailAddressCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub MarkAsValideCustEmailAddressCompletedEventHandler(ByVal sender As Object, ByVal e As MarkAsValideCustEmailAddressCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetCustEmailAddressNotValidatedCompletedEventHandler(ByVal sender As Object, ByVal e As GetCustEmailAddressNotValidatedCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetUserToDoListDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserToDoListDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertUserToDoListCompletedEventHandler(ByVal sender As Object, ByVal e As InsertUserToDoListCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub EditUserToDoListCompletedEventHandler(ByVal sender As Object, ByVal e As EditUserToDoListCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetUserToDoListAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserToDoListAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetUserToDoListAllNotCompleteCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserToDoListAllNotCompleteCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetUserToDoListAllNotCompleteReminderDueCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserToDoListAllNotCompleteReminderDueCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetUserToDoListAllNotCompleteOverDueCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserToDoListAllNotCompleteOverDueCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteUserToDoListCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub MarkAsDoneUserToDoListItemCompletedEventHandler(ByVal sender As Object, ByVal e As MarkAsDoneUserToDoListItemCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetUserToDoListCategoriesCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserToDoListCategoriesCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetErrorReportDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetErrorReportDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertErrorReportCompletedEventHandler(ByVal sender As Object, ByVal e As InsertErrorReportCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub EditErrorReportCompletedEventHandler(ByVal sender As Object, ByVal e As EditErrorReportCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetErrorDataAllBySerialCompletedEventHandler(ByVal sender As Object, ByVal e As GetErrorDataAllBySerialCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetErrorDataAllByCustomerCompletedEventHandler(ByVal sender As Object, ByVal e As GetErrorDataAllByCustomerCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteErrorReportCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub MarkAsResolvedErrorReportDataCompletedEventHandler(ByVal sender As Object, ByVal e As MarkAsResolvedErrorReportDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetEnhancedStackTraceDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetEnhancedStackTraceDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertEnhancedStackTraceCompletedEventHandler(ByVal sender As Object, ByVal e As InsertEnhancedStackTraceCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub EditEnhancedStackTraceCompletedEventHandler(ByVal sender As Object, ByVal e As EditEnhancedStackTraceCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetEnhancedStackTraceByErrorCompletedEventHandler(ByVal sender As Object, ByVal e As GetEnhancedStackTraceByErrorCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteEnhancedStackTraceCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetParameterStackTraceDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetParameterStackTraceDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertParameterStackTraceCompletedEventHandler(ByVal sender As Object, ByVal e As InsertParameterStackTraceCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub EditParameterStackTraceCompletedEventHandler(ByVal sender As Object, ByVal e As EditParameterStackTraceCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetParameterStackTraceByErrorCompletedEventHandler(ByVal sender As Object, ByVal e As GetParameterStackTraceByErrorCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteParameterStackTraceCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetCustomerWatchListDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetCustomerWatchListDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertCustomerWatchListCompletedEventHandler(ByVal sender As Object, ByVal e As InsertCustomerWatchListCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub EditCustomerWatchListCompletedEventHandler(ByVal sender As Object, ByVal e As EditCustomerWatchListCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeactivateCustomerWatchListCompletedEventHandler(ByVal sender As Object, ByVal e As DeactivateCustomerWatchListCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetCustomerWatchListAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetCustomerWatchListAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetCustomerWatchListActiveByUserCompletedEventHandler(ByVal sender As Object, ByVal e As GetCustomerWatchListActiveByUserCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetCustomerWatchListAllByUserCompletedEventHandler(ByVal sender As Object, ByVal e As GetCustomerWatchListAllByUserCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteCustomerWatchListCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetCustomerWatchListCategoriesCompletedEventHandler(ByVal sender As Object, ByVal e As GetCustomerWatchListCategoriesCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetAvailableWatchListsCompletedEventHandler(ByVal sender As Object, ByVal e As GetAvailableWatchListsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertSourceControlFileBatchCompletedEventHandler(ByVal sender As Object, ByVal e As InsertSourceControlFileBatchCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateSourceControlFileCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateSourceControlFileCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateSourceControlFileProjectNameCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateSourceControlFileProjectNameCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateSourceControlFileSubProject1CompletedEventHandler(ByVal sender As Object, ByVal e As UpdateSourceControlFileSubProject1CompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateSourceControlFileSubProject2CompletedEventHandler(ByVal sender As Object, ByVal e As UpdateSourceControlFileSubProject2CompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateSourceControlFileCheckOutStatusCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateSourceControlFileCheckOutStatusCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetSourceControlFileCompletedEventHandler(ByVal sender As Object, ByVal e As GetSourceControlFileCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetSourceControlFileByNameCompletedEventHandler(ByVal sender As Object, ByVal e As GetSourceControlFileByNameCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetSourceControlFileByProjectCompletedEventHandler(ByVal sender As Object, ByVal e As GetSourceControlFileByProjectCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetSourceControlFileByProjectExactCompletedEventHandler(ByVal sender As Object, ByVal e As GetSourceControlFileByProjectExactCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetSourceControlFileByProjectSub1ExactCompletedEventHandler(ByVal sender As Object, ByVal e As GetSourceControlFileByProjectSub1ExactCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetSourceControlFileByProjectSub2ExactCompletedEventHandler(ByVal sender As Object, ByVal e As GetSourceControlFileByProjectSub2ExactCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetSourceControlFileBySubProject1CompletedEventHandler(ByVal sender As Object, ByVal e As GetSourceControlFileBySubProject1CompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetSourceControlFileBySubProject2CompletedEventHandler(ByVal sender As Object, ByVal e As GetSourceControlFileBySubProject2CompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetSourceControlFileAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetSourceControlFileAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteSourceControlFileCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteSourceControlFileCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DoesSourceControlFileExistCompletedEventHandler(ByVal sender As Object, ByVal e As DoesSourceControlFileExistCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetSourceControlFileAllProjectListCompletedEventHandler(ByVal sender As Object, ByVal e As GetSourceControlFileAllProjectListCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetSourceControlFileAllProjectListLevel1CompletedEventHandler(ByVal sender As Object, ByVal e As GetSourceControlFileAllProjectListLevel1CompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetSourceControlFileAllProjectListLevel2CompletedEventHandler(ByVal sender As Object, ByVal e As GetSourceControlFileAllProjectListLevel2CompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertSourceControlFileRequestCompletedEventHandler(ByVal sender As Object, ByVal e As InsertSourceControlFileRequestCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateSourceControlFileRequestCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateSourceControlFileRequestCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetSourceControlFileRequestCompletedEventHandler(ByVal sender As Object, ByVal e As GetSourceControlFileRequestCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetSourceControlFileRequestAllPendingRequestsCompletedEventHandler(ByVal sender As Object, ByVal e As GetSourceControlFileRequestAllPendingRequestsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteSourceControlFileRequestCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteSourceControlFileRequestCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertMachineCompletedEventHandler(ByVal sender As Object, ByVal e As InsertMachineCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateMachineCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateMachineCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub MoveCustomerAttacheddataCompletedEventHandler(ByVal sender As Object, ByVal e As MoveCustomerAttacheddataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetMachineDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetMachineDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetMachineListAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetMachineListAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetMachineListByCustMiniCompletedEventHandler(ByVal sender As Object, ByVal e As GetMachineListByCustMiniCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetMachineListByCustCompletedEventHandler(ByVal sender As Object, ByVal e As GetMachineListByCustCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub SearchMachineListBySerialCompletedEventHandler(ByVal sender As Object, ByVal e As SearchMachineListBySerialCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertSuffixCompletedEventHandler(ByVal sender As Object, ByVal e As InsertSuffixCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateSuffixCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateSuffixCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetSuffixCompletedEventHandler(ByVal sender As Object, ByVal e As GetSuffixCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetSuffixListAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetSuffixListAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteSuffixCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteSuffixCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertPrefixCompletedEventHandler(ByVal sender As Object, ByVal e As InsertPrefixCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdatePrefixCompletedEventHandler(ByVal sender As Object, ByVal e As UpdatePrefixCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetPrefixCompletedEventHandler(ByVal sender As Object, ByVal e As GetPrefixCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetPrefixListAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetPrefixListAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeletePrefixCompletedEventHandler(ByVal sender As Object, ByVal e As DeletePrefixCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertAddressTypeCompletedEventHandler(ByVal sender As Object, ByVal e As InsertAddressTypeCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateAddressTypeCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateAddressTypeCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetAddressTypeCompletedEventHandler(ByVal sender As Object, ByVal e As GetAddressTypeCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetAddressTypeListAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetAddressTypeListAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteAddressTypeCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteAddressTypeCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertPhoneTypeCompletedEventHandler(ByVal sender As Object, ByVal e As InsertPhoneTypeCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdatePhoneTypeCompletedEventHandler(ByVal sender As Object, ByVal e As UpdatePhoneTypeCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetPhoneTypeCompletedEventHandler(ByVal sender As Object, ByVal e As GetPhoneTypeCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetPhoneTypeListAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetPhoneTypeListAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeletePhoneTypeCompletedEventHandler(ByVal sender As Object, ByVal e As DeletePhoneTypeCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertEmailTypeCompletedEventHandler(ByVal sender As Object, ByVal e As InsertEmailTypeCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateEmailTypeCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateEmailTypeCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetEmailTypeCompletedEventHandler(ByVal sender As Object, ByVal e As GetEmailTypeCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetEmailTypeListAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetEmailTypeListAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteEmailTypeCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteEmailTypeCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertProductGroupCompletedEventHandler(ByVal sender As Object, ByVal e As InsertProductGroupCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateProductGroupCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateProductGroupCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProductGroupDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetProductGroupDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProductGroupListAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetProductGroupListAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteProductGroupCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteProductGroupCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertKBCompletedEventHandler(ByVal sender As Object, ByVal e As InsertKBCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateKBCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateKBCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetKBDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetKBDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetKBListAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetKBListAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteKBCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteKBCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetRemoteAuthDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetRemoteAuthDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertRemoteAuthCompletedEventHandler(ByVal sender As Object, ByVal e As InsertRemoteAuthCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub EditRemoteAuthCompletedEventHandler(ByVal sender As Object, ByVal e As EditRemoteAuthCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetSerialNumberLogCompletedEventHandler(ByVal sender As Object, ByVal e As GetSerialNumberLogCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub SearchForSerialNumberCompletedEventHandler(ByVal sender As Object, ByVal e As SearchForSerialNumberCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetCustGUIDFromSerialCompletedEventHandler(ByVal sender As Object, ByVal e As GetCustGUIDFromSerialCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub _DoesZALRELIOSerialExistCompletedEventHandler(ByVal sender As Object, ByVal e As _DoesZALRELIOSerialExistCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetRemoteAuthByCustomerCompletedEventHandler(ByVal sender As Object, ByVal e As GetRemoteAuthByCustomerCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetRemoteAuthByPermAuthCompletedEventHandler(ByVal sender As Object, ByVal e As GetRemoteAuthByPermAuthCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetRemoteAuthBySerialCompletedEventHandler(ByVal sender As Object, ByVal e As GetRemoteAuthBySerialCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub _DoesSerialExistCompletedEventHandler(ByVal sender As Object, ByVal e As _DoesSerialExistCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetCurrentCloudNestServerStatusMessageCompletedEventHandler(ByVal sender As Object, ByVal e As GetCurrentCloudNestServerStatusMessageCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateDefaultCloudNestServerStatusMessageCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateDefaultCloudNestServerStatusMessageCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub SetCurrentCloudNestServerStatusCompletedEventHandler(ByVal sender As Object, ByVal e As SetCurrentCloudNestServerStatusCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub SetCloudNestServerStatusToDefaultCompletedEventHandler(ByVal sender As Object, ByVal e As SetCloudNestServerStatusToDefaultCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertServerMapDataCompletedEventHandler(ByVal sender As Object, ByVal e As InsertServerMapDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateServerMapDataCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateServerMapDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteServerMapDataCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteServerMapDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetServerMapDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetServerMapDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub CloudnestServerCheckInCompletedEventHandler(ByVal sender As Object, ByVal e As CloudnestServerCheckInCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub CloudnestServerCheckInLongCompletedEventHandler(ByVal sender As Object, ByVal e As CloudnestServerCheckInLongCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InformNestServerIPCompletedEventHandler(ByVal sender As Object, ByVal e As InformNestServerIPCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateNestServerIPAddressCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateNestServerIPAddressCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetNestServerIPAddressDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetNestServerIPAddressDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertNestServerIPAddressCompletedEventHandler(ByVal sender As Object, ByVal e As InsertNestServerIPAddressCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetCustomerDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetCustomerDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertCustomerCompletedEventHandler(ByVal sender As Object, ByVal e As InsertCustomerCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertCustomerArchiveCompletedEventHandler(ByVal sender As Object, ByVal e As InsertCustomerArchiveCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertCustomerBasicCompletedEventHandler(ByVal sender As Object, ByVal e As InsertCustomerBasicCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub EditCustomerCompletedEventHandler(ByVal sender As Object, ByVal e As EditCustomerCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateCustomerLegacyNotesCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateCustomerLegacyNotesCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateCustomerWithLocationGUIDCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateCustomerWithLocationGUIDCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub SearchCompanyCompletedEventHandler(ByVal sender As Object, ByVal e As SearchCompanyCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub SearchCompanyFuzzyCompletedEventHandler(ByVal sender As Object, ByVal e As SearchCompanyFuzzyCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub ReturnCompaniesWithOneContactCompletedEventHandler(ByVal sender As Object, ByVal e As ReturnCompaniesWithOneContactCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub Custom_Query_AdditionContactDataRecoveryCompletedEventHandler(ByVal sender As Object, ByVal e As Custom_Query_AdditionContactDataRecoveryCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub Custom_Query_CustomersRequiringPurchasedProductVerificationCompletedEventHandler(ByVal sender As Object, ByVal e As Custom_Query_CustomersRequiringPurchasedProductVerificationCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub SearchCompanyExtendedCompletedEventHandler(ByVal sender As Object, ByVal e As SearchCompanyExtendedCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub SearchCompanyBySerialCompletedEventHandler(ByVal sender As Object, ByVal e As SearchCompanyBySerialCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub SearchCompanyBySerialExtendedCompletedEventHandler(ByVal sender As Object, ByVal e As SearchCompanyBySerialExtendedCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetCustomerPickListCompletedEventHandler(ByVal sender As Object, ByVal e As GetCustomerPickListCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetCustomerPickListExtendedCompletedEventHandler(ByVal sender As Object, ByVal e As GetCustomerPickListExtendedCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteCustomerCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteCustomerCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteCustomerArchiveCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteCustomerArchiveCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub MarkCleanCustomerCompletedEventHandler(ByVal sender As Object, ByVal e As MarkCleanCustomerCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetCustomerNameCompletedEventHandler(ByVal sender As Object, ByVal e As GetCustomerNameCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetCustomerPickListCleanCompletedEventHandler(ByVal sender As Object, ByVal e As GetCustomerPickListCleanCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub SearchCompanyCleanCompletedEventHandler(ByVal sender As Object, ByVal e As SearchCompanyCleanCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetCustomerCompareListCleanCompletedEventHandler(ByVal sender As Object, ByVal e As GetCustomerCompareListCleanCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetFullCustomerPickNameCompareCompletedEventHandler(ByVal sender As Object, ByVal e As GetFullCustomerPickNameCompareCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub ResetCleanStatusCompletedEventHandler(ByVal sender As Object, ByVal e As ResetCleanStatusCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetCustomerGUIDfromMachineCompletedEventHandler(ByVal sender As Object, ByVal e As GetCustomerGUIDfromMachineCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetCustomerListAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetCustomerListAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetCustomerListAllConnectedDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetCustomerListAllConnectedDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetCustomerListWithTicketsCompletedEventHandler(ByVal sender As Object, ByVal e As GetCustomerListWithTicketsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetProspectListCompletedEventHandler(ByVal sender As Object, ByVal e As GetProspectListCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub RetrieveCustomerLockLogAllWithCountCompletedEventHandler(ByVal sender As Object, ByVal e As RetrieveCustomerLockLogAllWithCountCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub RetrieveCustomerLockLogAllCompletedEventHandler(ByVal sender As Object, ByVal e As RetrieveCustomerLockLogAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub RetrieveCustomerLockLog_RecordCountCompletedEventHandler(ByVal sender As Object, ByVal e As RetrieveCustomerLockLog_RecordCountCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub RetrieveEntireLockLogCompletedEventHandler(ByVal sender As Object, ByVal e As RetrieveEntireLockLogCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetExtendedLockLogByLockCompletedEventHandler(ByVal sender As Object, ByVal e As GetExtendedLockLogByLockCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub ExecuteCannedQueryCompletedEventHandler(ByVal sender As Object, ByVal e As ExecuteCannedQueryCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertCustomReportCompletedEventHandler(ByVal sender As Object, ByVal e As InsertCustomReportCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateCustomReportCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateCustomReportCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetCurrentProductCycleDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetCurrentProductCycleDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetCustomReportCompletedEventHandler(ByVal sender As Object, ByVal e As GetCustomReportCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetCustomReportsAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetCustomReportsAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetCustomReportsByContextCompletedEventHandler(ByVal sender As Object, ByVal e As GetCustomReportsByContextCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteCustomReportCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteCustomReportCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetCustomRequiringUpgradeSupportVerificationCompletedEventHandler(ByVal sender As Object, ByVal e As GetCustomRequiringUpgradeSupportVerificationCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetCustomPurchasedProductsNotUpgradesRequiringUpgradeSupportVerificationCompletedEventHandler(ByVal sender As Object, ByVal e As GetCustomPurchasedProductsNotUpgradesRequiringUpgradeSupportVerificationCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetMonitorListAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetMonitorListAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetStatesCompletedEventHandler(ByVal sender As Object, ByVal e As GetStatesCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetCountriesCompletedEventHandler(ByVal sender As Object, ByVal e As GetCountriesCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertCompanyInformationCompletedEventHandler(ByVal sender As Object, ByVal e As InsertCompanyInformationCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateCompanyInformationCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateCompanyInformationCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetCompanyInformationCompletedEventHandler(ByVal sender As Object, ByVal e As GetCompanyInformationCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetCompanyInformationAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetCompanyInformationAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetStateListAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetStateListAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub Get_s2StateListAllCompletedEventHandler(ByVal sender As Object, ByVal e As Get_s2StateListAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteCompanyInformationCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteCompanyInformationCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertAutocadProductCompletedEventHandler(ByVal sender As Object, ByVal e As InsertAutocadProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateAutocadProductCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateAutocadProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetAutocadProductCompletedEventHandler(ByVal sender As Object, ByVal e As GetAutocadProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetAutocadProductAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetAutocadProductAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteAutocadProductCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteAutocadProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertReportRecipientCompletedEventHandler(ByVal sender As Object, ByVal e As InsertReportRecipientCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateReportRecipientCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateReportRecipientCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetReportRecipientCompletedEventHandler(ByVal sender As Object, ByVal e As GetReportRecipientCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetReportRecipientAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetReportRecipientAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetReportRecipientAllByReportCompletedEventHandler(ByVal sender As Object, ByVal e As GetReportRecipientAllByReportCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteReportRecipientCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteReportRecipientCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetReportRecipientDistributionListCompletedEventHandler(ByVal sender As Object, ByVal e As GetReportRecipientDistributionListCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertTagCompletedEventHandler(ByVal sender As Object, ByVal e As InsertTagCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateTagCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateTagCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTagCompletedEventHandler(ByVal sender As Object, ByVal e As GetTagCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTagsAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetTagsAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetTagsAllPerTicketCompletedEventHandler(ByVal sender As Object, ByVal e As GetTagsAllPerTicketCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteTagCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteTagCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertXREF_TagCompletedEventHandler(ByVal sender As Object, ByVal e As InsertXREF_TagCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateXREF_TagCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateXREF_TagCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetXREF_TagCompletedEventHandler(ByVal sender As Object, ByVal e As GetXREF_TagCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetXREF_TagAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetXREF_TagAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteXREF_TagCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteXREF_TagCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertBuildDataCompletedEventHandler(ByVal sender As Object, ByVal e As InsertBuildDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateBuildDataCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateBuildDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetBuildDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetBuildDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetBuildDataAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetBuildDataAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteBuildDataCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteBuildDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetBuildDataProductEntityCompletedEventHandler(ByVal sender As Object, ByVal e As GetBuildDataProductEntityCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetBuildDataByProductAndCycleCompletedEventHandler(ByVal sender As Object, ByVal e As GetBuildDataByProductAndCycleCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertXREF_CustomerPrimaryToLocationCompletedEventHandler(ByVal sender As Object, ByVal e As InsertXREF_CustomerPrimaryToLocationCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateXREF_CustomerPrimaryToLocationCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateXREF_CustomerPrimaryToLocationCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetXREF_CustomerPrimaryToLocationCompletedEventHandler(ByVal sender As Object, ByVal e As GetXREF_CustomerPrimaryToLocationCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetXREF_CustomerPrimaryToLocationListAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetXREF_CustomerPrimaryToLocationListAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetXREF_CustomerPrimaryToLocationListAllForPrimaryCompletedEventHandler(ByVal sender As Object, ByVal e As GetXREF_CustomerPrimaryToLocationListAllForPrimaryCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteXREF_CustomerPrimaryToLocationCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteXREF_CustomerPrimaryToLocationCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertAccountFlagCompletedEventHandler(ByVal sender As Object, ByVal e As InsertAccountFlagCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateAccountFlagCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateAccountFlagCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetAccountFlagCompletedEventHandler(ByVal sender As Object, ByVal e As GetAccountFlagCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetAccountFlagAllCompletedEventHandler(ByVal sender As Object, ByVal e As GetAccountFlagAllCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetAccountFlagAllForAccountCompletedEventHandler(ByVal sender As Object, ByVal e As GetAccountFlagAllForAccountCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub DeleteAccountFlagCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteAccountFlagCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertInterClientMessagesCompletedEventHandler(ByVal sender As Object, ByVal e As InsertInterClientMessagesCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub UpdateInterClientMessagesAsProcessedCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateInterClientMessagesAsProcessedCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetInterClientMessagesByClientCompletedEventHandler(ByVal sender As Object, ByVal e As GetInterClientMessagesByClientCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetToDoCustomerXRefDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetToDoCustomerXRefDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub IsCustomerAttachedToToDoItemCompletedEventHandler(ByVal sender As Object, ByVal e As IsCustomerAttachedToToDoItemCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub InsertToDoCustomerXRefDataCompletedEventHandler(ByVal sender As Object, ByVal e As InsertToDoCustomerXRefDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub EditToDoCustomerXRefDataCompletedEventHandler(ByVal sender As Object, ByVal e As EditToDoCustomerXRefDataCompletedEventArgs)
        '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class InsertWebLeadsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the array handed to the constructor and nothing else. Result reads only element 0,
        ''' so any further elements are carried but never looked at by this class. The field is
        ''' private and written only in the constructor, so after construction it keeps pointing at
        ''' the same array for the life of this object. Until then it is Nothing, but no member can
        ''' read it before the constructor has run.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend means only code in the same assembly can build these arguments; outside code only
        ''' receives them through an InsertWebLeadsCompletedEventHandler. The four values are
        ''' positional. A non-Nothing exception marks the call as failed. Cancelled marks it as
        ''' cancelled. userState is whatever object the caller used to tell overlapping calls apart.
        ''' The constructor does not check that results matches these flags: a failed call may still
        ''' pass an array, and a successful one may pass an empty array. Each case only shows up
        ''' later, when Result is read.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Visual Basic requires the call to MyBase.New to be the first statement of a
            ' constructor, so the base part is set up before the array is stored. The base class
            ' keeps exception, cancelled and userState and exposes them as Error, Cancelled and
            ' UserState. Those three properties are what RaiseExceptionIfNecessary consults later.
            ' If they were not passed through here, Result would hand back data even for a failed
            ' or cancelled call.
            MyBase.New(exception, cancelled, userState)
            ' The array reference is stored as is, not copied. If the creator later replaces
            ' element 0 in that same array, the next read of Result sees the new element. Nothing
            ' is validated at this point: a Nothing or empty array is accepted here and only fails
            ' when Result is read.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As stWebLeads
            Get
                ' RaiseExceptionIfNecessary is inherited from AsyncCompletedEventArgs. It checks
                ' Error first and then Cancelled. If Error is set it throws a
                ' TargetInvocationException with that error as InnerException, and if Cancelled is
                ' True it throws an InvalidOperationException. Example: arguments built with
                ' exception = X and cancelled = False throw TargetInvocationException with
                ' InnerException X here, and the cast below is never reached. A handler that wants
                ' to avoid the throw can test Error and Cancelled itself before touching Result.
                Me.RaiseExceptionIfNecessary
                ' The conversion is recomputed on every read, because nothing is cached. With
                ' results = {w}, where w is an stWebLeads, each read returns w. An empty array
                ' raises IndexOutOfRangeException, a Nothing array raises NullReferenceException,
                ' and an element of an unrelated type raises InvalidCastException. If element 0 is
                ' Nothing, the cast yields Nothing for a reference type or the default value for a
                ' value type. Option Strict Off at the top of the file does not change this,
                ' because the conversion is spelled out with CType.
                Return CType(Me.results(0),stWebLeads)
            End Get
        End Property
    End Class
    

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateWebLeadsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Private store for the array passed to the constructor of the update variant. Only index
        ''' 0 is ever read, by Result below, so extra entries ride along unused. The field is
        ''' assigned once in the constructor and not touched again by this class.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Construction is limited to the same assembly because of Friend. Subscribers of
        ''' UpdateWebLeadsCompletedEventHandler only read these arguments. The meaning of the
        ''' parameters matches the insert variant above: a non-Nothing exception means failure,
        ''' cancelled reports cancellation, and userState is returned untouched through UserState.
        ''' No check ties the array to those flags, so a mismatch surfaces only when Result is read.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' This call must come first in a Visual Basic constructor. It hands exception,
            ' cancelled and userState to the base class, which later decides in
            ' RaiseExceptionIfNecessary whether Result may return anything at all.
            MyBase.New(exception, cancelled, userState)
            ' The reference is kept, not a copy, and nothing is checked. A Nothing or empty array
            ' is accepted here and fails only on the first read of Result, so the fault appears in
            ' the event handler rather than at construction.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As stWebLeads
            Get
                ' Guard before any data is handed out. A recorded error surfaces as
                ' TargetInvocationException, with the original exception as InnerException. A
                ' cancellation with no error surfaces as InvalidOperationException. Only when
                ' Error is Nothing and Cancelled is False does control reach the cast. For
                ' example, cancelled = True with exception = Nothing throws
                ' InvalidOperationException on every read of Result.
                Me.RaiseExceptionIfNecessary
                ' Same result type as the insert variant, stWebLeads, again taken from element 0
                ' on each read. Worked cases: {u} returns u, {} throws IndexOutOfRangeException,
                ' and {"text"} throws InvalidCastException unless stWebLeads defines a conversion
                ' from String. A Nothing element comes back as Nothing or as the type's default
                ' value, depending on whether stWebLeads is a reference or value type.
                Return CType(Me.results(0),stWebLeads)
            End Get
        End Property
    End Class
    

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetWebLeadsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Array reference captured at construction for the Get call. Result converts its first
        ''' element to ReturnValue, which is a different type from the stWebLeads used by the insert
        ''' and update variants. Code switching between these handlers must therefore not assume the
        ''' same result shape.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Only same-assembly code can create this object. The exception, cancelled and userState
        ''' arguments have the same roles as in the other completed-event arguments in this file.
        ''' The array is accepted without inspection, so an empty, Nothing or wrongly typed payload
        ''' is only detected when Result is read.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base constructor records error, cancellation and user state, and it must run
            ' before any other statement here. Error, Cancelled and UserState can be read even
            ' when Result would throw, which lets a handler inspect a failure without triggering
            ' an exception.
            MyBase.New(exception, cancelled, userState)
            ' Stores the caller's array directly; no copy is made and no length is checked.
            ' Because arrays are reference types, this object and its creator share the same
            ' array.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' Throws before returning anything if the call failed or was cancelled. Error is
                ' checked first, so when both an exception and cancelled = True were supplied, the
                ' TargetInvocationException wins over the InvalidOperationException. A handler
                ' that reads Result without first testing Error has to be ready to catch these
                ' exceptions.
                Me.RaiseExceptionIfNecessary
                ' Converts element 0 to ReturnValue on every read, with no caching. If element 0
                ' holds an instance of ReturnValue, or of a type derived from it, that instance is
                ' returned. An object of any other type makes CType throw InvalidCastException,
                ' unless a conversion to ReturnValue is defined. An empty array throws
                ' IndexOutOfRangeException before the conversion is tried.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class InsertInstalledSoftwareDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Keeps the payload array of the installed-software insert call. Result reads its first
        ''' slot as stInstalledSoftwareData. Like the other fields of this kind, it is set once in
        ''' the constructor and only read afterwards.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Creation is restricted to the assembly by Friend, and
        ''' InsertInstalledSoftwareDataCompletedEventHandler subscribers receive the finished
        ''' object. As in the classes above, exception marks failure, cancelled marks cancellation,
        ''' userState is passed back through UserState, and the results array is taken on trust
        ''' until Result is read.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Runs first, as Visual Basic requires, so that Error, Cancelled and UserState are
            ' fixed before the payload is stored. RaiseExceptionIfNecessary in Result relies on
            ' these values to decide whether to throw.
            MyBase.New(exception, cancelled, userState)
            ' Saves the array reference unchanged. Later changes made through that same reference
            ' by its creator remain visible to Result, and a Nothing or empty array is accepted
            ' here and fails only when Result is read.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As stInstalledSoftwareData
            Get
                ' Stops the read when the operation did not complete normally. A stored error is
                ' rethrown wrapped in TargetInvocationException, and a cancellation becomes
                ' InvalidOperationException. Only a call that ended with neither passes through to
                ' the conversion below.
                Me.RaiseExceptionIfNecessary
                ' Reads slot 0 and converts it to stInstalledSoftwareData each time Result is
                ' evaluated. With {s}, where s is an stInstalledSoftwareData, the value s is
                ' returned. With an empty array, IndexOutOfRangeException is thrown, and with a
                ' Nothing array, NullReferenceException. A value of an unrelated type gives
                ' InvalidCastException, and a Nothing element gives Nothing or the type's default
                ' value.
                Return CType(Me.results(0),stInstalledSoftwareData)
            End Get
        End Property
    End Class
    
End Namespace
