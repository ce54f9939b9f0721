''' <summary>
''' Plain data holder of four public strings, filled and read directly by callers.
''' </summary>
Friend Class LayerData
    Public FVValue As String
    Public FVAlias As String
    Public FVDescription As String
    Public FVFieldDef As String
End Class
