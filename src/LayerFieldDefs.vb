''' <summary>
''' Plain data holder for a field's name, length, type and optional alias length.
''' </summary>
Friend Class LayerFieldDefs
    Public Name As String
    Public Length As Integer
    Public DataType As String
    Public hasAlias As Boolean
    Public AliasLength As Integer
End Class
