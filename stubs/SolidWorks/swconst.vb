' Stand-in for SolidWorks.Interop.swconst: the enumerations 004 names, with the values the stand-in uses.
Namespace SolidWorks.Interop.swconst

    ''' <summary>
    ''' Only some members of the real enumeration are declared, so other document types have no name
    ''' here.
    ''' </summary>
    Public Enum swDocumentTypes_e
        swDocNONE = 0
        swDocPART = 1
        swDocASSEMBLY = 2
        swDocDRAWING = 3
    End Enum

    Public Enum swCommandItemType_e
        swMenuItem = 1
        swToolbarItem = 2
    End Enum

    Public Enum swCommandTabButtonTextDisplay_e
        swCommandTabButton_NoText = 0
        swCommandTabButton_TextBelow = 1
        swCommandTabButton_TextHorizontal = 4
    End Enum

    Public Enum swOpenDocOptions_e
        swOpenDocOptions_Silent = 1
        swOpenDocOptions_ReadOnly = 2
    End Enum

    Public Enum swSummInfoField_e
        swSumInfoTitle = 0
        swSumInfoSubject = 1
        swSumInfoAuthor = 2
        swSumInfoKeywords = 3
        swSumInfoComment = 4
        swSumInfoSavedBy = 5
        swSumInfoCreateDate = 6
        swSumInfoSaveDate = 7
    End Enum

    Public Enum swCustomInfoType_e
        swCustomInfoText = 30
    End Enum

    Public Enum swFileSaveError_e
        swGenericSaveError = 1
        swFileNameEmpty = 2
    End Enum

    Public Enum swFileLoadError_e
        swGenericError = 1
        swFileNotFoundError = 2
    End Enum

End Namespace
