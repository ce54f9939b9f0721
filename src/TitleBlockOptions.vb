Imports CADChecker.CcMl
Imports System.Xml.Linq
Imports System.Windows.Forms

Public Class TitleBlockOptions
    Implements IOptions

    ''' <summary>
    ''' The keys are the tag attributes. A repeated tag keeps its last value, and an entry without
    ''' a tag is skipped.
    ''' </summary>
    Private reportAttribs As New Dictionary(Of String, String)

    Public Sub New()
        InitializeComponent()

        ' Disable edit buttons
        Me.cmdEditName.Enabled = False
        Me.cmdDeleteName.Enabled = False
        Me.cmdEditAttrib.Enabled = False
        Me.cmdDeleteAttrib.Enabled = False

        ClearEdit()
    End Sub

    ''' <summary>
    ''' The lists are emptied first. Any exception is swallowed, so bad input leaves only the
    ''' entries read before it.
    ''' </summary>
    Public Sub LoadOptions(ByVal options As System.Xml.Linq.XElement, Doc As XDocument, ByVal CanEdit As Boolean) Implements CcMl.IOptions.LoadOptions
        ' Load options form XML file
        Try
            Dim description As String
            Dim required As String
            Dim matchName As String

            lstNames.Items.Clear()
            lstAttributes.Items.Clear()
            reportAttribs.Clear()

            ' Names are given in the Names element
            For Each Container As XElement In options.Elements("Names")
                For Each NameElement In Container.Elements("Name")
                    ' The layoutname attribute becomes subitem 1, which cmdEditName and
                    ' GetLayoutName read.
                    lstNames.Items.Add(NameElement.Value).SubItems.Add(NameElement.@layoutname)
                Next
            Next
            ' Attributes
            For Each Container As XElement In options.Elements("Attributes")
                For Each AttributeElement In Container.Elements("Attribute")
                    description = AttributeElement.@description
                    required = AttributeElement.@required
                    matchName = AttributeElement.@matchName
                    ' Subitem order 1 description, 2 required, 3 matchName must match the columns
                    ' and the indexes used in SaveOptions, cmdEditAttrib and the checking
                    ' functions.
                    Dim item = lstAttributes.Items.Add(AttributeElement.Value)
                    item.SubItems.Add(description)
                    item.SubItems.Add(required)
                    item.SubItems.Add(matchName)
                Next
            Next

            ' Additoinal drawing information that can be reported
            For Each reportAttrib In Doc.Elements("CADCheckerOptions").Elements("TitleBlockValues").Elements("TitleBlockValue")
                ' Doc.Elements only sees the root element, so the root must be named
                ' CADCheckerOptions.
                If reportAttrib.@tag IsNot Nothing Then reportAttribs(reportAttrib.@tag) = reportAttrib.@value
            Next

            ' The lists stay enabled so entries can still be selected and viewed while the buttons
            ' are off.
            If Not CanEdit Then
                Me.lstNames.Enabled = True
                Me.lstAttributes.Enabled = True

                cmdDeleteAttrib.Enabled = False
                cmdDeleteName.Enabled = False
                cmdEditAttrib.Enabled = False
                cmdEditName.Enabled = False
                cmdNewAttrib.Enabled = False
                cmdNewName.Enabled = False
            End If

        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Edit and Delete stay off until a row is selected. The selection handlers enable them only
    ''' while IcanEdit is set.
    ''' </summary>
    Public Sub AllowEdit() Implements IOptions.AllowEdit
        Me.lstNames.Enabled = True
        Me.lstAttributes.Enabled = True

        cmdNewAttrib.Enabled = True
        cmdDeleteAttrib.Enabled = False
        cmdEditAttrib.Enabled = False

        cmdNewName.Enabled = True
        cmdDeleteName.Enabled = False
        cmdEditName.Enabled = False

        btnAttribImport.Enabled = True
        btnImport.Enabled = True

        IcanEdit = True
    End Sub
    Public Sub ClearEdit() Implements IOptions.ClearEdit
        Me.lstNames.Enabled = True
        Me.lstAttributes.Enabled = True

        cmdDeleteAttrib.Enabled = False
        cmdDeleteName.Enabled = False
        cmdEditAttrib.Enabled = False
        cmdEditName.Enabled = False
        cmdNewAttrib.Enabled = False
        cmdNewName.Enabled = False

        btnAttribImport.Enabled = False
        btnImport.Enabled = False

        IcanEdit = False
    End Sub
    ''' <summary>
    ''' Required and matchName are saved as displayed, as Yes/No from the dialog or True/False from
    ''' an import.
    ''' </summary>
    Public Function SaveOptions() As System.Xml.Linq.XElement Implements CcMl.IOptions.SaveOptions
        ' Save options in XML format

        ' Create elements and attributes
        Dim NamesNode = New XElement("Names")
        For Each item As ListViewItem In lstNames.Items
            ' A row added by New or by Import has no layout subitem, and is written empty.
            NamesNode.Add(New XElement("Name",
                                       New XAttribute("layoutname", LayoutNameOf(item)),
                                       item.Text))
        Next
        Dim AttributesNode = New XElement("Attributes")
        For Each item As ListViewItem In lstAttributes.Items
            ' Every attribute row must carry three subitems, or SubItems throws here.
            AttributesNode.Add(New XElement("Attribute",
                                            New XAttribute("description", item.SubItems(1).Text),
                                            New XAttribute("required", item.SubItems(2).Text),
                                            New XAttribute("matchName", item.SubItems(3).Text),
                                            item.Text))
        Next

        Dim optionsElement As XElement = New XElement("Options")
        optionsElement.Add(NamesNode)
        optionsElement.Add(AttributesNode)

        Return optionsElement
    End Function

    ''' <summary>
    ''' This writes the reporting values back under TitleBlockValues, one empty element per tag, in
    ''' the form LoadOptions reads them.
    ''' </summary>
    Public Function SaveAdditionalOptions() As System.Xml.Linq.XElement Implements CcMl.IOptions.SaveAdditionalOptions
        ' Save the title block attributes that can be reported

        Dim titleblockElement As XElement = New XElement("TitleBlockValues")

        For Each attrib In reportAttribs
            titleblockElement.Add(New XElement("TitleBlockValue",
                                               New XAttribute("tag", attrib.Key),
                                               New XAttribute("value", attrib.Value),
                                               ""))
        Next

        Return titleblockElement
    End Function

    ''' <summary>
    ''' Set only by AllowEdit and ClearEdit. It gates the selection handlers.
    ''' </summary>
    Private IcanEdit As Boolean

#Region "---Name Management---"
    Private Sub lstNames_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lstNames.MouseDoubleClick

        ' PerformClick raises no Click while the button is disabled, so in read-only mode a
        ' double-click does not open the editor.
        Me.cmdEditName.PerformClick()

    End Sub
    Private Sub lstNames_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstNames.SelectedIndexChanged
        ' Only allow the edit buttons to be enabled if something has been selected
        If lstNames.SelectedIndices.Count > 0 And IcanEdit Then
            Me.cmdEditName.Enabled = True
            Me.cmdDeleteName.Enabled = True
        Else
            Me.cmdEditName.Enabled = False
            Me.cmdDeleteName.Enabled = False
        End If
        ' Both lists keep their selection visible, so selecting in one list disables the other
        ' list's buttons. That way only one pair acts at a time.
        Me.cmdEditAttrib.Enabled = False
        Me.cmdDeleteAttrib.Enabled = False

    End Sub
    Private Sub cmdNewName_Click(sender As Object, e As EventArgs) Handles cmdNewName.Click
        ' Launch dialog to add a new name
        Dim form As New TBLockNameForm("", "*")

        If form.ShowDialog(Me) = DialogResult.OK Then
            ' Add item to list of names
            Me.lstNames.Items.Add(form.TBlockName)
        End If
        form.Dispose()
    End Sub
    Private Sub cmdEditName_Click(sender As Object, e As EventArgs) Handles cmdEditName.Click
        ' Launch dialog to edit the selected title block
        If Me.lstNames.SelectedItems.Count > 0 Then
            Dim form As New TBLockNameForm(Me.lstNames.SelectedItems(0).Text, LayoutNameOf(Me.lstNames.SelectedItems(0)))
            If form.ShowDialog(Me) = DialogResult.OK Then
                Me.lstNames.SelectedItems(0).Text = form.TBlockName
            End If
            form.Dispose()
        End If
    End Sub
    Private Sub cmdDeleteName_Click(sender As Object, e As EventArgs) Handles cmdDeleteName.Click
        ' Delete selected name
        Me.lstNames.SelectedItems(0).Remove()
    End Sub
    Private Sub EnableNameButtons()
        If Me.lstNames.SelectedItems.Count > 0 Then
            Me.cmdEditName.Enabled = True
        Else
            Me.cmdEditName.Enabled = False
        End If
        Me.cmdDeleteName.Enabled = Me.cmdEditName.Enabled
    End Sub

#End Region

#Region "--Attribute Management---"

    Private Sub lstAttributes_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lstAttributes.MouseDoubleClick

        Me.cmdEditAttrib.PerformClick()

    End Sub

    Private Sub lstAttributes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstAttributes.SelectedIndexChanged
        ' Only allow the edit buttons to be enabled if something has been selected
        If lstAttributes.SelectedIndices.Count > 0 And IcanEdit Then
            Me.cmdEditAttrib.Enabled = True
            Me.cmdDeleteAttrib.Enabled = True
        Else
            Me.cmdEditAttrib.Enabled = False
            Me.cmdDeleteAttrib.Enabled = False
        End If
        Me.cmdEditName.Enabled = False
        Me.cmdDeleteName.Enabled = False

    End Sub
    Private Sub cmdNewAttrib_Click(sender As Object, e As EventArgs) Handles cmdNewAttrib.Click
        ' Launch dialog form to add a new attribute
        Dim form As New TBlockAttribForm("", "", True, False)
        If form.ShowDialog(Me) = DialogResult.OK Then
            Dim item = Me.lstAttributes.Items.Add(form.AttributeName)
            item.SubItems.Add(form.AttributeDescription)
            item.SubItems.Add(If(form.Required, "Yes", "No"))
            item.SubItems.Add(If(form.MatchDrawingName, "Yes", "No"))
        End If
        form.Dispose()

    End Sub
    Private Sub cmdEditAttrib_Click(sender As Object, e As EventArgs) Handles cmdEditAttrib.Click
        ' Launch dialog form to edit an attribute
        Dim item As ListViewItem
        item = Me.lstAttributes.SelectedItems(0)
        ' Both "Yes" and "True" count as set, because the dialog writes Yes/No while the text
        ' import adds Booleans that become "True"/"False".
        Dim form As New TBlockAttribForm(item.Text, item.SubItems(1).Text, item.SubItems(2).Text = "Yes" OrElse item.SubItems(2).Text = "True", item.SubItems(3).Text = "Yes" OrElse item.SubItems(3).Text = "True")
        If form.ShowDialog(Me) = DialogResult.OK Then
            item.Text = form.AttributeName
            item.SubItems(1).Text = form.AttributeDescription
            item.SubItems(2).Text = If(form.Required, "Yes", "No")
            item.SubItems(3).Text = If(form.MatchDrawingName, "Yes", "No")
        End If
        form.Dispose()
    End Sub
    Private Sub cmdDeleteAttrib_Click(sender As Object, e As EventArgs) Handles cmdDeleteAttrib.Click
        ' Delete an attribute
        Me.lstAttributes.SelectedItems(0).Remove()
    End Sub
    Private Sub EnableAttribButtons()
        If Me.lstAttributes.SelectedItems.Count > 0 Then
            Me.cmdEditAttrib.Enabled = True
        Else
            Me.cmdEditAttrib.Enabled = False
        End If
        Me.cmdDeleteAttrib.Enabled = Me.cmdEditAttrib.Enabled
    End Sub

#End Region

#Region "---Checking Functions---"
    Friend Function NumberOfNames() As Integer
        ' Return the number of title block names

        Return Me.lstNames.Items.Count

    End Function

    ''' <summary>
    ''' The comparison ignores case by lower-casing both sides with the invariant culture.
    ''' </summary>
    Friend Function ContainsName(ByVal name As String) As Boolean
        ' Return true if the list of names contains an item with a given name
        Return (From i In Me.lstNames.Items.Cast(Of ListViewItem)() Where i.Text.ToLowerInvariant = name.ToLowerInvariant Select i).Count > 0

    End Function
    ''' <summary>
    ''' The keys are lower-cased, so two attributes differing only in case give one key.
    ''' </summary>
    Friend Function Attributes() As Dictionary(Of String, String)
        ' Return a list attributes for which we require a value - we initialise all values to ""
        Dim attributeList As New Dictionary(Of String, String)
        For Each key In (From item In Me.lstAttributes.Items.Cast(Of ListViewItem)() Select item.Text.ToLowerInvariant)
            attributeList(key) = ""
        Next
        Return attributeList
    End Function

    ''' <summary>
    ''' The argument is compared unchanged against lower-cased names, so callers must pass it in
    ''' lower case, as the keys from Attributes are.
    ''' </summary>
    Friend Function IsRequiredAttribute(ByVal attribute As String) As Boolean
        ' Is this one of the listed attributes
        For Each item As ListViewItem In Me.lstAttributes.Items
            If item.Text.ToLowerInvariant = attribute AndAlso (item.SubItems(2).Text = "True" OrElse item.SubItems(2).Text = "Yes") Then
                Return True
            End If
        Next
        Return False
    End Function

    Friend Function IsMatchDrawingNameAttribute(ByVal attribute As String) As Boolean
        ' Is this one of the listed attributes
        For Each item As ListViewItem In Me.lstAttributes.Items
            If item.Text.ToLowerInvariant = attribute AndAlso (item.SubItems(3).Text = "True" OrElse item.SubItems(3).Text = "Yes") Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' First throws if no name matches, so call this only for a name ContainsName accepts. A row
    ''' without a layout subitem gives "".
    ''' </summary>
    Friend Function GetLayoutName(ByVal tblock As String) As String
        ' Return the layout to set based on the title block being inserted
        Return LayoutNameOf((From item As ListViewItem In Me.lstNames.Items Where item.Text.ToLowerInvariant = tblock.ToLowerInvariant Select item).First)
    End Function

    ''' <summary>
    ''' A name row's layout subitem; "" for a row added by New or by Import, which has none.
    ''' </summary>
    Private Shared Function LayoutNameOf(ByVal row As ListViewItem) As String
        Return If(row.SubItems.Count > 1, row.SubItems(1).Text, "")
    End Function

    ''' <summary>
    ''' This returns the live dictionary, so changes made by callers are written by
    ''' SaveAdditionalOptions.
    ''' </summary>
    Friend Function GetReportAttributes() As Dictionary(Of String, String)
        Return reportAttribs
    End Function

#End Region

    ''' <summary>
    ''' A header row names the columns. A row whose KEY is *BLOCKNAME adds its ATTNAME value as a
    ''' title block name. ATTNAME must come before KEY, because the columns are read left to right.
    ''' Example: "ATTNAME","KEY" then "TB_A1","*BLOCKNAME" adds TB_A1.
    ''' </summary>
    Private Sub btnImport_Click(sender As Object, e As EventArgs) Handles btnImport.Click
        Dim i As Integer
        Dim j As Integer

        Me.OpenFileDialog1.FileName = "TitleBlock.txt"
        If OpenFileDialog1.ShowDialog(Me) = DialogResult.OK Then
            Dim before() As ListViewItem = lstNames.Items.Cast(Of ListViewItem).ToArray()
            Try
                ' Clear the list of title block names
                lstNames.Items.Clear()

                ' Read the data from the text file
                Using reader As New IO.StreamReader(OpenFileDialog1.FileName)

                    Dim headings As String = reader.ReadLine()
                    Dim fields() As String

                    ' This is a plain comma split. Quotes are only stripped afterwards, so a comma
                    ' inside a quoted field still splits it.
                    Dim headers() As String = headings.Split(",")
                    Dim RowCount As Integer = headers.Count - 1
                    For i = 0 To RowCount
                        ' Headers are unquoted and upper-cased, so column names match whatever
                        ' case the file uses.
                        headers(i) = Replace(headers(i), """", "")
                        headers(i) = headers(i).ToUpper
                    Next

                    Dim attribName As String
                    Dim value As String
                    Dim tag As String
                    Do While Not reader.EndOfStream

                        ' A row with fewer fields than the header throws. The catch below then
                        ' puts back the names from before the import.
                        fields = reader.ReadLine().Split(",")
                        tag = ""
                        For j = 0 To RowCount
                            value = fields(j).Replace("""", "")
                            attribName = headers(j)
                            Select Case attribName
                                Case "ATTNAME"
                                    tag = value
                                Case "KEY"
                                    If value.ToUpper = "*BLOCKNAME" Then
                                        lstNames.Items.Add(tag)
                                    End If

                            End Select
                        Next
                    Loop
                End Using
            Catch ex As Exception
                lstNames.Items.Clear()
                lstNames.Items.AddRange(before)
                MessageBox.Show("The file could not be imported, please check its header and rows.")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Each row whose KEY is not *BLOCKNAME adds one attribute. DESCRIPTION and REQUIRED then
    ''' append subitems in the order their columns appear, so the header must run ATTNAME, KEY,
    ''' DESCRIPTION, REQUIRED for the values to land in subitems 1 to 3. Example:
    ''' "ATTNAME","KEY","DESCRIPTION","REQUIRED" then "DWGNO","FILENAME","Drawing number","1" gives
    ''' DWGNO / Drawing number / True / True.
    ''' </summary>
    Private Sub btnAttribImport_Click(sender As Object, e As EventArgs) Handles btnAttribImport.Click
        ' Import and process options from text file
        Dim i As Integer
        Dim j As Integer

        Dim fields() As String
        Dim attribute As ListViewItem = Nothing

        Dim value As String
        Dim tag As String
        Dim tblockname As Boolean = False

        Me.OpenFileDialog1.FileName = "TitleBlock.txt"
        If OpenFileDialog1.ShowDialog(Me) = DialogResult.OK Then
            Dim before() As ListViewItem = lstAttributes.Items.Cast(Of ListViewItem).ToArray()
            Try
                ' Clear the list of attributes
                lstAttributes.Items.Clear()

                ' Read the data from the text file
                Using reader As New IO.StreamReader(OpenFileDialog1.FileName)

                    Dim headings As String = reader.ReadLine()

                    Dim headers() As String = headings.Split(",")
                    Dim RowCount As Integer = headers.Count - 1
                    For i = 0 To RowCount
                        headers(i) = Replace(headers(i), """", "")
                        headers(i) = headers(i).ToUpper
                    Next

                    Dim attribName As String

                    Do While Not reader.EndOfStream

                        fields = reader.ReadLine().Split(",")
                        tag = ""
                        ' Reset on every row so the filename flag does not carry over from the row
                        ' before.
                        tblockname = False
                        For j = 0 To RowCount
                            value = fields(j).Replace("""", "")
                            attribName = headers(j)
                            Select Case attribName
                                Case "ATTNAME"
                                    tag = value
                                Case "KEY"
                                    If value.ToUpper = "*BLOCKNAME" Then
                                        ' Continue For moves on to the next column of the same
                                        ' row, not to the next row, so the row's other columns
                                        ' must not land on the attribute of the row before.
                                        attribute = Nothing
                                        Continue For
                                    Else
                                        attribute = lstAttributes.Items.Add(tag)
                                        If value.ToUpper = "FILENAME" Then
                                            ' if this is set to filename then make sure we always update this attribute with the current dwg file name
                                            tblockname = True
                                        End If
                                    End If
                                Case "DESCRIPTION"
                                    If attribute IsNot Nothing Then
                                        attribute.SubItems.Add(value)
                                    End If
                                Case "REQUIRED"
                                    If attribute IsNot Nothing Then
                                        ' CInt throws on text that is not a number, and the catch
                                        ' below then puts back the attributes from before the
                                        ' import. Only 1 means required; any other number gives
                                        ' False.
                                        If CInt(value) = 1 Then
                                            attribute.SubItems.Add(True)
                                        Else
                                            attribute.SubItems.Add(False)
                                        End If
                                        ' The match-drawing-name flag is appended straight after
                                        ' Required, so it becomes subitem 3 only if the KEY column
                                        ' came earlier in the same row.
                                        attribute.SubItems.Add(tblockname)
                                    End If
                            End Select
                        Next
                    Loop
                End Using
            Catch ex As Exception
                lstAttributes.Items.Clear()
                lstAttributes.Items.AddRange(before)
                MessageBox.Show("The file could not be imported, please check its header and rows.")
            End Try
        End If
    End Sub
End Class
