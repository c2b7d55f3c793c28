''' <summary>
''' 操作
''' </summary>
Public MustInherit Class OperationBase
    Implements IMappingElement

    ''' <summary>
    ''' Each concrete operation implements IMappingElement.Execute through this override, so a
    ''' mapping can run it directly.
    ''' </summary>
    Public MustOverride Sub Execute() Implements IMappingElement.Execute
End Class
