' Validates every layer name in the working database against fixed-width field definitions and an
' alias policy held in a LayerOptions control, and renames layers on request. Check strips any
' xref prefix before the "|" and slices the rest into fields whose widths come from GetFieldTypes.
' Any text past TotalFieldlength is treated as the alias. Each failure goes through AddError,
' which records the layer's ObjectId and the solver names that Solve later sends to
' ChangeLayerName, ChangeAlias or RemoveAlias. Those three lock the active document, rename the
' layer inside a transaction and mark the CheckError solved or not solved.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.ApplicationServices
Imports Acad = Autodesk.AutoCAD

Imports System.Windows.Forms
Imports CADChecker.CcMl

Imports System.Xml.Linq

Public Class CheckLayers
    Implements IChecker

    ''' <summary>
    ''' Created lazily by Options. It supplies field widths, segment validation, exception names,
    ''' alias rules and the alias policy radio buttons.
    ''' </summary>
    Private _Options As LayerOptions


    ''' <summary>
    ''' Returns NoErrors when no layer failed and Errors when at least one did. If AddError reports
    ''' Cancel or MaximumErrors, the scan stops and that status is returned at once.
    ''' </summary>
    Public Function Check(coptions As CheckOptions) As CheckResult Implements IChecker.Check
        Dim db As Database = HostApplicationServices.WorkingDatabase
        Dim lname As String = ""
        Dim workname As String = ""
        Dim XrefName As String = ""
        Dim AliasPart As String = ""
        Dim IsXref As Boolean
        Dim IsInvalid As Boolean
        Dim workSection As String = ""
        Dim Position As Integer = 0
        Dim CurResult As CheckResult = CheckResult.NoErrors
        Dim isNameOK As Boolean = True
        Dim ValueList As List(Of LayerFieldDefs) = _Options.GetFieldTypes()

        ' A read-only scan: the transaction is disposed without a commit, including on an early
        ' return.
        Using Trans As Transaction = db.TransactionManager.StartTransaction

            Dim layerTable As LayerTable = Trans.GetObject(db.LayerTableId, OpenMode.ForRead)

            For Each Layer As ObjectId In layerTable
                Dim LayerRecord As LayerTableRecord = Trans.GetObject(Layer, OpenMode.ForRead)
                workname = LayerRecord.Name
                lname = workname
                isNameOK = True
                IsXref = False
                ' An xref-dependent name looks like "Base|ABC123", so XrefName becomes "Base" and
                ' lname becomes "ABC123". Fields and the alias are measured on lname only.
                If lname.Contains("|") Then
                    XrefName = lname.Substring(0, lname.IndexOf("|"))
                    lname = lname.Substring(lname.IndexOf("|") + 1)
                    IsXref = True
                End If

                ' Xref layers are skipped entirely unless CheckXRefs is set.
                If Not (IsXref = True And coptions.CheckXRefs = False) Then
                    Dim namelength As Integer = _Options.TotalFieldlength()

                    ' With a field total of 6, "ABC123-Wall" gives the alias "-Wall". A name of 6
                    ' or fewer characters has no alias.
                    If lname.Length > namelength Then
                        AliasPart = lname.Substring(namelength)
                    Else
                        AliasPart = ""
                    End If
                    ' Names on the exception list bypass both the field checks and the alias
                    ' checks.
                    If Not _Options.IsExceptionListName(lname) Then
                        IsInvalid = False
                        Position = 0
                        ' Fields are consumed left to right at their configured widths, so widths
                        ' 3 and 3 read "ABC" and then "123". The first field that doesn't fit or
                        ' fails IsSegmentValid marks the name invalid and ends the loop.
                        For index As Integer = 0 To ValueList.Count - 1
                            If Position + ValueList(index).Length > lname.Length Then
                                IsInvalid = True
                                Exit For
                            End If
                            workSection = lname.Substring(Position, ValueList(index).Length)
                            If Not _Options.IsSegmentValid(ValueList(index).Name, workSection) Then
                                IsInvalid = True
                                Exit For
                            Else
                                Position = Position + ValueList(index).Length
                                If Position > lname.Length Then
                                    IsInvalid = True
                                    Exit For
                                End If
                            End If
                        Next

                        If IsInvalid Then
                            If IsXref = True Then
                                Dim sol As New List(Of String)
                                ' Xref layers get an empty solver list, so no fix is offered for
                                ' them.
                                CurResult = AddError("Invalid Name - """ + lname + """", "STDR_layer", "Invalid layer name", "The layer name """ + lname + " (" + XrefName + ")"" is not valid.", Layer, coptions, sol)
                                ' AddError returns Errors unless the run was cancelled or reached
                                ' its limit. Any other result ends the whole check.
                                If CurResult <> CheckResult.Errors Then
                                    Return CurResult
                                Else
                                    isNameOK = False
                                End If
                            Else
                                Dim sol As New List(Of String)
                                ' Renaming is offered only for layers that aren't dependent on an
                                ' xref.
                                If LayerRecord.IsDependent = False Then
                                    sol.Add("Rename Layer")
                                End If
                                CurResult = AddError("Invalid Name - """ + lname + """", "STDR_layer", "Invalid layer name", "The layer name """ + lname + """ is not valid.", Layer, coptions, sol)

                                If CurResult <> CheckResult.Errors Then
                                    Return CurResult
                                Else
                                    isNameOK = False
                                End If
                            End If
                        End If
                        ' Alias rules apply only after every field has passed.
                        If isNameOK = True Then


                            ' Enforce policy: a missing alias is reported, and the alias, even an
                            ' empty one, still goes on to IsAliasValid below.
                            If _Options.rbReqEnforce.Checked Then
                                If AliasPart.Length <= 0 Then
                                    Dim sol As New List(Of String)
                                    If LayerRecord.IsDependent = False Then
                                        sol.Add("Missing Alias")
                                    End If
                                    CurResult = AddError("Invalid Name - """ + workname + """", "STDR_layer", "Invalid layer name", "The layer name """ + workname + """ missing Alias.", Layer, coptions, sol)
                                    If CurResult <> CheckResult.Errors Then
                                        Return CurResult
                                    End If
                                End If
                            ElseIf _Options.rbReqValidated.Checked Then
                                ' Validated policy: an absent alias is accepted, and a present one
                                ' falls through to IsAliasValid.
                                If AliasPart.Length <= 0 Then
                                    Continue For
                                End If
                            ElseIf _Options.rbReqNotValidated.Checked Then
                                ' Not-validated policy: any alias, or none, is accepted without
                                ' checks.
                                Continue For
                            ElseIf _Options.rbReqNotAllowed.Checked Then
                                ' Not-allowed policy: any alias text is an error and IsAliasValid
                                ' is never reached. A name with no alias passes.
                                If AliasPart.Length > 0 Then
                                    Dim sol As New List(Of String)
                                    If LayerRecord.IsDependent = False Then
                                        sol.Add("Remove Alias")
                                    End If
                                    CurResult = AddError("Invalid Name - """ + workname + """", "STDR_layer", "Invalid layer name", "The layer name """ + workname + """ Alias is not allowed.", Layer, coptions, sol)
                                    If CurResult = CheckResult.Errors Then
                                        Continue For
                                    Else
                                        Return CurResult
                                    End If

                                Else
                                    Continue For
                                End If
                            End If

                            ' Reached under the enforce and validated policies, or when no policy
                            ' button is checked.
                            If _Options.IsAliasValid(AliasPart) = False Then
                                Dim sol As New List(Of String)
                                If LayerRecord.IsDependent = False Then
                                    sol.Add("Wrong Alias")
                                End If
                                CurResult = AddError("Invalid Name - """ + workname + """", "STDR_layer", "Invalid layer name", "The alias in """ + workname + """ is wrong.", Layer, coptions, sol)
                                If CurResult <> CheckResult.Errors Then
                                    Return CurResult
                                End If
                            End If
                        End If
                    End If
                End If
            Next

        End Using

        Return CurResult

    End Function

    ''' <summary>
    ''' Adds one CheckError tied to the layer's ObjectId, and assigns Solvers only when the list is
    ''' non-empty. Cancel takes precedence over the error limit. A result of Errors means the caller
    ''' may go on scanning.
    ''' </summary>
    Private Function AddError(ErrDefinition As String, ErrType As String, ErrTitle As String, ErrMessage As String, ID As ObjectId, coptions As CheckOptions, Solvers As List(Of String)) As CheckResult
        Dim cerror As New CheckError(Me, ErrDefinition, ErrType, ErrTitle, ErrMessage, "")
        cerror.ObjectId = ID
        coptions.CheckErrors.Add(cerror)

        If Solvers.Count > 0 Then
            cerror.Solvers = Solvers
        End If

        If coptions.CancelCheck = True Then
            Return CheckResult.Cancel
        ElseIf coptions.MaximumAchieved Then
            Return CheckResult.MaximumErrors
        End If
        Return CheckResult.Errors
    End Function

    ''' <summary>
    ''' Created once and then reused, so the settings carry over across checks and solves.
    ''' </summary>
    Public ReadOnly Property Options As UserControl Implements IChecker.Options
        Get
            If _Options Is Nothing Then
                _Options = New LayerOptions
            End If
            Return _Options
        End Get
    End Property

    Public ReadOnly Property Image As Image Implements IChecker.Image
        Get
            Return My.Resources.CheckLayer
        End Get
    End Property

    Public ReadOnly Property Name As String Implements IChecker.Name
        Get
            Return "Layers"
        End Get
    End Property

    ''' <summary>
    ''' One icon for the single error type this checker raises.
    ''' </summary>
    Public Function ErrorImages() As Dictionary(Of String, Image) Implements IChecker.ErrorImages
        Dim CheckImages As New Dictionary(Of String, Image)
        CheckImages.Add("STDR_layer", My.Resources.CheckLayer)
        Return CheckImages
    End Function

    Public ReadOnly Property ToolbarOrder As Integer Implements IChecker.ToolbarOrder
        Get
            Return 2
        End Get
    End Property

    ''' <summary>
    ''' The solver names must match the strings Check adds. Both alias solvers share ChangeAlias,
    ''' which uses the name to choose its path and to label its failure message.
    ''' </summary>
    Public Sub Solve(checkError As CheckError, solver As String) Implements IChecker.Solve
        If solver = "Rename Layer" Then
            ChangeLayerName(checkError)
        End If
        If solver = "Wrong Alias" Then
            ChangeAlias(checkError, "Wrong Alias")
        End If
        If solver = "Missing Alias" Then
            ChangeAlias(checkError, "Missing Alias")
        End If
        If solver = "Remove Alias" Then
            RemoveAlias(checkError)
        End If


    End Sub

    ''' <summary>
    ''' Keeps the first TotalFieldlength characters and appends the alias that GetAliasNameFromLayer
    ''' derives from the full old name. For example, with a total of 6, "ABC123-old" becomes
    ''' "ABC123" plus that alias. Under the wrong-alias solver, a name no longer than the total is
    ''' only trimmed.
    ''' </summary>
    Private Sub ChangeAlias(checkError As CheckError, ErrorName As String)
        Dim totallength As Integer = _Options.TotalFieldlength
        Dim extension As String = ""
        Try

            Dim db As Database = HostApplicationServices.WorkingDatabase
            Dim LayName As String = ""
            Dim NewName As String = ""

            ' The document lock is held across the transaction so the rename can be written to the
            ' drawing's database.
            Using Acad.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.LockDocument()

                Using Trans As Transaction = db.TransactionManager.StartTransaction

                    Dim LayerRecord As LayerTableRecord = Trans.GetObject(checkError.ObjectId, OpenMode.ForRead)
                    LayName = LayerRecord.Name
                    If LayName.Length > totallength Or ErrorName = "Missing Alias" Then
                        NewName = LayName.Substring(0, totallength)
                        extension = _Options.GetAliasNameFromLayer(LayName)
                    Else
                        NewName = LayName.Trim()
                    End If
                    NewName = NewName & extension


                    ' The record was opened for read, so it must be upgraded to write before Name
                    ' is assigned.
                    LayerRecord.UpgradeOpen()
                    LayerRecord.Name = NewName

                    LayerRecord.DowngradeOpen()

                    ' Without the commit, disposing the transaction would roll the rename back.
                    ' The error is marked solved only after the commit.
                    Trans.Commit()
                    checkError.Solved = SolvedState.Solved
                    checkError.Description = "Alias has  been updated"
                End Using

            End Using
        Catch ex As Acad.Runtime.Exception
            checkError.Solved = SolvedState.Not_Solved
            ' A locked layer gets its own explanation. Any other failure leaves the error unsolved
            ' with a generic message.
            If ex.ErrorStatus = Acad.Runtime.ErrorStatus.LayerLocked Then
                checkError.Description = ErrorName & vbNewLine & vbNewLine & "It's not possible to change the  layer name  because the layer is locekd."
            Else
                checkError.Description = ErrorName & vbNewLine & vbNewLine & "An unknown error ocurred trying to solve this error"
            End If
        Catch ex As Exception
            checkError.Solved = SolvedState.Not_Solved
            checkError.Description = ErrorName & vbNewLine & vbNewLine & "An unknown error ocurred trying to solve this error"
        End Try

    End Sub

    ''' <summary>
    ''' Truncates the name to the field total, which drops the alias: with a total of 6,
    ''' "ABC123-Wall" becomes "ABC123". Check offers this solver only after finding alias text past
    ''' that total.
    ''' </summary>
    Private Sub RemoveAlias(checkError As CheckError)
        Dim totallength As Integer = _Options.TotalFieldlength()
        Try

            Dim db As Database = HostApplicationServices.WorkingDatabase
            Dim LayName As String = ""
            Dim NewName As String = ""

            Using Acad.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.LockDocument()

                Using Trans As Transaction = db.TransactionManager.StartTransaction

                    Dim LayerRecord As LayerTableRecord = Trans.GetObject(checkError.ObjectId, OpenMode.ForRead)
                    LayName = LayerRecord.Name
                    If LayName.Length > totallength Then
                        NewName = LayName.Substring(0, totallength)
                    End If

                    LayerRecord.UpgradeOpen()
                    LayerRecord.Name = NewName
                    LayerRecord.DowngradeOpen()

                    Trans.Commit()
                    checkError.Solved = SolvedState.Solved
                    checkError.Description = "Alias has  been updated"
                End Using

            End Using
        Catch ex As Acad.Runtime.Exception
            checkError.Solved = SolvedState.Not_Solved
            If ex.ErrorStatus = Acad.Runtime.ErrorStatus.LayerLocked Then
                checkError.Description = "Remove Alias" & vbNewLine & vbNewLine & "It's not possible to change the  layer name  because the layer is locekd."
            Else
                checkError.Description = "Remove Alias" & vbNewLine & vbNewLine & "An unknown error ocurred trying to solve this error"
            End If
        Catch ex As Exception
            checkError.Solved = SolvedState.Not_Solved
            checkError.Description = "Remove Alias" & vbNewLine & vbNewLine & "An unknown error ocurred trying to solve this error"
        End Try

    End Sub

    ''' <summary>
    ''' Builds a description of where the name first goes wrong and shows it in frmChangeLayerName
    ''' with the current name and the field options. If the user confirms, the name entered there is
    ''' applied.
    ''' </summary>
    Private Sub ChangeLayerName(checkError As CheckError)
        Dim segment As String

        Dim ValueList As List(Of LayerFieldDefs) = _Options.GetFieldTypes()

        Try

            Dim db As Database = HostApplicationServices.WorkingDatabase
            Dim LayName As String = ""
            Dim NewName As String = ""
            Using Acad.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.LockDocument()

                Using Trans As Transaction = db.TransactionManager.StartTransaction

                    Dim LayerRecord As LayerTableRecord = Trans.GetObject(checkError.ObjectId, OpenMode.ForRead)
                    LayName = LayerRecord.Name
                    Dim ErrorMessage As String = ""
                    Dim Position As Integer = 0
                    For index As Integer = 0 To ValueList.Count - 1
                        ' A name too short for the next field is described as invalid as a whole.
                        If Position + ValueList(index).Length > LayName.Length Then
                            ErrorMessage = "Invalid  layer  name : " & LayName
                            Exit For
                        End If

                        segment = LayName.Substring(Position, ValueList(index).Length)
                        ' Each pass resets the message to its heading, so at most the first
                        ' failing segment is listed. If every field passes, only the heading is
                        ' shown.
                        ErrorMessage = "The Following  segments are  invalid :- "
                        If Not _Options.IsSegmentValid(ValueList(index).Name, segment) Then
                            ErrorMessage = ErrorMessage & " [ " & segment & " ] "
                            Exit For
                        Else
                            Position = Position + ValueList(index).Length
                            If Position > LayName.Length Then
                                ErrorMessage = ErrorMessage & " The rest  of the layer name  is  missing," & ValueList.Count.ToString() & " sections are expected."
                                Exit For
                            End If
                        End If
                    Next

                    Dim lfrm As New frmChangeLayerName(ErrorMessage, LayName, _Options.FieldOptions, _Options.FieldValueList)

                    ' If the dialog is cancelled, nothing is renamed and Solved is left unchanged,
                    ' but the commit still runs.
                    If lfrm.ShowDialog() = DialogResult.OK Then
                        NewName = lfrm.NewLayerName
                        LayerRecord.UpgradeOpen()
                        LayerRecord.Name = NewName
                        LayerRecord.DowngradeOpen()
                        checkError.Solved = SolvedState.Solved
                        checkError.Description = "Layer name has been updated"
                    End If
                    Trans.Commit()
                End Using

            End Using
        Catch ex As Acad.Runtime.Exception
            checkError.Solved = SolvedState.Not_Solved
            If ex.ErrorStatus = Acad.Runtime.ErrorStatus.LayerLocked Then
                checkError.Description = "Rename Layer" & vbNewLine & vbNewLine & "It's not possible to change the  layer name  because the layer is locekd."
            Else
                checkError.Description = "Rename Layer" & vbNewLine & vbNewLine & "An unknown error ocurred trying to solve this error"
            End If
        Catch ex As Exception
            checkError.Solved = SolvedState.Not_Solved
            checkError.Description = "Rename Layer" & vbNewLine & vbNewLine & "An unknown error ocurred trying to solve this error"
        End Try

    End Sub


    ''' <summary>
    ''' Contributes no element to reports.
    ''' </summary>
    Public Function Report(coptions As CheckOptions, ConfigDoc As XDocument, ReportFolder As String, StandardsFile As String) As XElement Implements IChecker.Report

        Return Nothing
    End Function
End Class
