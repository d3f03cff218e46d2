''' <summary>
''' The Settings members that 001 reads and that only 008's Settings module declared. The HMI names
''' and FreemanSS are the names the commands and second-shift codes set; the detectors read the same
''' values under the ZALVEBEX and Dalnovex names, so each pair holds one value.
''' </summary>
Partial Module Settings

    Public Property MaxRadius() As Double

    Public Property HMIApplication() As Boolean
        Get
            Return ZALVEBEXApplication
        End Get
        Set(value As Boolean)
            ZALVEBEXApplication = value
        End Set
    End Property

    Public Property HMITrap_Part() As Boolean
        Get
            Return ZALVEBEXTrap_Part
        End Get
        Set(value As Boolean)
            ZALVEBEXTrap_Part = value
        End Set
    End Property

    Public Property HMI_PanelizationToggleCheck() As Boolean
        Get
            Return ZALVEBEX_PanelizationToggleCheck
        End Get
        Set(value As Boolean)
            ZALVEBEX_PanelizationToggleCheck = value
        End Set
    End Property

    Public Property HMI_Casegoods() As Boolean
        Get
            Return ZALVEBEX_Casegoods
        End Get
        Set(value As Boolean)
            ZALVEBEX_Casegoods = value
        End Set
    End Property

    Public Property FreemanSS As Boolean
        Get
            Return DalnovexSS
        End Get
        Set(value As Boolean)
            DalnovexSS = value
        End Set
    End Property

    ''' <summary>
    ''' Scale of the inch-based tolerances: 1 for MEASUREMENT 0 (imperial), 25.4 for MEASUREMENT 1 (metric).
    ''' </summary>
    Public ReadOnly Property Units() As Double
        Get
            If Measurement = MeasureSetting.Metric Then Return 25.4
            Return 1
        End Get
    End Property
End Module
