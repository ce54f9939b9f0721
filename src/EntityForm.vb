''' <summary>
''' Shows a dialog that collects an entity type and a layer name or definition. The combo box lists
''' each entry's VisibleName in upper case, in the same order as the list passed in, so the chosen
''' index refers back to that list. The caller can preset the name and position through the
''' properties, show the dialog, and read both properties back after OK. OK stays blocked until a
''' type is selected and the trimmed name is not empty.
''' </summary>
Friend Class EntityForm
    Dim mSelectedItemPos As Integer = -1
    Dim mLayerName As String = ""
    Public Sub New(ByVal Data As List(Of EntityData))
        InitializeComponent()
        ' mLayerName is still empty at this point, so the box starts blank until LayerName is set.
        txtLayer.Text = mLayerName
        For Each dat In Data
            cmbEntity.Items.Add(dat.VisibleName.ToUpper)
        Next
    End Sub
    ''' <summary>
    ''' get or set the layer name or definition
    ''' </summary>
    Public Property LayerName() As String
        Get
            Return mLayerName
        End Get
        Set(ByVal value As String)
            mLayerName = value
            Me.txtLayer.Text = value
        End Set
    End Property

    Public Property EntityPosition() As Integer
        Get
            Return mSelectedItemPos
        End Get
        Set(ByVal Value As Integer)
            ' A position at or beyond the item count is ignored, which leaves both the selection
            ' and the stored position unchanged.
            If Me.cmbEntity.Items.Count > Value Then
                Me.cmbEntity.SelectedIndex = Value
                mSelectedItemPos = Value
            End If
        End Set
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Both values are stored before they are checked, so the properties reflect the last OK
        ' attempt even when it fails.
        mLayerName = txtLayer.Text.Trim
        mSelectedItemPos = cmbEntity.SelectedIndex
        If mSelectedItemPos < 0 Then
            MessageBox.Show("Please select and entity type.")
            ' DialogResult is left unset, so the dialog stays open for the user to correct the
            ' input.
            Return
        End If

        If mLayerName = "" Then
            MessageBox.Show("Please enter a  layer name  or definition.")
            Return
        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class
