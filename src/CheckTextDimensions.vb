Imports CADChecker.CcMl
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports System.IO.Path
Imports System.Runtime.InteropServices
Imports System.Collections.ObjectModel

Partial Public Class CheckTextDimensions
    Implements IChecker


    ''' <summary>
    ''' Created only by the Options getter. CheckTitleBlockExists reads it without a null test, so
    ''' Options must be read before Check runs.
    ''' </summary>
    Private _Options As TextDimensionsOptions


    ''' <summary>
    ''' Checks the text dimensions for the model space and paperspaces.
    ''' </summary>
    Public Function Check(ByVal coptions As CheckOptions) As CheckResult Implements IChecker.Check

        Dim db As Database = HostApplicationServices.WorkingDatabase
        Dim ScaleText As String
        Dim Scale As String

        ' An empty result means no accepted title block was found on coptions.Layout, or that the
        ' check was cancelled. Parts then stays Nothing and CheckEntity receives Nothing.
        Dim TitleBlockId As ObjectId = ObjectId.Null
        Scale = CheckTitleBlockExists(db, coptions, TitleBlockId)
        If coptions.CancelCheck Then Return CheckResult.Cancelled
        ScaleText = ""
        Dim Parts() As String = Nothing
        If Scale <> "" Then
            ScaleText = GetScales(Scale, TitleBlockId, db, coptions)

            ' "1:50, 1:100" splits on the comma into "1:50" and " 1:100", keeping the leading
            ' space. "1:50 1:100" splits on the space into "1:50" and "1:100".
            If ScaleText <> "" Then
                'get number of scales from string - assumes a white space separation
                If ScaleText.Contains(",") Then
                    Parts = ScaleText.Split(",")
                Else
                    Parts = ScaleText.Split(" ")
                End If
            End If
        End If


        'check for dimensions and texts on the model space and the layouts
        Using transaction As Transaction = db.TransactionManager.StartTransaction

            Dim layoutDictionary As DBDictionary = transaction.GetObject(db.LayoutDictionaryId, OpenMode.ForRead)
            Dim strlayout As String
            For Each entry As DBDictionaryEntry In layoutDictionary
                Dim thelayout As Layout = entry.Value.GetObject(OpenMode.ForRead)
                strlayout = thelayout.LayoutName
                ' Model space is reported as "ModelSpace" rather than its layout name "Model", and
                ' every other layout under its own name.
                If strlayout <> "Model" Then
                    Dim btr As BlockTableRecord = transaction.GetObject(thelayout.BlockTableRecordId, OpenMode.ForRead)
                    For Each id As ObjectId In btr
                        Dim ent As Entity = transaction.GetObject(id, OpenMode.ForRead, False)
                        ' Only single-line and multiline text reach CheckEntity.
                        If TypeOf ent Is DBText Or TypeOf ent Is MText Then
                            ' The whole scan stops once the maximum is reached.
                            If CheckEntity(db, ent, coptions, Parts, thelayout.LayoutName) = CheckResult.Aborted Then
                                Return CheckResult.Passed
                            End If
                        End If
                    Next
                End If
                If strlayout = "Model" Then
                    Dim btr As BlockTableRecord = transaction.GetObject(thelayout.BlockTableRecordId, OpenMode.ForRead)
                    For Each id As ObjectId In btr
                        Dim ent As Entity = transaction.GetObject(id, OpenMode.ForRead, False)
                        If TypeOf ent Is DBText Or TypeOf ent Is MText Then
                            If CheckEntity(db, ent, coptions, Parts, "ModelSpace") = CheckResult.Aborted Then
                                Return CheckResult.Passed
                            End If
                        End If
                    Next
                End If
            Next
            ' Nothing was opened for write, so Commit just ends the transaction.
            transaction.Commit()
        End Using

        Return CheckResult.Passed

    End Function

    ''' <summary>
    ''' Gets a list of all modified fonts in the text.
    ''' </summary>
    Private Sub GetModifiedFonts(ByVal ent As Entity, ByVal TextType As String, ByRef FontList As List(Of String))

        Dim contents As String = ""
        Dim start As Integer = 0
        Dim reading As Boolean = False
        Dim strPhrase As String = ""

        Try


            'Format ex. {\C2;\Fromans|c0|p34;Hello}

            If TextType = "MTEXT" Then
                contents = TryCast(ent, MText).Contents
                ' Only contents starting with "{" are scanned. Empty contents make Substring
                ' throw, and the Catch swallows it, leaving FontList as filled so far.
                If contents.Substring(0, 1) = "{" Then
                    ' The loop stops at Length - 2 so the two-character Substring stays in range.
                    ' ToUpper makes "\f" match as well as "\F". For "{\C2;\Fromans|c0|p34;Hello}"
                    ' the text between "\F" and the next "|" is "romans".
                    For position As Integer = 0 To contents.Length - 2 Step 1
                        If contents.Substring(position, 2).ToUpper = "\F" Then
                            start = position + 2
                            reading = True
                        End If
                        If reading = True Then
                            If contents.Substring(position, 1) = "|" Then
                                strPhrase = contents.Substring(start, position - start)
                                ' Fonts are appended to the caller's list, so repeats are kept and
                                ' nothing is cleared.
                                FontList.Add(strPhrase)
                                reading = False
                            End If
                        End If
                    Next

                End If
            End If

        Catch ex As System.Exception
            ' Errors are swallowed, and the caller keeps whatever was added before the failure.
        End Try

    End Sub

    ''' <summary>
    ''' Returns the TextStyleTableRecord name for the MText.SyleName
    ''' </summary>
    Private Function GetMTextStyle(ByVal TextItem As MText) As String

        Dim TStyleName As String = ""

        Try

            Dim db As Database = HostApplicationServices.WorkingDatabase

            ' Runs nested inside the caller's transaction when one is open. "" is returned when
            ' the style cannot be opened.
            Using transaction As Transaction = db.TransactionManager.StartTransaction

                Dim ltr As TextStyleTableRecord = transaction.GetObject(TextItem.TextStyleId, OpenMode.ForRead)
                If Not ltr Is Nothing Then
                    TStyleName = ltr.Name

                End If
                transaction.Commit()
            End Using

        Catch ex As System.Exception
        End Try

        Return TStyleName

    End Function

    ''' <summary>
    ''' Collects each MText width override into WidthList, formatted to four decimals.
    ''' </summary>
    Private Sub GetModifiedWidths(ByVal ent As Entity, ByVal TextType As String, ByRef WidthList As List(Of String))

        Dim contents As String = ""
        Dim start As Integer = 0
        Dim reading As Boolean = False
        Dim strPhrase As String = ""

        Try


            'Format ex. {\C2; \Fromans|c0|p34;Hello; \W0.80;Lorem ipsum dolor amet incididunt ut labore et({\Farial|c0|p34;dolore}) magna aliqua. \W0.50; Ut enim ad minim veniam, {\Farial|c0|p34;dolore} {\Farial|c0|p34;dolore} {\W1.0;maxime placeat, facere possimus, omnis voluptas  \W0.50; \C2; in reprehenderit in voluptate \C1;velit \C2;esse cillum \Farial|c0|p34;dolore \Farial|c0|p34;dolore}

            If TextType = "MTEXT" Then
                contents = TryCast(ent, MText).Contents
                If contents.Substring(0, 1) = "{" Then
                    ' For "\W0.80;" the text up to the next ";" is "0.80", stored as "0.8000".
                    ' "\W1.0;" and "\W1;" both give "1.0000", so they compare equal as strings.
                    ' The contents always write a point, whatever the culture.
                    For position As Integer = 0 To contents.Length - 2 Step 1
                        If contents.Substring(position, 2).ToUpper = "\W" Then
                            start = position + 2
                            reading = True
                        End If
                        If reading = True Then
                            If contents.Substring(position, 1) = ";" Then
                                strPhrase = contents.Substring(start, position - start)
                                WidthList.Add(Convert.ToDouble(strPhrase, Globalization.CultureInfo.InvariantCulture).ToString("0.0000"))
                                reading = False
                            End If
                        End If
                    Next

                End If
            End If

        Catch ex As System.Exception
        End Try

    End Sub

    ''' <summary>
    ''' Gets the images dictionary.
    ''' </summary>
    Public Function ErrorImages() As Dictionary(Of String, System.Drawing.Image) Implements IChecker.ErrorImages
        Dim d As New Dictionary(Of String, System.Drawing.Image)
        d.Add("text", My.Resources.TextStyles)
        Return d
    End Function


    ''' <summary>
    ''' The image of this checker.
    ''' </summary>
    Public ReadOnly Property Image As System.Drawing.Image Implements IChecker.Image
        Get
            Return My.Resources.TextStyles
        End Get
    End Property

    ''' <summary>
    ''' The name if this checker.
    ''' </summary>
    Public ReadOnly Property Name As String Implements IChecker.Name
        Get
            Return "Text"
        End Get
    End Property

    ''' <summary>
    ''' User Control options.
    ''' </summary>
    ReadOnly Property Options As System.Windows.Forms.UserControl Implements IChecker.Options
        Get
            If _Options Is Nothing Then _Options = New TextDimensionsOptions
            Return _Options
        End Get
    End Property

    ''' <summary>
    ''' Solves the error
    ''' </summary>
    Public Sub Solve(ByVal checkError As CheckError, ByVal solver As String) Implements IChecker.Solve
        ' Solver names are compared exactly and case-sensitively, and any other name does nothing.
        If solver = "Change Text Width" Then
            ChangeTextWidth(checkError)
        ElseIf solver = "Change Text Height" Then
            ChangeTextHeight(checkError)
        ElseIf solver = "Change Text Style" Then
            ChangeTextStyle(checkError)
        End If
    End Sub

    ''' <summary>
    ''' The order of the toolbar.
    ''' </summary>
    ReadOnly Property ToolbarOrder As Integer Implements IChecker.ToolbarOrder
        Get
            Return 5
        End Get
    End Property

    Public Function Report(ByVal coptions As CheckOptions, ByVal ConfigDoc As System.Xml.Linq.XDocument, ByVal ReportFolder As String, ByVal StandardsFile As String) As XElement Implements IChecker.Report
        Return Nothing
    End Function

    Private Function CheckTitleBlockExists(ByVal db As Database, ByVal coptions As CheckOptions, ByRef TitleBlockId As ObjectId) As String
        'determine if a title block of defined type is present

        Dim mycurrentLayoutName As String
        Dim TBName As String = ""

        Using transaction As Transaction = db.TransactionManager.StartTransaction

            'check if the layout exists
            Dim Layout As Layout
            Dim curLayoutBTR As BlockTableRecord
            ' Layout blocks are found through the block table, and only the one whose layout name
            ' equals coptions.Layout is searched.
            Dim blk As BlockTable = DirectCast(transaction.GetObject(db.BlockTableId, OpenMode.ForRead), BlockTable)

            For Each btrId As ObjectId In blk
                curLayoutBTR = DirectCast(transaction.GetObject(btrId, OpenMode.ForRead), BlockTableRecord)
                If curLayoutBTR.IsLayout Then
                    'Find the block reference on the layout
                    Layout = transaction.GetObject(curLayoutBTR.LayoutId, OpenMode.ForRead)
                    mycurrentLayoutName = Layout.LayoutName
                    If mycurrentLayoutName = coptions.Layout Then
                        For Each Objid As ObjectId In curLayoutBTR
                            ' Comparing the class name avoids opening entities that are not block
                            ' references.
                            If Objid.ObjectClass.Name = RXObject.GetClass(GetType(BlockReference)).Name Then
                                Dim blr As BlockReference = transaction.GetObject(Objid, OpenMode.ForRead)
                                ' The first block reference with an accepted name wins. "" is
                                ' returned if there is none.
                                If _Options.ContainsTitleBlockName(blr.Name) Then
                                    TBName = blr.Name
                                    TitleBlockId = blr.ObjectId
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                End If
                If coptions.CancelCheck Then
                    transaction.Dispose()
                    Return ""
                End If
            Next

            transaction.Commit()

        End Using

        Return TBName

    End Function

    Private Function GetScales(ByVal BlockName As String, ByVal TitleBlockId As ObjectId, ByVal db As Database, ByVal coptions As CheckOptions) As String

        Dim ScaleDefinition As String = ""
        ' Never committed, so disposing aborts it. Nothing is changed because nothing is opened
        ' for write.
        Using transaction As Transaction = db.TransactionManager.StartTransaction
            'get the block table
            Dim blk As BlockTable = transaction.GetObject(db.BlockTableId, OpenMode.ForRead)

            If blk.Has(BlockName) = False Then Return CheckResult.Failed

            ' Only the attributes of the reference found on coptions.Layout are read.
            Dim attColl As AttributeCollection = CType(transaction.GetObject(TitleBlockId, OpenMode.ForRead, False), BlockReference).AttributeCollection

            'loop through the collection getting attribute
            For Each objID As ObjectId In attColl
                Dim ar As AttributeReference = CType(transaction.GetObject(objID, OpenMode.ForRead, False), AttributeReference)
                ' Tags match case-insensitively. Blank values and "AS SHOWN" are ignored, and
                ' if several SCALE attributes qualify the last one wins.
                If ar.Tag.ToUpperInvariant = "SCALE" Then
                    Dim attVal As String = ar.TextString.Trim
                    If attVal <> "" And attVal.ToUpperInvariant <> "AS SHOWN" Then 'Assumes is not blank....
                        ScaleDefinition = attVal
                    End If
                End If
            Next
        End Using

        ' "" when the reference has no usable SCALE value.
        Return ScaleDefinition

    End Function


    Private Function GetTextStyleID(ByVal TextStyleName As String, ByVal db As Database) As ObjectId

        ' A null ObjectId is returned when the style is missing or the lookup throws, which
        ' callers can detect with IsNull.
        GetTextStyleID = New ObjectId
        Using transaction As Transaction = db.TransactionManager.StartTransaction
            Try
                Dim TStyles As TextStyleTable = transaction.GetObject(db.TextStyleTableId, OpenMode.ForRead)
                If TStyles.Has(TextStyleName) Then
                    ' Returning inside Using disposes the read-only transaction uncommitted.
                    Return TStyles(TextStyleName)
                End If
            Catch ex As System.Exception
                GetTextStyleID = New ObjectId
            End Try
        End Using

    End Function

End Class
