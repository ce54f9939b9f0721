<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TBlockAttribForm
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
        Me.grpAttribute = New System.Windows.Forms.GroupBox()
        Me.lblName = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.chkRequired = New System.Windows.Forms.CheckBox()
        Me.chkMatchDrawingName = New System.Windows.Forms.CheckBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.grpAttribute.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpAttribute
        '
        Me.grpAttribute.Controls.Add(Me.chkMatchDrawingName)
        Me.grpAttribute.Controls.Add(Me.chkRequired)
        Me.grpAttribute.Controls.Add(Me.txtDescription)
        Me.grpAttribute.Controls.Add(Me.lblDescription)
        Me.grpAttribute.Controls.Add(Me.txtName)
        Me.grpAttribute.Controls.Add(Me.lblName)
        Me.grpAttribute.Location = New System.Drawing.Point(11, 10)
        Me.grpAttribute.Name = "grpAttribute"
        Me.grpAttribute.Size = New System.Drawing.Size(304, 136)
        Me.grpAttribute.TabIndex = 0
        Me.grpAttribute.TabStop = False
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(7, 24)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(60, 13)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Attribute"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(87, 21)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(211, 20)
        Me.txtName.TabIndex = 1
        '
        'lblDescription
        '
        Me.lblDescription.AutoSize = True
        Me.lblDescription.Location = New System.Drawing.Point(7, 54)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(60, 13)
        Me.lblDescription.TabIndex = 2
        Me.lblDescription.Text = "Description"
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(87, 51)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(211, 20)
        Me.txtDescription.TabIndex = 3
        '
        'chkRequired
        '
        Me.chkRequired.AutoSize = True
        Me.chkRequired.Location = New System.Drawing.Point(87, 83)
        Me.chkRequired.Name = "chkRequired"
        Me.chkRequired.Size = New System.Drawing.Size(150, 17)
        Me.chkRequired.TabIndex = 4
        Me.chkRequired.Text = "Required"
        Me.chkRequired.UseVisualStyleBackColor = True
        '
        'chkMatchDrawingName
        '
        Me.chkMatchDrawingName.AutoSize = True
        Me.chkMatchDrawingName.Location = New System.Drawing.Point(87, 113)
        Me.chkMatchDrawingName.Name = "chkMatchDrawingName"
        Me.chkMatchDrawingName.Size = New System.Drawing.Size(150, 17)
        Me.chkMatchDrawingName.TabIndex = 5
        Me.chkMatchDrawingName.Text = "Matches drawing name"
        Me.chkMatchDrawingName.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(159, 152)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(240, 152)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'TBlockAttribForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(327, 186)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.grpAttribute)
        Me.Name = "TBlockAttribForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Title Block Attribute"
        Me.grpAttribute.ResumeLayout(False)
        Me.grpAttribute.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpAttribute As System.Windows.Forms.GroupBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents chkRequired As System.Windows.Forms.CheckBox
    Friend WithEvents chkMatchDrawingName As System.Windows.Forms.CheckBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
