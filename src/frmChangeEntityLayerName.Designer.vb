<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChangeEntityLayerName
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
        Me.lblOldLayerName = New System.Windows.Forms.Label()
        Me.lblLayerDefinitions = New System.Windows.Forms.Label()
        Me.lblNewLayerName = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnChange = New System.Windows.Forms.Button()
        Me.txtOldLayerName = New System.Windows.Forms.TextBox()
        Me.cmbDefinitions = New System.Windows.Forms.ComboBox()
        Me.txtNewLayerName = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'lblOldLayerName
        '
        Me.lblOldLayerName.AutoSize = True
        Me.lblOldLayerName.Location = New System.Drawing.Point(13, 13)
        Me.lblOldLayerName.Name = "lblOldLayerName"
        Me.lblOldLayerName.Size = New System.Drawing.Size(83, 13)
        Me.lblOldLayerName.TabIndex = 0
        Me.lblOldLayerName.Text = "Old Layer Name"
        '
        'lblLayerDefinitions
        '
        Me.lblLayerDefinitions.AutoSize = True
        Me.lblLayerDefinitions.Location = New System.Drawing.Point(13, 38)
        Me.lblLayerDefinitions.Name = "lblLayerDefinitions"
        Me.lblLayerDefinitions.Size = New System.Drawing.Size(84, 13)
        Me.lblLayerDefinitions.TabIndex = 1
        Me.lblLayerDefinitions.Text = "Available Layers"
        '
        'lblNewLayerName
        '
        Me.lblNewLayerName.AutoSize = True
        Me.lblNewLayerName.Location = New System.Drawing.Point(13, 63)
        Me.lblNewLayerName.Name = "lblNewLayerName"
        Me.lblNewLayerName.Size = New System.Drawing.Size(64, 13)
        Me.lblNewLayerName.TabIndex = 2
        Me.lblNewLayerName.Text = "Layer Name"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(21, 103)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnChange
        '
        Me.btnChange.Location = New System.Drawing.Point(292, 103)
        Me.btnChange.Name = "btnChange"
        Me.btnChange.Size = New System.Drawing.Size(75, 23)
        Me.btnChange.TabIndex = 4
        Me.btnChange.Text = "Change"
        Me.btnChange.UseVisualStyleBackColor = True
        '
        'txtOldLayerName
        '
        Me.txtOldLayerName.Location = New System.Drawing.Point(146, 10)
        Me.txtOldLayerName.Name = "txtOldLayerName"
        Me.txtOldLayerName.ReadOnly = True
        Me.txtOldLayerName.Size = New System.Drawing.Size(221, 20)
        Me.txtOldLayerName.TabIndex = 5
        '
        'cmbDefinitions
        '
        Me.cmbDefinitions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDefinitions.FormattingEnabled = True
        Me.cmbDefinitions.Location = New System.Drawing.Point(146, 35)
        Me.cmbDefinitions.Name = "cmbDefinitions"
        Me.cmbDefinitions.Size = New System.Drawing.Size(221, 21)
        Me.cmbDefinitions.TabIndex = 6
        '
        'txtNewLayerName
        '
        Me.txtNewLayerName.Location = New System.Drawing.Point(146, 60)
        Me.txtNewLayerName.Name = "txtNewLayerName"
        Me.txtNewLayerName.Size = New System.Drawing.Size(221, 20)
        Me.txtNewLayerName.TabIndex = 7
        '
        'frmChangeEntityLayerName
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(379, 143)
        Me.Controls.Add(Me.txtNewLayerName)
        Me.Controls.Add(Me.cmbDefinitions)
        Me.Controls.Add(Me.txtOldLayerName)
        Me.Controls.Add(Me.btnChange)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblNewLayerName)
        Me.Controls.Add(Me.lblLayerDefinitions)
        Me.Controls.Add(Me.lblOldLayerName)
        Me.Name = "frmChangeEntityLayerName"
        Me.Text = "Change Entity Layer Name"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblOldLayerName As System.Windows.Forms.Label
    Friend WithEvents lblLayerDefinitions As System.Windows.Forms.Label
    Friend WithEvents lblNewLayerName As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnChange As System.Windows.Forms.Button
    Friend WithEvents txtOldLayerName As System.Windows.Forms.TextBox
    Friend WithEvents cmbDefinitions As System.Windows.Forms.ComboBox
    Friend WithEvents txtNewLayerName As System.Windows.Forms.TextBox
End Class
