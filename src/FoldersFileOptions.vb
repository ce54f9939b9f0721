' An options panel that keeps two ordered lists of naming variables, one for folders and one for
' filenames, plus a filename separator, and moves them to and from XML. LoadOptions fills both
' list views and the separator box from an options element, and SaveOptions writes the same rows
' back out. Editing is gated by the IcanEdit flag, which AllowEdit sets and ClearEdit clears, and
' the selection handlers read it before enabling edit and delete. Every list row keeps the column
' order description, name, type, isOptional, and the save, edit and conversion code all index
' columns by that order.
Imports CADChecker.CcMl

Public Class FoldersFileOptions
    Implements IOptions

#Region "Variables"
    '------------------------------------
    'Variables
    '------------------------------------
    Dim IcanEdit As Boolean


#End Region

#Region "Methods"

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        cmdEditVariable.Enabled = False
        cmdDelVariable.Enabled = False
        ' Starts the panel in its read-only state, so the add, edit and delete buttons stay
        ' disabled until AllowEdit is called.
        ClearEdit()

    End Sub

    ''' <summary>
    ''' Rows are built in document order, so the list order matches the order of the FolderVariable
    ''' and FileVariable elements. An exception part way through leaves whatever rows were already
    ''' added.
    ''' </summary>
    Public Sub LoadOptions(options As XElement, Doc As XDocument, CanEdit As Boolean) Implements IOptions.LoadOptions

        Try
            ' Both lists are cleared first so a repeated load replaces the rows instead of
            ' appending to them.
            Me.lstFolderVariables.Items.Clear()
            Me.lstFilenameVariables.Items.Clear()
            For Each v In options.Elements("FolderVariable")
                Dim Li As ListViewItem
                Li = Me.lstFolderVariables.Items.Add(v.@description)
                Li.SubItems.Add(v.@name)
                Li.SubItems.Add(v.@type)
                Li.SubItems.Add(v.@isOptional)
                ' The source element is kept in the Tag, but SaveOptions rebuilds each element
                ' from the visible column text, not from this tag.
                Li.Tag = v
            Next
            For Each v In options.Elements("FileVariable")
                Dim Li As ListViewItem
                Li = Me.lstFilenameVariables.Items.Add(v.@description)
                Li.SubItems.Add(v.@name)
                Li.SubItems.Add(v.@type)
                Li.SubItems.Add(v.@isOptional)
                Li.Tag = v
            Next
            ' With several Settings elements the last Seperator wins; with none, the text box
            ' keeps whatever it held before.
            For Each setting In options.Elements("Settings")
                Me.txtFileNameSeperator.Text = setting.@Seperator
            Next
        Catch ex As System.Exception

        End Try
    End Sub

    ''' <summary>
    ''' Edit and delete stay disabled here even with edit rights, because the SelectedIndexChanged
    ''' handlers enable them only once a row is selected and IcanEdit is True.
    ''' </summary>
    Public Sub AllowEdit() Implements IOptions.AllowEdit
        Me.lstFolderVariables.Enabled = True
        Me.lstFilenameVariables.Enabled = True
        Me.cmdAddVariable.Enabled = True
        Me.cmdEditVariable.Enabled = False
        Me.cmdDelVariable.Enabled = False
        Me.btnFileAdd.Enabled = True
        Me.btnFileEdit.Enabled = False
        Me.btnFileDelete.Enabled = False
        IcanEdit = True
    End Sub

    ''' <summary>
    ''' The lists stay enabled so rows can still be viewed and selected, but with IcanEdit False the
    ''' selection handlers keep edit and delete disabled.
    ''' </summary>
    Public Sub ClearEdit() Implements IOptions.ClearEdit

        Me.lstFolderVariables.Enabled = True
        Me.lstFilenameVariables.Enabled = True
        Me.cmdAddVariable.Enabled = False
        Me.cmdEditVariable.Enabled = False
        Me.cmdDelVariable.Enabled = False
        Me.btnFileAdd.Enabled = False
        Me.btnFileEdit.Enabled = False
        Me.btnFileDelete.Enabled = False
        IcanEdit = False
    End Sub

    ''' <summary>
    ''' Writes all FolderVariable elements, then one Settings element, then all FileVariable
    ''' elements. LoadOptions finds each group by element name, so this order does not affect
    ''' reloading.
    ''' </summary>
    Public Function SaveOptions() As XElement Implements IOptions.SaveOptions
        SaveOptions = New XElement("Options")
        ' Adding empty text content makes the element non-empty, so it serializes with an open and
        ' close tag even when the lists have no rows.
        SaveOptions.Add("")
        With SaveOptions
            For Each item As ListViewItem In lstFolderVariables.Items
                Dim XL As XElement = New XElement("FolderVariable")
                XL.Add("")
                With XL
                    .@description = item.Text
                    .@name = item.SubItems(1).Text
                    .@type = item.SubItems(2).Text
                    ' Reads columns 1 to 3 directly. Rows from LoadOptions and from the add
                    ' handlers always have all four columns.
                    .@isOptional = item.SubItems(3).Text
                End With
                SaveOptions.Add(XL)
            Next
            Dim settings As XElement = New XElement("Settings")
            settings.Add("")
            With settings
                ' The separator is trimmed on save, matching what GetFilenameSeperator returns.
                .@Seperator = Me.txtFileNameSeperator.Text.Trim
            End With
            SaveOptions.Add(settings)
            For Each item1 As ListViewItem In lstFilenameVariables.Items
                Dim XL As XElement = New XElement("FileVariable")
                XL.Add("")
                With XL
                    .@description = item1.Text
                    .@name = item1.SubItems(1).Text
                    .@type = item1.SubItems(2).Text
                    .@isOptional = item1.SubItems(3).Text
                End With
                SaveOptions.Add(XL)
            Next
        End With
    End Function

    ''' <summary>
    ''' Always returns an empty FolderValues element with no children.
    ''' </summary>
    Public Function SaveAdditionalOptions() As XElement Implements IOptions.SaveAdditionalOptions
        SaveAdditionalOptions = New XElement("FolderValues")
        SaveAdditionalOptions.Add("")

    End Function

    Private Sub cmdAddVariable_Click(sender As Object, e As EventArgs) Handles cmdAddVariable.Click
        Try
            ' A new variable starts with empty description and name, type 0 and optional "False".
            ' Rows added here carry no Tag, unlike rows from LoadOptions.
            Dim VF As VariableForm = New VariableForm("", "", 0, "False")
            If VF.ShowDialog() = DialogResult.OK Then
                Dim Li As New ListViewItem
                Li.Text = VF.Description
                Li.SubItems.Add(VF.VariableName)
                Li.SubItems.Add(VF.Type)
                Li.SubItems.Add(VF.IsOptional)
                Me.lstFolderVariables.Items.Add(Li)
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Same flow as cmdAddVariable_Click, but the new row goes into the filename list.
    ''' </summary>
    Private Sub btnFileAdd_Click(sender As Object, e As EventArgs) Handles btnFileAdd.Click
        Try
            Dim VF As VariableForm = New VariableForm("", "", 0, "False")
            If VF.ShowDialog() = DialogResult.OK Then
                Dim Li As New ListViewItem
                Li.Text = VF.Description
                Li.SubItems.Add(VF.VariableName)
                Li.SubItems.Add(VF.Type)
                Li.SubItems.Add(VF.IsOptional)
                Me.lstFilenameVariables.Items.Add(Li)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Edits only the first selected row. It passes that row's four column texts into the dialog
    ''' and overwrites the row only when the dialog returns OK, so Cancel leaves the row unchanged.
    ''' </summary>
    Private Sub cmdEditVariable_Click(sender As Object, e As EventArgs) Handles cmdEditVariable.Click
        Try
            If Me.lstFolderVariables.SelectedIndices.Count > 0 Then
                Dim name As String = Me.lstFolderVariables.Items(Me.lstFolderVariables.SelectedIndices(0)).Text
                Dim varname As String = Me.lstFolderVariables.Items(Me.lstFolderVariables.SelectedIndices(0)).SubItems(1).Text
                Dim type As String = Me.lstFolderVariables.Items(Me.lstFolderVariables.SelectedIndices(0)).SubItems(2).Text
                Dim IsOptional As String = Me.lstFolderVariables.Items(Me.lstFolderVariables.SelectedIndices(0)).SubItems(3).Text
                Dim VF As VariableForm = New VariableForm(name, varname, type, IsOptional)
                If VF.ShowDialog() = DialogResult.OK Then
                    With Me.lstFolderVariables.Items(Me.lstFolderVariables.SelectedIndices(0))
                        .Text = VF.Description
                        .SubItems(1).Text = VF.VariableName
                        .SubItems(2).Text = VF.Type
                        .SubItems(3).Text = VF.IsOptional
                    End With
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Same flow as cmdEditVariable_Click, applied to the filename list.
    ''' </summary>
    Private Sub btnFileEdit_Click(sender As Object, e As EventArgs) Handles btnFileEdit.Click
        Try
            If Me.lstFilenameVariables.SelectedIndices.Count > 0 Then
                Dim name As String = Me.lstFilenameVariables.Items(Me.lstFilenameVariables.SelectedIndices(0)).Text
                Dim varname As String = Me.lstFilenameVariables.Items(Me.lstFilenameVariables.SelectedIndices(0)).SubItems(1).Text
                Dim type As String = Me.lstFilenameVariables.Items(Me.lstFilenameVariables.SelectedIndices(0)).SubItems(2).Text
                Dim IsOptional As String = Me.lstFilenameVariables.Items(Me.lstFilenameVariables.SelectedIndices(0)).SubItems(3).Text
                Dim VF As VariableForm = New VariableForm(name, varname, type, IsOptional)
                If VF.ShowDialog() = DialogResult.OK Then
                    With Me.lstFilenameVariables.Items(Me.lstFilenameVariables.SelectedIndices(0))
                        .Text = VF.Description
                        .SubItems(1).Text = VF.VariableName
                        .SubItems(2).Text = VF.Type
                        .SubItems(3).Text = VF.IsOptional
                    End With
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub cmdDelVariable_Click(sender As Object, e As EventArgs) Handles cmdDelVariable.Click
        Try
            If Me.lstFolderVariables.SelectedIndices.Count > 0 Then
                ' Only the row at the first selected index is removed, even if more rows are
                ' selected.
                Me.lstFolderVariables.Items.RemoveAt(Me.lstFolderVariables.SelectedIndices(0))
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnFileDelete_Click(sender As Object, e As EventArgs) Handles btnFileDelete.Click
        Try
            If Me.lstFilenameVariables.SelectedIndices.Count > 0 Then
                Me.lstFilenameVariables.Items.RemoveAt(Me.lstFilenameVariables.SelectedIndices(0))
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub lstVariables_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstFolderVariables.SelectedIndexChanged
        ' Edit and delete are enabled only when a row is selected and AllowEdit has set IcanEdit.
        ' Otherwise a selection change disables them again.
        If Me.lstFolderVariables.SelectedIndices.Count > 0 And IcanEdit Then
            Me.cmdEditVariable.Enabled = True
            Me.cmdDelVariable.Enabled = True
        Else
            Me.cmdEditVariable.Enabled = False
            Me.cmdDelVariable.Enabled = False
        End If
    End Sub

    Private Sub lstFilenameVariables_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstFilenameVariables.SelectedIndexChanged
        If Me.lstFilenameVariables.SelectedIndices.Count > 0 And IcanEdit Then
            Me.btnFileEdit.Enabled = True
            Me.btnFileDelete.Enabled = True
        Else
            Me.btnFileEdit.Enabled = False
            Me.btnFileDelete.Enabled = False
        End If
    End Sub
#End Region

#Region "Shared Access Methods"
    ''' <summary>
    ''' Get the user entered Fields for the folder names
    ''' </summary>
    ''' <returns>List of Namedefs - The folder elements are in order</returns>
    Friend Function GetFolderElements() As List(Of NameDefs)
        ' Returns the folder rows as NameDefs in list order, which is the order the folder parts
        ' are meant to appear. On an exception it returns whatever it collected up to that point.
        Dim FolderElements As New List(Of NameDefs)
        Dim tmpNameDef As NameDefs
        Try

            'Get the Folder variables
            For Each LI As ListViewItem In Me.lstFolderVariables.Items
                tmpNameDef = New NameDefs
                tmpNameDef.Name = LI.SubItems(1).Text.Trim
                tmpNameDef.CharType = LI.SubItems(2).Text.Trim
                ' Optional is True only when the trimmed text is exactly "True" (case-sensitive),
                ' so "true" or an empty cell gives False.
                If LI.SubItems(3).Text.Trim = "True" Then
                    tmpNameDef.isOptional = True
                Else
                    tmpNameDef.isOptional = False
                End If
                FolderElements.Add(tmpNameDef)
            Next

        Catch ex As Exception
        End Try
        Return FolderElements
    End Function

    Friend Function GetFileElements() As List(Of NameDefs)
        Dim FileElements As New List(Of NameDefs)
        Dim tmpNameDef As NameDefs
        Try

            'Get the Files
            For Each LI As ListViewItem In Me.lstFilenameVariables.Items
                tmpNameDef = New NameDefs
                ' Unlike the folder elements, file elements also carry the description column.
                tmpNameDef.Description = LI.SubItems(0).Text.Trim
                tmpNameDef.Name = LI.SubItems(1).Text.Trim
                tmpNameDef.CharType = LI.SubItems(2).Text.Trim
                If LI.SubItems(3).Text.Trim = "True" Then
                    tmpNameDef.isOptional = True
                Else
                    tmpNameDef.isOptional = False
                End If
                FileElements.Add(tmpNameDef)
            Next

        Catch ex As Exception
        End Try
        Return FileElements
    End Function

    Friend Function GetFilenameSeperator() As String
        ' Trimmed, the same as the value SaveOptions writes to the Settings element.
        Return Me.txtFileNameSeperator.Text.Trim
    End Function
#End Region
End Class
