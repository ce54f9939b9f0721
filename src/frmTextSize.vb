''' <summary>
''' Prompt for a size. It accepts "*" for any size or a number greater than zero. FormName is used
''' as the label, the title and the message prefix.
''' </summary>
Public Class frmTextSize
    Dim mFormName As String
    Dim mTextValue As String
    Public Sub New(FormName As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mFormName = FormName
        lblTextValue.Text = mFormName ' Specifies the field you want the user to enter 
        Me.Text = mFormName ' Gives the form a title 
        txtTextValue.Focus()
    End Sub
    Public Property TextValue As String
        Get
            Return mTextValue
        End Get
        Set(value As String)
            mTextValue = value
            txtTextValue.Text = mTextValue
        End Set
    End Property

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Try
            mTextValue = txtTextValue.Text
            Dim size As Double
            ' "*" skips both checks. The number test reads the text as the check reads it later,
            ' and keeps the value for the test below.
            If mTextValue <> "*" And Double.TryParse(mTextValue, size) = False Then
                MessageBox.Show(mFormName & " must be a positive value please update.")
                Exit Sub
            End If

            If mTextValue <> "*" Then
                If size <= 0 Then
                    MessageBox.Show(mFormName & " must be a positive value please update.")
                    Exit Sub
                End If
            End If


            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class
