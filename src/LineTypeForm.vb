''' <summary>
''' Modal dialog for one line type. OK closes it only when a name is given; the description may
''' stay empty.
''' </summary>
Public Class LineTypeForm
    Private mLineTypeName As String
    Private mLineTypeDescription As String

    Public Sub New(Name As String, Description As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mLineTypeName = Name
        mLineTypeDescription = Description
        txtName.Text = Name
        txtDescription.Text = Description
    End Sub

    Public ReadOnly Property LineTypeName() As String
        Get
            Return mLineTypeName
        End Get
    End Property

    Public ReadOnly Property LineTypeDescription() As String
        Get
            Return mLineTypeDescription
        End Get
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        mLineTypeName = txtName.Text.Trim
        mLineTypeDescription = txtDescription.Text
        If mLineTypeName = "" Then
            MessageBox.Show("Please enter a line type name.")
            Exit Sub
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class
