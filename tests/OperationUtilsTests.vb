''' <summary>
''' Checks that both known operation names take one argument, that Exec yields a multiplable
''' operation and Mapping does not, and that an unknown name throws from either lookup.
''' </summary>
Public Class OperationUtilsTests
    <Fact>
    Sub KnowsTheOperations()
        Assert.Equal(1, OperationUtils.GetArgumentCount("Exec"))
        Assert.Equal(1, OperationUtils.GetArgumentCount("Mapping"))
        Assert.IsAssignableFrom(Of MultiplableOperationBase)(OperationUtils.GetOperationInstance("Exec", {"x"}))
        Assert.False(TypeOf OperationUtils.GetOperationInstance("Mapping", {"x"}) Is MultiplableOperationBase)

        Assert.Throws(Of ArgumentException)(Function() OperationUtils.GetArgumentCount("Foo"))
        Assert.Throws(Of ArgumentException)(Function() OperationUtils.GetOperationInstance("Foo", {}))
    End Sub
End Class
