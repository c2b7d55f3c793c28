' Turns infrared remote input into mapped operations. On load the form builds a Repeater, reads a
' tab-separated mapping file into a dictionary from key name to operation, and only then connects
' a WinLircReceiver over a TCP socket. Each line the receiver raises is marshalled to the UI
' thread, shown raw and parsed. When its key name is mapped, the line goes to the repeater, whose
' Execute event runs that key's operation.
Option Compare Text

Imports System.Net.Sockets

Public Class Infrared
    Const BUFFER_SIZE As Integer = 128

    Dim lircSocket As Socket
    Dim Mapping As Dictionary(Of String, IMappingElement)
    Private WithEvents repeater As Repeater(Of String)

    Dim socketReceiveBuffer(BUFFER_SIZE) As Byte
    Private WithEvents wlReceiver As WinLircReceiver

    Private Delegate Sub dataArrivedInvoker(ByVal contents As String)

    Private Sub Infrared_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '目的はマッピングファイルを読み込んだり、ソケットを開いたり
        '連続実行の設定を読み込んだり

        repeater = New Repeater(Of String)(My.Settings.RepeatInterval, My.Settings.RepeatIgnoreTime, My.Settings.ModeChangeTime)

        ' The mapping is loaded before the socket connects, so Mapping exists before any key can
        ' arrive.
        ReadMapping(My.Settings.DefaultMappingFileName)

        lircSocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
        wlReceiver = New WinLircReceiver(lircSocket)
        wlReceiver.Connect()
    End Sub

    ''' <summary>
    ''' 「マッピングファイル読み込み」を要求する
    ''' </summary>
    Friend Sub UpdateMapping(ByVal mappingFileName As String)
        ReadMapping(mappingFileName)
    End Sub

    ''' <summary>
    ''' マッピングファイルの読み込み
    ''' </summary>
    Private Sub ReadMapping(ByVal mappingFileName As String)
        Dim sr As IO.StreamReader = Nothing

        ' A fresh dictionary replaces the old one before the file is opened, so a failed read
        ' leaves a partial or empty mapping until the application exits.
        Mapping = New Dictionary(Of String, IMappingElement)

        Try

            sr = New IO.StreamReader(mappingFileName)

            Do While sr.Peek >= 0
                Dim line As String = sr.ReadLine

                'コメント行などは無視
                If line.Trim = String.Empty OrElse line(0) = "#" Then Continue Do

                Dim InputName As String
                Dim components As String()

                ' Fields are an input name, then operation names, each followed by as many
                ' argument fields as that operation takes. Example: "K<tab>A<tab>x<tab>B", where A
                ' takes one argument, gives A("x") then B.
                components = line.Split(vbTab.ToCharArray)
                InputName = components(0)

                Dim operations As New OperationList

                For i As Integer = 1 To components.Length() - 1
                    Dim opName As String = components(i)
                    Dim opArgs As New Queue(Of String)

                    ' Advancing i here makes the outer loop skip the argument fields. Too few
                    ' fields raises an exception that is reported as a format error.
                    For argCount As Integer = OperationUtils.GetArgumentCount(opName) To 1 Step -1
                        i += 1
                        opArgs.Enqueue(components(i))
                    Next

                    Dim op As OperationBase = OperationUtils.GetOperationInstance(opName, opArgs.ToArray)

                    ' Multiplable operations are collected into one OperationList for the key.
                    If TypeOf op Is MultiplableOperationBase Then
                        operations.Add(CType(op, MultiplableOperationBase))
                    Else
                        ' Any other operation becomes the key's whole mapping. Operations already
                        ' collected and the rest of the line are dropped. A duplicate input name
                        ' makes Add throw, which is reported as a format error.
                        Mapping.Add(InputName, op)
                        Continue Do
                    End If
                Next

                Mapping.Add(InputName, operations)
            Loop
        Catch ioex As IO.IOException
            MessageBox.Show("マッピングファイルの読み取りに失敗しました。" & ControlChars.NewLine & _
                            ioex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Application.Exit()
        Catch ex As Exception
            MessageBox.Show("マッピングファイルの形式に問題があります。" & ControlChars.NewLine & _
                            ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Application.Exit()
        Finally
            If Not sr Is Nothing Then sr.Close()
        End Try
    End Sub

    ''' <summary>
    ''' リピータから「実行」が来たときに
    ''' </summary>
    Private Sub repeater_execute(ByVal signal As String, ByVal inputtedtime As Date) Handles repeater.Execute
        Mapping.Item(signal).Execute()
    End Sub

    ''' <summary>
    ''' コントロールが違うスレッドの時にInvoke
    ''' </summary>
    Private Sub dataArrivedMarshalling(ByVal contents As String) Handles wlReceiver.DataArrived

        ' The receiver raises DataArrived off the UI thread, and the text boxes may only be
        ' touched on that thread.
        If InvokeRequired Then
            Invoke(New dataArrivedInvoker(AddressOf dataArrived), contents)
        Else
            dataArrived(contents)
        End If
    End Sub

    ''' <summary>
    ''' センサーの値が来た時に
    ''' </summary>
    Private Sub dataArrived(ByVal contents As String)
        '0000000000000005 00 UP_KEY_NAME RCVR_NAME
        '0                1  2           3
        txtRawData.Text = contents
        Dim keyname As String

        ' Split() breaks on whitespace. Index 2 is the key name and index 3 the remote's name;
        ' fewer than four fields throws.
        Dim fields As String() = contents.Split()
        keyname = fields(2)
        txtAnalyzed.Text = "KEY:" & fields(2) & " " & "Control:" & fields(3)

        ' Keys without a mapping are displayed but never reach the repeater, so repeater_execute
        ' only receives mapped names.
        If Mapping.ContainsKey(keyname) Then
            repeater.Input(keyname)
        End If
    End Sub

    Public Sub New()
        InitializeComponent()
        ' The window stays out of the taskbar and is reached through the tray menu instead.
        ShowInTaskbar = False
    End Sub

#Region "タスクトレイ関連"
    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        Application.Exit()
    End Sub

    Private Sub btnHide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHide.Click
        Hide()
    End Sub

    Private Sub mnuQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQuit.Click
        Application.Exit()
    End Sub

    Private Sub mnuDisp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDisp.Click
        Show()
    End Sub

    Private Sub Infrared_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' The tray icon is hidden and disposed on close so it does not stay in the notification
        ' area.
        With NotifyIcon
            .Visible = False
            .Dispose()
        End With
    End Sub
#End Region
End Class
