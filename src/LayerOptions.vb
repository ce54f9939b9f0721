' Edits and stores the layer naming options: a field layout with one row per field (name, length,
' type, alias flag, alias length) in lvwFieldLayout, field values tied to a field by its name in
' mFieldValueList, a list of exception layer names, and a four-way requirement setting held in
' radio buttons. LoadOptions fills the controls from an Options element and SaveOptions writes the
' same shape back, so the two must change together. lbFieldValueTypes mirrors the field names in
' layout order and picks which values lvwFieldValues shows. Each shown row keeps its position in
' mFieldValueList in its Tag, so the view is rebuilt after every change to that list. AllowEdit
' and ClearEdit switch the IcanEdit flag that the selection handlers check before enabling
' buttons, and the Friend functions answer questions about fields, values and layer names for
' other code.
Imports System.Xml.Linq
Imports CADChecker.CcMl
Imports System.IO
Imports System.Text

''' <summary>
''' The IOptions members here are LoadOptions, SaveOptions, SaveAdditionalOptions, AllowEdit and
''' ClearEdit; the rest are event handlers and helpers.
''' </summary>
Public Class LayerOptions
    Implements IOptions
    ''' <summary>
    ''' True only between AllowEdit and ClearEdit; the selection handlers test it so that Edit,
    ''' Delete and New buttons cannot be turned on while the options are read-only.
    ''' </summary>
    Private IcanEdit As Boolean
    ''' <summary>
    ''' Holds the values of every field in one list; a value belongs to a field through FVFieldDef,
    ''' which must equal that field's name exactly. Positions in this list are stored in the
    ''' lvwFieldValues tags, so any add or remove must be followed by UpdateFieldValues.
    ''' </summary>
    Private mFieldValueList As New List(Of LayerData)
    ''' <summary>
    ''' Field names in layout order as read by LoadOptions, exposed through FieldOptions.
    ''' </summary>
    Private mFieldOptions As New List(Of String)

    Sub New()
        InitializeComponent()

        ' disable edit/delete buttons
        btnFieldEdit.Enabled = False
        btnFieldDelete.Enabled = False
        btnFieldValueNew.Enabled = False
        btnFieldValueEdit.Enabled = False
        btnFieldValueDelete.Enabled = False
        btnExceptionEdit.Enabled = False
        btnExceptionDelete.Enabled = False
        ' ClearEdit sets the rest of the read-only state, including IcanEdit = False, so a new
        ' instance cannot edit until AllowEdit is called.
        ClearEdit()

    End Sub
    ''' <summary>
    ''' Returns the list itself, not a copy, so changes made by a caller show up in SaveOptions and
    ''' in the value checks below.
    ''' </summary>
    Friend ReadOnly Property FieldValueList() As List(Of LayerData)
        Get
            Return mFieldValueList
        End Get
    End Property
    Friend ReadOnly Property FieldOptions() As List(Of String)
        Get
            Return mFieldOptions
        End Get
    End Property

    ''' <summary>
    ''' Clears every list first so a second load replaces rather than appends. Everything runs in
    ''' one Try: an exception in any step skips the steps after it, so a bad Settings attribute, for
    ''' example, leaves the field layouts, values and exceptions empty, and the Catch only applies
    ''' the default setting.
    ''' </summary>
    Public Sub LoadOptions(options As XElement, Doc As XDocument, CanEdit As Boolean) Implements IOptions.LoadOptions
        Try
            lvwFieldLayout.Items.Clear()
            lvwFieldValues.Items.Clear()
            lbFieldValueTypes.Items.Clear()
            lvwExceptions.Items.Clear()
            mFieldOptions.Clear()
            mFieldValueList.Clear()

            ' Each attribute string goes through CBool, so it must read as a Boolean such as True
            ' or False, as SaveOptions writes it. The radio buttons are not reset before this, so
            ' with no Settings element they keep whatever they showed before.
            For Each setting As XElement In options.Elements("Settings")
                rbReqEnforce.Checked = CBool(setting.@enforce)
                rbReqValidated.Checked = CBool(setting.@validated)
                rbReqNotValidated.Checked = CBool(setting.@notValidated)
                rbReqNotAllowed.Checked = CBool(setting.@notAllowed)
            Next
            'set default values if none specified
            'this migth happen when loading an older options file prior to version 4.0
            Me.CheckDefaultSettings()

            ' Each row gets its sub-items in the fixed column order name, length, type, alias
            ' flag, alias length; every other method reads SubItems(1) to SubItems(4) in that
            ' order.
            For Each FieldLayout As XElement In options.Elements("FieldLayouts").Elements("FieldLayout")
                Dim li As New ListViewItem

                li.Text = FieldLayout.@FLName
                li.SubItems.Add(FieldLayout.@FLLength)
                li.SubItems.Add(FieldLayout.@FLType)
                li.SubItems.Add(FieldLayout.@FLAlias)
                li.SubItems.Add(FieldLayout.@FLAliasLength)
                lvwFieldLayout.Items.Add(li)
                'populate list of options
                mFieldOptions.Add(FieldLayout.@FLName)
            Next

            ' lbFieldValueTypes lists the field names in the same order as the layout, which the
            ' FIELDNO column of the field value import relies on.
            For Each Item As ListViewItem In lvwFieldLayout.Items()
                lbFieldValueTypes.Items.Add(Item.Text)
            Next

            ' Values go only into mFieldValueList here; lvwFieldValues stays empty until a field
            ' is selected in lbFieldValueTypes.
            For Each FieldValue As XElement In options.Elements("FieldValueList").Elements("FieldValue")
                Dim NewValue As New LayerData
                NewValue.FVValue = FieldValue.@FVValue
                NewValue.FVAlias = FieldValue.@FVAlias
                NewValue.FVDescription = FieldValue.@FVDescription
                NewValue.FVFieldDef = FieldValue.@FVFieldDef
                mFieldValueList.Add(NewValue)
            Next

            ' Each exception is stored as the element's text, as SaveOptions writes it.
            For Each LayerException As XElement In options.Elements("Exceptions").Elements("Exception")
                Dim li As New ListViewItem

                li.Text = LayerException.Value
                lvwExceptions.Items.Add(li)
            Next
        Catch ex As Exception
            'set default values if none specified
            'this migth happen when loading an older options file prior to version 4.0
            Me.CheckDefaultSettings()
        End Try

    End Sub




    ''' <summary>
    ''' Turns on the New and import buttons and the radio buttons, but leaves each Edit and Delete
    ''' off until a row is selected, since the selection handlers enable them only when IcanEdit is
    ''' True and something is selected.
    ''' </summary>
    Public Sub AllowEdit() Implements IOptions.AllowEdit
        lvwFieldLayout.Enabled = True
        lbFieldValueTypes.Enabled = True
        lvwFieldValues.Enabled = True
        lvwExceptions.Enabled = True
        btnFieldNew.Enabled = True
        btnFieldEdit.Enabled = False
        btnFieldDelete.Enabled = False
        btnImportFieldTypes.Enabled = True
        btnFieldValueNew.Enabled = True
        btnFieldValueEdit.Enabled = False
        btnFieldValueDelete.Enabled = False
        btnImportFieldValues.Enabled = True
        btnExceptionNew.Enabled = True
        btnExceptionEdit.Enabled = False
        btnExceptionDelete.Enabled = False
        btnImportExceptions.Enabled = True
        rbReqEnforce.Enabled = True
        rbReqValidated.Enabled = True
        rbReqNotValidated.Enabled = True
        rbReqNotAllowed.Enabled = True
        IcanEdit = True
    End Sub

    ''' <summary>
    ''' Puts the control in read-only mode: the lists stay enabled so selecting a field still shows
    ''' its values, while every button and radio button is off and IcanEdit is False, so selecting
    ''' rows does not turn editing back on.
    ''' </summary>
    Public Sub ClearEdit() Implements IOptions.ClearEdit
        lvwFieldLayout.Enabled = True
        lbFieldValueTypes.Enabled = True
        lvwFieldValues.Enabled = True
        lvwExceptions.Enabled = True
        btnFieldNew.Enabled = False
        btnFieldEdit.Enabled = False
        btnFieldDelete.Enabled = False
        btnImportFieldTypes.Enabled = False
        btnFieldValueNew.Enabled = False
        btnFieldValueEdit.Enabled = False
        btnFieldValueDelete.Enabled = False
        btnImportFieldValues.Enabled = False
        btnExceptionNew.Enabled = False
        btnExceptionEdit.Enabled = False
        btnExceptionDelete.Enabled = False
        btnImportExceptions.Enabled = False
        rbReqEnforce.Enabled = False
        rbReqValidated.Enabled = False
        rbReqNotValidated.Enabled = False
        rbReqNotAllowed.Enabled = False
        IcanEdit = False
    End Sub

    ''' <summary>
    ''' If none of the four radio buttons is checked, checks the not-validated one, so a load
    ''' without usable Settings still ends with one choice made.
    ''' </summary>
    Private Sub CheckDefaultSettings()
        Try
            If Not rbReqEnforce.Checked And Not rbReqValidated.Checked And Not rbReqNotValidated.Checked And Not rbReqNotAllowed.Checked Then
                rbReqNotValidated.Checked = True
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Builds an Options element with FieldLayouts, FieldValueList, Exceptions and Settings
    ''' children in the layout LoadOptions reads. There is no Catch, so a layout row with fewer than
    ''' four sub-items throws an ArgumentOutOfRangeException to the caller.
    ''' </summary>
    Public Function SaveOptions() As XElement Implements IOptions.SaveOptions

        Dim element As New XElement("Options")
        ' Adding an empty string makes the element non-empty, so it is written with a start and an
        ' end tag even when it has no children; the same is done for each element below.
        element.Add("")

        Dim FieldLayoutList As New XElement("FieldLayouts")
        FieldLayoutList.Add("")
        For Each item As ListViewItem In lvwFieldLayout.Items()
            Dim FieldLayout As New XElement("FieldLayout")
            FieldLayout.Add("")
            ' SubItems(0) is the item's own text, the field name.
            FieldLayout.@FLName = item.SubItems(0).Text
            FieldLayout.@FLLength = item.SubItems(1).Text
            FieldLayout.@FLType = item.SubItems(2).Text
            FieldLayout.@FLAlias = item.SubItems(3).Text
            FieldLayout.@FLAliasLength = item.SubItems(4).Text
            FieldLayoutList.Add(FieldLayout)
        Next
        element.Add(FieldLayoutList)
        ' The variable is reused for the FieldValueList container once the layouts are added.
        FieldLayoutList = New XElement("FieldValueList")
        FieldLayoutList.Add("")
        ' Values are written from mFieldValueList, not from lvwFieldValues, so the values of every
        ' field are saved, not only those of the selected field.
        For Each item As LayerData In mFieldValueList
            Dim FieldValue As New XElement("FieldValue")
            FieldValue.Add("")
            ' Assigning Nothing through the attribute axis leaves the attribute out, and
            ' LoadOptions then reads it back as Nothing.
            FieldValue.@FVValue = item.FVValue
            FieldValue.@FVAlias = item.FVAlias
            FieldValue.@FVDescription = item.FVDescription
            FieldValue.@FVFieldDef = item.FVFieldDef
            FieldLayoutList.Add(FieldValue)
        Next
        element.Add(FieldLayoutList)

        Dim Exceptions As New XElement("Exceptions")
        Exceptions.Add("")
        For Each item As ListViewItem In lvwExceptions.Items()
            Dim LayerException As New XElement("Exception")
            LayerException.Add(item.Text)
            Exceptions.Add(LayerException)
        Next
        element.Add(Exceptions)
        'rq settings
        Dim ReqElement As New XElement("Settings")
        ReqElement.Add("")
        ' Boolean.ToString gives "True" or "False", which CBool in LoadOptions reads back.
        ReqElement.@enforce = rbReqEnforce.Checked.ToString
        ReqElement.@validated = rbReqValidated.Checked.ToString
        ReqElement.@notValidated = rbReqNotValidated.Checked.ToString
        ReqElement.@notAllowed = rbReqNotAllowed.Checked.ToString
        element.Add(ReqElement)
        Return element
    End Function

    ''' <summary>
    ''' No extra data is kept for layers; the LayerValues element is empty but written with start
    ''' and end tags because of the empty string.
    ''' </summary>
    Public Function SaveAdditionalOptions() As XElement Implements IOptions.SaveAdditionalOptions
        Dim element As New XElement("LayerValues")
        element.Add("")
        Return element
    End Function

    ''' <summary>
    ''' The name of the field that currently carries the alias, or an empty string if none does, is
    ''' handed to the dialog before it opens. The new row's sub-items are added in the column order
    ''' the rest of the class reads.
    ''' </summary>
    Private Sub btnFieldNew_Click(sender As Object, e As EventArgs) Handles btnFieldNew.Click
        Try
            Dim frmFD As New frmFieldDefinition
            Dim CurAlias As String = Me.GetCurrentAliasField

            frmFD.CurrentAlias = CurAlias
            If frmFD.ShowDialog() = DialogResult.OK Then
                Dim li As New ListViewItem
                li.Text = frmFD.FieldName
                li.SubItems.Add(frmFD.FieldLength)
                li.SubItems.Add(frmFD.FieldType)
                li.SubItems.Add(frmFD.LinkedToAlias)
                li.SubItems.Add(frmFD.AliasLength)
                lvwFieldLayout.Items.Add(li)

                ' Rebuilding from the layout keeps the list box in the same order as
                ' lvwFieldLayout and adds the new field to it.
                lbFieldValueTypes.Items.Clear()
                For Each Item As ListViewItem In lvwFieldLayout.Items()
                    lbFieldValueTypes.Items.Add(Item.Text)
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Returns the name of the first layout row whose alias column reads True in any casing, or an
    ''' empty string when none does; for rows A with False and B with True it returns B. An
    ''' exception, such as a row lacking sub-items, also gives an empty string.
    ''' </summary>
    Private Function GetCurrentAliasField() As String
        'current alias must be of field value list
        Dim FieldValue As String = ""
        Dim CurAlias As String = ""

        Try
            For i As Integer = 0 To lvwFieldLayout.Items.Count - 1

                FieldValue = lvwFieldLayout.Items(i).Text

                If lvwFieldLayout.Items(i).SubItems(3).Text.ToUpper = "TRUE" Then
                    CurAlias = FieldValue
                    Exit For
                End If
            Next
        Catch ex As Exception

        End Try
        Return CurAlias


    End Function

    ''' <summary>
    ''' Loads the selected row into the dialog and writes the dialog's fields back on OK. The old
    ''' name is kept before the dialog runs because values link to fields by name: when the name
    ''' changes, UpdateFieldName moves those values to the new name so they still belong to the
    ''' field.
    ''' </summary>
    Private Sub btnFieldEdit_Click(sender As Object, e As EventArgs) Handles btnFieldEdit.Click
        Try

            Dim frmFD As New frmFieldDefinition
            Dim CurFieldName As String = ""
            Dim CurAlias As String = Me.GetCurrentAliasField

            frmFD.CurrentAlias = CurAlias
            If lvwFieldLayout.SelectedIndices.Count > 0 Then

                frmFD.FieldName = lvwFieldLayout.Items(lvwFieldLayout.SelectedIndices(0)).Text
                CurFieldName = frmFD.FieldName
                frmFD.FieldLength = lvwFieldLayout.Items(lvwFieldLayout.SelectedIndices(0)).SubItems(1).Text
                frmFD.FieldType = lvwFieldLayout.Items(lvwFieldLayout.SelectedIndices(0)).SubItems(2).Text
                frmFD.LinkedToAlias = lvwFieldLayout.Items(lvwFieldLayout.SelectedIndices(0)).SubItems(3).Text
                frmFD.AliasLength = lvwFieldLayout.Items(lvwFieldLayout.SelectedIndices(0)).SubItems(4).Text

                If frmFD.ShowDialog() = DialogResult.OK Then
                    With lvwFieldLayout.Items(lvwFieldLayout.SelectedIndices(0))
                        .Text = frmFD.FieldName
                        .SubItems(1).Text = frmFD.FieldLength
                        .SubItems(2).Text = frmFD.FieldType
                        .SubItems(3).Text = frmFD.LinkedToAlias
                        .SubItems(4).Text = frmFD.AliasLength
                    End With
                    If CurFieldName <> frmFD.FieldName Then
                        Me.UpdateFieldName(CurFieldName, frmFD.FieldName)
                    End If

                End If

                ' The list box is rebuilt whether or not the dialog was accepted, so a renamed
                ' field shows under its new name.
                lbFieldValueTypes.Items.Clear()
                For Each Item As ListViewItem In lvwFieldLayout.Items()
                    lbFieldValueTypes.Items.Add(Item.Text)
                Next

            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Adds one exception row with the dialog's layer name when the dialog is closed with OK.
    ''' </summary>
    Private Sub btnExceptionNew_Click(sender As Object, e As EventArgs) Handles btnExceptionNew.Click
        Try
            Dim frmLE As New frmLayerExceptions
            If frmLE.ShowDialog() = DialogResult.OK Then
                Dim li As New ListViewItem
                li.Text = frmLE.LayerName
                lvwExceptions.Items.Add(li)

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Only the first selected exception is edited, and its text is replaced only on OK.
    ''' </summary>
    Private Sub btnExceptionEdit_Click(sender As Object, e As EventArgs) Handles btnExceptionEdit.Click
        Try
            Dim frmLE As New frmLayerExceptions

            If lvwExceptions.SelectedIndices.Count > 0 Then
                frmLE.LayerName = lvwExceptions.Items(lvwExceptions.SelectedIndices(0)).Text
                If frmLE.ShowDialog() = DialogResult.OK Then
                    lvwExceptions.Items(lvwExceptions.SelectedIndices(0)).Text = frmLE.LayerName
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Shows the values of the chosen field and lets New be used only in edit mode. When nothing is
    ''' selected, SelectedIndex is -1, the Items lookup throws and the Catch skips the rest, leaving
    ''' the view and buttons as they were. The layout and exception Edit and Delete buttons are
    ''' switched off so only one list offers them.
    ''' </summary>
    Private Sub lbFieldValueTypes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbFieldValueTypes.SelectedIndexChanged
        Try
            Dim SubcategoryName As String = CStr(lbFieldValueTypes.Items(lbFieldValueTypes.SelectedIndex))
            UpdateFieldValues(SubcategoryName)
            If lbFieldValueTypes.SelectedIndices.Count > 0 And IcanEdit Then
                btnFieldValueNew.Enabled = True
            Else
                btnFieldValueNew.Enabled = False
            End If
            btnFieldEdit.Enabled = False
            btnFieldDelete.Enabled = False
            btnExceptionEdit.Enabled = False
            btnExceptionDelete.Enabled = False

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Reads length, alias length, alias flag and type from the chosen field's layout row and
    ''' passes them to the value dialog. A length that is not a whole number, or a field name with
    ''' no layout row, makes Convert.ToInt32 or the SubItems lookup throw, and the Catch ends the
    ''' action without opening the dialog.
    ''' </summary>
    Private Sub btnFieldValueNew_Click(sender As Object, e As EventArgs) Handles btnFieldValueNew.Click
        Try
            If lbFieldValueTypes.SelectedIndex >= 0 Then
                Dim subcatname As String = CStr(lbFieldValueTypes.Items(lbFieldValueTypes.SelectedIndex))
                Dim LayerDef As ListViewItem = GetFieldDefinition(subcatname)
                Dim FieldLength As Integer = Convert.ToInt32(LayerDef.SubItems(1).Text)
                Dim AliasLength As Integer = Convert.ToInt32(LayerDef.SubItems(4).Text)
                Dim FieldUsesAlias As Boolean = False
                If LayerDef.SubItems(3).Text.ToUpper = "TRUE" Then FieldUsesAlias = True
                Dim FieldType As String = LayerDef.SubItems(2).Text
                Dim frmLD As New frmLayerValueDefinition(FieldLength, AliasLength, FieldUsesAlias, FieldType)
                If frmLD.ShowDialog() = DialogResult.OK Then
                    Dim NewLayerValue As New LayerData
                    NewLayerValue.FVValue = frmLD.FieldValue
                    NewLayerValue.FVAlias = frmLD.FieldAlias
                    NewLayerValue.FVDescription = frmLD.Description
                    ' The new value is linked to the field by name and appended at the end of
                    ' mFieldValueList.
                    NewLayerValue.FVFieldDef = LayerDef.Text
                    mFieldValueList.Add(NewLayerValue)

                    ' Rebuilding the view gives the new row its index in mFieldValueList as its
                    ' Tag.
                    Me.UpdateFieldValues(LayerDef.Text)

                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Uses the same field settings as adding a value. The row's Tag holds the entry's index in
    ''' mFieldValueList, as set by UpdateFieldValues, so the edit changes that entry in place; its
    ''' field link FVFieldDef is left as it is.
    ''' </summary>
    Private Sub btnFieldValueEdit_Click(sender As Object, e As EventArgs) Handles btnFieldValueEdit.Click
        Try
            If lvwFieldValues.SelectedIndices.Count > 0 Then
                Dim subcatname As String = CStr(lbFieldValueTypes.Items(lbFieldValueTypes.SelectedIndex))
                Dim LayerDef As ListViewItem = GetFieldDefinition(subcatname)
                Dim FieldLength As Integer = Convert.ToInt32(LayerDef.SubItems(1).Text)
                Dim AliasLength As Integer = Convert.ToInt32(LayerDef.SubItems(4).Text)
                Dim FieldUsesAlias As Boolean = False
                If LayerDef.SubItems(3).Text.ToUpper = "TRUE" Then FieldUsesAlias = True
                Dim FieldType As String = LayerDef.SubItems(2).Text
                Dim frmLD As New frmLayerValueDefinition(FieldLength, AliasLength, FieldUsesAlias, FieldType)
                ' Tag is an Object holding an Integer, converted here on assignment.
                Dim ListViewIndex As Integer = lvwFieldValues.Items(lvwFieldValues.SelectedIndices(0)).Tag
                frmLD.FieldValue = lvwFieldValues.Items(lvwFieldValues.SelectedIndices(0)).Text
                frmLD.FieldAlias = lvwFieldValues.Items(lvwFieldValues.SelectedIndices(0)).SubItems(1).Text
                frmLD.Description = lvwFieldValues.Items(lvwFieldValues.SelectedIndices(0)).SubItems(2).Text
                If frmLD.ShowDialog() = DialogResult.OK Then
                    mFieldValueList.Item(ListViewIndex).FVValue = frmLD.FieldValue
                    mFieldValueList.Item(ListViewIndex).FVAlias = frmLD.FieldAlias
                    mFieldValueList.Item(ListViewIndex).FVDescription = frmLD.Description

                    Me.UpdateFieldValues(LayerDef.Text)

                End If

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Removes the entry at the selected row's Tag index. Every later entry then moves down one
    ''' place, so the view is rebuilt at once: with Tags 1 and 3 shown, deleting 1 moves the old
    ''' entry 3 to index 2, and the rebuild gives the remaining row Tag 2.
    ''' </summary>
    Private Sub btnFieldValueDelete_Click(sender As Object, e As EventArgs) Handles btnFieldValueDelete.Click
        Try

            If lvwFieldValues.SelectedIndices.Count > 0 Then
                Dim subcatname As String = CStr(lbFieldValueTypes.Items(lbFieldValueTypes.SelectedIndex))
                Dim lvi As ListViewItem = GetFieldDefinition(subcatname)
                Dim ListViewIndex As Integer = lvwFieldValues.Items(lvwFieldValues.SelectedIndices(0)).Tag
                mFieldValueList.RemoveAt(ListViewIndex)

                Me.UpdateFieldValues(lvi.Text)
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Shows the values whose FVFieldDef equals SubCategory exactly, case included. The counter
    ''' runs over every entry, matching or not, so each row's Tag is its position in the full list:
    ''' for [A:x, B:y, A:z] and field A the rows are x with Tag 0 and z with Tag 2.
    ''' </summary>
    Private Sub UpdateFieldValues(SubCategory As String)
        Try
            lvwFieldValues.Items.Clear()
            Dim ListViewIndex As Integer = 0
            For Each LayerData As LayerData In mFieldValueList
                If LayerData.FVFieldDef = SubCategory Then
                    Dim li As New ListViewItem
                    li.Text = LayerData.FVValue
                    li.Tag = ListViewIndex
                    li.SubItems.Add(LayerData.FVAlias)
                    li.SubItems.Add(LayerData.FVDescription)
                    lvwFieldValues.Items.Add(li)
                End If
                ' Incremented outside the If so that skipped entries still count.
                ListViewIndex += 1
            Next

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Keeps the entries of every other field and refills the same list object rather than
    ''' replacing it, so the list returned by FieldValueList stays the one in use.
    ''' </summary>
    Private Sub DeleteFieldValueSubCat(SubCategory As String)
        Try
            Dim NewFieldValues As New List(Of LayerData)
            'remove old field values
            For Index As Integer = 0 To mFieldValueList.Count - 1
                If mFieldValueList.Item(Index).FVFieldDef <> SubCategory Then
                    NewFieldValues.Add(mFieldValueList.Item(Index))
                End If
            Next

            mFieldValueList.Clear()

            For Index As Integer = 0 To NewFieldValues.Count - 1
                mFieldValueList.Add(NewFieldValues.Item(Index))

            Next

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Moves every value linked to OldFieldName, matched case-sensitively, to NewFieldName. The
    ''' values view is cleared and is filled again when a field is next selected.
    ''' </summary>
    Private Sub UpdateFieldName(OldFieldName As String, NewFieldName As String)
        Try
            lvwFieldValues.Items.Clear()
            For Each LayerData As LayerData In mFieldValueList
                If LayerData.FVFieldDef = OldFieldName Then
                    LayerData.FVFieldDef = NewFieldName
                End If
            Next


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns the layout row whose name equals FieldDef exactly, or a new empty ListViewItem when
    ''' none does. That empty item has no sub-items beyond its own text, so callers reading
    ''' SubItems(1) to SubItems(4) throw and fall into their Catch.
    ''' </summary>
    Private Function GetFieldDefinition(FieldDef As String) As ListViewItem
        Dim lvi As New ListViewItem
        Try
            For Each oItem In lvwFieldLayout.Items
                If oItem.Text = FieldDef Then
                    lvi = oItem
                    Exit For
                End If
            Next
        Catch ex As Exception

        End Try
        Return lvi
    End Function

    ''' <summary>
    ''' The name is read before the row is removed because it is needed afterwards to drop the
    ''' values linked to that field. lvwFieldValues is cleared since clearing the list box removes
    ''' the field selection those rows belonged to.
    ''' </summary>
    Private Sub btnFieldDelete_Click(sender As Object, e As EventArgs) Handles btnFieldDelete.Click
        Try
            If lvwFieldLayout.SelectedIndices.Count > 0 Then
                Dim FieldName As String = lvwFieldLayout.Items(lvwFieldLayout.SelectedIndices(0)).Text
                lvwFieldLayout.Items.RemoveAt(lvwFieldLayout.SelectedIndices(0))

                lvwFieldValues.Items.Clear()
                lbFieldValueTypes.Items.Clear()
                For Each Item As ListViewItem In lvwFieldLayout.Items
                    lbFieldValueTypes.Items.Add(Item.Text)
                Next
                'remove all field values matching 
                Me.DeleteFieldValueSubCat(FieldName)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The layout's Edit and Delete turn on only with a selection in edit mode; the other lists'
    ''' Edit and Delete are turned off so only the list last clicked offers them.
    ''' </summary>
    Private Sub lvwFieldLayout_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvwFieldLayout.SelectedIndexChanged
        If lvwFieldLayout.SelectedIndices.Count > 0 And IcanEdit Then
            btnFieldEdit.Enabled = True
            btnFieldDelete.Enabled = True
        Else
            btnFieldEdit.Enabled = False
            btnFieldDelete.Enabled = False
        End If
        btnFieldValueEdit.Enabled = False
        btnFieldValueDelete.Enabled = False
        btnExceptionEdit.Enabled = False
        btnExceptionDelete.Enabled = False

    End Sub

    ''' <summary>
    ''' Same pattern as the layout handler, for the values list.
    ''' </summary>
    Private Sub lvwFieldValues_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvwFieldValues.SelectedIndexChanged
        If lvwFieldValues.SelectedIndices.Count > 0 And IcanEdit Then
            btnFieldValueEdit.Enabled = True
            btnFieldValueDelete.Enabled = True
        Else
            btnFieldValueEdit.Enabled = False
            btnFieldValueDelete.Enabled = False
        End If

        btnFieldEdit.Enabled = False
        btnFieldDelete.Enabled = False
        btnExceptionEdit.Enabled = False
        btnExceptionDelete.Enabled = False

    End Sub

    ''' <summary>
    ''' Same pattern as the other handlers; New for exceptions is also set from IcanEdit here.
    ''' </summary>
    Private Sub lvwExceptions_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvwExceptions.SelectedIndexChanged
        If lvwExceptions.SelectedIndices.Count > 0 And IcanEdit Then
            btnExceptionEdit.Enabled = True
            btnExceptionDelete.Enabled = True
        Else
            btnExceptionEdit.Enabled = False
            btnExceptionDelete.Enabled = False
        End If

        btnExceptionNew.Enabled = IcanEdit
        btnFieldEdit.Enabled = False
        btnFieldDelete.Enabled = False
        btnFieldValueEdit.Enabled = False
        btnFieldValueDelete.Enabled = False

    End Sub

    ''' <summary>
    ''' Removes only the first selected exception.
    ''' </summary>
    Private Sub btnExceptionDelete_Click(sender As Object, e As EventArgs) Handles btnExceptionDelete.Click
        Try
            If lvwExceptions.SelectedIndices.Count > 0 Then
                lvwExceptions.Items.RemoveAt(lvwExceptions.SelectedIndices(0))

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Case-insensitive check of name against the field names; name must not be Nothing, since
    ''' ToLowerInvariant is called on it.
    ''' </summary>
    Friend Function ContainsName(name As String) As Boolean
        Return lvwFieldLayout.Items.Cast(Of ListViewItem).Where(Function(i) i.Text.ToLowerInvariant = name.ToLowerInvariant).Count > 0
    End Function
    ''' <summary>
    ''' Same case-insensitive check against the exception layer names.
    ''' </summary>
    Friend Function IsExceptionListName(name As String) As Boolean
        Return lvwExceptions.Items.Cast(Of ListViewItem).Where(Function(i) i.Text.ToLowerInvariant = name.ToLowerInvariant).Count > 0
    End Function
    ''' <summary>
    ''' Adds up the length column: lengths 2, 3 and 4 give 9. The text is converted to Integer
    ''' implicitly, so a non-numeric length throws to the caller, as there is no Catch.
    ''' </summary>
    Friend Function TotalFieldlength() As Integer
        Dim totLength As Integer = 0
        For Each Item As ListViewItem In lvwFieldLayout.Items
            totLength += Item.SubItems(1).Text
        Next
        Return totLength
    End Function
    ''' <summary>
    ''' Copies each layout row into a LayerFieldDefs in layout order, taking the column texts as
    ''' they stand.
    ''' </summary>
    Friend Function GetFieldTypes() As List(Of LayerFieldDefs)
        Dim fieldtypes As New List(Of LayerFieldDefs)
        For Each Item As ListViewItem In lvwFieldLayout.Items
            Dim layerField As New LayerFieldDefs
            layerField.Name = Item.Text
            layerField.Length = Item.SubItems(1).Text
            layerField.DataType = Item.SubItems(2).Text
            layerField.hasAlias = Item.SubItems(3).Text
            layerField.AliasLength = Item.SubItems(4).Text
            fieldtypes.Add(layerField)
        Next
        Return fieldtypes
    End Function
    ''' <summary>
    ''' Looks for the alias among the values of every field, ignoring case and skipping values with
    ''' no alias; which field the alias belongs to is not checked. AliasVal must not be Nothing.
    ''' </summary>
    Friend Function IsAliasValid(AliasVal As String) As Boolean
        Dim isFound As Boolean = False
        For Each LayerD As LayerData In mFieldValueList
            If LayerD.FVAlias IsNot Nothing AndAlso LayerD.FVAlias.ToLower = AliasVal.ToLower Then
                isFound = True
                Exit For
            End If
        Next
        Return isFound
    End Function
    ''' <summary>
    ''' The field name is compared ignoring case, but the value must match exactly: with a stored
    ''' value "a" for field "F1", ("f1", "a") is found and ("F1", "A") is not.
    ''' </summary>
    Friend Function IsSegmentValid(FieldDef As String, Segment As String) As Boolean
        Dim isFound As Boolean = False

        For Each LayerD As LayerData In mFieldValueList
            If LayerD.FVFieldDef.ToLowerInvariant = FieldDef.ToLowerInvariant And LayerD.FVValue = Segment Then
                isFound = True
                Exit For
            End If
        Next


        Return isFound
    End Function
    ''' <summary>
    ''' Finds the alias field as the first layout row whose alias column is not exactly "False", and
    ''' its start as the sum of the lengths of the rows before it. That slice of LayerName is
    ''' matched, ignoring case, against the values of that field, and the alias of the last match is
    ''' returned, or an empty string. Example: rows A of length 2 with False and B of length 3 with
    ''' True, layer "XYabcQ": start 2, length 3, segment "abc".
    ''' </summary>
    Friend Function GetAliasNameFromLayer(LayerName As String) As String
        Dim FieldValue As String = ""
        Dim StartPosition As Integer = 0
        Dim FieldLength As Integer = 0
        Dim FieldType As String = ""
        For Each Item As ListViewItem In lvwFieldLayout.Items

            If Item.SubItems(3).Text = "False" Then
                StartPosition += Convert.ToInt32(Item.SubItems(1).Text)
            Else
                FieldLength = Convert.ToInt32(Item.SubItems(1).Text)
                FieldType = Item.Text.Trim.ToLowerInvariant
                Exit For
            End If
        Next
        ' Substring throws when LayerName is shorter than start plus length, and there is no
        ' Catch. With no alias field, the length stays 0 and the start is the total of all
        ' lengths, giving an empty segment.
        Dim LayerSegment As String = LayerName.Substring(StartPosition, FieldLength).ToLowerInvariant
        For Each LayerData As LayerData In mFieldValueList
            ' FieldType was trimmed and lowered but FVFieldDef is only lowered, so a field name
            ' with outer spaces does not match. There is no Exit For, so a later match replaces an
            ' earlier one.
            If LayerData.FVFieldDef.ToLowerInvariant = FieldType AndAlso LayerData.FVValue.ToLowerInvariant = LayerSegment Then
                FieldValue = LayerData.FVAlias
            End If
        Next
        Return FieldValue
    End Function

    ''' <summary>
    ''' Replaces the exception list with the LAYERNAME column of a comma-separated file whose first
    ''' line is the header; other columns are read but ignored. The current rows are kept in before
    ''' so that a failure restores them.
    ''' </summary>
    Private Sub btnImportExceptions_Click(sender As Object, e As EventArgs) Handles btnImportExceptions.Click
        OpenFileDialog1.FileName = "Layer_Except.txt"
        If OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Dim before() As ListViewItem = lvwExceptions.Items.Cast(Of ListViewItem).ToArray()
            Try
                lvwExceptions.Items.Clear()
                Dim arr As String()
                Dim ColVal As String
                Using sr As New StreamReader(OpenFileDialog1.FileName)
                    ' Header names lose their double quotes and are upper-cased, so "LayerName"
                    ' and LAYERNAME both match. An empty file makes ReadLine return Nothing, Split
                    ' then throws, and the Catch restores the old rows.
                    Dim Header As String() = sr.ReadLine().Split(New Char() {Chr(44)})
                    For i As Integer = 0 To Header.Count - 1
                        Header(i) = Replace(Header(i), Chr(34), "")
                        Header(i) = Header(i).ToUpper
                    Next
                    Do While Not sr.EndOfStream

                        ' A plain comma split, so a quoted value that contains a comma is broken
                        ' into extra columns. A row with fewer columns than the header throws and
                        ' fails the import, which puts back the exceptions from before it.
                        arr = sr.ReadLine().Split(New Char() {Chr(44)})
                        For i As Integer = 0 To Header.Count - 1
                            ColVal = Replace(arr(i), Chr(34), "")

                            ' A header with no LAYERNAME column leaves the list empty without an
                            ' error.
                            Select Case Header(i)
                                Case "LAYERNAME"
                                    lvwExceptions.Items.Add(ColVal)
                            End Select
                        Next
                    Loop
                End Using

            Catch ex As Exception
                lvwExceptions.Items.Clear()
                lvwExceptions.Items.AddRange(before)
                MessageBox.Show("The file could not be imported, please check its header and rows.")
            End Try
        End If


    End Sub

    ''' <summary>
    ''' Replaces all field values with rows from a comma-separated file. Columns act in header order
    ''' on one current item: VALUE starts a new LayerData, ALIAS and FIELDNO set its fields, and
    ''' DESC adds it to the list, so VALUE must come before the others and a header without DESC
    ''' adds nothing.
    ''' </summary>
    Private Sub btnImportFieldValues_Click(sender As Object, e As EventArgs) Handles btnImportFieldValues.Click
        Dim arr As String()
        Dim nItem As LayerData = Nothing
        OpenFileDialog1.FileName = "Layer_Data.txt"
        If OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Dim before As New List(Of LayerData)(mFieldValueList)
            Try
                ' Existing values are cleared before the file is read. A bad row fails the import,
                ' and the values from before it are put back.
                mFieldValueList.Clear()
                Dim ColVal As String
                ' Read with Encoding.Default, unlike the other two imports, which use the reader's
                ' own default.
                Using sr As New StreamReader(OpenFileDialog1.FileName, Encoding.Default)

                    Dim Header As String() = sr.ReadLine().Split(New Char() {Chr(44)})
                    For i As Integer = 0 To Header.Count - 1
                        Header(i) = Replace(Header(i), Chr(34), "")
                        Header(i) = Header(i).ToUpper
                    Next
                    Do While Not sr.EndOfStream

                        arr = sr.ReadLine().Split(New Char() {Chr(44)})
                        For i As Integer = 0 To Header.Count - 1
                            ColVal = Replace(arr(i), Chr(34), "")
                            Select Case Header(i)
                                Case "VALUE"
                                    nItem = New LayerData
                                    nItem.FVValue = ColVal
                                Case "ALIAS"
                                    nItem.FVAlias = ColVal
                                Case "DESC"
                                    nItem.FVDescription = ColVal
                                    mFieldValueList.Add(nItem)
                                Case "FIELDNO"
                                    ' FIELDNO is a 1-based position in lbFieldValueTypes, so 2
                                    ' links the value to the second field in the layout; a number
                                    ' outside the list, or text that is not a number, throws and
                                    ' the old values are restored.
                                    nItem.FVFieldDef = CStr(lbFieldValueTypes.Items(CInt(ColVal) - 1))
                            End Select
                        Next
                    Loop
                End Using
            Catch ex As Exception
                mFieldValueList.Clear()
                mFieldValueList.AddRange(before)
                MessageBox.Show("The file could not be imported, please check its header and rows.")
            End Try
            ' The rows shown hold positions in the old list, so they are shown again from the new one.
            lvwFieldValues.Items.Clear()
            If lbFieldValueTypes.SelectedIndex >= 0 Then UpdateFieldValues(CStr(lbFieldValueTypes.SelectedItem))
        End If

    End Sub

    ''' <summary>
    ''' Replaces the field layout from a comma-separated file. NAME adds a row, and LENGTH, TYPE and
    ''' ALIASLEN add its sub-items, so the header must list them in that order for the columns to
    ''' land in the positions the rest of the class reads.
    ''' </summary>
    Private Sub btnImportFieldTypes_Click(sender As Object, e As EventArgs) Handles btnImportFieldTypes.Click
        Dim arr As String()
        Dim nItem As ListViewItem = Nothing
        OpenFileDialog1.FileName = "Layer_Def.txt"
        If OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Dim before() As ListViewItem = lvwFieldLayout.Items.Cast(Of ListViewItem).ToArray()
            Try
                lvwFieldLayout.Items.Clear()
                Dim ColVal As String
                Using sr As New StreamReader(OpenFileDialog1.FileName)
                    Dim Header As String() = sr.ReadLine().Split(New Char() {Chr(44)})
                    For i As Integer = 0 To Header.Count - 1
                        Header(i) = Replace(Header(i), Chr(34), "")
                        Header(i) = Header(i).ToUpper
                    Next
                    Do While Not sr.EndOfStream
                        arr = sr.ReadLine().Split(New Char() {Chr(44)})
                        For i As Integer = 0 To Header.Count - 1
                            ColVal = Replace(arr(i), Chr(34), "")

                            Select Case Header(i)
                                Case "NAME"
                                    nItem = lvwFieldLayout.Items.Add(ColVal)
                                Case "LENGTH"
                                    ' CInt normalises the length, so "8.00" is stored as "8".
                                    nItem.SubItems.Add(CInt(ColVal).ToString)
                                Case "TYPE"
                                    ' Type code 1, written as "1" or "1.00", becomes Alpha
                                    ' Numeric; any other code becomes Numeric.
                                    If ColVal = "1.00" Or ColVal = "1" Then
                                        nItem.SubItems.Add("Alpha Numeric")
                                    Else
                                        nItem.SubItems.Add("Numeric")
                                    End If
                                Case "ALIASLEN"
                                    ' This one column fills both the alias flag and the alias
                                    ' length: a positive value marks the field as carrying the
                                    ' alias and stores that length, while zero or less stores
                                    ' False and 0.
                                    If CInt(ColVal) > 0 Then
                                        nItem.SubItems.Add("True")
                                        nItem.SubItems.Add(CInt(ColVal).ToString)
                                    Else
                                        nItem.SubItems.Add("False")
                                        nItem.SubItems.Add(0)
                                    End If
                            End Select
                        Next
                    Loop
                End Using

                ' The list box is rebuilt only after a successful read; values already in
                ' mFieldValueList keep their field names as they were.
                lbFieldValueTypes.Items.Clear()
                For Each Item As ListViewItem In lvwFieldLayout.Items()
                    lbFieldValueTypes.Items.Add(Item.Text)
                Next
            Catch ex As Exception
                ' The field layout from before the import is put back.
                lvwFieldLayout.Items.Clear()
                lvwFieldLayout.Items.AddRange(before)
                MessageBox.Show("The file could not be imported, please check its header and rows.")
            End Try
        End If
    End Sub
End Class
