<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLayerValueDefinition
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpDefinitions = New System.Windows.Forms.GroupBox()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.txtAlias = New System.Windows.Forms.TextBox()
        Me.txtFieldValue = New System.Windows.Forms.TextBox()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.lblAlias = New System.Windows.Forms.Label()
        Me.lblFieldValue = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.grpDefinitions.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpDefinitions
        '
        Me.grpDefinitions.Controls.Add(Me.txtDescription)
        Me.grpDefinitions.Controls.Add(Me.txtAlias)
        Me.grpDefinitions.Controls.Add(Me.txtFieldValue)
        Me.grpDefinitions.Controls.Add(Me.lblDescription)
        Me.grpDefinitions.Controls.Add(Me.lblAlias)
        Me.grpDefinitions.Controls.Add(Me.lblFieldValue)
        Me.grpDefinitions.Location = New System.Drawing.Point(14, 10)
        Me.grpDefinitions.Name = "grpDefinitions"
        Me.grpDefinitions.Size = New System.Drawing.Size(294, 108)
        Me.grpDefinitions.TabIndex = 0
        Me.grpDefinitions.TabStop = False
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(76, 64)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(212, 20)
        Me.txtDescription.TabIndex = 5
        '
        'txtAlias
        '
        Me.txtAlias.Location = New System.Drawing.Point(76, 38)
        Me.txtAlias.Name = "txtAlias"
        Me.txtAlias.Size = New System.Drawing.Size(212, 20)
        Me.txtAlias.TabIndex = 4
        '
        'txtFieldValue
        '
        Me.txtFieldValue.Location = New System.Drawing.Point(76, 12)
        Me.txtFieldValue.Name = "txtFieldValue"
        Me.txtFieldValue.Size = New System.Drawing.Size(212, 20)
        Me.txtFieldValue.TabIndex = 3
        '
        'lblDescription
        '
        Me.lblDescription.AutoSize = True
        Me.lblDescription.Location = New System.Drawing.Point(7, 71)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(60, 13)
        Me.lblDescription.TabIndex = 2
        Me.lblDescription.Text = "Description"
        '
        'lblAlias
        '
        Me.lblAlias.AutoSize = True
        Me.lblAlias.Location = New System.Drawing.Point(7, 48)
        Me.lblAlias.Name = "lblAlias"
        Me.lblAlias.Size = New System.Drawing.Size(29, 13)
        Me.lblAlias.TabIndex = 1
        Me.lblAlias.Text = "Alias"
        '
        'lblFieldValue
        '
        Me.lblFieldValue.AutoSize = True
        Me.lblFieldValue.Location = New System.Drawing.Point(7, 20)
        Me.lblFieldValue.Name = "lblFieldValue"
        Me.lblFieldValue.Size = New System.Drawing.Size(59, 13)
        Me.lblFieldValue.TabIndex = 0
        Me.lblFieldValue.Text = "Field Value"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(138, 127)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(233, 127)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmLayerValueDefinition
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(320, 162)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.grpDefinitions)
        Me.Name = "frmLayerValueDefinition"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Layer Value Definition"
        Me.grpDefinitions.ResumeLayout(False)
        Me.grpDefinitions.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpDefinitions As System.Windows.Forms.GroupBox
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents txtAlias As System.Windows.Forms.TextBox
    Friend WithEvents txtFieldValue As System.Windows.Forms.TextBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents lblAlias As System.Windows.Forms.Label
    Friend WithEvents lblFieldValue As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
