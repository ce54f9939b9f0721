' Checks the working drawing's model space and one chosen paper-space layout for entities whose
' colour or linetype is not ByLayer, and for entities on a layer that does not match the wildcard
' rules set for their type in EntitiesOptions. Check walks the layouts and hands each entity to
' CheckEntity and CheckEntityLayer, which add a CheckError per breach to coptions.CheckErrors and
' report cancel or maximum back up so the scan stops. Each error may carry a solver name, which
' Solve later maps to a fix method that reopens the entity by its ObjectId under a document lock.
' Options must be read before Check or Solve, since only that property creates _Options.
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.ApplicationServices
Imports CADChecker.CcMl
Imports System.Xml.Linq
Imports System.Windows.Forms

Public Class CheckEntities
    Implements CcMl.IChecker

    ''' <summary>
    ''' Created on first read of Options and returned to the host as the options control, so the
    ''' switches and per-type layer rules the user sets there are the ones Check and SetEntityLayer
    ''' read.
    ''' </summary>
    Private _Options As EntitiesOptions

    ''' <summary>
    ''' Scans model space and the chosen layout, adding each breach to coptions.CheckErrors; returns
    ''' Continue only when the scan ends without cancel or maximum.
    ''' </summary>
    Public Function Check(coptions As CheckOptions) As CheckResult Implements IChecker.Check

        Dim db As Database = HostApplicationServices.WorkingDatabase
        ' Set anew for every layout record met, before the model-space or layout-name test, so
        ' each error carries the name of the layout being scanned.
        Dim layoutName As String = ""

        Using tr As Transaction = db.TransactionManager.StartTransaction
            Dim bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForRead)
            For Each btrId As ObjectId In bt
                Dim btr As BlockTableRecord = tr.GetObject(btrId, OpenMode.ForRead)
                ' Only layout records (model space and the paper spaces) are walked; entities
                ' inside plain block definitions are reached only through the references below.
                If btr.IsLayout Then
                    layoutName = CType(tr.GetObject(btr.LayoutId, OpenMode.ForRead), Layout).LayoutName
                    ' Model space is always scanned, a paper-space layout only when its name
                    ' equals coptions.Layout. layoutName holds the layout name attached to every error
                    ' found.
                    If btr.Name.ToLowerInvariant = BlockTableRecord.ModelSpace.ToLowerInvariant OrElse
                       CType(tr.GetObject(btr.LayoutId, OpenMode.ForRead), Layout).LayoutName = coptions.Layout Then
                        For Each obId As ObjectId In btr
                            ' A block reference is not checked itself; the entities of its
                            ' definition are checked instead, once per reference, so a block
                            ' inserted three times reports each breach in its definition three
                            ' times. With CheckBlocks off, references are skipped entirely.
                            If obId.ObjectClass.Name = RXObject.GetClass(GetType(BlockReference)).Name Then
                                If _Options.CheckBlocks Then
                                    Dim bref As BlockReference = tr.GetObject(obId, OpenMode.ForRead)
                                    Dim bdef As BlockTableRecord = tr.GetObject(bref.BlockTableRecord, OpenMode.ForRead)
                                    ' External-reference definitions (IsDependent) are entered
                                    ' only when CheckXRefs is set; passing IsDependent to
                                    ' CheckEntity keeps the colour and linetype errors of those
                                    ' entities free of a solver.
                                    If coptions.CheckXRefs OrElse Not bdef.IsDependent Then
                                        For Each boId As ObjectId In bdef
                                            Dim res As CheckResult = CheckEntity(coptions, boId, tr, layoutName, bdef.IsDependent)
                                            ' Any result other than Continue (cancel or maximum
                                            ' reached) ends the whole scan at once.
                                            If Not res = CheckResult.Continue Then
                                                ' Disposing without Commit ends the transaction
                                                ' unsaved, which loses nothing because every object
                                                ' in the scan is opened ForRead.
                                                tr.Dispose()
                                                Return res
                                            End If
                                            ' False is passed here because CheckEntityLayer finds
                                            ' the external reference from the "|" in the layer
                                            ' name, not from this flag.
                                            res = CheckEntityLayer(coptions, boId, tr, layoutName, False)
                                            If Not res = CheckResult.Continue Then
                                                tr.Dispose()
                                                Return res
                                            End If
                                        Next
                                    End If
                                End If

                            Else
                                Dim res As CheckResult = CheckEntity(coptions, obId, tr, layoutName, False)
                                If Not res = CheckResult.Continue Then
                                    tr.Dispose()
                                    Return res
                                End If

                                res = CheckEntityLayer(coptions, obId, tr, layoutName, False)
                                If Not res = CheckResult.Continue Then
                                    tr.Dispose()
                                    Return res
                                End If
                            End If
                        Next
                    End If
                End If
            Next
            ' Reached only when every entity returned Continue.
            tr.Commit()
        End Using
        Return CheckResult.Continue
    End Function


    ''' <summary>
    ''' Tests colour and then linetype, each only when its switch in _Options is on, so one entity
    ''' can add up to two errors; it returns after the first error that leaves cancel or maximum
    ''' set.
    ''' </summary>
    Private Function CheckEntity(coptions As CheckOptions, obj As ObjectId, trans As Transaction, layout As String, isxref As Boolean) As CheckResult

        Using ent As Entity = trans.GetObject(obj, OpenMode.ForRead)
            With _Options
                If .ColourByLayer Then
                    ' IsByLayer is false for ByBlock as well as for an explicit colour, so both
                    ' are reported; the colour text is added to the first message.
                    If Not ent.Color.IsByLayer Then
                        Dim merr As New CheckError(Me, "Colour not ByLayer - " & ent.Color.ToString,
                                                   "STDR_colour", "Colour not ByLayer", "The entity colour is not set to ""ByLayer""", layout)
                        merr.CanShow = True
                        merr.ObjectId = obj
                        ' Entities from an external-reference definition get no solver, so the
                        ' error is listed but offers no fix.
                        If Not isxref Then
                            merr.Solvers = New List(Of String) From {"Set Colour to ByLayer"}
                        End If
                        merr.Layout = layout
                        coptions.CheckErrors.Add(merr)
                        If coptions.CancelCheck Then
                            Return CheckResult.Cancel
                        End If
                        ' Cancel is tested first, so when both are set the result is Cancel.
                        If coptions.MaximumAchieved Then Return CheckResult.Maximum

                    End If
                End If
                If .LineByLayer Then
                    ' Compared upper-cased, so "ByLayer" in any case passes, while "ByBlock" or a
                    ' named linetype such as "Continuous" is reported.
                    If Not ent.Linetype.ToUpper = "BYLAYER" Then
                        Dim merr As New CheckError(Me, "LineType not ByLayer",
                                                   "STDR_linetype", "LineType not ByLayer", "The entity line type is not set to ""ByLayer""", layout)
                        merr.CanShow = True
                        merr.ObjectId = obj
                        If Not isxref Then
                            merr.Solvers = New List(Of String) From {"Set LineType to ByLayer"}
                        End If
                        merr.Layout = layout
                        coptions.CheckErrors.Add(merr)
                        If coptions.CancelCheck Then
                            Return CheckResult.Cancel
                        End If
                        If coptions.MaximumAchieved Then Return CheckResult.Maximum
                    End If
                End If
            End With
        End Using
        ' Lets a cancel set elsewhere stop the scan even when this entity added no error.
        If coptions.CancelCheck Then
            Return CheckResult.Cancel
        End If
        Return CheckResult.Continue
    End Function
    ''' <summary>
    ''' Turns the entity's .NET class name into a type key, asks _Options for that type's layer
    ''' patterns and passes the entity when its layer, stripped of any external-reference prefix,
    ''' matches one of them, when the type has no rule, or when the layer is "0". Example: a DBText
    ''' on "ANNO|TEXT-2" gives tXRef "ANNO", tLayer "TEXT-2" and key "TEXT"; with the pattern
    ''' "TEXT*" it passes.
    ''' </summary>
    Private Function CheckEntityLayer(coptions As CheckOptions, obj As ObjectId, trans As Transaction, layout As String, isxref As Boolean) As CheckResult
        Dim lPass As Boolean = False
        Dim CurLayer As String = ""
        Dim tLayer As String = ""
        Dim tXRef As String = ""
        Dim tType As String = ""
        Dim tLayers As String = ""

        Try
            Using ent As Entity = trans.GetObject(obj, OpenMode.ForRead)
                tLayer = ent.Layer
                If tLayer.Contains("|") Then
                    '/Remove the XRef name from the layer name to be checked
                    tXRef = tLayer.Substring(0, tLayer.IndexOf("|"))
                    tLayer = tLayer.Substring(tLayer.IndexOf("|") + 1)
                End If
                If tXRef.Length > 0 Then
                    CurLayer = "'" & tLayer &
                    "' on XREF '" & tXRef & "'"
                Else
                    CurLayer = tLayer
                End If

                ' GetType().ToString gives the full class name, e.g.
                ' "Autodesk.AutoCAD.DatabaseServices.DBText", which the next line cuts to
                ' "DBTEXT". SetEntityLayer derives the key the same way; the two must stay in step
                ' or the fix offers layers from another rule.
                tType = ent.GetType().ToString


                If tType.Contains(".") Then tType = tType.Substring(tType.LastIndexOf(".") + 1).ToUpper

                If tType = "DBPOINT" Then tType = "POINT"
                If tType = "DBTEXT" Then tType = "TEXT"
                If tType = "FACE" Then tType = "3D FACE" 'Threedface uses different naming
                ' An empty string means no rule for this type, so any layer passes; otherwise the
                ' same string also labels the error texts below.
                tLayers = _Options.CheckEntity(tType)
                If Not tLayers = "" Then
                    Dim llayerslist As List(Of String) = _Options.GetLayerDefinitions(tLayers)
                    For Each sitm In llayerslist
                        ' The layer name and the wildcard pattern are both upper-cased before the
                        ' Like match, so a rule matches whatever case it is typed in.
                        If tLayer.ToUpper Like sitm.ToUpper Then
                            lPass = True
                        End If

                    Next
                Else
                    lPass = True
                End If
                ' Tested after the prefix is removed, so layer "0" of an external reference
                ' ("X|0") passes too.
                If tLayer = "0" Then
                    lPass = True
                End If
            End Using


            If Not lPass Then
                Dim merr As New CheckError(Me, tLayers & " On wrong layer",
                                                 "STDR_Entitylayer", tLayers & " On wrong layer", tLayers & " is  on the layer : " & CurLayer, layout)
                ' A layer with an external-reference prefix gets no solver, so the error is shown
                ' without a fix.
                If tXRef = "" Then
                    merr.Solvers = New List(Of String) From {"Set Correct Layer"} 'Not possible to change layer in XRef
                End If
                merr.CanShow = True
                merr.ObjectId = obj
                merr.Layout = layout
                coptions.CheckErrors.Add(merr)
                If coptions.CancelCheck Then
                    Return CheckResult.Cancel
                End If
                If coptions.MaximumAchieved Then Return CheckResult.Maximum
            End If
        Catch ex As System.Exception

        End Try

        If coptions.CancelCheck Then
            Return CheckResult.Cancel
        End If
        Return CheckResult.Continue
    End Function

    ''' <summary>
    ''' Maps error keys to the images shown with them; "STDR_colour" is the key CheckEntity gives
    ''' colour errors.
    ''' </summary>
    Public Function ErrorImages() As System.Collections.Generic.Dictionary(Of String, System.Drawing.Image) Implements IChecker.ErrorImages
        Return New Dictionary(Of String, System.Drawing.Image) From
            {
                {"STDR_entity", My.Resources.Entities},
                {"STDR_colour", My.Resources.colour}
                }
    End Function

    Public ReadOnly Property Image As System.Drawing.Image Implements IChecker.Image
        Get
            Return My.Resources.Entities
        End Get
    End Property

    Public ReadOnly Property Name As String Implements IChecker.Name
        Get
            Return "Entities"
        End Get
    End Property

    ''' <summary>
    ''' Creates _Options only once and returns that same instance afterwards, so the settings
    ''' persist from one check to the next.
    ''' </summary>
    Public ReadOnly Property Options As Windows.Forms.UserControl Implements IChecker.Options
        Get
            If _Options Is Nothing Then
                _Options = New EntitiesOptions
            End If
            Return _Options
        End Get
    End Property

    ''' <summary>
    ''' Solver names are matched exactly against the strings placed in CheckError.Solvers by the
    ''' check methods; any other name does nothing.
    ''' </summary>
    Public Sub Solve(checkError As CheckError, solver As String) Implements IChecker.Solve

        If solver = "Set Colour to ByLayer" Then
            SetColourByLayer(checkError)
            Exit Sub
        End If
        If solver = "Set LineType to ByLayer" Then
            SetLineTypeByLayer(checkError)
            Exit Sub
        End If

        If solver = "Set Correct Layer" Then
            SetEntityLayer(checkError)
            Exit Sub
        End If


    End Sub
    ''' <summary>
    ''' Locks the active document, opens the entity ForRead and upgrades it to write, since an
    ''' entity opened only for read cannot be changed.
    ''' </summary>
    Private Sub SetColourByLayer(checkError As CheckError)
        Dim db As Database = HostApplicationServices.WorkingDatabase
        Using doc As DocumentLock = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.LockDocument()
            Using tr = db.TransactionManager.StartTransaction
                Try
                    Dim ent As Entity = tr.GetObject(checkError.ObjectId, OpenMode.ForRead)
                    ent.UpgradeOpen()
                    ' In the AutoCAD Color Index, 256 means ByLayer.
                    ent.Color = Autodesk.AutoCAD.Colors.Color.FromColorIndex(Autodesk.AutoCAD.Colors.ColorMethod.ByAci, 256)

                    ' The description and Solved state change only after Commit succeeds; on an
                    ' exception Commit is skipped, so the entity is left as it was.
                    tr.Commit()
                    checkError.Description = "Colour now set to ByLayer"
                    checkError.Solved = SolvedState.Solved

                Catch ex As Autodesk.AutoCAD.Runtime.Exception
                    ' The error stays open as Possible and its description is replaced, with a
                    ' dedicated message when the entity sits on a locked layer.
                    checkError.Solved = SolvedState.Possible
                    Select Case ex.ErrorStatus
                        Case ErrorStatus.OnLockedLayer
                            checkError.Description = "Colour not ByLayer" & vbCrLf & vbCrLf & "It's not possible to change the entity's colour because it's in a locked layer"
                        Case Else
                            checkError.Description = "Colour not ByLayer" & vbCrLf & vbCrLf & "An unknown error ocurred trying to solve this error"
                    End Select
                Catch ex As System.Exception
                    checkError.Solved = SolvedState.Possible
                    checkError.Description = "Colour not ByLayer" & vbCrLf & vbCrLf & "An unknown error ocurred trying to solve this error"
                End Try


            End Using
        End Using
    End Sub
    ''' <summary>
    ''' Same locking, upgrade and error handling as SetColourByLayer, but writes the linetype.
    ''' </summary>
    Private Sub SetLineTypeByLayer(checkError As CheckError)
        Dim db As Database = HostApplicationServices.WorkingDatabase
        Using doc As DocumentLock = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.LockDocument()
            Using tr = db.TransactionManager.StartTransaction
                Try
                    Dim ent As Entity = tr.GetObject(checkError.ObjectId, OpenMode.ForRead)
                    ent.UpgradeOpen()
                    ' LinetypeByLayerName is the standard name "ByLayer", the value CheckEntity
                    ' accepts.
                    ent.Linetype = SymbolUtilityServices.LinetypeByLayerName

                    tr.Commit()
                    checkError.Description = "Linetype now set to ByLayer"
                    checkError.Solved = SolvedState.Solved

                Catch ex As Autodesk.AutoCAD.Runtime.Exception
                    checkError.Solved = SolvedState.Possible
                    Select Case ex.ErrorStatus
                        Case ErrorStatus.OnLockedLayer
                            checkError.Description = "Linetype not ByLayer" & vbCrLf & vbCrLf & "It's not possible to change the entity's linetype because it's in a locked layer"
                        Case Else
                            checkError.Description = "Linetype not ByLayer" & vbCrLf & vbCrLf & "An unknown error ocurred trying to solve this error"
                    End Select
                Catch ex As System.Exception
                    checkError.Solved = SolvedState.Possible
                    checkError.Description = "Linetype not ByLayer" & vbCrLf & vbCrLf & "An unknown error ocurred trying to solve this error"
                End Try


            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Repeats the type-key derivation of CheckEntityLayer to get the layer patterns, lists the
    ''' drawing's layers that match them and lets the user pick one in frmChangeEntityLayerName.
    ''' Only when the dialog returns OK is the layer written and committed; cancelling leaves the
    ''' error unchanged, and a type with no rule does nothing.
    ''' </summary>
    Private Sub SetEntityLayer(checkError As CheckError)
        Dim db As Database = HostApplicationServices.WorkingDatabase
        Dim tLayer As String = ""
        Dim tNewLayer As String = ""
        Dim tType As String = ""
        Dim tLayers As String = ""
        Using doc As DocumentLock = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.LockDocument()

            Using tr = db.TransactionManager.StartTransaction
                Try
                    Dim ent As Entity = tr.GetObject(checkError.ObjectId, OpenMode.ForRead)

                    ' The full name, prefix included, is passed to the dialog as the current
                    ' layer.
                    tLayer = ent.Layer

                    tType = ent.GetType().ToString
                    If tType.Contains(".") Then tType = tType.Substring(tType.LastIndexOf(".") + 1).ToUpper
                    If tType = "DBPOINT" Then tType = "POINT"
                    If tType = "DBTEXT" Then tType = "TEXT"
                    If tType = "FACE" Then tType = "3D FACE" 'Threedface uses different naming
                    tLayers = _Options.CheckEntity(tType)

                    If Not tLayers = "" Then
                        Dim lLayers As List(Of String) = _Options.GetLayerDefinitions(tLayers)
                        ' GetValidLayers starts its own transaction while this one is still open,
                        ' nested under the same transaction manager.
                        Dim lValid = GetValidLayers(lLayers)
                        If lValid.Count > 0 Then
                            Using frm As New frmChangeEntityLayerName("", tLayer, lValid)
                                If frm.ShowDialog() = DialogResult.OK Then

                                    tNewLayer = frm.NewLayerName
                                    ent.UpgradeOpen()
                                    ' Assigning a name missing from the layer table throws an
                                    ' AutoCAD exception with status KeyNotFound, handled below.
                                    ent.Layer = tNewLayer
                                    tr.Commit()
                                    checkError.Description = "Entity layer has been  updated."
                                    checkError.Solved = SolvedState.Solved
                                End If
                            End Using
                        Else
                            MessageBox.Show("No valid layers have been created for this entity.")
                        End If

                    End If
                Catch ex As Autodesk.AutoCAD.Runtime.Exception
                    ' Every failure leaves the error open as Possible, with a message chosen by
                    ' the AutoCAD error status.
                    checkError.Solved = SolvedState.Possible
                    Select Case ex.ErrorStatus
                        Case ErrorStatus.KeyNotFound
                            checkError.Description = "On wrong Layer" & vbCrLf & vbCrLf & "Expected layer does  not exist please add the layer and try again."
                        Case ErrorStatus.OnLockedLayer
                            checkError.Description = "On wrong Layer" & vbCrLf & vbCrLf & "It's not possible to change the entity's linetype because it is in a locked layer"
                        Case Else
                            checkError.Description = "On wrong Layer" & vbCrLf & vbCrLf & "An unknown error ocurred trying to solve this error"
                    End Select
                Catch ex As System.Exception
                    checkError.Solved = SolvedState.Possible
                    checkError.Description = "On wrong Layer" & vbCrLf & vbCrLf & "An unknown error ocurred trying to solve this error"
                End Try
            End Using

        End Using

    End Sub


    ''' <summary>
    ''' Returns the drawing's own layer names that match any Like pattern in LayerDef, each once;
    ''' as in the check, names and patterns are matched in upper case.
    ''' </summary>
    Public Function GetValidLayers(LayerDef As List(Of String)) As List(Of String)
        ' Stays empty when any exception occurs, since the catch below swallows it; otherwise
        ' names keep the layer table's order.
        Dim lRet As New List(Of String)
        Try
            Dim db As Database = HostApplicationServices.WorkingDatabase

            Dim tValue As String = ""
            Using acTrans As Transaction = db.TransactionManager.StartTransaction()
                Dim layerTable As LayerTable = acTrans.GetObject(db.LayerTableId, OpenMode.ForRead)

                ' Step through each layer in the Layer table 
                For Each layerId As ObjectId In layerTable
                    tValue = CType(acTrans.GetObject(layerId, OpenMode.ForRead), LayerTableRecord).Name

                    ' A layer "X|WALLS" belongs to the external reference X, and an entity of
                    ' this drawing cannot be put on it, so it is not offered.
                    If tValue.Contains("|") Then Continue For

                    For Each lp In LayerDef
                        ' The Contains test keeps a layer matched by two patterns from being added
                        ' twice, e.g. "ABC" against both "A*" and "AB*" is added once.
                        If tValue.ToUpper Like lp.ToUpper AndAlso Not lRet.Contains(tValue) Then
                            lRet.Add(tValue)
                        End If
                    Next

                Next
            End Using

        Catch ex As System.Exception

        End Try
        Return lRet

    End Function

    Public ReadOnly Property ToolbarOrder As Integer Implements IChecker.ToolbarOrder
        Get
            Return 5
        End Get
    End Property

    Public Function Report(coptions As CheckOptions, ConfigDoc As XDocument, ReportFolder As String, StandardsFile As String) As XElement Implements IChecker.Report
        Return Nothing
    End Function
End Class
