<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLayerExceptions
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
        Me.grpLayerException = New System.Windows.Forms.GroupBox()
        Me.lblLayerName = New System.Windows.Forms.Label()
        Me.txtLayerName = New System.Windows.Forms.TextBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.grpLayerException.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpLayerException
        '
        Me.grpLayerException.Controls.Add(Me.txtLayerName)
        Me.grpLayerException.Controls.Add(Me.lblLayerName)
        Me.grpLayerException.Location = New System.Drawing.Point(11, 10)
        Me.grpLayerException.Name = "grpLayerException"
        Me.grpLayerException.Size = New System.Drawing.Size(304, 68)
        Me.grpLayerException.TabIndex = 0
        Me.grpLayerException.TabStop = False
        '
        'lblLayerName
        '
        Me.lblLayerName.AutoSize = True
        Me.lblLayerName.Location = New System.Drawing.Point(7, 31)
        Me.lblLayerName.Name = "lblLayerName"
        Me.lblLayerName.Size = New System.Drawing.Size(64, 13)
        Me.lblLayerName.TabIndex = 0
        Me.lblLayerName.Text = "Layer Name"
        '
        'txtLayerName
        '
        Me.txtLayerName.Location = New System.Drawing.Point(87, 31)
        Me.txtLayerName.Name = "txtLayerName"
        Me.txtLayerName.Size = New System.Drawing.Size(211, 20)
        Me.txtLayerName.TabIndex = 1
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(159, 84)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(240, 84)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmLayerExceptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(327, 118)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.grpLayerException)
        Me.Name = "frmLayerExceptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Layer Exceptions"
        Me.grpLayerException.ResumeLayout(False)
        Me.grpLayerException.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpLayerException As System.Windows.Forms.GroupBox
    Friend WithEvents txtLayerName As System.Windows.Forms.TextBox
    Friend WithEvents lblLayerName As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
