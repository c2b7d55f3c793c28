''' <summary>
''' 1行に他の操作と並べられる操作
''' </summary>
Public MustInherit Class MultiplableOperationBase
    Inherits OperationBase
End Class
