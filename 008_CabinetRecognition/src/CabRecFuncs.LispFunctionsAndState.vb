' Declares state shared by the CabRecFuncs partials, including system-variable snapshots, display
' and export flags, paths and a quit timer. It also declares AutoLISP-callable functions, each of
' which returns Nothing, which LISP receives as nil.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Runtime

Partial Public Class CabRecFuncs

    Public Property LockAcquired As Boolean
    <LispFunction("s_CheckLocks")>
    Public Function s_CheckLocks(ByVal MyLispArgs As ResultBuffer) As ResultBuffer

        Return Nothing

    End Function

    ''' <summary>
    ''' WithEvents lets Handles clauses in the class bind to this timer's Tick event, which a
    ''' Windows Forms timer raises on the UI thread.
    ''' </summary>
    Private WithEvents tmQuitTimer As System.Windows.Forms.Timer

    Public Property PICKADD As Integer
    Public Property PICKSTYLE As Integer
    Public Property QPMODE As Integer

    ''' <summary>
    ''' No type is declared here, so this property and IsInScimConnect are Object properties.
    ''' </summary>
    Public Property SolidWorksSinglePart
    Public Property IsInScimConnect

    Public Property FeatureLayerNames As Collection
    Public Property FeaturesOn As Boolean
    Public Property HatchesOn As Boolean
    Public Property CurrentTable As Table
    Public Property PreviousView As ViewTableRecord
    Public Property IsTableShowing As Boolean
    Public Property IsExportingPDF As Boolean

    Public Property ACIMSCIMPath As String
    Public Property FromInventor As String

    <LispFunction("Pass_ScimArgs")>
    Public Function Pass_ScimArgs(ByVal LispArgs As ResultBuffer) As ResultBuffer

        Return Nothing

    End Function

    <LispFunction("GetDirectoryInfo")>
    Public Function GetDirectoryInfo(ByVal LispArgs As ResultBuffer) As ResultBuffer

        Return Nothing

    End Function

End Class
