<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTextSize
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
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.grpTextValue = New System.Windows.Forms.GroupBox()
        Me.txtTextValue = New System.Windows.Forms.TextBox()
        Me.lblTextValue = New System.Windows.Forms.Label()
        Me.grpTextValue.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(204, 80)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(285, 80)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'grpTextValue
        '
        Me.grpTextValue.Controls.Add(Me.txtTextValue)
        Me.grpTextValue.Controls.Add(Me.lblTextValue)
        Me.grpTextValue.Location = New System.Drawing.Point(12, 10)
        Me.grpTextValue.Name = "grpTextValue"
        Me.grpTextValue.Size = New System.Drawing.Size(348, 64)
        Me.grpTextValue.TabIndex = 2
        Me.grpTextValue.TabStop = False
        '
        'txtTextValue
        '
        Me.txtTextValue.Location = New System.Drawing.Point(70, 22)
        Me.txtTextValue.Name = "txtTextValue"
        Me.txtTextValue.Size = New System.Drawing.Size(258, 20)
        Me.txtTextValue.TabIndex = 1
        '
        'lblTextValue
        '
        Me.lblTextValue.AutoSize = True
        Me.lblTextValue.Location = New System.Drawing.Point(6, 25)
        Me.lblTextValue.Name = "lblTextValue"
        Me.lblTextValue.Size = New System.Drawing.Size(58, 13)
        Me.lblTextValue.TabIndex = 0
        Me.lblTextValue.Text = "Text Value"
        '
        'frmTextSize
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(372, 113)
        Me.Controls.Add(Me.grpTextValue)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Name = "frmTextSize"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmTextSize"
        Me.grpTextValue.ResumeLayout(False)
        Me.grpTextValue.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents grpTextValue As System.Windows.Forms.GroupBox
    Friend WithEvents txtTextValue As System.Windows.Forms.TextBox
    Friend WithEvents lblTextValue As System.Windows.Forms.Label
End Class
