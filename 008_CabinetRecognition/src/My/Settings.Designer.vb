Imports System.Runtime.CompilerServices

Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "15.6.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(sender As Global.System.Object, e As Global.System.EventArgs)
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub
#End If
#End Region
        
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                
#If _MyType = "WindowsForms" Then
               If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
                Return defaultInstance
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("C:\zalrelio_work\SCIM\")>  _
        Public Property JOBDirectory() As String
            Get
                Return CType(Me("JOBDirectory"),String)
            End Get
            Set
                Me("JOBDirectory") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("63")>  _
        Public Property transparency() As Byte
            Get
                Return CType(Me("transparency"),Byte)
            End Get
            Set
                Me("transparency") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
        Public Property HatchColorIndex() As Long
            Get
                Return CType(Me("HatchColorIndex"),Long)
            End Get
            Set
                Me("HatchColorIndex") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property IgnoreColorIndex() As Long
            Get
                Return CType(Me("IgnoreColorIndex"),Long)
            End Get
            Set
                Me("IgnoreColorIndex") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property BackSideDwg() As Boolean
            Get
                Return CType(Me("BackSideDwg"),Boolean)
            End Get
            Set
                Me("BackSideDwg") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property DadoRectangle() As Boolean
            Get
                Return CType(Me("DadoRectangle"),Boolean)
            End Get
            Set
                Me("DadoRectangle") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property RabbetRectangle() As Boolean
            Get
                Return CType(Me("RabbetRectangle"),Boolean)
            End Get
            Set
                Me("RabbetRectangle") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property SlotMaxWidth() As Double
            Get
                Return CType(Me("SlotMaxWidth"),Double)
            End Get
            Set
                Me("SlotMaxWidth") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property TrimToeKick() As Boolean
            Get
                Return CType(Me("TrimToeKick"),Boolean)
            End Get
            Set
                Me("TrimToeKick") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ExportAllGeos() As Boolean
            Get
                Return CType(Me("ExportAllGeos"),Boolean)
            End Get
            Set
                Me("ExportAllGeos") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("""C:\zalrelio_work\""")>  _
        Public Property SettingsDir() As String
            Get
                Return CType(Me("SettingsDir"),String)
            End Get
            Set
                Me("SettingsDir") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1.625")>  _
        Public Property maxthickness() As Double
            Get
                Return CType(Me("maxthickness"),Double)
            End Get
            Set
                Me("maxthickness") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0.125")>  _
        Public Property minthickness() As Double
            Get
                Return CType(Me("minthickness"),Double)
            End Get
            Set
                Me("minthickness") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1.375")>  _
        Public Property maxdrilldiameter() As Double
            Get
                Return CType(Me("maxdrilldiameter"),Double)
            End Get
            Set
                Me("maxdrilldiameter") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2")>  _
        Public Property LayOutSpacing() As Double
            Get
                Return CType(Me("LayOutSpacing"),Double)
            End Get
            Set
                Me("LayOutSpacing") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("6")>  _
        Public Property CubeLimit() As Double
            Get
                Return CType(Me("CubeLimit"),Double)
            End Get
            Set
                Me("CubeLimit") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0.75")>  _
        Public Property DadoMaxWidth() As Double
            Get
                Return CType(Me("DadoMaxWidth"),Double)
            End Get
            Set
                Me("DadoMaxWidth") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0.75")>  _
        Public Property RabbetMaxWidth() As Double
            Get
                Return CType(Me("RabbetMaxWidth"),Double)
            End Get
            Set
                Me("RabbetMaxWidth") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0.25")>  _
        Public Property DadoExtension() As Double
            Get
                Return CType(Me("DadoExtension"),Double)
            End Get
            Set
                Me("DadoExtension") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0.25")>  _
        Public Property RabbetExtension() As Double
            Get
                Return CType(Me("RabbetExtension"),Double)
            End Get
            Set
                Me("RabbetExtension") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0.25")>  _
        Public Property SlotExtension() As Double
            Get
                Return CType(Me("SlotExtension"),Double)
            End Get
            Set
                Me("SlotExtension") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0.25")>  _
        Public Property CutOutExtension() As Double
            Get
                Return CType(Me("CutOutExtension"),Double)
            End Get
            Set
                Me("CutOutExtension") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property UsePartNumbers() As Boolean
            Get
                Return CType(Me("UsePartNumbers"),Boolean)
            End Get
            Set
                Me("UsePartNumbers") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property SuppressPanels() As Boolean
            Get
                Return CType(Me("SuppressPanels"),Boolean)
            End Get
            Set
                Me("SuppressPanels") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property SuppressPartRec() As String
            Get
                Return CType(Me("SuppressPartRec"),String)
            End Get
            Set
                Me("SuppressPartRec") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0.015625")>  _
        Public Property DimIncrementInch() As String
            Get
                Return CType(Me("DimIncrementInch"),String)
            End Get
            Set
                Me("DimIncrementInch") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0.01")>  _
        Public Property DimIncrementMetric() As String
            Get
                Return CType(Me("DimIncrementMetric"),String)
            End Get
            Set
                Me("DimIncrementMetric") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("50")>  _
        Public Property numOfRowsPerPage() As String
            Get
                Return CType(Me("numOfRowsPerPage"),String)
            End Get
            Set
                Me("numOfRowsPerPage") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property UseExportSettings() As String
            Get
                Return CType(Me("UseExportSettings"),String)
            End Get
            Set
                Me("UseExportSettings") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property PersistSCIMConnect() As String
            Get
                Return CType(Me("PersistSCIMConnect"),String)
            End Get
            Set
                Me("PersistSCIMConnect") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property AutoUpdateCheck() As String
            Get
                Return CType(Me("AutoUpdateCheck"),String)
            End Get
            Set
                Me("AutoUpdateCheck") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property BackSideFileSeparate() As String
            Get
                Return CType(Me("BackSideFileSeparate"),String)
            End Get
            Set
                Me("BackSideFileSeparate") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("DWG")>  _
        Public Property ExportType() As String
            Get
                Return CType(Me("ExportType"),String)
            End Get
            Set
                Me("ExportType") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property CreateThumbNail() As String
            Get
                Return CType(Me("CreateThumbNail"),String)
            End Get
            Set
                Me("CreateThumbNail") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property IncludeOutSideWithBackSide() As String
            Get
                Return CType(Me("IncludeOutSideWithBackSide"),String)
            End Get
            Set
                Me("IncludeOutSideWithBackSide") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property XSymbolDirection() As Double
            Get
                Return CType(Me("XSymbolDirection"),Double)
            End Get
            Set
                Me("XSymbolDirection") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property LegacyCSV() As Boolean
            Get
                Return CType(Me("LegacyCSV"),Boolean)
            End Get
            Set
                Me("LegacyCSV") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property DefinePocketInsideOutSide() As Boolean
            Get
                Return CType(Me("DefinePocketInsideOutSide"),Boolean)
            End Get
            Set
                Me("DefinePocketInsideOutSide") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ShiftOutsideToZero() As Boolean
            Get
                Return CType(Me("ShiftOutsideToZero"),Boolean)
            End Get
            Set
                Me("ShiftOutsideToZero") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property SuppressSolidOnExport() As Boolean
            Get
                Return CType(Me("SuppressSolidOnExport"),Boolean)
            End Get
            Set
                Me("SuppressSolidOnExport") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("_BS")>  _
        Public Property BackSideFileSuffix() As String
            Get
                Return CType(Me("BackSideFileSuffix"),String)
            End Get
            Set
                Me("BackSideFileSuffix") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property CutoutWidth() As Boolean
            Get
                Return CType(Me("CutoutWidth"),Boolean)
            End Get
            Set
                Me("CutoutWidth") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property MinRadius() As Double
            Get
                Return CType(Me("MinRadius"),Double)
            End Get
            Set
                Me("MinRadius") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ShowResultFolder() As Boolean
            Get
                Return CType(Me("ShowResultFolder"),Boolean)
            End Get
            Set
                Me("ShowResultFolder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property OutSideClosedShape() As Boolean
            Get
                Return CType(Me("OutSideClosedShape"),Boolean)
            End Get
            Set
                Me("OutSideClosedShape") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property OutSideOpenShape() As Boolean
            Get
                Return CType(Me("OutSideOpenShape"),Boolean)
            End Get
            Set
                Me("OutSideOpenShape") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property OutSideSplitOpenShape() As Boolean
            Get
                Return CType(Me("OutSideSplitOpenShape"),Boolean)
            End Get
            Set
                Me("OutSideSplitOpenShape") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property HoleLayer() As Integer
            Get
                Return CType(Me("HoleLayer"),Integer)
            End Get
            Set
                Me("HoleLayer") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.CabinetRecognition.My.MySettings
            Get
                Return Global.CabinetRecognition.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
