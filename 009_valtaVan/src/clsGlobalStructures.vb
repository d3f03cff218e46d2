' Holds only field declarations, no logic: each Structure groups related values that other
' routines fill in and read back, such as import-wizard results, serial validation output,
' subscription status, file-existence flags, template file names and post settings.
Option Strict On
Imports System.Data
Imports System.Web.Services
Imports System.Net.Mail

Public Class clsGlobalStructures

    ''' <summary>
    ''' Copying this Structure copies its fields, but jobList and folderList are references, so
    ''' copies share the same lists; both stay Nothing until a caller creates them.
    ''' </summary>
    Public Structure ImportWizardReturnValue
        Public sLastLoc As String
        Public sJobGUID As String
        Public jobList As List(Of String)
        Public folderList As List(Of String)
    End Structure

    Structure ValidateSerialReturn
        Public SerialNumber As String
        Public bCancel As Boolean
    End Structure

    ''' <summary>
    ''' GenStrings is a reference too: it starts as Nothing and is shared between copies.
    ''' </summary>
    Structure GenericStrings
        Dim sString As String
        Dim sString1 As String
        Dim GenStrings As DataTable
    End Structure

    Structure MiscFileExistance
        Dim bPrimaryKnowledgeDrawing As Boolean
        Dim bSecondaryKnowledgeDrawing As Boolean
        Dim bPrimaryPost As Boolean
        Dim bSecondaryPost As Boolean
        Dim bDOITFile As Boolean
    End Structure

    ''' <summary>
    ''' An unfilled instance has every Boolean False, every Date at Date.MinValue and both nest
    ''' counts zero, so it reads as not authorized, not active and not enabled.
    ''' </summary>
    Structure CheckServiceSubscriptionReturnStatus
        Dim LockIsAuthorized As Boolean
        Dim custGUID As String
        Dim ServiceIsActive As Boolean
        Dim ServiceIsEnabled As Boolean
        Dim ServiceType As clsGlobalEnums.ServiceSubscriptionType
        Dim ServiceIsPastAuthDate As Boolean
        Dim ServiceExpireDate As Date
        Dim ServiceStartDate As Date
        Dim ServiceIsOutOfNests As Boolean
        Dim ServiceNestsAllowed As Integer
        Dim ServiceNestsCompleted As Integer
        Dim DefaultServerEndPoint As String
        Dim UseAlternateEndPoint As Boolean
        Dim AlternateEndpoint As String
    End Structure

    'PropertyData (PartPropertyFetch,DrawingPropertyFetch, NestPropertyFetch, ClassNestPropertyFetch)
    Structure PropertyData
        Dim PropertyName As String
        Dim PropertyType As String
    End Structure

    'PostName (Template Builder, SetPartTemplateFiles)
    Structure TemplatePartdata
        Dim PrimKNWFile As String
        Dim SecKNWFile As String
        Dim PrimPost As String
        Dim SecPost As String
        Dim PrimDOIT As String
        Dim SecDOIT As String
    End Structure

    'PostInfo (NestInfo)
    Structure PostInfo
        Dim NestingStart As Integer
        Dim SheetOrigin As Integer
        Dim NCCodeExtension As String
        ''' <summary>
        ''' Found starts False, so a caller can tell whether the other fields were ever set.
        ''' </summary>
        Dim Found As Boolean
    End Structure

End Class
