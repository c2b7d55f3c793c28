Public Class RepeaterTests
    ''' <summary>Feeds the inputs to a repeater ("-" waits 100 ms) and returns the signals that it ran.</summary>
    Private Function Executed(repeatInterval As Integer, repeatIgnoreTime As Integer, modeChangeTime As Integer, ParamArray inputs As String()) As String
        Dim repeater As New Repeater(Of String)(repeatInterval, repeatIgnoreTime, modeChangeTime)
        Dim signals As New List(Of String)
        AddHandler repeater.Execute, Sub(signal, inputtedtime) signals.Add(signal)
        For Each input As String In inputs
            If input = "-" Then Threading.Thread.Sleep(100) Else repeater.Input(input)
        Next
        Return String.Join(",", signals)
    End Function

    <Fact>
    Sub DecidesWhichInputsRun()
        ' A new press runs at once; a held button is ignored inside the ignore time; another signal is a new press.
        Assert.Equal("A,B", Executed(0, 100000, 100000, "A", "A", "B"))
        ' After the ignore time a held button runs again, once the repeat interval has passed.
        Assert.Equal("A,A", Executed(0, 0, 100000, "A", "A"))
        Assert.Equal("A", Executed(100000, 0, 100000, "A", "A"))
        ' A pause longer than the mode change time makes a new press.
        Assert.Equal("A,A", Executed(100000, 100000, 50, "A", "-", "A"))
    End Sub
End Class
