Option Explicit On
Imports rcGlobalExceptionHandler.clsExceptionHandler
Imports System.ComponentModel
Imports System.Runtime.CompilerServices


''' <summary>
''' this object is to hold basically a data dictionary.  looked in at run time via function call
'''  in routine "GetEnvironmentVariable" of module "Subs"
''' </summary>
Partial Public Class clsSettings
    Implements INotifyPropertyChanged

#Region " PREPARE FOR EVENT "
    ''' <summary>
    ''' Handlers run synchronously on the thread that raises the event, so a slow listener delays
    ''' whatever code changed the setting.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
#End Region

#Region " STANDARD OBJECTS "

#End Region

#Region "FIELDS"

    ''' <summary>
    ''' Every field starts at its type's default until loaded: Nothing for strings and objects, 0
    ''' for numbers, False for booleans.
    ''' </summary>
    Private sPartName As String
    Private sPartNum As String
    Private sMaterial As String
    Private sXDim As String
    Private sYDim As String
    Private sZDim As String
    Private sQty As String
    Private sJobName As String 'can be devloped from access and pulled from actions
    Private sLabel1 As String
    Private sLabel2 As String
    Private sLabel3 As String
    Private sLabel4 As String
    Private sLabel5 As String

    Private _AcadHeight As Single
    Private _AcadWidth As Single
    Private _AutoCADViewWindowWidth As Integer
    Private _AutoCADViewWindowHeight As Integer
    Private _AutoCADMainWindowState As Integer

#End Region
#Region "PROPERTIES"

    Private _RemoteLockHost As String
    Private _SpecifyRemoteLockHost As String


#End Region

End Class
