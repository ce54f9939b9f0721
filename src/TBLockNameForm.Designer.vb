<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TBLockNameForm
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
        Me.grpTitleBlock = New System.Windows.Forms.GroupBox()
        Me.lblName = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblLayoutName = New System.Windows.Forms.Label()
        Me.txtLayoutName = New System.Windows.Forms.TextBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.grpTitleBlock.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpTitleBlock
        '
        Me.grpTitleBlock.Controls.Add(Me.txtLayoutName)
        Me.grpTitleBlock.Controls.Add(Me.lblLayoutName)
        Me.grpTitleBlock.Controls.Add(Me.txtName)
        Me.grpTitleBlock.Controls.Add(Me.lblName)
        Me.grpTitleBlock.Location = New System.Drawing.Point(11, 10)
        Me.grpTitleBlock.Name = "grpTitleBlock"
        Me.grpTitleBlock.Size = New System.Drawing.Size(304, 76)
        Me.grpTitleBlock.TabIndex = 0
        Me.grpTitleBlock.TabStop = False
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(7, 24)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(60, 13)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Block Name"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(87, 21)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(211, 20)
        Me.txtName.TabIndex = 1
        '
        'lblLayoutName
        '
        Me.lblLayoutName.AutoSize = True
        Me.lblLayoutName.Location = New System.Drawing.Point(7, 54)
        Me.lblLayoutName.Name = "lblLayoutName"
        Me.lblLayoutName.Size = New System.Drawing.Size(60, 13)
        Me.lblLayoutName.TabIndex = 2
        Me.lblLayoutName.Text = "Layout"
        '
        'txtLayoutName
        '
        Me.txtLayoutName.ReadOnly = True
        Me.txtLayoutName.Location = New System.Drawing.Point(87, 51)
        Me.txtLayoutName.Name = "txtLayoutName"
        Me.txtLayoutName.Size = New System.Drawing.Size(211, 20)
        Me.txtLayoutName.TabIndex = 3
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(159, 92)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(240, 92)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'TBLockNameForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(327, 126)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.grpTitleBlock)
        Me.Name = "TBLockNameForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Title Block Name"
        Me.grpTitleBlock.ResumeLayout(False)
        Me.grpTitleBlock.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpTitleBlock As System.Windows.Forms.GroupBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblLayoutName As System.Windows.Forms.Label
    Friend WithEvents txtLayoutName As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
