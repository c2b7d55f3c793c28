''' <summary>
''' 操作の名前から、引数の数と操作を得る
''' </summary>
Public Class OperationUtils
    ''' <summary>
    ''' Unknown names throw ArgumentException, so a caller can reject an operation before reading
    ''' its arguments.
    ''' </summary>
    Public Shared Function GetArgumentCount(ByVal opName As String) As Integer
        Select Case opName
            Case "Exec", "Mapping"
                Return 1
            Case Else
                Throw New ArgumentException("不明な操作です: " & opName)
        End Select
    End Function

    ''' <summary>
    ''' Both known operations read only args(0), so args must hold at least the count
    ''' GetArgumentCount returns; Mapping yields an operation that is not multiplable.
    ''' </summary>
    Public Shared Function GetOperationInstance(ByVal opName As String, ByVal args As String()) As OperationBase
        Select Case opName
            Case "Exec"
                Return New ExecOperation(args(0))
            Case "Mapping"
                Return New MappingOperation(args(0))
            Case Else
                Throw New ArgumentException("不明な操作です: " & opName)
        End Select
    End Function
End Class
