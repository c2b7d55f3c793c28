''' <summary>
''' 押し続けられたボタンの入力のうち、どれを実行するかを決める
''' </summary>
Public Class Repeater(Of T)
    Private repeatInterval As Integer
    Private repeatIgnoreTime As Integer
    Private modeChangeTime As Integer

    Private lastSignal As T
    ''' <summary>
    ''' MinValue means the first Input never counts as held, because the gap from it is far beyond
    ''' any Integer modeChangeTime.
    ''' </summary>
    Private lastInputTime As Date = Date.MinValue
    Private pressStartTime As Date
    Private lastExecuteTime As Date

    Public Event Execute(ByVal signal As T, ByVal inputtedtime As Date)

    ''' <param name="repeatInterval">押し続けたときの実行の間隔(ミリ秒)</param>
    ''' <param name="repeatIgnoreTime">押し始めてから繰り返しを無視する時間(ミリ秒)</param>
    ''' <param name="modeChangeTime">これより長く入力が途切れたら、新しい押下とみなす(ミリ秒)</param>
    Public Sub New(ByVal repeatInterval As Integer, ByVal repeatIgnoreTime As Integer, ByVal modeChangeTime As Integer)
        Me.repeatInterval = repeatInterval
        Me.repeatIgnoreTime = repeatIgnoreTime
        Me.modeChangeTime = modeChangeTime
    End Sub

    Public Sub Input(ByVal signal As T)
        Dim inputtedTime As Date = Date.Now
        ' Held means the same signal again within modeChangeTime of the previous input, whether or
        ' not that input ran.
        Dim held As Boolean = Equals(signal, lastSignal) AndAlso _
                              (inputtedTime - lastInputTime).TotalMilliseconds <= modeChangeTime
        ' Recorded even when the input is skipped, so a steady stream of repeats keeps the press
        ' held.
        lastSignal = signal
        lastInputTime = inputtedTime

        ' A new press runs at once and restarts the ignore window; a held one runs only once
        ' repeatIgnoreTime has passed since the press and repeatInterval since the last run. E.g.
        ' with 500 ignore, 100 interval and 400 mode change, inputs at 0, 300, 550, 600 and 650 ms
        ' run at 0, 550 and 650.
        If Not held Then
            pressStartTime = inputtedTime
        ElseIf (inputtedTime - pressStartTime).TotalMilliseconds < repeatIgnoreTime OrElse _
               (inputtedTime - lastExecuteTime).TotalMilliseconds < repeatInterval Then
            Return
        End If

        lastExecuteTime = inputtedTime
        RaiseEvent Execute(signal, inputtedTime)
    End Sub
End Class
