' Holds the entity-check options: three check box settings and a list of rows that pair an entity
' type with a layer name, backed by a catalogue of EntityData read from the document's
' EntityValues elements. Loading fills the catalogue first and then the rows, because each row's
' Tag holds the catalogue index that GetListPosition finds for its type, or -1. Saving writes the
' settings and rows back under a Settings element and writes the catalogue separately, in the
' shapes that loading reads. AllowEdit and ClearEdit switch the controls and set IcanEdit, which
' the selection handler reads to enable Edit and Delete.
Imports CADChecker.CcMl

Public Class EntitiesOptions
    Implements IOptions

    ''' <summary>
    ''' These properties read the check boxes directly, so callers get the current on-screen state
    ''' rather than the values last loaded.
    ''' </summary>
    Friend ReadOnly Property ColourByLayer() As Boolean
        Get
            Return chkColourByLayer.Checked
        End Get
    End Property
    Friend ReadOnly Property LineByLayer() As Boolean
        Get
            Return chkLineByLayer.Checked
        End Get
    End Property
    Friend ReadOnly Property CheckBlocks() As Boolean
        Get
            Return chkBlocks.Checked
        End Get
    End Property

    ''' <summary>
    ''' Clearing the rows and the catalogue first stops a second load from duplicating entries. Any
    ''' exception, such as an attribute that will not convert to Boolean, ends the load silently
    ''' through the empty Catch and keeps whatever was filled before it.
    ''' </summary>
    Public Sub LoadOptions(options As System.Xml.Linq.XElement, Doc As System.Xml.Linq.XDocument, CanEdit As Boolean) Implements CcMl.IOptions.LoadOptions

        Dim entityValues As IEnumerable(Of XElement)
        Try

            lvEntityOnLayers.Items.Clear()
            EntityList.Clear()

            ' Each Settings element overwrites the check boxes, so when there are several, the
            ' last one wins.
            For Each o As XElement In options.Elements("Settings")
                chkColourByLayer.Checked = o.@colourbylayer
                chkLineByLayer.Checked = o.@linetypebylayer
                chkBlocks.Checked = o.@checkblocks
            Next

            ' The catalogue comes from direct children of the document root named EntityValues,
            ' not from the options element.
            entityValues = Doc.Root.Elements().Where(Function(xele) xele.Name = "EntityValues")
            For Each xEleData As XElement In entityValues.Elements("EntityValue")
                Dim MyItem As New EntityData
                MyItem.AcEntity = xEleData.@acentity
                MyItem.Code = xEleData.@code
                MyItem.UserName = xEleData.@user
                MyItem.acType = xEleData.@type
                MyItem.VisibleName = xEleData.@VisibleName
                EntityList.Add(MyItem)
            Next


            ' This loop must run after the catalogue is filled, because GetListPosition searches
            ' EntityList to set each row's Tag.
            For Each xEleData As XElement In options.Elements("Settings").Elements("EntityData")

                Dim user As String = xEleData.@user
                Dim layer As String = xEleData.@layer
                Dim pos As Integer = GetListPosition(user)

                Dim lvi As New ListViewItem
                lvi.Text = user
                lvi.Tag = pos
                lvi.SubItems.Add(layer)
                lvEntityOnLayers.Items.Add(lvi)

            Next

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Edit and Delete stay disabled until a row selection changes, which re-enables them now that
    ''' IcanEdit is True.
    ''' </summary>
    Public Sub AllowEdit() Implements CcMl.IOptions.AllowEdit
        lvEntityOnLayers.Enabled = True
        btnNew.Enabled = True
        btnEdit.Enabled = False
        btnDelete.Enabled = False
        btnImport.Enabled = True
        chkColourByLayer.Enabled = True
        chkBlocks.Enabled = True
        chkLineByLayer.Enabled = True
        IcanEdit = True
    End Sub
    ''' <summary>
    ''' The list stays enabled so rows can still be selected, but with IcanEdit False the selection
    ''' handler keeps Edit and Delete off.
    ''' </summary>
    Public Sub ClearEdit() Implements CcMl.IOptions.ClearEdit
        lvEntityOnLayers.Enabled = True
        btnNew.Enabled = False
        btnEdit.Enabled = False
        btnDelete.Enabled = False
        btnImport.Enabled = False
        chkColourByLayer.Enabled = False
        chkBlocks.Enabled = False
        chkLineByLayer.Enabled = False
        IcanEdit = False
    End Sub

    Dim IcanEdit As Boolean
    ''' <summary>
    ''' Finds the first catalogue entry whose user name matches, ignoring case, and returns its
    ''' zero-based index, or -1 when none matches. With the catalogue [Circle, Line], "LINE" returns
    ''' 1.
    ''' </summary>
    Private Function GetListPosition(EntityName As String) As Integer
        Dim pos As Integer = -1
        Dim cnt As Integer = 0
        For Each EntityStruct As EntityData In EntityList
            If EntityStruct.UserName.ToUpper = EntityName.ToUpper Then
                pos = cnt
                Exit For
            End If
            cnt += 1
        Next

        Return pos
    End Function

    ''' <summary>
    ''' The Booleans are written as "True" or "False" through ToString, which LoadOptions converts
    ''' back. Row Tags are not saved; LoadOptions recomputes them from the catalogue.
    ''' </summary>
    Public Function SaveOptions() As System.Xml.Linq.XElement Implements CcMl.IOptions.SaveOptions
        Dim options As New XElement("Options")
        ' Adding an empty string gives the element text content, so it is written with open and
        ' close tags even when nothing else is added.
        options.Add("")

        Dim Settings As New XElement("Settings")
        Settings.Add("")
        Settings.@colourbylayer = chkColourByLayer.Checked.ToString
        Settings.@linetypebylayer = chkLineByLayer.Checked.ToString
        Settings.@checkblocks = chkBlocks.Checked.ToString
        For Each lvi As ListViewItem In lvEntityOnLayers.Items
            Dim EntityData As New XElement("EntityData")
            EntityData.Add("")
            EntityData.@user = lvi.Text
            EntityData.@layer = lvi.SubItems(1).Text
            Settings.Add(EntityData)
        Next

        options.Add(Settings)
        Return options
    End Function
    ''' <summary>
    ''' Writes every catalogue entry with the same attribute names that LoadOptions reads back from
    ''' EntityValues, so the catalogue round-trips.
    ''' </summary>
    Public Function SaveAdditionalOptions() As System.Xml.Linq.XElement Implements CcMl.IOptions.SaveAdditionalOptions
        Dim options As New XElement("EntityValues")
        options.Add("")

        For Each EntityStruct As EntityData In EntityList
            Dim EntityData As New XElement("EntityValue")
            EntityData.Add("")
            EntityData.@acentity = EntityStruct.AcEntity
            EntityData.@code = EntityStruct.Code
            EntityData.@user = EntityStruct.UserName
            EntityData.@type = EntityStruct.acType
            EntityData.@VisibleName = EntityStruct.VisibleName
            options.Add(EntityData)
        Next

        Return options
    End Function

    ''' <summary>
    ''' The same list instance is passed to every EntityForm, and row Tags index into it.
    ''' </summary>
    Friend EntityList As List(Of EntityData)
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        EntityList = New List(Of EntityData)
        btnEdit.Enabled = False
        btnDelete.Enabled = False
        ' The panel starts read-only until AllowEdit is called.
        ClearEdit()
    End Sub

    ''' <summary>
    ''' A row is added only when the dialog returns OK with a position of 0 or more. Its text is
    ''' taken from the catalogue's user name, so it matches what GetLayerDefinitions compares
    ''' against.
    ''' </summary>
    Private Sub btnNew_Click(sender As Object, e As EventArgs) Handles btnNew.Click
        Try

            Dim EntityForm As New EntityForm(EntityList)
            If EntityForm.ShowDialog = DialogResult.OK Then
                If EntityForm.EntityPosition >= 0 Then
                    Dim lvi As New ListViewItem
                    lvi.Text = EntityList(EntityForm.EntityPosition).UserName
                    lvi.Tag = EntityForm.EntityPosition
                    lvi.SubItems.Add(EntityForm.LayerName)
                    lvEntityOnLayers.Items.Add(lvi)

                End If

            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The dialog is preloaded with the selected row's Tag and layer. The row is changed in place
    ''' only on OK with a non-negative position; otherwise it is left as it was.
    ''' </summary>
    Private Sub btnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click
        Try
            Dim EntityForm As New EntityForm(EntityList)
            If lvEntityOnLayers.SelectedIndices.Count > 0 Then
                ' The row's Tag holds its catalogue position, -1 for a type not in the catalogue.
                EntityForm.EntityPosition = CInt(lvEntityOnLayers.Items.Item(lvEntityOnLayers.SelectedIndices(0)).Tag)
                EntityForm.LayerName = lvEntityOnLayers.Items.Item(lvEntityOnLayers.SelectedIndices(0)).SubItems(1).Text
                If EntityForm.ShowDialog = DialogResult.OK Then
                    If EntityForm.EntityPosition >= 0 Then
                        With lvEntityOnLayers.Items.Item(lvEntityOnLayers.SelectedIndices(0))

                            .Text = EntityList(EntityForm.EntityPosition).UserName
                            .Tag = EntityForm.EntityPosition
                            .SubItems(1).Text = EntityForm.LayerName

                        End With
                    End If

                End If
            End If


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Only the first selected row is removed.
    ''' </summary>
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Try
            If lvEntityOnLayers.SelectedIndices.Count > 0 Then
                lvEntityOnLayers.Items.RemoveAt(lvEntityOnLayers.SelectedIndices(0))
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub lvEntityOnLayers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvEntityOnLayers.SelectedIndexChanged
        ' Both conditions are needed: a selection, and editing allowed through AllowEdit.
        If lvEntityOnLayers.SelectedIndices.Count > 0 And IcanEdit Then
            btnEdit.Enabled = True
            btnDelete.Enabled = True
        Else
            btnEdit.Enabled = False
            btnDelete.Enabled = False
        End If
    End Sub

    Private Sub btnImport_Click(sender As Object, e As EventArgs) Handles btnImport.Click
        Dim FilePath As String = ""

        Dim s() As String
        Dim sOut As String

        OpenFileDialog1.FileName = "Entities.txt"
        If OpenFileDialog1.ShowDialog(Me) = DialogResult.OK Then
            FilePath = OpenFileDialog1.FileName
            ' A snapshot of the current rows is taken before clearing, so the Catch can restore
            ' them.
            Dim before() As ListViewItem = lvEntityOnLayers.Items.Cast(Of ListViewItem).ToArray()
            Try
                ' The list is emptied before reading. A failure part-way puts back the rows from
                ' before the import.
                lvEntityOnLayers.Items.Clear()
                Using sr As New IO.StreamReader(FilePath)
                    Dim record() As String
                    Dim EntityType As String = ""
                    Dim SingleRecord As String
                    ' The first line is a header. Quotes are stripped and the column names
                    ' upper-cased, so ETYPE and LAYERNAME are found by name in any order. An empty
                    ' file makes ReadLine return Nothing and fails the import.
                    record = sr.ReadLine.Split(",")

                    ' Normalising the header once lets the per-line Select Case match the column
                    ' names regardless of quotes or case.
                    For i As Integer = 0 To record.Count - 1
                        record(i) = Replace(record(i), """", "")
                        record(i) = record(i).ToUpper
                    Next


                    Do While Not sr.EndOfStream
                        s = sr.ReadLine.Split(",")
                        ' A data line with fewer fields than the header throws and fails the
                        ' import. A plain comma split means quoted commas are not kept together.
                        For i As Integer = 0 To record.Count - 1
                            sOut = s(i).Replace("""", "")
                            SingleRecord = record(i).ToUpper
                            Select Case SingleRecord
                                ' EntityType persists across columns and lines, so the LAYERNAME
                                ' column uses the most recently seen ETYPE value. With the header
                                ' "ETYPE,LAYERNAME" and the line "Line,Walls", a row Line with the
                                ' layer Walls is added.
                                Case "ETYPE"
                                    EntityType = sOut
                                Case "LAYERNAME"
                                    'add line
                                    Dim layer As String = sOut
                                    Dim itm As ListViewItem = lvEntityOnLayers.Items.Add(EntityType)
                                    ' A type not in the catalogue still gets a row, with Tag -1.
                                    itm.Tag = GetListPosition(EntityType)
                                    itm.SubItems.Add(layer)
                            End Select
                        Next

                    Loop

                End Using

            Catch ex As Exception
                ' Restores the rows from before the import, discarding any rows the import had
                ' already added.
                lvEntityOnLayers.Items.Clear()
                lvEntityOnLayers.Items.AddRange(before)
                MessageBox.Show("The file could not be imported, please check its header and rows.")
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Returns every layer paired with the given type, keeping duplicates, or an empty list when no
    ''' row matches.
    ''' </summary>
    Friend Function GetLayerDefinitions(EntityType As String) As List(Of String)
        Dim lst As New List(Of String)
        For Each lvi As ListViewItem In lvEntityOnLayers.Items
            ' The comparison is exact and case-sensitive on trimmed text. Rows from New hold
            ' the catalogue's user names, as loaded rows do.
            If lvi.Text.Trim = EntityType Then
                lst.Add(lvi.SubItems(1).Text.Trim)
            End If
        Next
        Return lst
    End Function

    ''' <summary>
    ''' Removes spaces from each catalogue user name and compares the result exactly and
    ''' case-sensitively with EntityName. It returns the first stripped match, or an empty string
    ''' when none matches. For example, "Block Reference" matches the input "BlockReference".
    ''' </summary>
    Friend Function CheckEntity(EntityName As String) As String

        Dim sOut As String = ""
        Dim StrippedName As String = ""
        For Each EntityStruct As EntityData In EntityList

            StrippedName = EntityStruct.UserName
            StrippedName = StrippedName.Replace(" ", "")

            If StrippedName = EntityName Then
                sOut = StrippedName
                Exit For
            End If
        Next

        Return sOut

    End Function
    ''' <summary>
    ''' Exact, case-sensitive search on the user name that returns the first matching entry, or
    ''' Nothing when none matches.
    ''' </summary>
    Private Function GetEntityData(CompareName As String) As EntityData

        Dim MyEntityOut As EntityData = Nothing
        For Each EntityStruct As EntityData In EntityList

            If EntityStruct.UserName = CompareName Then
                MyEntityOut = EntityStruct
                Exit For
            End If
        Next

        Return MyEntityOut

    End Function

End Class
