''' <summary>
''' 別のマッピングファイルに切り替える
''' </summary>
Public Class MappingOperation
    Inherits OperationBase

    Private mappingFileName As String

    Public Sub New(ByVal mappingFileName As String)
        Me.mappingFileName = mappingFileName
    End Sub

    Public Overrides Sub Execute()
        ' Goes through the default instance of the Infrared form, so the switch applies to that
        ' form's mapping.
        My.Forms.Infrared.UpdateMapping(mappingFileName)
    End Sub
End Class
