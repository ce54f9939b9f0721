''' <summary>
''' Prompt for a required text value. Any non-empty text is accepted, including spaces. FormName is
''' used as the label, the title and the message prefix.
''' </summary>
Public Class frmTextValues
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
            ' Stored before checking, so TextValue holds the typed text even after a rejected OK.
            mTextValue = txtTextValue.Text
            If mTextValue = "" Then
                MessageBox.Show(mFormName & " must have a value please update.")
                Exit Sub
            End If
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class
