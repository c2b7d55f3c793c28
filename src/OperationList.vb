''' <summary>
''' 1行に並んだ操作を順に実行する
''' </summary>
Public Class OperationList
    Inherits List(Of MultiplableOperationBase)
    Implements IMappingElement

    Public Sub Execute() Implements IMappingElement.Execute
        ' Runs the operations in list order; an empty list does nothing, and an exception stops
        ' the rest.
        For Each op As MultiplableOperationBase In Me
            op.Execute()
        Next
    End Sub
End Class
