Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' WinLIRCサーバーから届く行を受け取る
''' </summary>
Public Class WinLircReceiver
    ''' <summary>WinLIRCの既定のポート</summary>
    Const WINLIRC_PORT As Integer = 8765

    Private socket As Socket

    Public Event DataArrived(ByVal contents As String)

    Public Sub New(ByVal socket As Socket)
        Me.socket = socket
    End Sub

    ''' <summary>
    ''' このマシンのWinLIRCサーバーに接続し、裏で受信を始める
    ''' </summary>
    Public Sub Connect()
        socket.Connect(IPAddress.Loopback, WINLIRC_PORT)

        ' A background thread, so that it never keeps the program from exiting.
        Dim receiveThread As New Threading.Thread(AddressOf Receive)
        receiveThread.IsBackground = True
        receiveThread.Start()
    End Sub

    ''' <summary>
    ''' 1行ごとにDataArrivedを起こす。サーバーが切断したら終わる
    ''' </summary>
    Private Sub Receive()
        ' Socket.Receive rather than a stream over it: the stream turns the abort of this thread,
        ' when the program exits, into an IOException that is reported as unhandled.
        Dim buffer(127) As Byte
        Dim received As String = String.Empty
        Dim count As Integer = socket.Receive(buffer)
        Do While count > 0
            received &= Text.Encoding.ASCII.GetString(buffer, 0, count)
            Dim lineEnd As Integer = received.IndexOf(vbLf)
            Do While lineEnd >= 0
                RaiseEvent DataArrived(received.Substring(0, lineEnd))
                received = received.Substring(lineEnd + 1)
                lineEnd = received.IndexOf(vbLf)
            Loop
            count = socket.Receive(buffer)
        Loop
    End Sub
End Class
