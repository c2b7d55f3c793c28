''' <summary>
''' マッピングファイルでキーに割り当てられるもの
''' </summary>
Public Interface IMappingElement
    Sub Execute()
End Interface
