' Checks the active drawing's full path against folder and file-name standards held in a
' FoldersFileOptions control. The path is split into folder sections, and each is matched in order
' against a folder definition. The file name, stripped of its extension and of the configured
' separator, is then cut into fixed-width pieces whose widths come from the file definitions. Each
' failed pass adds one CheckError, with a null object id, to the shared CheckOptions error list.
' Options must be read before Check, since that property creates the _Options control that Check
' reads.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.ApplicationServices
Imports Acad = Autodesk.AutoCAD

Imports System.Windows.Forms
Imports CADChecker.CcMl

Imports System.Xml.Linq


Public Class CheckFoldersFile
    Implements IChecker

    ''' <summary>
    ''' Created on the first read of Options. Check reads the folder and file definitions and the
    ''' separator from it.
    ''' </summary>
    Private _Options As FoldersFileOptions

    ''' <summary>
    ''' Returns NoErrors or Errors, or returns Cancel or MaximumErrors as soon as CheckOptions says
    ''' to stop after an error has been added.
    ''' </summary>
    Public Function Check(coptions As CheckOptions) As CheckResult Implements IChecker.Check
        Dim CurrentStatus As CheckResult = CheckResult.NoErrors

        Dim dwgName As String = Acad.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Name
        Dim WorkName As String = dwgName

        ' Removing the colon turns the drive letter into a plain first section. For example,
        ' "C:\Jobs\1234\A-100.dwg" splits into "C", "Jobs", "1234" and "A-100.dwg", so the file
        ' name itself is the last section and is matched against a folder definition like any
        ' other section.
        WorkName = WorkName.Replace(":", "")

        Dim Sections As List(Of String) = WorkName.Split("\"c).ToList()
        Dim FileName As String = WorkName.Substring(WorkName.LastIndexOf("\") + 1)

        Dim nameList As List(Of NameDefs) = _Options.GetFolderElements
        Dim ErrorMessage As String = ""
        Dim IsOK As Boolean = True

        ' Check folder Elements
        For Index = 0 To Sections.Count - 1
            Dim Fsection As String = Sections.Item(Index).Trim()
            ' Section i is tested against definition i. The required and the optional branch apply
            ' the same VB Like test and numeric test, and both sides are upper-cased so case is
            ' ignored. A pattern such as "###" accepts any three digits.
            If Index < nameList.Count Then
                If (nameList(Index).isOptional = False) Then
                    If Not Fsection.ToUpper Like nameList(Index).Name.ToUpper Then
                        IsOK = False
                        ErrorMessage = ErrorMessage & " Section '" + Fsection + "' Does not match expected value '" + nameList(Index).Name + "'" & vbNewLine
                    End If
                    If nameList(Index).CharType.ToUpper() = "NUMERIC" And Not IsNumeric(Fsection) Then
                        IsOK = False
                        ErrorMessage = ErrorMessage & " Section '" + Fsection + "' Should be numeric only '" + nameList(Index).Name + "'" & vbNewLine
                    End If
                Else
                    If Not Fsection.ToUpper Like nameList(Index).Name.ToUpper Then
                        IsOK = False
                        ErrorMessage = ErrorMessage & " Section '" + Fsection + "' Does not match expected value '" + nameList(Index).Name + "'" & vbNewLine
                    End If
                    If (nameList(Index).CharType.ToUpper() = "NUMERIC" And Not IsNumeric(Fsection)) Then
                        IsOK = False
                        ErrorMessage = ErrorMessage & " Section '" + Fsection + "' Should be numeric  only '" + nameList(Index).Name + "'" & vbNewLine
                    End If
                End If
            Else
                ' When there are more sections than definitions, the path is accepted if the last
                ' definition is optional or there are no definitions. Otherwise the length message
                ' replaces all the messages gathered so far. Fewer sections than definitions is
                ' not reported.
                If nameList.Count <= 0 OrElse nameList.Item(nameList.Count - 1).isOptional = True Then
                    Exit For
                Else
                    IsOK = False
                    ErrorMessage = "Folder path length is  incorrect."
                End If
                Exit For
            End If
        Next

        ' The header quotes the unmodified path, with its colon.
        If ErrorMessage <> "" Then
            ErrorMessage = "Folder errors  in path  " + dwgName + " : " & vbNewLine & ErrorMessage
        End If

        If Not IsOK Then
            Dim cerror As New CheckError(Me, "Invalid Folder Path", "STDR_FolderFile", "Invalid folder name", ErrorMessage, "")
            cerror.ObjectId = ObjectId.Null
            coptions.CheckErrors.Add(cerror)
            CurrentStatus = CheckResult.Errors
            ' Cancel is tested before the error limit, and either one ends the check before the
            ' file name is examined.
            If coptions.CancelCheck = True Then
                Return CheckResult.Cancel
            End If
            If coptions.MaximumAchieved Then
                Return CheckResult.MaximumErrors
            End If
        End If


        ' Check file name elements
        Dim filenameList As List(Of NameDefs) = _Options.GetFileElements
        Dim WorkIndex As Integer = 0

        Dim WorkNameSection As String = ""
        ' Drops the extension, so "A-100.dwg" becomes "A-100".
        FileName = FileName.Substring(0, FileName.LastIndexOf("."))
        ErrorMessage = ""

        Dim isFilenameOK As Boolean = True
        Dim ExpectedSeperator As String = _Options.GetFilenameSeperator

        ' An empty separator setting skips this step. When a separator is set, every occurrence of
        ' it is removed before slicing, so "A-100" with "-" becomes "A100".
        If ExpectedSeperator <> "" Then
            If Not FileName.Contains(ExpectedSeperator) Then
                isFilenameOK = False
                Dim cerror As New CheckError(Me, "Seperator Required ", "STDR_FolderFile", "Seperator was required but was either  not found or the wrong type.", ErrorMessage.Trim(), "")
                cerror.ObjectId = ObjectId.Null
                coptions.CheckErrors.Add(cerror)
                CurrentStatus = CheckResult.Errors
                ' A missing separator ends the check at once with Errors. No file-name element is
                ' examined, and the cancel and limit flags are not consulted.
                Return CheckResult.Errors
            Else
                FileName = FileName.Replace(ExpectedSeperator, "")
            End If
        End If
        ErrorMessage = ""

        ' Each definition consumes as many characters as its Name pattern is long, in order. With
        ' "?" then "###", "A100" yields "A" and then "100", and WorkIndex ends at 4. Characters
        ' left after the last definition are not examined.
        For Each namD As NameDefs In filenameList
            If WorkIndex + namD.Name.Length <= FileName.Length Then
                WorkNameSection = FileName.Substring(WorkIndex, namD.Name.Length)
                WorkIndex = WorkIndex + namD.Name.Length
                If namD.isOptional = False Then
                    If Not WorkNameSection.ToUpper Like namD.Name.ToUpper Then
                        isFilenameOK = False
                        ErrorMessage = ErrorMessage & " Section '" + WorkNameSection + "' Does not match expected definition '" + namD.Name + "'" & vbNewLine
                    End If
                    If namD.CharType.ToUpper() = "NUMERIC" And Not IsNumeric(WorkNameSection) Then
                        isFilenameOK = False
                        ErrorMessage = ErrorMessage & " Section '" + WorkNameSection + "' Should be numeric only '" + namD.Name + "'" & vbNewLine
                    End If
                Else
                    If Not WorkNameSection.ToUpper Like namD.Name.ToUpper Then
                        isFilenameOK = False
                        ErrorMessage = ErrorMessage & " Section '" + WorkNameSection + "' Does not match expected definition '" + namD.Name + "'" & vbNewLine
                    End If
                    If namD.CharType.ToUpper() = "NUMERIC" And Not IsNumeric(WorkNameSection) Then
                        isFilenameOK = False
                        ErrorMessage = ErrorMessage & " Section '" + WorkNameSection + "' Should be numeric only '" + namD.Name + "'" & vbNewLine
                    End If
                End If
            Else
                ' An optional definition that no longer fits is skipped. A required one sets the
                ' too-short message, which replaces the earlier messages.
                If namD.isOptional = False Then
                    isFilenameOK = False
                    ErrorMessage = "File name is too short."
                End If
            End If
        Next

        If ErrorMessage <> "" Then
            ErrorMessage = "Filename errors for " + FileName + " : " & vbNewLine & ErrorMessage
        End If


        If Not isFilenameOK Then
            Dim cerror As New CheckError(Me, "Invalid Filename ", "STDR_FolderFile", "Invalid Filename", ErrorMessage, "")
            cerror.ObjectId = ObjectId.Null
            coptions.CheckErrors.Add(cerror)
            CurrentStatus = CheckResult.Errors
            If coptions.CancelCheck = True Then
                Return CheckResult.Cancel
            End If
            If coptions.MaximumAchieved Then
                Return CheckResult.MaximumErrors
            End If
        End If

        ' NoErrors when no error was recorded.
        Return CurrentStatus


    End Function

    ''' <summary>
    ''' Maps error-type keys to the icons shown for them.
    ''' </summary>
    Public Function ErrorImages() As Dictionary(Of String, Image) Implements IChecker.ErrorImages
        Dim CheckImages As New Dictionary(Of String, Image)
        CheckImages.Add("STDR_folder", My.Resources.OpenFolder)
        CheckImages.Add("STDR_file", My.Resources.Dwg)
        Return CheckImages
    End Function

    Public ReadOnly Property Image As Image Implements IChecker.Image
        Get
            Return My.Resources.CheckFolderFile
        End Get
    End Property

    Public ReadOnly Property Name As String Implements IChecker.Name
        Get
            Return "Folder and File Name"
        End Get
    End Property

    ''' <summary>
    ''' Created once and then reused, so the settings entered in the control carry over between
    ''' checks.
    ''' </summary>
    Public ReadOnly Property Options As UserControl Implements IChecker.Options
        Get
            If _Options Is Nothing Then
                _Options = New FoldersFileOptions
            End If
            Return _Options
        End Get
    End Property

    Public ReadOnly Property ToolbarOrder As Integer Implements IChecker.ToolbarOrder
        Get
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Does nothing, because Check attaches no solvers to its errors.
    ''' </summary>
    Public Sub Solve(checkError As CheckError, solver As String) Implements IChecker.Solve

    End Sub

    ''' <summary>
    ''' Contributes no element to reports.
    ''' </summary>
    Public Function Report(coptions As CheckOptions, ConfigDoc As XDocument, ReportFolder As String, StandardsFile As String) As XElement Implements IChecker.Report
        Return Nothing
    End Function
End Class
