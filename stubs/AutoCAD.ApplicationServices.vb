' Stand-in for the AutoCAD .NET API (Autodesk.AutoCAD.ApplicationServices), which cannot be had
' here: the document manager opens a drawing file of the plain XML format that README.md
' describes and makes it the active document and the working database.
Imports Autodesk.AutoCAD.DatabaseServices

Namespace Autodesk.AutoCAD.ApplicationServices

    Public NotInheritable Class Application
        Public Shared ReadOnly Property DocumentManager As New DocumentCollection
    End Class

    Public Class DocumentCollection
        Public Property MdiActiveDocument As Document

        ''' <summary>Reads the drawing and makes it the active document and working database.</summary>
        Public Function Open(fileName As String) As Document
            Dim doc As New Document(DrawingFile.Read(fileName))
            MdiActiveDocument = doc
            HostApplicationServices.WorkingDatabase = doc.Database
            Return doc
        End Function
    End Class

    Public Class Document
        Friend Sub New(db As Database)
            Database = db
        End Sub

        Public ReadOnly Property Database As Database

        Public ReadOnly Property Name As String
            Get
                Return Database.OriginalFileName
            End Get
        End Property

        Public Function LockDocument() As DocumentLock
            Return New DocumentLock
        End Function
    End Class

    Public Class DocumentLock
        Implements IDisposable

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace

Namespace Autodesk.AutoCAD.ApplicationServices.Core

    Public NotInheritable Class Application
        Public Shared ReadOnly Property DocumentManager As DocumentCollection
            Get
                Return ApplicationServices.Application.DocumentManager
            End Get
        End Property
    End Class

End Namespace
