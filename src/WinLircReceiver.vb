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
        Using reader As New IO.StreamReader(New NetworkStream(socket, True))
            Dim line As String = reader.ReadLine
            Do Until line Is Nothing
                RaiseEvent DataArrived(line)
                line = reader.ReadLine
            Loop
        End Using
    End Sub
End Class
