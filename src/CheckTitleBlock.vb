' Checks the title block on one layout of the working AutoCAD drawing, reports its values, and
' offers fixes for what it finds. Check first requires exactly one reference to a title block
' known to the standards options on coptions.Layout. It then checks that reference's attributes,
' the layout name and the viewport scales on that layout, adding CheckError entries to
' coptions.CheckErrors. Each error carries solver names, and Solve later sends each name to a
' method that reopens the stored ObjectId and edits the drawing under a document lock. Report
' separately reads tag mappings from an XML configuration and emits the matching attribute values.
Imports CADChecker.CcMl
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Colors


Public Class CheckTitleBlock
    Implements IChecker

    ''' <summary>
    ''' Assigned only by the Options getter. Check and Report use it directly, so Options must have
    ''' been read before either of them runs.
    ''' </summary>
    Private _Options As TitleBlockOptions
    ''' <summary>
    ''' Rebuilt by Report on every call. Keys are the configured tag names, and values are the
    ''' attribute tags looked for in the drawing.
    ''' </summary>
    Dim reportAttribs As New Dictionary(Of String, String) ' tag, value


    Public Function Report(coptions As CheckOptions, ConfigDoc As XDocument, ReportFolder As String, StandardsFile As String) As XElement Implements IChecker.Report
        ' Clearing first means each call reflects only the current ConfigDoc. Dictionary.Add
        ' throws if two TitleBlockValue elements share the same tag, and a missing tag or value
        ' attribute gives Nothing.
        reportAttribs.Clear()
        For Each e In ConfigDoc.Elements("CADCheckerOptions").Elements("TitleBlockValues").Elements("TitleBlockValue")
            reportAttribs.Add(e.@tag, e.@value)
        Next
        Dim reportElement As New XElement("Report")
        ' The returned Report element holds one Attrib child for each match that SetTitleBlockData
        ' finds, and it is empty when nothing matches.
        SetTitleBlockData(reportElement, coptions)
        Return reportElement
    End Function


    ''' <summary>
    ''' Scans every layout block record, keeps the one named coptions.Layout, and compares every
    ''' attribute tag of each title block reference on it against the configured values. Only the
    ''' configured value is uppercased, so a value of "dwgno" matches an attribute tagged "DWGNO".
    ''' The output uses the configured key as TitleTag and the trimmed attribute text as TitleValue.
    ''' Several references or several matching entries each add their own Attrib element.
    ''' </summary>
    Private Sub SetTitleBlockData(rep As XElement, coptions As CheckOptions)
        Dim db As Database = HostApplicationServices.WorkingDatabase
        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Dim bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForRead)
            For Each btrid As ObjectId In bt
                Dim btr As BlockTableRecord = tr.GetObject(btrid, OpenMode.ForRead)
                ' Only test layout block records
                If btr.IsLayout Then
                    Dim lay As Layout = tr.GetObject(btr.LayoutId, OpenMode.ForRead)
                    If lay.LayoutName = coptions.Layout Then
                        For Each objId As ObjectId In btr
                            ' Comparing the runtime class name before opening means only block
                            ' references are opened, not every entity on the layout.
                            If objId.ObjectClass.Name = RXObject.GetClass(GetType(BlockReference)).Name Then
                                Dim br As BlockReference = tr.GetObject(objId, OpenMode.ForRead)
                                If _Options.ContainsName(br.Name) Then
                                    For Each aobjId As ObjectId In br.AttributeCollection
                                        Dim AttRef As AttributeReference = tr.GetObject(aobjId, OpenMode.ForRead, False)
                                        Dim tag As String = AttRef.Tag
                                        For Each e In reportAttribs
                                            If e.Value.ToUpper = tag Then
                                                rep.Add(New XElement("Attrib", New XAttribute("TitleTag", e.Key),
                                                                     New XAttribute("TitleValue", AttRef.TextString.Trim)))
                                            End If
                                        Next
                                    Next
                                End If
                            End If
                        Next
                    End If
                End If
            Next
        End Using
    End Sub

    Public Function Check(coptions As CheckOptions) As CheckResult Implements IChecker.Check
        Dim result As CheckResult = CheckResult.NoErrors

        Dim db As Database = HostApplicationServices.WorkingDatabase

        ' Check there is a title block on the drawing
        Dim BlockName As String = ""
        Dim TitleBlockId As ObjectId = ObjectId.Null
        ' The existence check runs first because the attribute checks need the name and reference
        ' id that it returns through ByRef.
        result = CheckTitleBlockExists(db, coptions, BlockName, TitleBlockId)

        ' Check attributes - but only if title block found
        If result = CheckResult.NoErrors Then
            result = CheckAttributes(BlockName, TitleBlockId, db, coptions)
        Else
            Return result
        End If

        Return result
    End Function

    ''' <summary>
    ''' Returns NoErrors and sets BlockName and TitleBlockId only when exactly one title block
    ''' reference is on the layout.
    ''' </summary>
    Private Function CheckTitleBlockExists(db As Database, coptions As CheckOptions, ByRef BlockName As String, ByRef TitleBlockId As ObjectId) As CheckResult

#Region "check titleblock exists"
        ' Every matching reference on the layout is collected, so the count can tell "none" apart
        ' from "several".
        Dim TitleBlocks As New List(Of BlockReference)

        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Dim bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForRead)

            For Each btrid As ObjectId In bt
                Dim btr As BlockTableRecord = tr.GetObject(btrid, OpenMode.ForRead)
                ' Only test layout block records
                If btr.IsLayout Then
                    Dim lay As Layout = tr.GetObject(btr.LayoutId, OpenMode.ForRead)
                    If lay.LayoutName = coptions.Layout Then
                        For Each objId As ObjectId In btr
                            If objId.ObjectClass.Name = RXObject.GetClass(GetType(BlockReference)).Name Then
                                Dim br As BlockReference = tr.GetObject(objId, OpenMode.ForRead)
                                If _Options.ContainsName(br.Name) Then
                                    TitleBlocks.Add(br)
                                End If
                            End If
                            ' Cancellation is polled after each entity on the checked layout and
                            ' again after each block table record, so a cancel ends the scan
                            ' early.
                            If coptions.CancelCheck Then
                                tr.Dispose()
                                Return CheckResult.CancelCheck
                            End If
                        Next
                    End If
                End If
                If coptions.CancelCheck Then
                    tr.Dispose()
                    Return CheckResult.CancelCheck
                End If
            Next
            ' After an error is added, a reached maximum is reported before a cancel, and plain
            ' HasErrors is returned only when neither applies.
            If TitleBlocks.Count = 0 Then
                coptions.CheckErrors.Add(New CheckError(Me, "Title block not found", "STDR_TitleBlock", "Title block not found", "No title block was found on the """ & coptions.Layout & """ layout", coptions.Layout))
                coptions.CheckErrors.Last.Layout = coptions.Layout
                If coptions.MaximumAchieved Then
                    tr.Dispose()
                    Return CheckResult.MaximumAchieved
                End If
                If coptions.CancelCheck Then
                    tr.Dispose()
                    Return CheckResult.CancelCheck
                End If
                Return CheckResult.HasErrors
            End If
            If TitleBlocks.Count > 1 Then
                coptions.CheckErrors.Add(New CheckError(Me, "Multiple Title blocks", "STDR_TitleBlock", "Multiple title blocks", "Multiple title blocks were found on the """ & coptions.Layout & """ layout", coptions.Layout))
                coptions.CheckErrors.Last.Layout = coptions.Layout
                If coptions.MaximumAchieved Then
                    tr.Dispose()
                    Return CheckResult.MaximumAchieved
                End If
                If coptions.CancelCheck Then
                    tr.Dispose()
                    Return CheckResult.CancelCheck
                End If
                Return CheckResult.HasErrors
            End If
        End Using
        ' Reached only when exactly one title block was found. Later checks look the
        ' definition up by this name, and read the attributes of this reference.
        BlockName = TitleBlocks.Item(0).Name
        TitleBlockId = TitleBlocks.Item(0).ObjectId
        Return CheckResult.NoErrors
#End Region
    End Function

    Private Function CheckAttributes(BlockName As String, TitleBlockId As ObjectId, db As Database, coptions As CheckOptions) As CheckResult

#Region "Check attributes"
        Dim result As CheckResult = CheckResult.NoErrors

        ' A layout name given for the title block in the standards must be the layout's own.
        Dim LayoutName As String = _Options.GetLayoutName(BlockName)
        ' An empty name from the standards means this block requires no particular layout name. A
        ' wrong name raises an error that points at the title block reference, so the "Rename
        ' Layout" solver can find its layout from it.
        If LayoutName <> "" And LayoutName <> coptions.Layout Then
            Dim cerror As New CheckError(Me, "Incorrect layout name - " & coptions.Layout, "STDR_TitleBlock", "Incorrect layout name", "The """ & coptions.Layout & """ layout should be named """ & LayoutName & """", coptions.Layout)
            cerror.Solvers = New List(Of String) From {"Rename Layout"}
            cerror.ObjectId = TitleBlockId
            cerror.Layout = coptions.Layout
            coptions.CheckErrors.Add(cerror)
            result = CheckResult.HasErrors
        End If

        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Dim bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForRead)
            ' If the block definition is missing, the method returns HasErrors without adding any
            ' error to the list.
            If bt.Has(BlockName) = False Then Return CheckResult.HasErrors
            Dim Attribs As Dictionary(Of String, String) = _Options.Attributes
            ' The attributes are read from the title block reference on the checked layout.
            Dim AttCollection As AttributeCollection = CType(tr.GetObject(TitleBlockId, OpenMode.ForRead, False), BlockReference).AttributeCollection
            For Each aobjId As ObjectId In AttCollection
                Dim AttRef As AttributeReference = tr.GetObject(aobjId, OpenMode.ForRead, False)
                Dim tag As String = AttRef.Tag
                ' The SCALE tag is matched case-insensitively and handled apart from the other
                ' attributes. Continue For keeps it out of the required-value and drawing name
                ' checks below. A value of "AS SHOWN", in any case, skips the viewport check, and
                ' an empty value adds an error that has no solver.
                If tag.ToUpperInvariant = "SCALE" Then
                    Dim Scale As String = AttRef.TextString.Trim
                    If Scale <> "" And Scale.ToUpperInvariant <> "AS SHOWN" Then
                        If CheckViewportScales(db, coptions, Scale) = CheckResult.HasErrors Then result = CheckResult.HasErrors
                    ElseIf Scale = "" Then
                        Dim cerror As New CheckError(Me, "Scale value not set.", "STDR_Attribute",
                                                      "Scale value not not set.", "Check scale and add to title block", coptions.Layout)
                        cerror.Solvers = Nothing
                        cerror.ObjectId = AttRef.ObjectId
                        cerror.Layout = coptions.Layout
                        coptions.CheckErrors.Add(cerror)
                        result = CheckResult.HasErrors
                    End If
                    Continue For
                End If
                ' Option attributes are keyed by lowercase tag. The entry for a found tag is
                ' overwritten with "*" followed by the attribute text.
                If Attribs.ContainsKey(tag.ToLowerInvariant) Then
                    Attribs(tag.ToLowerInvariant) = "*" & AttRef.TextString
                    ' check there are no blank attributes that are required.
                    If AttRef.TextString.Trim = "" Then
                        If _Options.IsRequiredAttribute(tag.ToLowerInvariant) Then
                            Dim cerror As New CheckError(Me, "Attribute value not set - " & tag, "STDR_Attribute", "Attribute not completed", "The required attribute """ & tag & """ is not completed", coptions.Layout)
                            cerror.Solvers = New List(Of String) From {"Set Attribute Value"}
                            cerror.ObjectId = AttRef.ObjectId
                            cerror.Layout = coptions.Layout
                            coptions.CheckErrors.Add(cerror)
                            result = CheckResult.HasErrors
                        End If
                    End If
                    ' The drawing name comes from the file path. For example, "C:\Dwgs\A-101.dwg"
                    ' is cut at the last "." to "C:\Dwgs\A-101" and then after the last "\" to
                    ' "A-101". That result is compared, trimmed, with the attribute text.
                    If AttRef.TextString.Trim <> "" And _Options.IsMatchDrawingNameAttribute(tag.ToLowerInvariant) Then
                        ' for Drawing name attribute
                        Dim dwgName As String = db.OriginalFileName
                        dwgName = dwgName.Substring(0, dwgName.Trim.LastIndexOf("."))
                        dwgName = dwgName.Substring(dwgName.LastIndexOf("\") + 1)
                        If dwgName.Trim <> AttRef.TextString.Trim Then
                            Dim cerror As New CheckError(Me, "Drawing Name not matching attribute.", "STDR_Attribute",
                                                          "Drawing name not matching attribute.", "The drawing name and " & tag & " attribute values do not match.", coptions.Layout)
                            cerror.Solvers = New List(Of String) From {"Set Filename Value"}
                            cerror.ObjectId = AttRef.ObjectId
                            cerror.Layout = coptions.Layout
                            coptions.CheckErrors.Add(cerror)
                            result = CheckResult.HasErrors
                        End If
                    End If
                End If
            Next
        End Using
        Return result
#End Region

    End Function

    ''' <summary>
    ''' Each viewport's scale number is the value at index 7 of its XData divided by its Height. A
    ''' ratio of exactly 1 passes without checks. A ratio below 1 is multiplied by 1000, so 0.02
    ''' becomes 20. Dividing by the rounded integer shows how far the number is from whole: 50 gives
    ''' 0 and passes on, while 50.3 gives about 0.006 and is reported as invalid 1:50. A whole
    ''' number must then appear as text in the SCALE value.
    ''' </summary>
    Private Function CheckViewportScales(db As Database, coptions As CheckOptions, Scales As String) As CheckResult
        Dim result As CheckResult = CheckResult.NoErrors

        ' Only the viewports on coptions.Layout are checked. Errors raised here carry an empty
        ' Layout.
        Dim vpids As ObjectIdCollection = db.GetViewports(True)
        Dim vpHeight As Double
        Dim CurrentScale As Double
        Dim scalesize As Double
        Using tr = db.TransactionManager.StartTransaction
            For Each vpid As ObjectId In vpids
                Dim vp As Viewport = tr.GetObject(vpid, OpenMode.ForRead)
                ' The viewport's owner block record leads to its layout, and viewports on other
                ' layouts are skipped.
                If CType(tr.GetObject(CType(tr.GetObject(vp.BlockId, OpenMode.ForRead), BlockTableRecord).LayoutId, OpenMode.ForRead), Layout).LayoutName <> coptions.Layout Then Continue For

                vpHeight = vp.Height
                CurrentScale = CDbl(vp.XData.AsArray(7).Value) / vpHeight

                If CurrentScale <> 1 Then
                    If CurrentScale < 1 Then
                        CurrentScale = CurrentScale * 1000
                    End If
                    ' CInt rounds to the nearest integer, and .5 goes to the even neighbour. So
                    ' 50.5 becomes 50, the ratio is 1.01, and the scale is reported as invalid.
                    scalesize = CurrentScale / CInt(CurrentScale)
                    If scalesize < 1 Then
                        scalesize = 1 - scalesize
                    Else
                        scalesize = scalesize - 1
                    End If
                    Dim message As String
                    If scalesize > 0.001 Then
                        message = "Invalid viewport scale found 1:" & CInt(CurrentScale)
                        Dim cerr As New CheckError(Me, message, "STDR_TitleBlock",
                        "Invalid viewport scale found", "Invalid viewport scale found 1:" & CInt(CurrentScale) & " on """ & coptions.Layout & """ layout", coptions.Layout)
                        cerr.Solvers = New List(Of String) From {"Change Viewport Size"}
                        cerr.ObjectId = vp.ObjectId
                        ' User1 carries the title block scale text to the dialog opened by
                        ' SetViewportScale.
                        cerr.User1 = Scales
                        cerr.Layout = ""
                        coptions.CheckErrors.Add(cerr)
                        result = CheckResult.HasErrors
                    Else
                        ' This is a plain substring test of the whole scale against the title
                        ' block text. For example, "1:50" matches a scale of 50 or 50.01.
                        If Not Scales.Contains(CStr(CInt(CurrentScale))) Then
                            message = "Viewport scale not listed 1:" & CInt(CurrentScale)
                            Dim cerr As New CheckError(Me, message, "STDR_titleblock",
                            "Viewport scale not listed", "Viewport scale not listed 1:" & CInt(CurrentScale) & " on """ & coptions.Layout & """ layout", coptions.Layout)
                            cerr.Solvers = New List(Of String) From {"Change Viewport Size"}
                            cerr.ObjectId = vp.ObjectId
                            cerr.User1 = Scales
                            cerr.Layout = ""
                            coptions.CheckErrors.Add(cerr)
                            result = CheckResult.HasErrors
                        Else
                            If scalesize < 0.001 And InStr(Scales, CStr(CInt(CurrentScale))) <> 0 Then
                                Continue For
                            End If
                        End If
                    End If

                End If

            Next
        End Using

        Return result
    End Function

    ''' <summary>
    ''' Maps error group keys to the images shown for errors from this checker.
    ''' </summary>
    Public Function ErrorImages() As Dictionary(Of String, System.Drawing.Image) Implements IChecker.ErrorImages
        Return New Dictionary(Of String, System.Drawing.Image) From {
            {"STDR_titleblock", My.Resources.CheckTitleBlock},
            {"STDR_attribute", My.Resources.Attribute}
        }
    End Function

    Public ReadOnly Property Image As System.Drawing.Image Implements IChecker.Image
        Get
            Return My.Resources.CheckTitleBlock
        End Get
    End Property

    Public ReadOnly Property Name As String Implements IChecker.Name
        Get
            Return "Title Block"
        End Get
    End Property

    ''' <summary>
    ''' Creates the options control on the first read and returns the same instance after that. This
    ''' is the only place _Options is assigned.
    ''' </summary>
    Public ReadOnly Property Options As System.Windows.Forms.UserControl Implements IChecker.Options
        Get
            If _Options Is Nothing Then
                _Options = New TitleBlockOptions
            End If
            Return _Options
        End Get
    End Property

    Public ReadOnly Property ToolbarOrder As Integer Implements IChecker.ToolbarOrder
        Get
            Return 1
        End Get
    End Property

    ''' <summary>
    ''' The solver names match those put into CheckError.Solvers by the checks. An unknown name does
    ''' nothing, and so does a scale error that has no solvers.
    ''' </summary>
    Public Sub Solve(checkError As CheckError, solver As String) Implements IChecker.Solve
        Select Case solver
            Case "Set Attribute Value"
                ChangeAttributeValue(checkError)
            Case "Rename Layout"
                RenameLayout(checkError)
            Case "Set Filename Value"
                SetFilenameValue(checkError)
            Case "Change Viewport Size"
                SetViewportScale(checkError)
        End Select
    End Sub

    Private Sub ChangeAttributeValue(ByRef checkError As CheckError)
        Dim db As Database = HostApplicationServices.WorkingDatabase
        ' The lock wraps the transaction, so any commit happens while the document is still
        ' locked.
        Using doclock As DocumentLock = Core.Application.DocumentManager.MdiActiveDocument.LockDocument()
            Using tr As Transaction = db.TransactionManager.StartTransaction()
                ' Here the error's ObjectId is the attribute reference stored when the error was
                ' raised.
                Dim attref As AttributeReference = tr.GetObject(checkError.ObjectId, OpenMode.ForRead)
                Try
                    Dim newvalue As String = InputBox("Value for attribute " & attref.Tag, "CAD Checker")

                    ' An empty reply, which is also what cancelling the InputBox returns, leaves
                    ' the transaction uncommitted. Nothing changes, and Solved keeps its previous
                    ' state.
                    If newvalue <> "" Then
                        attref.UpgradeOpen()
                        attref.TextString = newvalue
                        tr.Commit()
                        checkError.Description = "Value for attribute " & attref.Tag & " now set to """ & newvalue & """"
                        checkError.Solved = SolvedState.IsSolved
                    End If

                Catch ex As System.Exception
                    checkError.Solved = SolvedState.CouldNotSolve
                    checkError.Description = "Attribute value not set - " & attref.Tag & vbNewLine & vbNewLine & "An unknown error ocurred trying to solve this error"
                    Return
                End Try
            End Using
        End Using
    End Sub

    Private Sub RenameLayout(ByRef checkError As CheckError)
        Dim db As Database = HostApplicationServices.WorkingDatabase
        Using doclock As DocumentLock = Core.Application.DocumentManager.MdiActiveDocument.LockDocument()
            Using tr As Transaction = db.TransactionManager.StartTransaction()
                ' For this solver the ObjectId is the title block reference. Its owner block
                ' record leads to the layout, which takes the name the standards give for that
                ' block.
                Dim br As BlockReference = tr.GetObject(checkError.ObjectId, OpenMode.ForRead)
                Try
                    Dim lo As Layout = tr.GetObject(CType(tr.GetObject(br.BlockId, OpenMode.ForRead), BlockTableRecord).LayoutId, OpenMode.ForRead)
                    lo.UpgradeOpen()
                    lo.LayoutName = _Options.GetLayoutName(br.Name)
                    tr.Commit()
                    checkError.Description = "Layout name now set to """ & lo.LayoutName & """"
                    checkError.Solved = SolvedState.IsSolved
                Catch ex As System.Exception
                    checkError.Solved = SolvedState.CouldNotSolve
                    ' The failure message reads the layout name again within the same transaction.
                    checkError.Description = "Incorrect layout name - " & CType(tr.GetObject(CType(tr.GetObject(br.BlockId, OpenMode.ForRead), BlockTableRecord).LayoutId, OpenMode.ForRead), Layout).LayoutName & vbNewLine & vbNewLine & "An unknown error ocurred trying to solve this error"
                    Return
                End Try
            End Using
        End Using
    End Sub


    Private Sub SetFilenameValue(ByRef checkError As CheckError)
        Dim db As Database = HostApplicationServices.WorkingDatabase
        Using doclock As DocumentLock = Core.Application.DocumentManager.MdiActiveDocument.LockDocument()
            Using tr As Transaction = db.TransactionManager.StartTransaction()
                ' The ObjectId is the attribute reference whose text did not match the drawing
                ' name.
                Dim attref As AttributeReference = tr.GetObject(checkError.ObjectId, OpenMode.ForRead)
                Try
                    Dim fName As String = db.OriginalFileName
                    ' A file name without a "." makes LastIndexOf return -1, so Substring throws
                    ' and the error ends as CouldNotSolve.
                    fName = fName.Substring(0, fName.Trim.LastIndexOf("."))
                    fName = fName.Substring(fName.LastIndexOf("\") + 1)

                    ' An empty name leaves the attribute unchanged and the error unsolved.
                    If fName <> "" Then
                        attref.UpgradeOpen()
                        attref.TextString = fName
                        tr.Commit()
                        checkError.Description = "Value for attribute " & attref.Tag & " now set to """ & fName & """"
                        checkError.Solved = SolvedState.IsSolved
                    End If

                Catch ex As System.Exception
                    checkError.Solved = SolvedState.CouldNotSolve
                    checkError.Description = "Set Filename Value not set - " & attref.Tag & vbNewLine & vbNewLine & "An unknown error ocurred trying to solve this error"
                    Return
                End Try
            End Using
        End Using
    End Sub

    Private Sub SetViewportScale(ByRef checkError As CheckError)
        Dim db As Database = HostApplicationServices.WorkingDatabase
        Using doclock As DocumentLock = Core.Application.DocumentManager.MdiActiveDocument.LockDocument()
            Using tr As Transaction = db.TransactionManager.StartTransaction()
                Try
                    Dim vp As Viewport
                    vp = tr.GetObject(checkError.ObjectId, OpenMode.ForRead)
                    ' The dialog starts from the title block scale text stored in User1. On OK,
                    ' ViewHeight is set to Height times the chosen scale, so a viewport 200 units
                    ' high at scale 50 gets a view height of 10000. Cancelling aborts the
                    ' transaction and leaves the error unsolved.
                    Using frm As New frmChangeViewportSize(checkError.User1)
                        If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                            vp.UpgradeOpen()
                            vp.ViewHeight = vp.Height * frm.NewScale
                            vp.On = True
                            vp.UpdateDisplay()
                            tr.Commit()
                            checkError.Description = "Viewport scale has  been changed to 1:" & frm.NewScale.ToString & "."
                            checkError.Solved = SolvedState.IsSolved
                        Else
                            tr.Abort()
                        End If
                    End Using

                Catch ex As System.Exception
                    checkError.Solved = SolvedState.CouldNotSolve
                    checkError.Description = "Could not change viewport size. " & vbNewLine & vbNewLine & "An unknown error ocurred trying to solve this error"
                    Return
                End Try
            End Using
        End Using
    End Sub
End Class
