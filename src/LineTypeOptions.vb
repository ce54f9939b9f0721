' Shows an editable list of linetype names and descriptions in a ListView, and moves it to and
' from XML option elements through the IOptions interface. LoadOptions fills the list from
' LineType elements, and SaveOptions writes each row back as a LineType element with name and
' description attributes. AllowEdit and ClearEdit switch between editing and read-only button
' states. The IcanEdit flag they set decides whether selection changes turn on Edit, Delete and
' Delete All. Edit refuses to change the built-in entries CONTINUOUS, BYLAYER and BYBLOCK, and
' Delete ignores them, while Import and Delete All add them back.
Imports System.Windows.Forms
Imports ACADApplication = Autodesk.AutoCAD.ApplicationServices.Application
Imports System.IO
Imports autocad = Autodesk.AutoCAD.ApplicationServices
Imports System.Xml.Linq
Imports CADChecker.CcMl

Public Class LineTypeOptions
    Implements IOptions

    ''' <summary>
    ''' Set by AllowEdit and cleared by ClearEdit; selection changes enable the row buttons only
    ''' while it is True.
    ''' </summary>
    Private IcanEdit As Boolean

    Public Sub LoadOptions(options As XElement, Doc As XDocument, CanEdit As Boolean) Implements IOptions.LoadOptions
        ' An exception stops loading and keeps whatever rows were added before it.
        Try
            lstLineTypes.Items.Clear()
            ' Each LineType child gives the first column from its name attribute and the second
            ' from its description attribute.
            For Each ltype In options.Elements("LineType")
                lstLineTypes.Items.Add(ltype.@name).SubItems.Add(ltype.@description)
            Next
            'Add standard line types if needed
            If FindEntry("CONTINUOUS") = False Then lstLineTypes.Items.Add("CONTINUOUS").SubItems.Add("Standard Internal Linetype")
            ' FindEntry upper-cases each row, so a loaded "ByLayer" counts as present and no
            ' second BYLAYER row is added.
            If FindEntry("BYLAYER") = False Then lstLineTypes.Items.Add("BYLAYER").SubItems.Add("Standard Internal Linetype")
            If FindEntry("BYBLOCK") = False Then lstLineTypes.Items.Add("BYBLOCK").SubItems.Add("Standard Internal Linetype")

        Catch ex As Exception

        End Try
    End Sub

    Public Sub AllowEdit() Implements IOptions.AllowEdit
        lstLineTypes.Enabled = True
        cmdNew.Enabled = True
        ' Row buttons stay off until a row is selected, when EnableButtons turns them on.
        cmdEdit.Enabled = False
        cmdDelete.Enabled = False
        cmdDeleteAll.Enabled = False
        cmdImport.Enabled = True
        IcanEdit = True
    End Sub

    Public Sub ClearEdit() Implements IOptions.ClearEdit
        ' The list stays usable for viewing, but with IcanEdit False a selection never enables any
        ' button.
        lstLineTypes.Enabled = True
        cmdNew.Enabled = False
        cmdEdit.Enabled = False
        cmdDelete.Enabled = False
        cmdDeleteAll.Enabled = False
        cmdImport.Enabled = False
        IcanEdit = False
    End Sub

    Public Function SaveOptions() As XElement Implements IOptions.SaveOptions
        Dim options As New XElement("Options")
        ' The empty text content makes the element serialize with an end tag even when the list
        ' has no rows.
        options.Add("")
        For Each scanitem As ListViewItem In lstLineTypes.Items
            options.Add(New XElement("LineType",
                                     New XAttribute("name", scanitem.Text),
                                     New XAttribute("description", scanitem.SubItems(1).Text)))
        Next
        Return options
    End Function

    ''' <summary>
    ''' No linetype values are written; the element holds only empty text content.
    ''' </summary>
    Public Function SaveAdditionalOptions() As XElement Implements IOptions.SaveAdditionalOptions
        Dim options As New XElement("LineTypeValues")
        options.Add("")
        Return options
    End Function

    ''' <summary>
    ''' Starts read-only, so AllowEdit must be called before any editing button works.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ClearEdit()

    End Sub

    Private Sub lstLineTypes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstLineTypes.SelectedIndexChanged
        If IcanEdit Then
            EnableButtons()
        End If
    End Sub

    Private Sub lstLineTypes_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lstLineTypes.MouseDoubleClick
        ' PerformClick does nothing while cmdEdit is disabled, so a double-click edits only in
        ' edit mode with a row selected.
        cmdEdit.PerformClick()
    End Sub

    Private Sub cmdNew_Click(sender As Object, e As EventArgs) Handles cmdNew.Click
        Dim dlg As New LineTypeForm("", "")
        If dlg.ShowDialog(Me) = DialogResult.OK Then
            ' FindEntry compares against upper-cased row text, so the name is trimmed and
            ' upper-cased first: " dashed" matches an existing "DASHED". The stored name keeps its
            ' typed case.
            If FindEntry(dlg.LineTypeName.Trim.ToUpper) Then
                MessageBox.Show("Lintype already exists.")
            Else
                lstLineTypes.Items.Add(dlg.LineTypeName.Trim).SubItems.Add(dlg.LineTypeDescription)
            End If
        End If
        dlg.Dispose()
    End Sub

    Private Sub cmdEdit_Click(sender As Object, e As EventArgs) Handles cmdEdit.Click
        If lstLineTypes.SelectedItems.Count > 0 Then
            ' The built-in entries are matched in any case and left unchanged.
            If lstLineTypes.SelectedItems(0).Text.ToUpper = "CONTINUOUS" Or
                lstLineTypes.SelectedItems(0).Text.ToUpper = "BYLAYER" Or
                lstLineTypes.SelectedItems(0).Text.ToUpper = "BYBLOCK" Then
                MessageBox.Show("Default linetypes cannot be changed.")
                Exit Sub
            End If
            Dim dlg As New LineTypeForm(lstLineTypes.SelectedItems(0).Text, lstLineTypes.SelectedItems(0).SubItems(1).Text)
            If dlg.ShowDialog(Me) = DialogResult.OK Then
                ' The selected row is updated in place, so it keeps its position in the list.
                lstLineTypes.SelectedItems(0).Text = dlg.LineTypeName
                lstLineTypes.SelectedItems(0).SubItems(1).Text = dlg.LineTypeDescription
            End If
            dlg.Dispose()
        End If
    End Sub

    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click
        If lstLineTypes.SelectedItems.Count > 0 Then
            Select Case lstLineTypes.SelectedItems(0).Text.ToUpper
                ' Built-in entries fall into this empty case and are kept without a message.
                Case "CONTINUOUS", "BYBLOCK", "BYLAYER"
                Case Else
                    lstLineTypes.SelectedItems(0).Remove()
                    ' Removal leaves no selection, so this turns the row buttons off.
                    EnableButtons()
            End Select
        End If
    End Sub

    Private Sub cmdImport_Click(sender As Object, e As EventArgs) Handles cmdImport.Click
        If OpenFileDialog.ShowDialog(Me) = DialogResult.OK Then
            ' The list is replaced only after a file is chosen; cancelling the dialog keeps the
            ' current rows.
            lstLineTypes.Items.Clear()
            Using scan As New StreamReader(OpenFileDialog.FileName)
                Dim currentline As String
                While Not scan.EndOfStream
                    currentline = scan.ReadLine
                    ' Only header lines starting with "*" are read, as "*NAME,description":
                    ' "*DASHED,Dashed line" gives DASHED and "Dashed line", and "*DASHED" with no
                    ' description gives DASHED and "".
                    If currentline.StartsWith("*") Then
                        Dim header() As String = currentline.Substring(1).Split(New Char() {","c}, 2)
                        lstLineTypes.Items.Add(header(0)).SubItems.Add(If(header.Length > 1, header(1), ""))
                    End If
                End While
            End Using
            ' The three built-in entries are appended after all headers read from the file.
            lstLineTypes.Items.Add("BYLAYER").SubItems.Add("Standard Internal Linetype")
            lstLineTypes.Items.Add("BYBLOCK").SubItems.Add("Standard Internal Linetype")
            lstLineTypes.Items.Add("CONTINUOUS").SubItems.Add("Standard Internal Linetype")
        End If
    End Sub

    Private Sub cmdDeleteAll_Click(sender As Object, e As EventArgs) Handles cmdDeleteAll.Click
        lstLineTypes.Items.Clear()
        lstLineTypes.Items.Add("BYLAYER").SubItems.Add("Standard Internal Linetype")
        lstLineTypes.Items.Add("BYBLOCK").SubItems.Add("Standard Internal Linetype")
        lstLineTypes.Items.Add("CONTINUOUS").SubItems.Add("Standard Internal Linetype")
        ' After the rebuild nothing is selected, so this disables Edit, Delete and Delete All.
        EnableButtons()
    End Sub

    Private Sub EnableButtons()
        If lstLineTypes.SelectedItems.Count = 0 Then
            cmdEdit.Enabled = False
        Else
            cmdEdit.Enabled = True
        End If
        ' Delete and Delete All follow Edit, so all three need a selected row.
        cmdDelete.Enabled = cmdEdit.Enabled
        cmdDeleteAll.Enabled = cmdEdit.Enabled
    End Sub

    ''' <summary>
    ''' Each row's text is upper-cased and compared exactly, so the argument must already be upper
    ''' case: "bylayer" never matches.
    ''' </summary>
    Private Function FindEntry(entry As String) As Boolean
        For Each row As ListViewItem In lstLineTypes.Items
            If row.Text.ToUpper = entry Then
                Return True
            End If
        Next
        Return False
    End Function

    Friend Function ContainsLineType(linetype As String) As Boolean
        ' Both sides are lowered with the invariant culture, so any casing matches: "Dashed" finds
        ' a row "DASHED".
        If (From i As ListViewItem In lstLineTypes.Items Where i.Text.ToLowerInvariant = linetype.ToLowerInvariant Select i).Count > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

End Class
