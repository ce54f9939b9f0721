' The example host: does the checker host's part for the plug-in. It loads the six checkers,
' opens a drawing through the AutoCAD stand-in, loads every options panel from a standards file,
' prints the toolbar and then runs the commands it reads, one a line (see README.md).
Imports System.Windows.Forms
Imports CADChecker.CcMl
Imports CADChecker.StandardChecker

Module Program
    ''' <summary>
    ''' The list order is only construction order; every command that runs the checkers sorts them
    ''' by ToolbarOrder. Each checker keeps its loaded Options panel for the whole session.
    ''' </summary>
    Private Checkers As New List(Of IChecker) From {
        New CheckFoldersFile, New CheckTitleBlock, New CheckLayers, New CheckLineTypes, New CheckEntities, New CheckTextDimensions}
    Private StandardsFile As String
    Private Standards As XDocument
    ''' <summary>
    ''' Holds the errors of the most recent check, which solve numbers from 1. Each check replaces
    ''' it, so before the first check every solve number is rejected.
    ''' </summary>
    Private LastErrors As New List(Of CheckError)

    <STAThread>
    Function Main(args As String()) As Integer
        ' Anything other than exactly two arguments exits with code 1 before any file is read.
        If args.Length <> 2 Then
            Console.WriteLine("Usage: ExampleHost STANDARDS.xml DRAWING.xml")
            Return 1
        End If
        StandardsFile = args(0)
        ' Opening the drawing first makes it the active document and the working database, which
        ' the checkers and solvers read.
        Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.Open(args(1))
        Standards = XDocument.Load(StandardsFile)
        For Each checker In Checkers
            LoadPanel(checker)
            ' The cast assumes each checker's Options control implements IOptions; one that does
            ' not throws InvalidCastException before any command is read.
            CType(checker.Options, IOptions).AllowEdit()
        Next

        Console.WriteLine("Toolbar:")
        For Each checker In Checkers.OrderBy(Function(c) c.ToolbarOrder)
            Console.WriteLine("  {0} {1}, icon {2}x{3}, error icons: {4}", checker.ToolbarOrder, checker.Name,
                              checker.Image.Width, checker.Image.Height, String.Join(", ", checker.ErrorImages().Keys))
        Next

        Do
            Dim line As String = Console.ReadLine()
            ' Nothing means the input has ended, which stops the loop just as quit does, and Main
            ' still returns 0.
            If line Is Nothing Then Exit Do
            ' Runs of spaces count as one separator, so a blank line gives no words and is
            ' skipped. A layout name given here cannot contain a space.
            Dim words As String() = line.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
            If words.Length = 0 Then Continue Do
            Try
                Select Case words(0).ToLowerInvariant()
                    Case "check"
                        RunCheck(words)
                    Case "solve"
                        RunSolver(words)
                    Case "options"
                        ShowOptions(String.Join(" ", words.Skip(1)))
                    Case "report"
                        RunReports(words)
                    Case "quit"
                        Exit Do
                    Case Else
                        Console.WriteLine("Unknown command: " & words(0))
                End Select
            Catch ex As IndexOutOfRangeException
                ' A command short of a required word lands here, such as "check" alone or "max" as
                ' the last word. Any other exception ends the program.
                Console.WriteLine("Missing argument to " & words(0))
            End Try
        Loop
        Return 0
    End Function

    ''' <summary>The checker's own Options element of the standards file, or an empty one.</summary>
    Private Sub LoadPanel(checker As IChecker)
        Dim options As XElement = Standards.Root.Elements("Options").FirstOrDefault(Function(e) e.@module = checker.Name)
        CType(checker.Options, IOptions).LoadOptions(If(options, New XElement("Options")), Standards, True)
    End Sub

    ' check LAYOUT [xrefs] [max N]
    Private Sub RunCheck(words As String())
        Dim coptions As New CheckOptions With {.Layout = words(1), .CheckXRefs = words.Contains("xrefs")}
        ' IndexOf gives -1 when "max" is absent, and index 0 is the command word, so only a later
        ' position counts. For example, "check Layout1 max 5" gives 3 and a limit of 5.
        Dim maxAt As Integer = Array.IndexOf(words, "max")
        If maxAt > 0 Then coptions.MaximumErrors = CInt(words(maxAt + 1))
        For Each checker In Checkers.OrderBy(Function(c) c.ToolbarOrder)
            Dim result As CheckResult = checker.Check(coptions)
            Console.WriteLine("{0}: {1}", checker.Name, result)
            ' The limit lives in the shared coptions, so once one checker reaches it the remaining
            ' checkers are skipped.
            If coptions.MaximumAchieved Then
                Console.WriteLine("Maximum number of errors reached.")
                Exit For
            End If
        Next
        LastErrors = coptions.CheckErrors
        For i As Integer = 0 To LastErrors.Count - 1
            Dim e As CheckError = LastErrors(i)
            ' Numbers start at 1 to match solve. Line breaks in descriptions are flattened so each
            ' error stays on one line, and an error with no solvers shows an empty list.
            Console.WriteLine("{0}. [{1}] {2} | {3} | {4} | layout: {5} | solvers: {6}", i + 1, e.Checker.Name, e.ErrorType,
                              e.Definition, e.Description.Replace(vbCrLf, " ").Replace(vbLf, " "), e.Layout,
                              If(e.Solvers Is Nothing, "", String.Join(", ", e.Solvers)))
        Next
    End Sub

    ' solve N SOLVER
    Private Sub RunSolver(words As String())
        Dim number As Integer
        ' OrElse stops at a failed parse, so number is range-checked only after it was read.
        ' "solve 0 X" is refused, and so is any number above LastErrors.Count.
        If Not Integer.TryParse(words(1), number) OrElse number < 1 OrElse number > LastErrors.Count Then
            Console.WriteLine("No error number " & words(1))
            Return
        End If
        Dim e As CheckError = LastErrors(number - 1)
        ' The solver name is the rest of the line rejoined with single spaces, so "solve 2 Change
        ' Text Height" passes "Change Text Height" for error 2.
        e.Checker.Solve(e, String.Join(" ", words.Skip(2)))
        Console.WriteLine("Solved: {0} | {1}", e.Solved, e.Description.Replace(vbCrLf, " ").Replace(vbLf, " "))
    End Sub

    ' options NAME: the panel in a window; Save writes it back into the standards file.
    Private Sub ShowOptions(name As String)
        ' The name is the rest of the line, matched without regard to case, so checker names with
        ' spaces work here.
        Dim checker As IChecker = Checkers.FirstOrDefault(Function(c) String.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase))
        If checker Is Nothing Then
            Console.WriteLine("No checker named " & name)
            Return
        End If
        Dim panel As UserControl = checker.Options
        Using window As New Form With {.Text = checker.Name, .ClientSize = New Drawing.Size(panel.Width, panel.Height + 40)}
            Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 40, .FlowDirection = FlowDirection.RightToLeft}
            buttons.Controls.Add(New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel})
            buttons.Controls.Add(New Button With {.Text = "Save", .DialogResult = DialogResult.OK})
            panel.Dock = DockStyle.Fill
            ' Disposing the form at the end of Using would dispose its child controls, which is
            ' why the panel is taken out again before that.
            window.Controls.Add(panel)
            window.Controls.Add(buttons)
            ' Docking lays out controls from the back of the z-order forward. Keeping the Fill
            ' panel in front lets it take only the space the bottom strip leaves.
            panel.BringToFront()
            If window.ShowDialog() = DialogResult.OK Then
                Dim options As XElement = CType(panel, IOptions).SaveOptions()
                ' LoadPanel matches on the module attribute, so the saved element is found again
                ' on the next start.
                options.SetAttributeValue("module", checker.Name)
                Dim additional As XElement = CType(panel, IOptions).SaveAdditionalOptions()
                ' Every earlier element for this checker, and every top-level element named like
                ' the additional one, is removed before the new elements are appended at the end
                ' of the root.
                Standards.Root.Elements("Options").Where(Function(e) e.@module = checker.Name).Remove()
                Standards.Root.Elements(additional.Name).Remove()
                Standards.Root.Add(options, additional)
                Standards.Save(StandardsFile)
                Console.WriteLine("Saved " & StandardsFile)
            Else
                ' Reloading from the in-memory standards, which match the file as last saved,
                ' throws away whatever was edited in the window.
                LoadPanel(checker)
                Console.WriteLine("Cancelled")
            End If
            ' The panel outlives the window.
            window.Controls.Remove(panel)
        End Using
    End Sub

    ' report LAYOUT FOLDER
    Private Sub RunReports(words As String())
        ' Uses a fresh CheckOptions carrying only the layout. A checker whose Report gives Nothing
        ' prints no line.
        Dim coptions As New CheckOptions With {.Layout = words(1)}
        For Each checker In Checkers.OrderBy(Function(c) c.ToolbarOrder)
            Dim report As XElement = checker.Report(coptions, Standards, words(2), StandardsFile)
            If report IsNot Nothing Then Console.WriteLine("{0}: {1}", checker.Name, report)
        Next
    End Sub
End Module
