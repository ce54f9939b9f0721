' Holds five public string fields as a plain record, with no behavior.
Imports Autodesk.AutoCAD.Runtime

Class EntityData
    Public AcEntity As String
    Public Code As String
    Public UserName As String
    Public acType As String
    Public VisibleName As String

End Class
