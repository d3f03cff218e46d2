''' <summary>
''' The installed machines, kept in the work folder as Machines.XML (read and written by
''' clsInterface.CreateMachinesDB, ReInitMachineTable and SaveInstalledMachines).
''' </summary>
Public Class Machines
    Inherits DataSet

    Public Sub New()
        MyBase.New("Machines")
    End Sub

End Class
