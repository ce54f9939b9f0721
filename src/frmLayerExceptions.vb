''' <summary>
''' A dialog that asks for a layer name, which the caller may preset through LayerName to fill the
''' text box.
''' </summary>
Public Class frmLayerExceptions
    Private mLayerName As String
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    Public Property LayerName() As String
        Get
            Return mLayerName
        End Get
        Set(ByVal value As String)
            mLayerName = value
            txtLayerName.Text = value
        End Set
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The text is copied before the empty check, so a rejected OK still changes LayerName,
        ' while Cancel keeps the earlier value.
        mLayerName = txtLayerName.Text
        If mLayerName = "" Then
            MessageBox.Show("Please  enter a layer name.")
            Exit Sub
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

    End Sub
End Class
