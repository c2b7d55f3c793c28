''' <summary>
''' プログラムを起動する、またはファイルを開く
''' </summary>
Public Class ExecOperation
    Inherits MultiplableOperationBase

    Private fileName As String

    Public Sub New(ByVal fileName As String)
        Me.fileName = fileName
    End Sub

    Public Overrides Sub Execute()
        ' Process.Start either launches the named program or opens the file with its associated
        ' application.
        Process.Start(fileName)
    End Sub
End Class
