''' <summary>
''' Modal dialog for one title block name, showing the layout the name belongs to. OK closes it only
''' when a name is given.
''' </summary>
Public Class TBLockNameForm
    Private mTBlockName As String

    Public Sub New(Name As String, LayoutName As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mTBlockName = Name
        txtName.Text = Name
        txtLayoutName.Text = LayoutName
    End Sub

    Public ReadOnly Property TBlockName() As String
        Get
            Return mTBlockName
        End Get
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        mTBlockName = txtName.Text.Trim
        If mTBlockName = "" Then
            MessageBox.Show("Please enter a title block name.")
            Exit Sub
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class
