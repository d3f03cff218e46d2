''' <summary>
''' Set of bool feature codes for API specific Developer Mode user features. Used to determine when new or beta features should be 
''' accessible by users within software.
''' </summary>
''' <remarks></remarks>
Public NotInheritable Class DeveloperFeatures
    ''' <summary>
    ''' Turns on the UI from the Label Test Control
    ''' </summary>
    Public Shared ReadOnly NEW_LABELING_GUI As Int64 = 320189

    ''' <summary>
    ''' This feature will allow users to select, and delete a PRN file from within the Router Manager UI.
    ''' </summary>
    Public Shared ReadOnly PRN_REMOVAL_FEATURE As Int64 = 320190

    ''' <summary>
    ''' Turns on the "Small Part Control" from the Nesting Templates dialog under CAD Parameters
    ''' </summary>
    Public Shared ReadOnly SMALL_PART_CONTROL_NEST_FEATURE As Int64 = 320191

    ''' <summary>
    ''' Turns on the Reporting for Job Results/Stacker Results through Connex
    ''' </summary>
    Public Shared ReadOnly REPORTING_JOBRESULTS_FEATURE As Int64 = 320193

    ''' <summary>
    ''' Turns on the TIME STUDY Report
    ''' </summary>
    Public Shared ReadOnly TIMESTUDY As Int64 = 320194

    ''' <summary>
    ''' Turns on the GEO AUDIT Report
    ''' </summary>
    Public Shared ReadOnly GEOAUDIT As Int64 = 320195

    ''' <summary>
    ''' Turns on the QR Barcodes from within treats.
    ''' </summary>
    Public Shared ReadOnly QRBARCODES As Int64 = 320196

    ''' <summary>
    ''' Turns on the option to "define Single-Use AutoCAD Drop Folder Output." from the main program file menu
    ''' </summary>
    Public Shared ReadOnly SINGLEUSEACAD As Int64 = 320198

    ''' <summary>
    ''' Enables system macros to use ShapedonePart.exe for ARDIS Output.
    ''' </summary>
    Public Shared ReadOnly ARDISOUTPUT As Int64 = 320199

    ''' <summary>
    ''' Each code must stay unique in this class, or two switches would turn on and off together.
    ''' The values are not contiguous (320192 and 320197 have no switch here), so check the whole
    ''' list before adding one.
    ''' </summary>
    Public Shared ReadOnly SHAPEDONEFORMACROS As Int64 = 320200

    ''' <summary>
    ''' Used to control access to Label Import operations.
    ''' </summary>
    Public Shared ReadOnly LABELIMPORT As Int64 = 320201

    Public Shared ReadOnly POWERNEST As Int64 = 320202

    Public Shared ReadOnly INSIDELAYERLIST As Int64 = 320203

    ''' <summary>
    ''' The private constructor and NotInheritable together leave only the shared codes usable; the
    ''' class is never instantiated or subclassed.
    ''' </summary>
    Private Sub New()
        ' No constructor needed or allowed for this class
    End Sub

End Class
