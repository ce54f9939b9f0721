<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChangeLayerName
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
        Me.lblNewLayerName = New System.Windows.Forms.Label()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.txtOldLayerName = New System.Windows.Forms.TextBox()
        Me.txtNewLayerName = New System.Windows.Forms.TextBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnChange = New System.Windows.Forms.Button()
        Me.lblOptions = New System.Windows.Forms.ListBox()
        Me.lvwValues = New System.Windows.Forms.ListView()
        Me.chLayerValue = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chDescription = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.SuspendLayout()
        '
        'lblOldLayerName
        '
        Me.lblOldLayerName.AutoSize = True
        Me.lblOldLayerName.Location = New System.Drawing.Point(12, 22)
        Me.lblOldLayerName.Name = "lblOldLayerName"
        Me.lblOldLayerName.Size = New System.Drawing.Size(95, 13)
        Me.lblOldLayerName.TabIndex = 0
        Me.lblOldLayerName.Text = "Old Layer Name  : "
        '
        'lblNewLayerName
        '
        Me.lblNewLayerName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblNewLayerName.AutoSize = True
        Me.lblNewLayerName.Location = New System.Drawing.Point(12, 296)
        Me.lblNewLayerName.Name = "lblNewLayerName"
        Me.lblNewLayerName.Size = New System.Drawing.Size(95, 13)
        Me.lblNewLayerName.TabIndex = 1
        Me.lblNewLayerName.Text = "New Layer Name :"
        '
        'lblMessage
        '
        Me.lblMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblMessage.AutoSize = True
        Me.lblMessage.ForeColor = System.Drawing.Color.DarkRed
        Me.lblMessage.Location = New System.Drawing.Point(12, 272)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(50, 13)
        Me.lblMessage.TabIndex = 2
        Me.lblMessage.Text = "Message"
        '
        'txtOldLayerName
        '
        Me.txtOldLayerName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOldLayerName.Location = New System.Drawing.Point(113, 19)
        Me.txtOldLayerName.Name = "txtOldLayerName"
        Me.txtOldLayerName.ReadOnly = True
        Me.txtOldLayerName.Size = New System.Drawing.Size(408, 20)
        Me.txtOldLayerName.TabIndex = 3
        '
        'txtNewLayerName
        '
        Me.txtNewLayerName.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNewLayerName.Location = New System.Drawing.Point(113, 293)
        Me.txtNewLayerName.Name = "txtNewLayerName"
        Me.txtNewLayerName.Size = New System.Drawing.Size(408, 20)
        Me.txtNewLayerName.TabIndex = 4
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(342, 335)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnChange
        '
        Me.btnChange.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnChange.Location = New System.Drawing.Point(445, 335)
        Me.btnChange.Name = "btnChange"
        Me.btnChange.Size = New System.Drawing.Size(75, 23)
        Me.btnChange.TabIndex = 6
        Me.btnChange.Text = "Change"
        Me.btnChange.UseVisualStyleBackColor = True
        '
        'lblOptions
        '
        Me.lblOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblOptions.FormattingEnabled = True
        Me.lblOptions.Location = New System.Drawing.Point(15, 45)
        Me.lblOptions.Name = "lblOptions"
        Me.lblOptions.Size = New System.Drawing.Size(135, 199)
        Me.lblOptions.TabIndex = 7
        '
        'lvwValues
        '
        Me.lvwValues.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvwValues.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chLayerValue, Me.chDescription})
        Me.lvwValues.Location = New System.Drawing.Point(156, 46)
        Me.lvwValues.MultiSelect = False
        Me.lvwValues.Name = "lvwValues"
        Me.lvwValues.Size = New System.Drawing.Size(361, 198)
        Me.lvwValues.TabIndex = 8
        Me.lvwValues.UseCompatibleStateImageBehavior = False
        Me.lvwValues.View = System.Windows.Forms.View.Details
        '
        'chLayerValue
        '
        Me.chLayerValue.Text = "Layer Value"
        Me.chLayerValue.Width = 103
        '
        'chDescription
        '
        Me.chDescription.Text = "Description"
        Me.chDescription.Width = 249
        '
        'frmChangeLayerName
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(529, 372)
        Me.Controls.Add(Me.lvwValues)
        Me.Controls.Add(Me.lblOptions)
        Me.Controls.Add(Me.btnChange)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.txtNewLayerName)
        Me.Controls.Add(Me.txtOldLayerName)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.lblNewLayerName)
        Me.Controls.Add(Me.lblOldLayerName)
        Me.Name = "frmChangeLayerName"
        Me.Text = "Change Layer Name"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblOldLayerName As System.Windows.Forms.Label
    Friend WithEvents lblNewLayerName As System.Windows.Forms.Label
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents txtOldLayerName As System.Windows.Forms.TextBox
    Friend WithEvents txtNewLayerName As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnChange As System.Windows.Forms.Button
    Friend WithEvents lblOptions As System.Windows.Forms.ListBox
    Friend WithEvents lvwValues As System.Windows.Forms.ListView
    Friend WithEvents chLayerValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents chDescription As System.Windows.Forms.ColumnHeader
End Class
