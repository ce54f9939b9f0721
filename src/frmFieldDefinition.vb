''' <summary>
''' A dialog for editing one field definition: its name, its length, its type (alpha numeric or
''' numeric), whether it carries the alias, and its alias length. The caller sets the properties
''' before showing the form, and each setter except CurrentAlias writes its value into the matching
''' control. On Update the control values are copied back into the fields and checked, and the
''' dialog ends with OK only when every check passes, after which the caller reads the properties.
''' All values are kept as strings, and LinkedToAlias holds "True" or "False".
''' </summary>
Public Class frmFieldDefinition

    Private mFieldName As String
    Private mFieldLength As String
    Private mFieldType As String
    Private mAliasLength As String
    Private mLinkedToAlias As String
    Private mCurrentAlias As String
    ''' <summary>
    ''' Set only by the FieldName setter, so it keeps the name the field had before any edit in the
    ''' text box.
    ''' </summary>
    Private mOpenedName As String

    Public Property FieldName() As String
        Get
            Return mFieldName
        End Get
        Set(ByVal value As String)
            mFieldName = value
            mOpenedName = value
            txtFieldName.Text = value
        End Set
    End Property

    Public Property FieldLength() As String
        Get
            Return mFieldLength
        End Get
        Set(ByVal value As String)
            mFieldLength = value
            txtFieldLength.Text = value
        End Set
    End Property

    Public Property AliasLength() As String
        Get
            Return mAliasLength
        End Get
        Set(ByVal value As String)
            mAliasLength = value
            txtAliasLength.Text = value
        End Set
    End Property

    Public Property FieldType() As String
        Get
            Return mFieldType
        End Get
        Set(ByVal value As String)
            cmbFieldType.SelectedItem = value
            ' The stored type is read back from the list rather than taken from value, so it holds
            ' the item the combo box actually shows.
            mFieldType = cmbFieldType.Items(cmbFieldType.SelectedIndex)
        End Set
    End Property

    Public Property LinkedToAlias() As String
        Get
            Return mLinkedToAlias
        End Get
        Set(ByVal value As String)
            ' Any text other than "true" in some letter case unchecks the box, and the stored
            ' value is then rebuilt from the check box, so "true" is kept as "True".
            If value.ToUpper = "TRUE" Then
                chkLinkedToAlias.Checked = True
            Else
                chkLinkedToAlias.Checked = False
            End If
            mLinkedToAlias = chkLinkedToAlias.Checked.ToString

        End Set
    End Property

    Public Property CurrentAlias() As String
        Get
            Return mCurrentAlias
        End Get
        Set(ByVal value As String)
            mCurrentAlias = value
        End Set
    End Property

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        cmbFieldType.Items.Add("Alpha Numeric")
        cmbFieldType.Items.Add("Numeric")
        cmbFieldType.SelectedIndex = 0
        ' The combo box shows "Alpha Numeric", but mFieldType stays empty until the FieldType
        ' setter or Update runs.
        mLinkedToAlias = False.ToString
        mFieldLength = "1"
        mAliasLength = "0"
        mFieldType = ""
        txtAliasLength.Text = mAliasLength
        txtFieldLength.Text = mFieldLength
        txtFieldName.Text = mFieldName
        chkLinkedToAlias.Checked = False

    End Sub

    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        ' The fields are overwritten before the checks, so after a rejected Update the getters
        ' already return the edited values.
        mFieldName = txtFieldName.Text
        mFieldLength = txtFieldLength.Text
        mFieldType = cmbFieldType.Items(cmbFieldType.SelectedIndex)
        mLinkedToAlias = chkLinkedToAlias.Checked.ToString
        mAliasLength = txtAliasLength.Text

        ' Only one field may carry the alias. CurrentAlias names that field, and blank means none.
        ' The field that owned it when the dialog opened may be saved again, under a new name too.
        If chkLinkedToAlias.Checked = True And mCurrentAlias <> "" And mCurrentAlias <> mOpenedName Then
            MessageBox.Show("Another field already has an alias please clear the old alias before adding a  new one.")
            Exit Sub
        End If
        ' An unlinked field always reports alias length "0", so an empty alias length box does not
        ' block saving.
        If chkLinkedToAlias.Checked = False Then
            mAliasLength = "0"
        End If
        If mFieldName = "" Or mFieldLength = "" Or mAliasLength = "" Then
            MessageBox.Show("Please fill in all fields.")
            Exit Sub
        End If
        ' The early Exit Sub paths leave DialogResult unset, so the dialog stays open for
        ' correction.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmFieldDefinition_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
