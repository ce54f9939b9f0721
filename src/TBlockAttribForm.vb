''' <summary>
''' Modal dialog for one title block attribute: its tag, description, whether a value is required
''' and whether the value must match the drawing name. OK closes it only when a tag is given.
''' </summary>
Public Class TBlockAttribForm
    Private mAttributeName As String
    Private mAttributeDescription As String
    Private mRequired As Boolean
    Private mMatchDrawingName As Boolean

    Public Sub New(Name As String, Description As String, Required As Boolean, MatchDrawingName As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mAttributeName = Name
        mAttributeDescription = Description
        mRequired = Required
        mMatchDrawingName = MatchDrawingName
        txtName.Text = Name
        txtDescription.Text = Description
        chkRequired.Checked = Required
        chkMatchDrawingName.Checked = MatchDrawingName
    End Sub

    Public ReadOnly Property AttributeName() As String
        Get
            Return mAttributeName
        End Get
    End Property

    Public ReadOnly Property AttributeDescription() As String
        Get
            Return mAttributeDescription
        End Get
    End Property

    Public ReadOnly Property Required() As Boolean
        Get
            Return mRequired
        End Get
    End Property

    Public ReadOnly Property MatchDrawingName() As Boolean
        Get
            Return mMatchDrawingName
        End Get
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        mAttributeName = txtName.Text.Trim
        mAttributeDescription = txtDescription.Text
        mRequired = chkRequired.Checked
        mMatchDrawingName = chkMatchDrawingName.Checked
        If mAttributeName = "" Then
            MessageBox.Show("Please enter an attribute name.")
            Exit Sub
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class
