Imports Autodesk.AutoCAD.DatabaseServices
Imports CADChecker.CcMl

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Joins the plug-in as the host does: opens a drawing through the stand-in, loads a checker's
''' panel from standards XML, runs checks and reads the drawing back; answers modal dialogs.
''' </summary>
Friend Module Host
    Friend LastResult As CheckResult

    Friend Function OpenDrawing(drawing As XElement) As Database
        Dim path As String = IO.Path.GetTempFileName()
        drawing.Save(path)
        Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.Open(path)
        Return HostApplicationServices.WorkingDatabase
    End Function

    ''' <summary>A checker whose panel is loaded from its module of the standards, editing allowed.</summary>
    Friend Function Loaded(Of T As {IChecker, New})(standards As XElement) As T
        Return Loaded(New T, standards)
    End Function

    Friend Function Loaded(Of T As IChecker)(checker As T, standards As XElement) As T
        Dim panel As IOptions = CType(checker.Options, IOptions)
        Dim options As XElement = standards.Elements("Options").FirstOrDefault(Function(e) e.@module = checker.Name)
        panel.LoadOptions(If(options, New XElement("Options")), New XDocument(standards), True)
        panel.AllowEdit()
        Return checker
    End Function

    Friend Function RunCheck(checker As IChecker, layout As String, Optional xrefs As Boolean = False,
                             Optional maximum As Integer = 0, Optional cancel As Boolean = False) As List(Of CheckError)
        Dim coptions As New CheckOptions With {.Layout = layout, .CheckXRefs = xrefs, .MaximumErrors = maximum, .CancelCheck = cancel}
        LastResult = checker.Check(coptions)
        Return coptions.CheckErrors
    End Function

    Friend Function Definitions(errors As List(Of CheckError)) As String()
        Return errors.Select(Function(e) e.Definition).ToArray()
    End Function

    ''' <summary>Reads the drawing back: the entities of a space by its layout name.</summary>
    Friend Function EntitiesOf(layout As String) As List(Of Entity)
        Dim db As Database = HostApplicationServices.WorkingDatabase
        Using tr As Transaction = db.TransactionManager.StartTransaction()
            For Each entry As DBDictionaryEntry In CType(tr.GetObject(db.LayoutDictionaryId, OpenMode.ForRead), DBDictionary)
                If entry.Key = layout Then
                    Dim btr As BlockTableRecord = tr.GetObject(CType(tr.GetObject(entry.Value, OpenMode.ForRead), Layout).BlockTableRecordId, OpenMode.ForRead)
                    Return btr.Cast(Of ObjectId).Select(Function(id) CType(tr.GetObject(id, OpenMode.ForRead), Entity)).ToList()
                End If
            Next
        End Using
        Return Nothing
    End Function

    Friend Function NamesIn(tableId As ObjectId) As List(Of String)
        Using tr As Transaction = HostApplicationServices.WorkingDatabase.TransactionManager.StartTransaction()
            Return CType(tr.GetObject(tableId, OpenMode.ForRead), SymbolTable).Cast(Of ObjectId).
                Select(Function(id) CType(tr.GetObject(id, OpenMode.ForRead), SymbolTableRecord).Name).ToList()
        End Using
    End Function

    ''' <summary>The panel on a shown window, so that its buttons can be clicked.</summary>
    Friend Function Shown(panel As Control) As Form
        Dim window As New Form With {.ClientSize = panel.Size}
        window.Controls.Add(panel)
        window.Show()
        Return window
    End Function

    Friend Function Find(Of T As Control)(parent As Control, name As String) As T
        Return CType(parent.Controls.Find(name, True).First(), T)
    End Function

    Friend Sub Click(parent As Control, name As String)
        Find(Of Button)(parent, name).PerformClick()
    End Sub

    Friend Sub SetText(parent As Control, name As String, value As String)
        Find(Of Control)(parent, name).Text = value
    End Sub

    Friend Function AllControls(parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    ''' <summary>Clicks the button that shows this text, for dialogs whose controls have no names.</summary>
    Friend Sub ClickText(parent As Control, text As String)
        AllControls(parent).OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = text).PerformClick()
    End Sub

    ''' <summary>The answer to a message box: its OK.</summary>
    Friend ReadOnly Acknowledge As Action(Of Form) = Sub(f) ClickText(f, "OK")

    ''' <summary>
    ''' Answers the modal dialogs that open while it lives, in order, one step each: a WinForms timer
    ''' finds the newest modal form in Application.OpenForms and runs the next step on it, again when
    ''' it comes back on top after another dialog. A dialog
    ''' with no step left, or whose step fails, is cancelled.
    ''' </summary>
    Friend Class Answers
        Implements IDisposable

        Private ReadOnly mSteps As Queue(Of Action(Of Form))
        Private mLast As Form
        Private WithEvents mTimer As New Timer With {.Interval = 50}

        Public Sub New(ParamArray steps As Action(Of Form)())
            mSteps = New Queue(Of Action(Of Form))(steps)
            mTimer.Start()
        End Sub

        Public ReadOnly Property Left As Integer
            Get
                Return mSteps.Count
            End Get
        End Property

        Private Sub Tick(sender As Object, e As EventArgs) Handles mTimer.Tick
            Dim dialog As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Visible AndAlso f.Modal)
            If dialog Is Nothing OrElse dialog Is mLast Then Return
            mLast = dialog
            ' A dialog shown again later, as a file dialog is, is answered again.
            AddHandler dialog.VisibleChanged, AddressOf Hidden
            If mSteps.Count = 0 Then
                dialog.DialogResult = DialogResult.Cancel
            Else
                ' Run after this tick, so that a dialog the step opens does not hold the timer. A step
                ' that fails cancels its dialog.
                Dim answer As Action(Of Form) = mSteps.Dequeue()
                dialog.BeginInvoke(New Action(Sub()
                                                  Try
                                                      answer(dialog)
                                                  Catch ex As Exception
                                                      dialog.DialogResult = DialogResult.Cancel
                                                  End Try
                                              End Sub))
            End If
        End Sub

        Private Sub Hidden(sender As Object, e As EventArgs)
            If sender Is mLast AndAlso Not mLast.Visible Then mLast = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            mTimer.Dispose()
        End Sub
    End Class
End Module

Friend Module Panels
    ''' <summary>The panel of a checker loaded from the standards, shown so its buttons can be clicked.</summary>
    Friend Function PanelOf(checker As IChecker, standards As XElement) As Control
        Dim panel As Control = CType(Loaded(Of IChecker)(checker, standards).Options, Control)
        Shown(panel)
        Return panel
    End Function

    ''' <summary>The answer to the file dialog that an import opens: the file typed in, then Open.</summary>
    Friend Function ChooseFile(path As String) As Action(Of Form)
        Return Sub(f)
                   AllControls(f).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                   ClickText(f, "Open")
               End Sub
    End Function

    Friend Function TempFile(ParamArray lines As String()) As String
        Dim path As String = IO.Path.GetTempFileName()
        IO.File.WriteAllLines(path, lines)
        Return path
    End Function
End Module
