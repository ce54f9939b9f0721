' Part of the AutoCAD stand-in: reads a drawing from the plain XML format that README.md
' describes into the in-memory database. Element names are the entity classes' names; a symbol
' that an entity names and the file does not list is made, as a drawing would hold it.
Imports System.Globalization
Imports System.IO
Imports Autodesk.AutoCAD.Colors

Namespace Autodesk.AutoCAD.DatabaseServices

    Friend Module DrawingFile

        Friend Function Read(fileName As String) As Database
            Dim root As XElement = XDocument.Load(fileName).Root
            ' Unlike AutoCAD, where a Database is built from two Boolean flags and filled from a
            ' DWG file by ReadDwgFile, this stub builds it from a name and fills it from this XML.
            Dim db As New Database(If(root.@name, fileName))
            For Each e In root.Elements("Linetype")
                LinetypeNamed(db, e.@name)
            Next
            For Each e In root.Elements("Layer")
                Dim layer = LayerNamed(db, e.@name)
                layer.Locked = String.Equals(e.@locked, "True", StringComparison.OrdinalIgnoreCase)
                If e.@linetype IsNot Nothing Then layer.LinetypeRecord = LinetypeNamed(db, e.@linetype)
            Next
            For Each e In root.Elements("TextStyle")
                StyleNamed(db, e.@name)
            Next
            For Each e In root.Elements("Block")
                ReadEntities(db, BlockNamed(db, e.@name), e)
            Next
            For Each e In root.Elements("Layout")
                Dim space = If(e.@name = "Model", DirectCast(db.Blocks.Find(BlockTableRecord.ModelSpace), BlockTableRecord), db.AddLayout(e.@name))
                ReadEntities(db, space, e)
            Next
            Return db
        End Function

        Private Sub ReadEntities(db As Database, space As BlockTableRecord, parent As XElement)
            For Each e In parent.Elements()
                space.Append(ReadEntity(db, e))
            Next
        End Sub

        Private Function ReadEntity(db As Database, e As XElement) As Entity
            Dim ent As Entity
            Select Case e.Name.LocalName
                Case "Line"
                    ent = New Line
                Case "Circle"
                    ent = New Circle
                Case "DBPoint"
                    ent = New DBPoint
                Case "DBText"
                    ent = New DBText With {.mTextString = e.Value, .mHeight = Number(e.@height, 2.5),
                        .mWidthFactor = Number(e.@widthFactor, 1), .StyleRecord = StyleNamed(db, If(e.@style, "Standard"))}
                Case "MText"
                    ent = New MText With {.mContents = e.Value, .mTextHeight = Number(e.@height, 2.5),
                        .StyleRecord = StyleNamed(db, If(e.@style, "Standard"))}
                Case "BlockReference"
                    Dim br As New BlockReference With {.Definition = BlockNamed(db, e.@name)}
                    For Each a In e.Elements("Attribute")
                        Dim att As New AttributeReference With {.Db = db, .Owner = br, .mTag = a.@tag, .mTextString = a.Value,
                            .StyleRecord = StyleNamed(db, "Standard"), .LayerRecord = LayerNamed(db, "0"),
                            .LinetypeRecord = LinetypeNamed(db, "ByLayer")}
                        br.Attributes.Items.Add(att)
                    Next
                    ent = br
                Case "Viewport"
                    ent = New Viewport With {.mHeight = Number(e.@height, 1), .mViewHeight = Number(e.@viewHeight, 1),
                        .mOn = Not String.Equals(e.@on, "False", StringComparison.OrdinalIgnoreCase)}
                Case Else
                    Throw New InvalidDataException("Unknown drawing element " & e.Name.LocalName)
            End Select
            ent.LayerRecord = LayerNamed(db, If(e.@layer, "0"))
            ent.LinetypeRecord = LinetypeNamed(db, If(e.@linetype, "ByLayer"))
            ent.ColorValue = Color.FromColorIndex(ColorMethod.ByAci, CShort(Number(e.@color, 256)))
            Return ent
        End Function

        Private Function Number(text As String, fallback As Double) As Double
            Return If(text Is Nothing, fallback, Double.Parse(text, CultureInfo.InvariantCulture))
        End Function

        Private Function LayerNamed(db As Database, name As String) As LayerTableRecord
            Return db.Layers.Named(name, Function() New LayerTableRecord With {.LinetypeRecord = LinetypeNamed(db, "Continuous")})
        End Function

        Private Function LinetypeNamed(db As Database, name As String) As LinetypeTableRecord
            Return db.Linetypes.Named(name, Function() New LinetypeTableRecord)
        End Function

        Private Function StyleNamed(db As Database, name As String) As TextStyleTableRecord
            Return db.TextStyles.Named(name, Function() New TextStyleTableRecord)
        End Function

        Private Function BlockNamed(db As Database, name As String) As BlockTableRecord
            Return db.Blocks.Named(name, Function() New BlockTableRecord)
        End Function

    End Module

End Namespace
