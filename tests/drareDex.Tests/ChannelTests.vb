Imports drareDex
Imports Xunit

''' <summary>
''' Each host and client pair of the library, as the programs start them: the host opens, the
''' client connects, an operation answers and a callback reaches the client.
''' </summary>
Public Class ChannelTests

    <Fact>
    Public Sub SolidCIM_PreloadHost_TakesStartAndClientGetsCompletion()
        Dim host As New SolidCIMHost("net.pipe://localhost/SolidCIM/T1")
        host.StartWCFTransmitter()
        Dim started As String = Nothing
        AddHandler host.StartSCIMCommand, Sub(p) started = p
        Dim client As New SolidCIMClient("net.pipe://localhost/SolidCIM/T1")
        Try
            Assert.True(Wait.Until(Function() client.Connected AndAlso host.Connected))
            Assert.True(client.StartSCIM("C:\Jobs\K1.dwg"))
            Assert.Equal("C:\Jobs\K1.dwg", started)
            Dim finished As Boolean = False
            AddHandler client.SCIMFinshed, Sub() finished = True
            host.SCIMComplete()
            Assert.True(Wait.Until(Function() finished, 5000))
        Finally
            client.StopTransmittingAsync(True)
            host.StopWCFTransmitter()
        End Try
    End Sub

End Class
