' Loads nesting, cloud and communication settings from two registry keys under HKEY_CURRENT_USER
' once, when an instance is created, and exposes them as properties. Most setters write the new
' value to both the field and the registry. Several getters treat a marker value ("99", -1 or "0")
' as never configured, write a default to the registry and return that default. The class also
' keeps the last subscription record fetched by CheckIfCloudNestAuthorized.
' IncrementTotalNestCounter takes its customer GUID from that record, so the check has to run
' first.
Imports Microsoft.Win32
Imports valtaVan.TorraRex
Public Class AlternativeNestEngineSettings

    ''' <summary>
    ''' Each initializer runs once per instance. Registry.GetValue returns its third argument when
    ''' the value name is missing, but Nothing when the key itself is missing. A string field can
    ''' therefore start as Nothing, and the Integer field below as 0, instead of the listed default.
    ''' </summary>
    Private _NestingServiceEndPoint As String = CType(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\CommCentService", "NestingServiceEndPoint", ""), String)
    ''' <summary>
    ''' "99" is the not-yet-configured marker that the NestInCloud, AsyncNest and
    ''' ShowDataDiagnosticPanel getters check for; "1" means on and anything else means off.
    ''' </summary>
    Private _NestInCloud As String = CType(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "NestInCloud", "99"), String)
    Private _AsyncNest As String = CType(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AsyncNest", "99"), String)
    ''' <summary>
    ''' -1 marks an unset delay, which the getter replaces with 5000.
    ''' </summary>
    Private _FileHandleReleaseDelaySetting1 As Integer = CType(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "FileHandleReleaseDelaySetting1", -1), Integer)
    Private _DeveloperAccessCode As String = CType(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "DeveloperAccessCode", "-1"), String)
    Private _ShowDataDiagnosticPanel As String = CType(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ShowDataDiagnosticPanel", "99"), String)
    ''' <summary>
    ''' The getters fall back to these same two paths when the field is Nothing.
    ''' </summary>
    Private _NestTaskArchiveFolder As String = CType(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "NestTaskArchiveFolder", "C:\Router-CIM\Task_Archive"), String)
    Private _NestPartsArchiveFolder As String = CType(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "NestPartsArchiveFolder", "C:\Router-CIM\Parts_Archive"), String)
    Private _JustInTimeNestingEngineLocation As String = CType(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "JustInTimeNestingEngineLocation", "C:\Router-CIM\JITNestEngine"), String)

    Private _CommCentAgentPath As String = CType(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CommCentAgentPath", "C:\Program Files\BraviNor.com, Inc\Communication Agent"), String)
    ''' <summary>
    ''' The getter treats a stored "0" in either host value as unset and substitutes this same
    ''' default URL.
    ''' </summary>
    Private _CloudNestHost1 As String = CType(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\CommCentService", "CloudNestHost1", "http://203.0.113.10/CloudNest/clsWCF_CloudNest_WebService.svc?singleWsdl"), String)
    Private _CloudNestHost2 As String = CType(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\CommCentService", "CloudNestHost2", "http://203.0.113.10/CloudNest/clsWCF_CloudNest_WebService.svc?singleWsdl"), String)

    'Communication settings
    Private _CommCentChannelService As String = CType(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CommCentChannelService", "net.pipe://localhost/rcCommCent/Service"), String)
    ''' <summary>
    ''' Both defaults use the WCF net.pipe scheme, which only reaches processes on the local
    ''' machine.
    ''' </summary>
    Private _CommCentChannelClient As String = CType(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CommCentChannelClient", "net.pipe://localhost/rcCommCent"), String)

    'Runtime variables
    Private _CurrentSubscriptionData As valtaVan.TorraRex.stSubscriptions_V2
    Public Property CurrentSubscriptionData() As valtaVan.TorraRex.stSubscriptions_V2
        Get
            Return _CurrentSubscriptionData
        End Get
        Set(ByVal value As valtaVan.TorraRex.stSubscriptions_V2)
            _CurrentSubscriptionData = value
        End Set
    End Property
    ''' <summary>
    ''' In-memory value only, with no registry backing.
    ''' </summary>
    Private _SubscriptionStatus As clsGlobalEnums.SubscriptionServiceStates
    Public Property SubscriptionStatus() As clsGlobalEnums.SubscriptionServiceStates
        Get
            Return _SubscriptionStatus
        End Get
        Set(ByVal value As clsGlobalEnums.SubscriptionServiceStates)
            _SubscriptionStatus = value
        End Set
    End Property
    Public Property ShowDataDiagnosticPanel() As Boolean
        Get
            ' Worked cases: a field of "99" writes "0" to the registry, updates the field and
            ' returns False. "1" returns True. Any other text, including an empty string, returns
            ' False.
            Dim oReturn As Boolean = False
            If _ShowDataDiagnosticPanel = "99" Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ShowDataDiagnosticPanel", "0")
                _ShowDataDiagnosticPanel = "0"
            ElseIf _ShowDataDiagnosticPanel = "1" Then
                oReturn = True
            Else
                oReturn = False
            End If
            Return oReturn
        End Get
        Set(ByVal value As Boolean)
            ' The setter stores the strings "1" and "0", the same encoding the getter compares
            ' against.
            If value = True Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ShowDataDiagnosticPanel", "1")
                _ShowDataDiagnosticPanel = "1"
            Else
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ShowDataDiagnosticPanel", "0")
                _ShowDataDiagnosticPanel = "0"
            End If
        End Set
    End Property


    Public Property AsyncNest() As Boolean
        Get
            Dim bReturn As Boolean = False
            ' "99" means unset: "0" is written to the registry and False is returned. Only an
            ' exact "1" reads as True.
            If _AsyncNest = "99" Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AsyncNest", "0")
                bReturn = False
            ElseIf _AsyncNest = "1" Then
                bReturn = True
            Else
                bReturn = False
            End If
            Return bReturn
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AsyncNest", "1")
                _AsyncNest = "1"
            Else
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AsyncNest", "0")
                _AsyncNest = "0"
            End If
        End Set
    End Property

    Public Property NestInCloud() As Boolean
        Get
            Dim bReturn As Boolean = False
            ' Uses the same mapping as AsyncNest: "99" becomes "0" in the registry, "1" is True
            ' and any other value is False.
            If _NestInCloud = "99" Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "NestInCloud", "0")
                bReturn = False
            ElseIf _NestInCloud = "1" Then
                bReturn = True
            Else
                bReturn = False
            End If
            Return bReturn
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "NestInCloud", "1")
                _NestInCloud = "1"
            Else
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "NestInCloud", "0")
                _NestInCloud = "0"
            End If
        End Set
    End Property
    Public Property FileHandleReleaseDelaySetting1() As Integer
        Get
            Dim oReturn As Integer
            oReturn = _FileHandleReleaseDelaySetting1
            ' Example: with no stored value the field holds -1, so "5000" is written to the
            ' registry and 5000 is returned. A stored 3000 is returned unchanged.
            If oReturn = -1 Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "FileHandleReleaseDelaySetting1", 5000)
                oReturn = 5000
            End If
            Return oReturn
        End Get
        Set(ByVal value As Integer)
            ' No range check is made. Setting -1 makes the next read write and return 5000 again.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "FileHandleReleaseDelaySetting1", value)
            _FileHandleReleaseDelaySetting1 = value
        End Set
    End Property

    Public Property CloudNestHost1() As String
        Get
            ' Only the exact string "0" triggers the default. An empty string or Nothing is
            ' returned as it is.
            If _CloudNestHost1 = "0" Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\CommCentService", "CloudNestHost1", "http://203.0.113.10/CloudNest/clsWCF_CloudNest_WebService.svc?singleWsdl")
                _CloudNestHost1 = "http://203.0.113.10/CloudNest/clsWCF_CloudNest_WebService.svc?singleWsdl"
            End If
            Return _CloudNestHost1
        End Get
        Set(ByVal value As String)
            ' Whatever string is passed is stored in the registry and used from then on.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\CommCentService", "CloudNestHost1", value)
            _CloudNestHost1 = value
        End Set
    End Property
    Public Property CloudNestHost2() As String
        Get
            If _CloudNestHost2 = "0" Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\CommCentService", "CloudNestHost2", "http://203.0.113.10/CloudNest/clsWCF_CloudNest_WebService.svc?singleWsdl")
                _CloudNestHost2 = "http://203.0.113.10/CloudNest/clsWCF_CloudNest_WebService.svc?singleWsdl"
            End If
            Return _CloudNestHost2
        End Get
        Set(ByVal value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\CommCentService", "CloudNestHost2", value)
            _CloudNestHost2 = value
        End Set
    End Property
    Public Property NestingServiceEndPoint() As String
        Get
            ' Re-reads the registry on every access, so a value written by another process shows
            ' up without a new instance. The field value from construction is overwritten here.
            _NestingServiceEndPoint = CType(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\CommCentService", "NestingServiceEndPoint", ""), String)
            Return _NestingServiceEndPoint
        End Get
        Set(ByVal value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\CommCentService", "NestingServiceEndPoint", value)
            _NestingServiceEndPoint = value
        End Set
    End Property

    ''' <summary>
    ''' This setter and the JustInTimeNestingEngineLocation setter change only the field. The
    ''' registry keeps its old value, so a new instance reads the old path.
    ''' </summary>
    Public Property CommCentAgentPath() As String
        Get
            Return _CommCentAgentPath
        End Get
        Set(ByVal value As String)
            _CommCentAgentPath = value
        End Set
    End Property
    Public Property JustInTimeNestingEngineLocation() As String
        Get
            Return _JustInTimeNestingEngineLocation
        End Get
        Set(ByVal value As String)
            _JustInTimeNestingEngineLocation = value
        End Set
    End Property
    Public Property NestTaskArchiveFolder() As String
        Get
            If _NestTaskArchiveFolder Is Nothing Then _NestTaskArchiveFolder = "C:\Router-CIM\Task_Archive"
            ' Reading the property can create the folder on disk. Callers can rely on the returned
            ' directory existing when the read succeeds.
            If My.Computer.FileSystem.DirectoryExists(_NestTaskArchiveFolder) = False Then
                My.Computer.FileSystem.CreateDirectory(_NestTaskArchiveFolder)
            End If
            Return _NestTaskArchiveFolder
        End Get
        Set(ByVal value As String)
            ' The setter does not create the folder; that happens on the next read.
            _NestTaskArchiveFolder = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "NestTaskArchiveFolder", value)
        End Set
    End Property
    Public Property NestPartsArchiveFolder() As String
        Get
            If _NestPartsArchiveFolder Is Nothing Then _NestPartsArchiveFolder = "C:\Router-CIM\Parts_Archive"
            If My.Computer.FileSystem.DirectoryExists(_NestPartsArchiveFolder) = False Then
                My.Computer.FileSystem.CreateDirectory(_NestPartsArchiveFolder)
            End If
            Return _NestPartsArchiveFolder
        End Get
        Set(ByVal value As String)
            _NestPartsArchiveFolder = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "NestPartsArchiveFolder", value)
        End Set
    End Property

    ''' <summary>
    ''' The getter returns the value cached at construction. A later external registry change is not
    ''' seen until a new instance is created.
    ''' </summary>
    Public Property CommCentChannelService() As String
        Get
            Return _CommCentChannelService
        End Get
        Set(ByVal value As String)
            _CommCentChannelService = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CommCentChannelService", value)
        End Set
    End Property
    Public Property CommCentChannelClient() As String
        Get
            Return _CommCentChannelClient
        End Get
        Set(ByVal value As String)
            _CommCentChannelClient = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CommCentChannelClient", value)
        End Set
    End Property

    ''' <summary>
    ''' Asks the web data object for the subscription tied to the serial and lock serial, copies its
    ''' dates, counts and endpoint into a status record, and sets the activity flags from Enabled,
    ''' LockEnabled, LicenseType, the end date and the nest counts.
    ''' </summary>
    Public Function CheckIfCloudNestAuthorized(ByVal objWebData As valtaVan.TorraRex.clsNewData, ByVal psSerial As String, ByVal psLockSerial As String) As clsGlobalStructures.CheckServiceSubscriptionReturnStatus
        Dim oRetval As New clsGlobalStructures.CheckServiceSubscriptionReturnStatus
        ' Starts from a fully negative state, so any path that sets no flags reports the service
        ' as unauthorized, inactive, out of nests and past its date.
        oRetval.LockIsAuthorized = False
        oRetval.ServiceExpireDate = #1/1/1970#
        oRetval.ServiceIsActive = False
        oRetval.ServiceIsEnabled = False
        oRetval.ServiceIsOutOfNests = True
        oRetval.ServiceIsPastAuthDate = True
        oRetval.ServiceNestsAllowed = 0
        oRetval.ServiceNestsCompleted = 0

        'by default assume the enpoint we are using is the original one
        oRetval.UseAlternateEndPoint = False
        ' Stays empty unless the service supplies an alternate endpoint below.
        oRetval.AlternateEndpoint = ""

        Try
            ' Any exception from this remote call, or from the copying that follows, jumps to the
            ' Catch block.
            Dim oNSRetval As valtaVan.TorraRex.stSubscriptions_V2 = objWebData.IsCustomerAuthorizedForCloudnest_V2(psSerial, psLockSerial)
            oRetval.ServiceStartDate = oNSRetval.StartDate
            oRetval.ServiceExpireDate = oNSRetval.EndDate
            oRetval.ServiceNestsAllowed = oNSRetval.TotalNestsAllowed
            oRetval.ServiceNestsCompleted = oNSRetval.TotalNestsCompleted
            oRetval.UseAlternateEndPoint = oNSRetval.UseAlternateEndPoint
            oRetval.AlternateEndpoint = oNSRetval.AlternateEndPoint
            ' LicenseType 0 is duration based and every other value is counted as nest based. The
            ' status branches below test for exactly 1, though. A LicenseType of 2 is typed
            ' NESTCOUNTBASED but matches no branch, so only ServiceIsEnabled changes from the
            ' defaults.
            If oNSRetval.LicenseType = 0 Then
                oRetval.ServiceType = clsGlobalEnums.ServiceSubscriptionType.DURATIONBASED
            Else
                oRetval.ServiceType = clsGlobalEnums.ServiceSubscriptionType.NESTCOUNTBASED
            End If

            'saves the current subscription data
            Me.CurrentSubscriptionData = oNSRetval

            'Typically here you would save or set a setting (module level variable) to track OUR customer data 
            oRetval.custGUID = oNSRetval.custGUID

            ' Service and lock both enabled: LockIsAuthorized ends up True for every recognised
            ' license type. Only ServiceIsActive and the reason flags differ.
            If oNSRetval.Enabled = True AndAlso oNSRetval.LockEnabled = True Then
                'lock enabled service enabled and total nests are all good
                oRetval.ServiceIsEnabled = True
                If oNSRetval.LicenseType = 0 Then
                    ' Now.Date is today at midnight, so an EndDate of today still counts as
                    ' current. Example: with EndDate today the service is active and returns at
                    ' once; with EndDate yesterday it falls to the next check.
                    If oNSRetval.EndDate >= Now.Date Then
                        'duration type license 
                        oRetval.LockIsAuthorized = True
                        oRetval.ServiceIsActive = True
                        oRetval.ServiceIsOutOfNests = False
                        oRetval.ServiceIsPastAuthDate = False
                        Return oRetval
                    End If
                End If
                If oNSRetval.LicenseType = 0 Then
                    ' An expired duration license keeps the lock authorized but inactive, with
                    ' ServiceIsPastAuthDate set.
                    If oNSRetval.EndDate < Now.Date Then
                        'duration type license 
                        oRetval.LockIsAuthorized = True
                        oRetval.ServiceIsActive = False
                        oRetval.ServiceIsOutOfNests = False
                        oRetval.ServiceIsPastAuthDate = True
                        Return oRetval
                    End If
                End If
                ' Example: 100 allowed and 100 completed passes the <= test and is active. 101
                ' completed takes the ElseIf and is flagged out of nests. And evaluates both
                ' sides, which is harmless here.
                If oNSRetval.LicenseType = 1 And oNSRetval.TotalNestsCompleted <= oNSRetval.TotalNestsAllowed Then
                    'nest count type license 
                    oRetval.LockIsAuthorized = True
                    oRetval.ServiceIsActive = True
                    oRetval.ServiceIsOutOfNests = False
                    oRetval.ServiceIsPastAuthDate = False
                ElseIf oNSRetval.LicenseType = 1 And oNSRetval.TotalNestsCompleted > oNSRetval.TotalNestsAllowed Then
                    oRetval.LockIsAuthorized = True
                    oRetval.ServiceIsActive = False
                    oRetval.ServiceIsOutOfNests = True
                    oRetval.ServiceIsPastAuthDate = False
                End If

            ElseIf oNSRetval.Enabled = True AndAlso oNSRetval.LockEnabled = False Then
                'lock is disabled
                oRetval.ServiceIsEnabled = True
                ' With the lock disabled, the service is enabled but never active, and the lock is
                ' never authorized. An expired duration license or an exhausted nest count matches
                ' no branch and keeps the defaults: out of nests and past the date.
                If oNSRetval.LicenseType = 0 Then
                    If oNSRetval.EndDate >= Now.Date Then
                        'duration type license 
                        oRetval.LockIsAuthorized = False
                        oRetval.ServiceType = clsGlobalEnums.ServiceSubscriptionType.DURATIONBASED
                        oRetval.ServiceIsActive = False
                        oRetval.ServiceIsOutOfNests = False
                        oRetval.ServiceIsPastAuthDate = False
                        Return oRetval
                    End If
                End If
                If oNSRetval.LicenseType = 1 And oNSRetval.TotalNestsCompleted <= oNSRetval.TotalNestsAllowed Then
                    'nest count type license 
                    oRetval.LockIsAuthorized = False
                    oRetval.ServiceType = clsGlobalEnums.ServiceSubscriptionType.NESTCOUNTBASED
                    oRetval.ServiceIsActive = False
                    oRetval.ServiceIsOutOfNests = False
                    oRetval.ServiceIsPastAuthDate = False
                End If

            Else
                ' Disabled service: only this flag changes. The dates, counts, endpoint and
                ' custGUID copied above stay in the result.
                oRetval.ServiceIsEnabled = False
            End If
        Catch ex As Exception
            'oops!
            oRetval.ServiceExpireDate = #1/1/1970#
            ' Resets the dates, counts and flags to the failure defaults, including when the
            ' failure came after some fields had already been copied from the response.
            oRetval.ServiceStartDate = #1/1/1970#
            oRetval.ServiceIsActive = False
            oRetval.ServiceIsEnabled = False
            oRetval.ServiceIsOutOfNests = True
            oRetval.ServiceIsPastAuthDate = True
            oRetval.ServiceNestsAllowed = 0
            oRetval.ServiceNestsCompleted = 0
        End Try
        ' Reached by nest-count results, the disabled and unmatched cases, and the Catch path.
        ' Current and expired duration results have already returned.
        Return oRetval
    End Function

    ''' <summary>
    ''' Asks the web data object to add one to the completed-nest count for the customer stored by
    ''' the last CheckIfCloudNestAuthorized call.
    ''' </summary>
    Public Function IncrementTotalNestCounter(ByVal objWebData As valtaVan.TorraRex.clsNewData) As Boolean
        Try
            ' Depends on CurrentSubscriptionData having been set by a previous authorization
            ' check. Otherwise it passes whatever custGUID the stored value holds.
            Dim vRetval As valtaVan.TorraRex.ReturnValue = objWebData.IncrementNestCount(Me.CurrentSubscriptionData.custGUID)
            ' A False status from the service is shown to the user as a message box. Exceptions
            ' are caught and discarded without any notice.
            If vRetval.ReturnStatus = False Then
                MsgBox(vRetval.ReturnStatusMessage)
            End If
        Catch ex As Exception

        End Try
    End Function

End Class
