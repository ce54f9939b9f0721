Public Class frmChangeText
    ''' <summary>
    ''' Values must not be Nothing, and values keep their list order.
    ''' </summary>
    Public Sub New(Title As String, labelTitle As String, Values As List(Of String))

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        cmbTextValues.Items.Clear()
        For Each value As String In Values
            cmbTextValues.Items.Add(value)
        Next
        ' Setting index 0 on an empty list would throw.
        If cmbTextValues.Items.Count > 0 Then
            cmbTextValues.SelectedIndex = 0
        End If
        Me.Text = Title
        Me.lblTextLabel.Text = labelTitle
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnChange_Click(sender As Object, e As EventArgs) Handles btnChange.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Public ReadOnly Property NewTextValue As String
        Get
            ' No selection means the user typed a value or the list was empty.
            If cmbTextValues.SelectedIndex < 0 Then
                Return cmbTextValues.Text
            End If
            Return cmbTextValues.Items(cmbTextValues.SelectedIndex)
        End Get
    End Property
End Class
