''' <summary>
''' Modal dialog for one folder or file name section: its description, its Like pattern, its type
''' and whether it is optional. OK closes it only when the description and pattern are given.
''' </summary>
Public Class VariableForm
    Private mDescription As String
    Private mVariableName As String
    Private mType As String
    Private mIsOptional As String

    ''' <summary>
    ''' A Type that is not one of the listed types, such as the 0 that the Add buttons pass, selects
    ''' the first type. IsOptional is "True" or "False".
    ''' </summary>
    Public Sub New(Description As String, VariableName As String, Type As String, IsOptional As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        cmbType.Items.Add("Alpha Numeric")
        cmbType.Items.Add("Numeric")
        cmbType.SelectedItem = Type
        If cmbType.SelectedIndex < 0 Then cmbType.SelectedIndex = 0
        txtDescription.Text = Description
        txtVariableName.Text = VariableName
        chkOptional.Checked = (IsOptional = "True")
        mDescription = Description
        mVariableName = VariableName
        mType = cmbType.SelectedItem
        mIsOptional = chkOptional.Checked.ToString
    End Sub

    Public ReadOnly Property Description() As String
        Get
            Return mDescription
        End Get
    End Property

    Public ReadOnly Property VariableName() As String
        Get
            Return mVariableName
        End Get
    End Property

    Public ReadOnly Property Type() As String
        Get
            Return mType
        End Get
    End Property

    Public ReadOnly Property IsOptional() As String
        Get
            Return mIsOptional
        End Get
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        mDescription = txtDescription.Text.Trim
        mVariableName = txtVariableName.Text.Trim
        mType = cmbType.SelectedItem
        mIsOptional = chkOptional.Checked.ToString
        If mDescription = "" Or mVariableName = "" Then
            MessageBox.Show("Please fill in the description and the pattern.")
            Exit Sub
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class
