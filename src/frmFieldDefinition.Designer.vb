<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFieldDefinition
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
        Me.grpDefinition = New System.Windows.Forms.GroupBox()
        Me.cmbFieldType = New System.Windows.Forms.ComboBox()
        Me.txtAliasLength = New System.Windows.Forms.TextBox()
        Me.txtFieldLength = New System.Windows.Forms.TextBox()
        Me.txtFieldName = New System.Windows.Forms.TextBox()
        Me.lblAliasLength = New System.Windows.Forms.Label()
        Me.chkLinkedToAlias = New System.Windows.Forms.CheckBox()
        Me.lblfieldType = New System.Windows.Forms.Label()
        Me.lblFieldLength = New System.Windows.Forms.Label()
        Me.lblFieldName = New System.Windows.Forms.Label()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.grpDefinition.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpDefinition
        '
        Me.grpDefinition.Controls.Add(Me.cmbFieldType)
        Me.grpDefinition.Controls.Add(Me.txtAliasLength)
        Me.grpDefinition.Controls.Add(Me.txtFieldLength)
        Me.grpDefinition.Controls.Add(Me.txtFieldName)
        Me.grpDefinition.Controls.Add(Me.lblAliasLength)
        Me.grpDefinition.Controls.Add(Me.chkLinkedToAlias)
        Me.grpDefinition.Controls.Add(Me.lblfieldType)
        Me.grpDefinition.Controls.Add(Me.lblFieldLength)
        Me.grpDefinition.Controls.Add(Me.lblFieldName)
        Me.grpDefinition.Location = New System.Drawing.Point(9, 8)
        Me.grpDefinition.Name = "grpDefinition"
        Me.grpDefinition.Size = New System.Drawing.Size(297, 171)
        Me.grpDefinition.TabIndex = 0
        Me.grpDefinition.TabStop = False
        '
        'cmbFieldType
        '
        Me.cmbFieldType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFieldType.FormattingEnabled = True
        Me.cmbFieldType.Location = New System.Drawing.Point(99, 72)
        Me.cmbFieldType.Name = "cmbFieldType"
        Me.cmbFieldType.Size = New System.Drawing.Size(192, 21)
        Me.cmbFieldType.TabIndex = 9
        '
        'txtAliasLength
        '
        Me.txtAliasLength.Location = New System.Drawing.Point(99, 104)
        Me.txtAliasLength.Name = "txtAliasLength"
        Me.txtAliasLength.Size = New System.Drawing.Size(192, 20)
        Me.txtAliasLength.TabIndex = 8
        '
        'txtFieldLength
        '
        Me.txtFieldLength.Location = New System.Drawing.Point(99, 43)
        Me.txtFieldLength.Name = "txtFieldLength"
        Me.txtFieldLength.Size = New System.Drawing.Size(192, 20)
        Me.txtFieldLength.TabIndex = 6
        '
        'txtFieldName
        '
        Me.txtFieldName.Location = New System.Drawing.Point(99, 17)
        Me.txtFieldName.Name = "txtFieldName"
        Me.txtFieldName.Size = New System.Drawing.Size(192, 20)
        Me.txtFieldName.TabIndex = 5
        '
        'lblAliasLength
        '
        Me.lblAliasLength.AutoSize = True
        Me.lblAliasLength.Location = New System.Drawing.Point(16, 107)
        Me.lblAliasLength.Name = "lblAliasLength"
        Me.lblAliasLength.Size = New System.Drawing.Size(65, 13)
        Me.lblAliasLength.TabIndex = 4
        Me.lblAliasLength.Text = "Alias Length"
        '
        'chkLinkedToAlias
        '
        Me.chkLinkedToAlias.AutoSize = True
        Me.chkLinkedToAlias.Location = New System.Drawing.Point(16, 133)
        Me.chkLinkedToAlias.Name = "chkLinkedToAlias"
        Me.chkLinkedToAlias.Size = New System.Drawing.Size(99, 17)
        Me.chkLinkedToAlias.TabIndex = 3
        Me.chkLinkedToAlias.Text = "Linked To Alias"
        Me.chkLinkedToAlias.UseVisualStyleBackColor = True
        '
        'lblfieldType
        '
        Me.lblfieldType.AutoSize = True
        Me.lblfieldType.Location = New System.Drawing.Point(16, 75)
        Me.lblfieldType.Name = "lblfieldType"
        Me.lblfieldType.Size = New System.Drawing.Size(56, 13)
        Me.lblfieldType.TabIndex = 2
        Me.lblfieldType.Text = "Field Type"
        '
        'lblFieldLength
        '
        Me.lblFieldLength.AutoSize = True
        Me.lblFieldLength.Location = New System.Drawing.Point(16, 46)
        Me.lblFieldLength.Name = "lblFieldLength"
        Me.lblFieldLength.Size = New System.Drawing.Size(65, 13)
        Me.lblFieldLength.TabIndex = 1
        Me.lblFieldLength.Text = "Field Length"
        '
        'lblFieldName
        '
        Me.lblFieldName.AutoSize = True
        Me.lblFieldName.Location = New System.Drawing.Point(16, 20)
        Me.lblFieldName.Name = "lblFieldName"
        Me.lblFieldName.Size = New System.Drawing.Size(74, 13)
        Me.lblFieldName.TabIndex = 0
        Me.lblFieldName.Text = "Name Of Field"
        '
        'btnUpdate
        '
        Me.btnUpdate.Location = New System.Drawing.Point(142, 185)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(75, 23)
        Me.btnUpdate.TabIndex = 1
        Me.btnUpdate.Text = "Update"
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(231, 185)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmFieldDefinition
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(318, 213)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.grpDefinition)
        Me.Name = "frmFieldDefinition"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "New Field Definition"
        Me.grpDefinition.ResumeLayout(False)
        Me.grpDefinition.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpDefinition As System.Windows.Forms.GroupBox
    Friend WithEvents cmbFieldType As System.Windows.Forms.ComboBox
    Friend WithEvents txtAliasLength As System.Windows.Forms.TextBox
    Friend WithEvents txtFieldLength As System.Windows.Forms.TextBox
    Friend WithEvents txtFieldName As System.Windows.Forms.TextBox
    Friend WithEvents lblAliasLength As System.Windows.Forms.Label
    Friend WithEvents chkLinkedToAlias As System.Windows.Forms.CheckBox
    Friend WithEvents lblfieldType As System.Windows.Forms.Label
    Friend WithEvents lblFieldLength As System.Windows.Forms.Label
    Friend WithEvents lblFieldName As System.Windows.Forms.Label
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
