' Stand-in for the checker host's library CADChecker.CcMl, which cannot be had here. It holds
' only the members that the plug-in and the example host call: the checker and options
' contracts, the check options, the errors a check raises and the result values.
Imports System.Drawing
Imports System.Windows.Forms
Imports Autodesk.AutoCAD.DatabaseServices

Namespace CADChecker.CcMl

    Public Interface IChecker
        ReadOnly Property Name As String
        ReadOnly Property ToolbarOrder As Integer
        ReadOnly Property Image As Image
        Function ErrorImages() As Dictionary(Of String, Image)
        ReadOnly Property Options As UserControl
        Function Check(coptions As CheckOptions) As CheckResult
        Sub Solve(checkError As CheckError, solver As String)
        Function Report(coptions As CheckOptions, ConfigDoc As XDocument, ReportFolder As String, StandardsFile As String) As XElement
    End Interface

    Public Interface IOptions
        Sub LoadOptions(options As XElement, Doc As XDocument, CanEdit As Boolean)
        Sub AllowEdit()
        Sub ClearEdit()
        Function SaveOptions() As XElement
        Function SaveAdditionalOptions() As XElement
    End Interface

    Public Enum CheckResult
        Passed = 0
        NoErrors = 0
        [Continue] = 0
        Errors = 1
        HasErrors = 1
        Failed = 1
        Cancel = 2
        Cancelled = 2
        CancelCheck = 2
        Maximum = 3
        MaximumErrors = 3
        MaximumAchieved = 3
        Aborted = 3
    End Enum

    Public Enum SolvedState
        Possible = 0
        Solved = 1
        IsSolved = 1
        Not_Solved = 2
        Failed = 2
        CouldNotSolve = 2
    End Enum

    ''' <summary>
    ''' What the host hands to a check: the layout, whether external references count, the errors
    ''' found so far, the user's cancel and the host's maximum number of errors (0, no maximum).
    ''' </summary>
    Public Class CheckOptions
        Public Property Layout As String = ""
        Public Property CheckXRefs As Boolean
        Public Property CheckErrors As New List(Of CheckError)
        Public Property CancelCheck As Boolean
        Public Property MaximumErrors As Integer

        Public ReadOnly Property MaximumAchieved As Boolean
            Get
                Return MaximumErrors > 0 AndAlso CheckErrors.Count >= MaximumErrors
            End Get
        End Property
    End Class

    Public Class CheckError
        Public Sub New(checker As IChecker, definition As String, errorType As String, title As String, description As String, layout As String)
            Me.Checker = checker
            Me.Definition = definition
            Me.ErrorType = errorType
            Me.Title = title
            Me.Description = description
            Me.Layout = layout
        End Sub

        Public ReadOnly Property Checker As IChecker
        Public ReadOnly Property Definition As String
        Public ReadOnly Property ErrorType As String
        Public ReadOnly Property Title As String
        Public Property Description As String
        Public Property Layout As String
        Public Property CanShow As Boolean
        Public Property ObjectId As ObjectId
        Public Property Solvers As New List(Of String)
        Public Property Solved As SolvedState
        Public Property User1 As String
    End Class

End Namespace
