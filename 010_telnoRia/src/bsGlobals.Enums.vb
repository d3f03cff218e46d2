''' <summary>
''' The value kinds and part cut orders that the data layer names through bsGlobals
''' (NullCheck.CheckNull, the parameter records, JobDataBuilder). Values line up with
''' valtaVan.clsGlobalEnums.nVarType and PartCutOrderEnum, which these are compared with.
''' </summary>
Partial Module bsGlobals

    Public Enum nVarType
        vrstring = 1
        vrInteger = 2
        vrDate = 3
        vrBoolean = 4
        vDouble_Dec2 = 5
        nString = vrstring
        vString = vrstring
        vtString = vrstring
        vtInteger = vrInteger
        nBoolean = vrBoolean
        bBoolean = vrBoolean
        vtBoolean = vrBoolean
    End Enum

    Public Enum PartCutOrderEnum
        PARTNAME = 0
        MATERIAL = 1
        PART = PARTNAME
    End Enum

End Module
