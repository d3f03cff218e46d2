' Keeps part, job, label, AutoCAD window and remote lock host settings in private fields, and
' exposes the INotifyPropertyChanged event through which listeners learn of changes.
Imports System.ComponentModel

Imports rcGlobalExceptionHandler


Partial Public Class clsSettings
    Implements INotifyPropertyChanged

    'This Event contains the standard INotifyPropertChanged interface.
#Disable Warning IDE0069 ' Disposable fields should be disposed
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
#Enable Warning IDE0069 ' Disposable fields should be disposed


    ''' <summary>
    ''' Part data is kept as text, dimensions and quantity included, so no number parsing happens
    ''' when these are stored.
    ''' </summary>
    Private sPartName As String
    Private sPartNum As String
    Private sMaterial As String
    Private sXDim As String
    Private sYDim As String
    Private sZDim As String
    Private sQty As String
    Private sJobName As String
    Private sLabel1 As String
    Private sLabel2 As String
    Private sLabel3 As String
    Private sLabel4 As String
    Private sLabel5 As String
    ''' <summary>
    ''' AutoCAD height and width are Single, while the view window sizes and state below are Int32.
    ''' </summary>
    Private _AcadHeight As Single
    Private _AcadWidth As Single
    Private _AutoCADViewWindowWidth As Int32
    Private _AutoCADViewWindowHeight As Int32
    Private _AutoCADMainWindowState As Int32
    ''' <summary>
    ''' Both remote lock host values are stored as String.
    ''' </summary>
    Private _RemoteLockHost As String
    Private _SpecifyRemoteLockHost As String







End Class
