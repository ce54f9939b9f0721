''' <summary>
''' Shows a message and the old layer name, takes a typed new name, and lists field values grouped
''' by option as a reference. The constructor keeps the LayerData list and fills the option list;
''' picking an option refills the value list with only the entries whose FVFieldDef equals that
''' option. Callers read NewLayerName once the dialog closes with OK.
''' </summary>
Friend Class frmChangeLayerName
    Private mFieldValues As List(Of LayerData)

    Sub New(Message As String, OldLayerName As String, FieldOptions As List(Of String), FieldValues As List(Of LayerData))

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        lblMessage.Text = Message
        txtOldLayerName.Text = OldLayerName

        mFieldValues = FieldValues

        ' Fill layer info
        lblOptions.Items.Clear()
        For Each options In FieldOptions
            lblOptions.Items.Add(options)
        Next

    End Sub

    ReadOnly Property NewLayerName As String
        Get
            ' Trimmed, so a name of only spaces comes back empty.
            NewLayerName = txtNewLayerName.Text.Trim
        End Get
    End Property

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnChange_Click(sender As Object, e As EventArgs) Handles btnChange.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub lblOptions_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lblOptions.SelectedIndexChanged
        Dim SubCategory As String = ""

        Try
            ' When the selection is cleared, SelectedIndex is -1 and this throws; the exception is
            ' swallowed and the values shown before stay.
            SubCategory = lblOptions.Items.Item(lblOptions.SelectedIndex)

            UpdateFieldValues(SubCategory)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub UpdateFieldValues(Subcategory As String)
        Dim Message As String
        Try
            lvwValues.Items.Clear()

            For Each fielddata In mFieldValues
                If fielddata.FVFieldDef = Subcategory Then
                    ' Each row shows the value, with its description as the second column.
                    lvwValues.Items.Add(fielddata.FVValue).SubItems.Add(fielddata.FVDescription)
                End If
            Next
        Catch ex As Exception
            Message = ex.Message
        End Try
    End Sub


End Class
