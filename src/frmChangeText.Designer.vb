<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmChangeText
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lblTextLabel = New System.Windows.Forms.Label()
        Me.cmbTextValues = New System.Windows.Forms.ComboBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnChange = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblTextLabel
        '
        Me.lblTextLabel.AutoSize = True
        Me.lblTextLabel.Location = New System.Drawing.Point(13, 34)
        Me.lblTextLabel.Name = "lblTextLabel"
        Me.lblTextLabel.Size = New System.Drawing.Size(64, 13)
        Me.lblTextLabel.TabIndex = 0
        Me.lblTextLabel.Text = "Text Widths"
        '
        'cmbTextValues
        '
        Me.cmbTextValues.FormattingEnabled = True
        Me.cmbTextValues.Location = New System.Drawing.Point(94, 31)
        Me.cmbTextValues.Name = "cmbTextValues"
        Me.cmbTextValues.Size = New System.Drawing.Size(194, 21)
        Me.cmbTextValues.TabIndex = 1
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(16, 102)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnChange
        '
        Me.btnChange.Location = New System.Drawing.Point(213, 102)
        Me.btnChange.Name = "btnChange"
        Me.btnChange.Size = New System.Drawing.Size(75, 23)
        Me.btnChange.TabIndex = 3
        Me.btnChange.Text = "Change"
        Me.btnChange.UseVisualStyleBackColor = True
        '
        'frmChangeText
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(307, 146)
        Me.Controls.Add(Me.btnChange)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.cmbTextValues)
        Me.Controls.Add(Me.lblTextLabel)
        Me.Name = "frmChangeText"
        Me.Text = "Change Text"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblTextLabel As Label
    Friend WithEvents cmbTextValues As ComboBox
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnChange As Button
End Class
