Imports System.Net
Imports System.Net.Sockets

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A loopback listener on WinLIRC's port, standing for the WinLIRC server in the tests.
''' </summary>
Class TestServer
    Implements IDisposable

    Private listener As New TcpListener(IPAddress.Loopback, 8765)
    Private client As TcpClient

    Sub New()
        listener.Server.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
        listener.Start()
    End Sub

    ''' <summary>Sends text to the first client that connected.</summary>
    Sub Send(text As String)
        If client Is Nothing Then client = listener.AcceptTcpClient()
        Dim bytes As Byte() = System.Text.Encoding.ASCII.GetBytes(text)
        client.GetStream().Write(bytes, 0, bytes.Length)
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        If client IsNot Nothing Then client.Close()
        listener.Stop()
    End Sub

    ''' <summary>Makes a new folder the working directory and writes files into it: a name, then its text.</summary>
    Shared Sub InNewFolder(ParamArray namesAndTexts As String())
        Environment.CurrentDirectory = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
        For i As Integer = 0 To namesAndTexts.Length - 1 Step 2
            IO.File.WriteAllText(namesAndTexts(i), namesAndTexts(i + 1))
        Next
    End Sub

    ''' <summary>Pumps the messages of this thread's forms until the condition holds or 10 s pass.</summary>
    Shared Function WaitFor(condition As Func(Of Boolean)) As Boolean
        Dim deadline As Date = Date.Now.AddSeconds(10)
        Do Until condition() OrElse Date.Now > deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return condition()
    End Function
End Class
