''' <summary>
''' Holds a name, description, optional flag and character-type string as plain public fields.
''' </summary>
Friend Class NameDefs
    Public Description As String
    Public Name As String
    Public isOptional As Boolean
    Public CharType As String

End Class
