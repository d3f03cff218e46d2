' Registers a ribbon panel with three buttons and defines the commands they run. OnStartup builds
' the panel when Revit loads the add-in. Each button names its command class as a string within
' this assembly. The connect command hands its command data to RunSCIMConnect.GetPartInfo. The
' settings and help commands each open a file from a fixed installation folder.
Imports Microsoft.VisualBasic
Imports System
Imports Autodesk.Revit
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB

Public Class SCIMConnect
   Implements IExternalApplication
   Public Function OnStartup(ByVal app As UIControlledApplication) As Result Implements IExternalApplication.OnStartup
       Dim ribbonPanel As RibbonPanel = app.CreateRibbonPanel("Solid-CIM3D")
       Dim AsmLoc As String = System.Reflection.Assembly.GetExecutingAssembly.Location

       'Add button for SCIMConnect command
       Dim pushButtonData1 = New PushButtonData("cmdSCIMConnect", "Solid-CIM Connect", AsmLoc, "SCIMConnect.SCIMConnectCommand")
       ' The class name string must match a command class's full name in this assembly, or the
       ' button fails to run when clicked.
       Dim pushButton1 As PushButton = ribbonPanel.AddItem(pushButtonData1)
       'Set button Image
       Dim ImageSource1 As System.Windows.Media.Imaging.BitmapSource = RunSCIMConnect.GetEmbeddedImage("SCIMConnect.SelectSolid.ico")

       'Add button for SCIMSettings command
       Dim pushButtonData2 = New PushButtonData("cmdSCIMSettings", "       Settings       ", AsmLoc, "SCIMConnect.SCIMSettingsCommand")
       Dim pushButton2 As PushButton = ribbonPanel.AddItem(pushButtonData2)
       'Set button Image
       Dim ImageSource2 As System.Windows.Media.Imaging.BitmapSource = RunSCIMConnect.GetEmbeddedImage("SCIMConnect.SCIMSettings.ico")

       'Add button for SCIMHelp command
       Dim pushButtonData3 = New PushButtonData("cmdSCIMHelp", "       Help       ", AsmLoc, "SCIMConnect.SCIMHelpCommand")
       Dim pushButton3 As PushButton = ribbonPanel.AddItem(pushButtonData3)
       'Set button Image
       Dim ImageSource3 As System.Windows.Media.Imaging.BitmapSource = RunSCIMConnect.GetEmbeddedImage("SCIMConnect.SCIMHelp.ico")

       pushButton1.ToolTip = "Run Solid-CIM Connect On This Model"
       ' Images come from resources embedded in this assembly through
       ' RunSCIMConnect.GetEmbeddedImage.
       pushButton1.LargeImage = ImageSource1
       pushButton2.ToolTip = "Open Solid-CIM Settings"
       pushButton2.LargeImage = ImageSource2
       pushButton3.ToolTip = "Open Solid-CIM Help"
       pushButton3.LargeImage = ImageSource3

       Return Result.Succeeded
   End Function
   Public Function OnShutdown(ByVal app As UIControlledApplication) As Result Implements IExternalApplication.OnShutdown
       Return Result.Succeeded
   End Function
End Class

<Transaction(TransactionMode.Manual)> _
Public Class SCIMConnectCommand
   Implements IExternalCommand
   ''' <summary>
   ''' Always reports success; an exception thrown by GetPartInfo propagates to Revit instead.
   ''' </summary>
   Public Function Execute(ByVal commandData As ExternalCommandData, ByRef message As String, ByVal elements As ElementSet) As Result Implements IExternalCommand.Execute
       RunSCIMConnect.GetPartInfo(commandData)
       Return Result.Succeeded
   End Function
End Class

<Transaction(TransactionMode.Manual)> _
Public Class SCIMSettingsCommand
    Implements IExternalCommand

    ''' <summary>
    ''' The executable started below is looked up in this folder.
    ''' </summary>
    Public AppFolder As String = "C:\Program Files\BraviNor.com, Inc\Solid-CIM3D\"
    Public AppSettingsFolder As String = "C:\Users\Public\Documents\BraviNor.Com\Solid-CIM3D\"

    Public Function Execute(ByVal commandData As ExternalCommandData, ByRef message As String, ByVal elements As ElementSet) As Result Implements IExternalCommand.Execute

        ' Process.Start launches the settings program as a separate process and returns without
        ' waiting for it.
        Process.Start(AppFolder & "Solid-Cim Settings.exe")
        Return Result.Succeeded

    End Function
End Class

<Transaction(TransactionMode.Manual)> _
Public Class SCIMHelpCommand
    Implements IExternalCommand

    Public AppFolder As String = "C:\Program Files\BraviNor.com, Inc\Solid-CIM3D\"
    Public AppSettingsFolder As String = "C:\Users\Public\Documents\BraviNor.Com\Solid-CIM3D\"

    Public Function Execute(ByVal commandData As ExternalCommandData, ByRef message As String, ByVal elements As ElementSet) As Result Implements IExternalCommand.Execute

        ' Opens the help file through its shell file association.
        Process.Start(AppFolder & "Solid-CIM3D.chm")
        Return Result.Succeeded
    End Function
End Class
