' Scans the working drawing's linetype table in one read transaction and records a CheckError for
' each linetype whose name the options control does not accept. Linetypes from external references
' are checked only when CheckXRefs is set. Errors for local linetypes offer a "Remove line type"
' solver, which Solve passes to PurgeLinetype to erase the record in the locked active document.
' _Options is created only by the Options getter, and Check reads it, so Options must be read
' before Check runs.
Imports CADChecker.CcMl
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Runtime
Imports System.IO.Path

''' <summary>
''' Checks the line types in the line type table.
''' </summary>
Public Class CheckLineTypes
    Implements IChecker
    Private _Options As LineTypeOptions
    ''' <summary>
    ''' The result is Passed until a record is flagged and Failed after that. The limit and cancel
    ''' tests run only after a flagged record, so a drawing with no invalid linetypes always scans
    ''' to the end.
    ''' </summary>
    Public Function Check(ByVal coptions As CheckOptions) As CheckResult Implements IChecker.Check
        Dim db As Database = HostApplicationServices.WorkingDatabase
        Dim retVal As CheckResult = CheckResult.Passed

        Using trans As Transaction = db.TransactionManager.StartTransaction
            Dim lt As LinetypeTable = trans.GetObject(db.LinetypeTableId, OpenMode.ForRead)
            For Each ltId As ObjectId In lt
                Dim ltr As LinetypeTableRecord = trans.GetObject(ltId, OpenMode.ForRead)
                ' Dependent records come from external references and are skipped unless
                ' coptions.CheckXRefs is set.
                If coptions.CheckXRefs OrElse ltr.IsDependent = False Then
                    ' For "Site|DASHED" the part after the bar, "DASHED", is looked up. With no
                    ' bar, IndexOf gives -1 and Substring(0) is the whole name. A record is
                    ' flagged only if neither the part nor the whole name is listed.
                    If _Options.ContainsLineType(ltr.Name.Substring(ltr.Name.IndexOf("|") + 1)) = False _
                    And _Options.ContainsLineType(ltr.Name) = False Then
                        Dim dErr As New CheckError(Me, "Invalid line type - """ & ltr.Name & """",
                                                        "STDR_linetype",
                                                        "Invalid line type",
                                                        "The line type """ & ltr.Name & """ is not valid.", "")
                        ' A name like "Site|DASHED" gets a description naming linetype "DASHED" on
                        ' reference "Site". Such errors get no solver, so only local linetypes are
                        ' offered removal.
                        If ltr.Name.Contains("|") Then
                            dErr.Description = "The line type """ & ltr.Name.Substring(ltr.Name.IndexOf("|") + 1) & """ on reference """ & ltr.Name.Substring(0, ltr.Name.IndexOf("|")) & """ is not valid."
                        Else
                            dErr.Solvers = New List(Of String)(New String() {"Remove line type"})
                        End If
                        dErr.CanShow = False
                        ' The stored id lets PurgeLinetype reopen this same record for writing
                        ' later.
                        dErr.ObjectId = ltId
                        coptions.CheckErrors.Add(dErr)
                        ' The error is added before these tests, so the one that reaches the limit
                        ' stays in the list.
                        If coptions.MaximumAchieved Then
                            trans.Dispose()
                            Return CheckResult.Aborted
                        End If
                        If coptions.CancelCheck Then
                            trans.Dispose()
                            Return CheckResult.Cancelled
                        End If
                        retVal = CheckResult.Failed
                    End If
                End If
            Next
        End Using
        Return retVal
    End Function

    Public Function ErrorImages() As System.Collections.Generic.Dictionary(Of String, System.Drawing.Image) Implements CcMl.IChecker.ErrorImages
        Dim d As New Dictionary(Of String, System.Drawing.Image)
        ' The key matches the code "STDR_linetype" that Check gives each error, which links its
        ' errors to this image.
        d.Add("STDR_linetype", My.Resources.LineTypes)
        Return d
    End Function

    Public ReadOnly Property Image As System.Drawing.Image Implements CcMl.IChecker.Image
        Get
            Return My.Resources.LineTypes
        End Get
    End Property

    Public ReadOnly Property Name As String Implements CcMl.IChecker.Name
        Get
            Return "Line Types"
        End Get
    End Property

    ReadOnly Property Options As System.Windows.Forms.UserControl Implements CcMl.IChecker.Options
        Get
            If _Options Is Nothing Then _Options = New LineTypeOptions
            Return _Options
        End Get
    End Property

    Public Sub Solve(ByVal checkError As CcMl.CheckError, ByVal solver As String) Implements CcMl.IChecker.Solve
        ' Any other solver name leaves the error unchanged.
        If solver = "Remove line type" Then
            PurgeLinetype(checkError)
        End If
    End Sub


    Private Sub PurgeLinetype(ByVal checkError As CheckError)
        Dim db As Database = HostApplicationServices.WorkingDatabase
        ' Writing to the drawing needs the document lock. The nested Using blocks end the
        ' transaction before the lock is released.
        Using doclock As DocumentLock = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.LockDocument
            Using transaction As Transaction = db.TransactionManager.StartTransaction
                SymbolUtilityServices.GetLinetypeContinuousId(db)
                SymbolUtilityServices.GetLinetypeByLayerId(db)
                SymbolUtilityServices.GetLinetypeByBlockId(db)
                Try
                    ' Commit is reached only if Erase succeeds. Otherwise the transaction is
                    ' disposed uncommitted and the drawing is unchanged.
                    Dim obj As DBObject = transaction.GetObject(checkError.ObjectId, OpenMode.ForWrite)
                    obj.Erase()
                    transaction.Commit()
                    checkError.Description = "Linetype  has been erased."
                    checkError.Solved = SolvedState.Solved
                Catch ex As Autodesk.AutoCAD.Runtime.Exception
                    checkError.Solved = SolvedState.Failed
                    checkError.Description = "Invalid line type" & vbNewLine & vbNewLine & "Cannot remove line type  in use."
                Catch ex As System.Exception
                    checkError.Solved = SolvedState.Failed
                    checkError.Description = "Invalid line type" & vbNewLine & vbNewLine & "An unknown error ocurred trying to solve this error"
                End Try
            End Using
        End Using
    End Sub

    Public ReadOnly Property ToolbarOrder As Integer Implements CcMl.IChecker.ToolbarOrder
        Get
            Return 3
        End Get
    End Property

    Public Function Report(ByVal coptions As CheckOptions, ByVal ConfigDoc As System.Xml.Linq.XDocument, ByVal ReportFolder As String, ByVal StandardsFile As String) As XElement Implements IChecker.Report
        ' This checker adds no element to reports.
        Return Nothing
    End Function
End Class
