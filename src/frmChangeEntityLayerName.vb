''' <summary>
''' Runs a rename dialog that shows an old layer name and lists the allowed layer definitions.
''' Picking a definition copies it into the new-name box as a starting point. Change accepts the
''' trimmed new name only if it matches at least one definition, and the caller then reads
''' NewLayerName. Cancel, or closing with no match, leaves the result as anything other than OK.
''' </summary>
Friend Class frmChangeEntityLayerName

#Region "Constructor"
    Public Sub New(ByVal Message As String, ByVal OldLayerName As String, ByVal LayerDefs As List(Of String))

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        If Message <> "" Then
            ' An empty message keeps the caption set by the designer.
            Me.Text = Message
        End If

        Me.cmbDefinitions.Items.Clear()
        For Each LayerDef As String In LayerDefs
            Me.cmbDefinitions.Items.Add(LayerDef)

        Next
        If Me.cmbDefinitions.Items.Count > 0 Then
            ' Selecting the first item raises SelectedIndexChanged, which pre-fills the new name
            ' with the first definition.
            Me.cmbDefinitions.SelectedIndex = 0
        End If

        Me.txtOldLayerName.Text = OldLayerName

    End Sub
#End Region 'Constructor
#Region "Methods"
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChange.Click
        Dim definition As String
        Dim definitionMatches As Boolean = False

        For Each definition In Me.cmbDefinitions.Items
            ' Like treats each definition as a pattern, so "A-WALL-01" matches "A-WALL-##". The
            ' trimmed text is tested, the name that NewLayerName returns.
            If Me.NewLayerName Like definition Then
                definitionMatches = True
            End If
        Next

        ' When the list is empty nothing can match, so Change is always rejected.
        If definitionMatches = True Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
            Return
        Else
            MessageBox.Show("The new layername is invalid please change to a valid  layer  name  for the entity type.")
        End If

    End Sub

    Private Sub cmbDefinitions_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDefinitions.SelectedIndexChanged

        ' With no selection the index is -1 and the lookup throws, and the empty Catch ignores
        ' that case.
        Try
            Me.txtNewLayerName.Text = CStr(Me.cmbDefinitions.Items(Me.cmbDefinitions.SelectedIndex))
        Catch ex As Exception
        End Try
    End Sub
#End Region 'Methods
    Public ReadOnly Property NewLayerName() As String
        Get
            Return Me.txtNewLayerName.Text.Trim
        End Get
    End Property
End Class
