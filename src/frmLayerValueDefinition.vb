''' <summary>
''' Collects a field value, an optional alias and a description, and closes with OK only after they
''' pass checks. The constructor sets the required lengths and the field type, and when no alias is
''' allowed it clears and locks the alias box and sets its required length to zero. The properties
''' preload the text boxes. OK copies the boxes into the fields before checking them, so the
''' properties return what the user typed even if a check fails.
''' </summary>
Public Class frmLayerValueDefinition
    Dim mFieldValue As String
    Dim mDescription As String
    Dim mAlias As String
    Dim mFieldlength As Integer
    Dim mAliasLength As Integer
    Dim mHasAlias As Boolean
    Dim mFieldType As String
    Public Property FieldValue As String
        Get
            Return mFieldValue
        End Get
        Set(value As String)
            mFieldValue = value
            txtFieldValue.Text = value
        End Set
    End Property

    Public Property FieldAlias As String
        Get
            Return mAlias
        End Get
        Set(value As String)
            mAlias = value
            txtAlias.Text = value
        End Set
    End Property
    Public Property Description As String
        Get
            Return mDescription
        End Get
        Set(value As String)
            mDescription = value
            txtDescription.Text = value
        End Set
    End Property
    Public Sub New(FieldLength As Integer, AliasLength As Integer, HasAlias As Boolean, FieldType As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mFieldlength = FieldLength
        mAliasLength = AliasLength
        mHasAlias = HasAlias
        mFieldType = FieldType
        If HasAlias = False Then
            txtAlias.Text = ""
            txtAlias.ReadOnly = True
            mAliasLength = 0
        End If

        txtFieldValue.MaxLength = mFieldlength
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        mFieldValue = txtFieldValue.Text
        mAlias = txtAlias.Text
        mDescription = txtDescription.Text
        ' The value must match the length exactly. With a length of 4, "12" fails here.
        If mFieldValue.Length <> mFieldlength Then
            MessageBox.Show("Field Value is not the correct length please update.")
            Exit Sub
        End If
        ' The type test ignores case, and any other type skips the numeric test.
        If mFieldType.ToUpper = "NUMERIC" Then
            If IsNumeric(mFieldValue) = False Then
                MessageBox.Show("Field Value should be numeric only please update.")
                Exit Sub
            End If
        End If
        If mHasAlias = True Then
            If mAlias.Length <> mAliasLength Then
                MessageBox.Show("Alias Value is not the correct length please update.")
                Exit Sub
            End If
        End If
        ' Each failed check exits before this line, which keeps the modal dialog open.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class
