Option Strict On

Public Class clsGlobalEnums

    ''' <summary>
    ''' Values start at 1, so an unset variable of this type (0) matches no member.
    ''' </summary>
    Enum enumMatSortOrder

        MatID = 1

        MatCode = 2

        MatDesc = 3

    End Enum

    'nVarType (DRV Function asks for definition of variable - is it an integer, a string, a date, or a boolean)
    Enum nVarType
        vrstring = 1
        vrInteger = 2
        vrDate = 3
        vrBoolean = 4
    End Enum

    Enum PartCutOrderEnum
        PARTNUM = 0
        MATERIAL = 1
    End Enum

    Enum WCFSTATUS

        OPEN = 0

        CLOSING = 1

        CLOSED = 2

    End Enum


    Enum RegType
        CLASSESROOT = 1
        CURRENTUSER = 2
        LOCALMACHINE = 3
        USERS = 4
        CURRENTCONFIG = 5
    End Enum

    ''' <summary>
    ''' DURATIONBASED is 0, so a new CheckServiceSubscriptionReturnStatus reports this type until
    ''' ServiceType is set.
    ''' </summary>
    Enum ServiceSubscriptionType
        DURATIONBASED = 0
        NESTCOUNTBASED = 1
    End Enum

    ''' <summary>
    ''' No explicit values, so members number 0 to 19 in declaration order; inserting or reordering
    ''' a member changes the number of every member after it.
    ''' </summary>
    Enum SerialType
        R2014_PERM_ADVANCEDNEST_TPS
        R2014_PERM_ADVANCEDNEST_NOTPS
        R2014_PERM_NOADVANCEDNEST_TPS
        R2014_PERM_NOADVANCEDNEST_NOTPS
        R2014_TEMP_ADVANCEDNEST_TPS
        R2014_TEMP_ADVANCEDNEST_NOTPS
        R2014_TEMP_NOADVANCEDNEST_TPS
        R2014_TEMP_NOADVANCEDNEST_NOTPS
        R2013_PERM_ADVANCEDNEST_TPS
        R2013_PERM_ADVANCEDNEST_NOTPS
        R2013_PERM_NOADVANCEDNEST_TPS
        R2013_PERM_NOADVANCEDNEST_NOTPS
        R2013_TEMP_ADVANCEDNEST_TPS
        R2013_TEMP_ADVANCEDNEST_NOTPS
        R2013_TEMP_NOADVANCEDNEST_TPS
        R2013_TEMP_NOADVANCEDNEST_NOTPS
        R2012_PERM_TPS
        R2012_PERM_NOTPS
        R2012_TEMP_TPS
        R2012_TEMP_NOTPS
    End Enum

    Enum SubscriptionServiceStates
        NOTENABLED = 0
        ENABLEDANDACTIVE = 1
        ENABLEDNOTACTIVELOCKNOTAUTHORIZED = 2
        ENABLEDNOTACTIVEEXPIRED = 3
        ENABLEDNOTACTIVENONESTS = 4
    End Enum

    Enum MaterialReferenceType
        MATDESC = 0
        MATCODE = 1
    End Enum

    Enum SerialStatus
        PERM = 0
        TEMP = 1
    End Enum

    ''' <summary>
    ''' Values start at 1, so 0 means no condition is set.
    ''' </summary>
    Enum JobConditionCode
        '1) job having only 1 part and the outputfilename has been set.  when that set, DO NOT MOVE on.
        OUTPUTFILENAMESETALONE = 1
        '2) Job has scrap knowledge requested and the knowledge does not exist.  do not move forward
        SCRAPKNOWLEDGEMISSING = 2
        '3) Job has a stay down bridge and the stay down radius is too small.  do not move forward.  set a warning.
        STAYDOWNBRIDGERADIUSTOOSMALL = 3
    End Enum

End Class
