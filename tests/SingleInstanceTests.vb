''' <summary>
''' Starts Infrared.exe under mono twice from the test's output folder and checks that the second
''' process exits within 30 seconds while the first keeps running.
''' </summary>
Public Class SingleInstanceTests
    <Fact>
    Sub SecondStartOpensNoWindow()
        Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
        Dim start As New ProcessStartInfo("mono", "Infrared.exe") With {.WorkingDirectory = folder, .UseShellExecute = False}
        Using server As New TestServer
            Using first As Process = Process.Start(start)
                ' The first instance is up once it has connected to the server.
                server.Send("")
                Using second As Process = Process.Start(start)
                    Assert.True(second.WaitForExit(30000))
                End Using
                Assert.False(first.HasExited)
                ' Killed explicitly, since nothing in the test otherwise stops the first instance.
                first.Kill()
            End Using
        End Using
    End Sub
End Class
