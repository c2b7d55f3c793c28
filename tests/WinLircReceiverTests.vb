Imports System.Net.Sockets

Public Class WinLircReceiverTests
    <Fact>
    Sub HandsOnEachLineInOrder()
        Using server As New TestServer
            ' A concurrent queue because DataArrived is raised on the receiver's background
            ' thread.
            Dim lines As New Concurrent.ConcurrentQueue(Of String)
            ' A fresh unconnected TCP socket; Connect then reaches the TestServer on the loopback
            ' port.
            Dim receiver As New WinLircReceiver(New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp))
            AddHandler receiver.DataArrived, Sub(contents) lines.Enqueue(contents)
            receiver.Connect()

            ' The first line is split across two sends with a pause between, so the receiver must
            ' join chunks before it finds the line feed.
            server.Send("0000000000000001 00 KEY_UP my")
            Threading.Thread.Sleep(100)
            server.Send("remote" & vbLf & "0000000000000002 00 KEY_DOWN myremote" & vbLf)

            Assert.True(TestServer.WaitFor(Function() lines.Count = 2))
            Assert.Equal({"0000000000000001 00 KEY_UP myremote", "0000000000000002 00 KEY_DOWN myremote"}, lines)
        End Using
    End Sub
End Class
