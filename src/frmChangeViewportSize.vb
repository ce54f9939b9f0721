Public Class frmChangeViewportSize

    Sub New(Scale As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Dim strSplit() As String = Nothing
        Try
            '  Scales can be separated by a space or a comma.

            If Scale.Contains(",") Then
                ' Commas take precedence, so "1:50, 1:100" splits into "1:50" and " 1:100".
                strSplit = Scale.Split(",")
            Else
                strSplit = Scale.Split(" ")
            End If

            cmbScales.Items.Clear()
            For Each item In strSplit
                ' Two separators in a row, or one at the end, leave an empty piece, which is no scale.
                If item.Trim <> "" Then cmbScales.Items.Add(item)
            Next

            If cmbScales.Items.Count > 0 Then
                ' Preselecting the first scale gives NewScale a valid index when the user changes
                ' nothing.
                cmbScales.SelectedIndex = 0
            End If

        Catch ex As Exception

        End Try


    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnChange_Click(sender As Object, e As EventArgs) Handles btnChange.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ReadOnly Property NewScale As Double
        Get
            ' The box takes no typed text, so a list item is always read.
            Dim Scale As String = cmbScales.Items.Item(cmbScales.SelectedIndex)

            If Scale.Contains(":") Then
                ' Everything after the first colon is parsed, so "1:50" gives 50.
                Scale = Scale.Substring(Scale.IndexOf(":") + 1)
            End If

            NewScale = Convert.ToDouble(Scale)
        End Get
    End Property

End Class
