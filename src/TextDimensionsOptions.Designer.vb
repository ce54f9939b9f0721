<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TextDimensionsOptions
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.grpTextHeights = New System.Windows.Forms.GroupBox()
        Me.btnImport = New System.Windows.Forms.Button()
        Me.btnTHDelete = New System.Windows.Forms.Button()
        Me.btnTHEdit = New System.Windows.Forms.Button()
        Me.btnTHNew = New System.Windows.Forms.Button()
        Me.lbTextHeights = New System.Windows.Forms.ListBox()
        Me.grpTextWidths = New System.Windows.Forms.GroupBox()
        Me.btnTWDelete = New System.Windows.Forms.Button()
        Me.btnTWEdit = New System.Windows.Forms.Button()
        Me.btnTWNew = New System.Windows.Forms.Button()
        Me.lbTextWidths = New System.Windows.Forms.ListBox()
        Me.grpTextStyles = New System.Windows.Forms.GroupBox()
        Me.btnTSDelete = New System.Windows.Forms.Button()
        Me.btnTSEdit = New System.Windows.Forms.Button()
        Me.btnTSNew = New System.Windows.Forms.Button()
        Me.lbTextStyles = New System.Windows.Forms.ListBox()
        Me.grpTextFonts = New System.Windows.Forms.GroupBox()
        Me.btnTFDelete = New System.Windows.Forms.Button()
        Me.btnTFEdit = New System.Windows.Forms.Button()
        Me.btnTFNew = New System.Windows.Forms.Button()
        Me.lbTextFonts = New System.Windows.Forms.ListBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.DirectoryEntry1 = New System.DirectoryServices.DirectoryEntry()
        Me.grpTextHeights.SuspendLayout()
        Me.grpTextWidths.SuspendLayout()
        Me.grpTextStyles.SuspendLayout()
        Me.grpTextFonts.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpTextHeights
        '
        Me.grpTextHeights.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpTextHeights.Controls.Add(Me.btnImport)
        Me.grpTextHeights.Controls.Add(Me.btnTHDelete)
        Me.grpTextHeights.Controls.Add(Me.btnTHEdit)
        Me.grpTextHeights.Controls.Add(Me.btnTHNew)
        Me.grpTextHeights.Controls.Add(Me.lbTextHeights)
        Me.grpTextHeights.Location = New System.Drawing.Point(17, 16)
        Me.grpTextHeights.Name = "grpTextHeights"
        Me.grpTextHeights.Size = New System.Drawing.Size(559, 141)
        Me.grpTextHeights.TabIndex = 0
        Me.grpTextHeights.TabStop = False
        Me.grpTextHeights.Text = "Text Heights"
        '
        'btnImport
        '
        Me.btnImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImport.Location = New System.Drawing.Point(471, 112)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(75, 23)
        Me.btnImport.TabIndex = 4
        Me.btnImport.Text = "Import"
        Me.btnImport.UseVisualStyleBackColor = True
        '
        'btnTHDelete
        '
        Me.btnTHDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTHDelete.Location = New System.Drawing.Point(471, 79)
        Me.btnTHDelete.Name = "btnTHDelete"
        Me.btnTHDelete.Size = New System.Drawing.Size(75, 23)
        Me.btnTHDelete.TabIndex = 3
        Me.btnTHDelete.Text = "Delete"
        Me.btnTHDelete.UseVisualStyleBackColor = True
        '
        'btnTHEdit
        '
        Me.btnTHEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTHEdit.Location = New System.Drawing.Point(471, 50)
        Me.btnTHEdit.Name = "btnTHEdit"
        Me.btnTHEdit.Size = New System.Drawing.Size(75, 23)
        Me.btnTHEdit.TabIndex = 2
        Me.btnTHEdit.Text = "Edit"
        Me.btnTHEdit.UseVisualStyleBackColor = True
        '
        'btnTHNew
        '
        Me.btnTHNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTHNew.Location = New System.Drawing.Point(471, 21)
        Me.btnTHNew.Name = "btnTHNew"
        Me.btnTHNew.Size = New System.Drawing.Size(75, 23)
        Me.btnTHNew.TabIndex = 1
        Me.btnTHNew.Text = "New"
        Me.btnTHNew.UseVisualStyleBackColor = True
        '
        'lbTextHeights
        '
        Me.lbTextHeights.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbTextHeights.FormattingEnabled = True
        Me.lbTextHeights.Location = New System.Drawing.Point(16, 21)
        Me.lbTextHeights.Name = "lbTextHeights"
        Me.lbTextHeights.Size = New System.Drawing.Size(438, 108)
        Me.lbTextHeights.Sorted = True
        Me.lbTextHeights.TabIndex = 0
        '
        'grpTextWidths
        '
        Me.grpTextWidths.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpTextWidths.Controls.Add(Me.btnTWDelete)
        Me.grpTextWidths.Controls.Add(Me.btnTWEdit)
        Me.grpTextWidths.Controls.Add(Me.btnTWNew)
        Me.grpTextWidths.Controls.Add(Me.lbTextWidths)
        Me.grpTextWidths.Location = New System.Drawing.Point(17, 163)
        Me.grpTextWidths.Name = "grpTextWidths"
        Me.grpTextWidths.Size = New System.Drawing.Size(559, 137)
        Me.grpTextWidths.TabIndex = 1
        Me.grpTextWidths.TabStop = False
        Me.grpTextWidths.Text = "Text Widths"
        '
        'btnTWDelete
        '
        Me.btnTWDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTWDelete.Location = New System.Drawing.Point(471, 78)
        Me.btnTWDelete.Name = "btnTWDelete"
        Me.btnTWDelete.Size = New System.Drawing.Size(75, 23)
        Me.btnTWDelete.TabIndex = 3
        Me.btnTWDelete.Text = "Delete"
        Me.btnTWDelete.UseVisualStyleBackColor = True
        '
        'btnTWEdit
        '
        Me.btnTWEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTWEdit.Location = New System.Drawing.Point(471, 49)
        Me.btnTWEdit.Name = "btnTWEdit"
        Me.btnTWEdit.Size = New System.Drawing.Size(75, 23)
        Me.btnTWEdit.TabIndex = 2
        Me.btnTWEdit.Text = "Edit"
        Me.btnTWEdit.UseVisualStyleBackColor = True
        '
        'btnTWNew
        '
        Me.btnTWNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTWNew.Location = New System.Drawing.Point(471, 19)
        Me.btnTWNew.Name = "btnTWNew"
        Me.btnTWNew.Size = New System.Drawing.Size(75, 23)
        Me.btnTWNew.TabIndex = 1
        Me.btnTWNew.Text = "New"
        Me.btnTWNew.UseVisualStyleBackColor = True
        '
        'lbTextWidths
        '
        Me.lbTextWidths.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbTextWidths.FormattingEnabled = True
        Me.lbTextWidths.Location = New System.Drawing.Point(16, 19)
        Me.lbTextWidths.Name = "lbTextWidths"
        Me.lbTextWidths.Size = New System.Drawing.Size(438, 108)
        Me.lbTextWidths.Sorted = True
        Me.lbTextWidths.TabIndex = 0
        '
        'grpTextStyles
        '
        Me.grpTextStyles.Controls.Add(Me.btnTSDelete)
        Me.grpTextStyles.Controls.Add(Me.btnTSEdit)
        Me.grpTextStyles.Controls.Add(Me.btnTSNew)
        Me.grpTextStyles.Controls.Add(Me.lbTextStyles)
        Me.grpTextStyles.Location = New System.Drawing.Point(11, 306)
        Me.grpTextStyles.Name = "grpTextStyles"
        Me.grpTextStyles.Size = New System.Drawing.Size(270, 138)
        Me.grpTextStyles.TabIndex = 2
        Me.grpTextStyles.TabStop = False
        Me.grpTextStyles.Text = "Text Styles"
        '
        'btnTSDelete
        '
        Me.btnTSDelete.Location = New System.Drawing.Point(205, 77)
        Me.btnTSDelete.Name = "btnTSDelete"
        Me.btnTSDelete.Size = New System.Drawing.Size(59, 23)
        Me.btnTSDelete.TabIndex = 3
        Me.btnTSDelete.Text = "Delete"
        Me.btnTSDelete.UseVisualStyleBackColor = True
        '
        'btnTSEdit
        '
        Me.btnTSEdit.Location = New System.Drawing.Point(205, 48)
        Me.btnTSEdit.Name = "btnTSEdit"
        Me.btnTSEdit.Size = New System.Drawing.Size(59, 23)
        Me.btnTSEdit.TabIndex = 2
        Me.btnTSEdit.Text = "Edit"
        Me.btnTSEdit.UseVisualStyleBackColor = True
        '
        'btnTSNew
        '
        Me.btnTSNew.Location = New System.Drawing.Point(205, 19)
        Me.btnTSNew.Name = "btnTSNew"
        Me.btnTSNew.Size = New System.Drawing.Size(59, 23)
        Me.btnTSNew.TabIndex = 1
        Me.btnTSNew.Text = "New"
        Me.btnTSNew.UseVisualStyleBackColor = True
        '
        'lbTextStyles
        '
        Me.lbTextStyles.FormattingEnabled = True
        Me.lbTextStyles.Location = New System.Drawing.Point(9, 17)
        Me.lbTextStyles.Name = "lbTextStyles"
        Me.lbTextStyles.Size = New System.Drawing.Size(190, 108)
        Me.lbTextStyles.Sorted = True
        Me.lbTextStyles.TabIndex = 0
        '
        'grpTextFonts
        '
        Me.grpTextFonts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpTextFonts.Controls.Add(Me.btnTFDelete)
        Me.grpTextFonts.Controls.Add(Me.btnTFEdit)
        Me.grpTextFonts.Controls.Add(Me.btnTFNew)
        Me.grpTextFonts.Controls.Add(Me.lbTextFonts)
        Me.grpTextFonts.Location = New System.Drawing.Point(287, 306)
        Me.grpTextFonts.Name = "grpTextFonts"
        Me.grpTextFonts.Size = New System.Drawing.Size(289, 138)
        Me.grpTextFonts.TabIndex = 3
        Me.grpTextFonts.TabStop = False
        Me.grpTextFonts.Text = "Text Fonts"
        '
        'btnTFDelete
        '
        Me.btnTFDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTFDelete.Location = New System.Drawing.Point(215, 78)
        Me.btnTFDelete.Name = "btnTFDelete"
        Me.btnTFDelete.Size = New System.Drawing.Size(61, 23)
        Me.btnTFDelete.TabIndex = 3
        Me.btnTFDelete.Text = "Delete"
        Me.btnTFDelete.UseVisualStyleBackColor = True
        '
        'btnTFEdit
        '
        Me.btnTFEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTFEdit.Location = New System.Drawing.Point(215, 49)
        Me.btnTFEdit.Name = "btnTFEdit"
        Me.btnTFEdit.Size = New System.Drawing.Size(61, 23)
        Me.btnTFEdit.TabIndex = 2
        Me.btnTFEdit.Text = "Edit"
        Me.btnTFEdit.UseVisualStyleBackColor = True
        '
        'btnTFNew
        '
        Me.btnTFNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTFNew.Location = New System.Drawing.Point(215, 20)
        Me.btnTFNew.Name = "btnTFNew"
        Me.btnTFNew.Size = New System.Drawing.Size(61, 23)
        Me.btnTFNew.TabIndex = 1
        Me.btnTFNew.Text = "New"
        Me.btnTFNew.UseVisualStyleBackColor = True
        '
        'lbTextFonts
        '
        Me.lbTextFonts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbTextFonts.FormattingEnabled = True
        Me.lbTextFonts.Location = New System.Drawing.Point(6, 20)
        Me.lbTextFonts.Name = "lbTextFonts"
        Me.lbTextFonts.Size = New System.Drawing.Size(203, 108)
        Me.lbTextFonts.Sorted = True
        Me.lbTextFonts.TabIndex = 0
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'TextDimensionsOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.Controls.Add(Me.grpTextFonts)
        Me.Controls.Add(Me.grpTextStyles)
        Me.Controls.Add(Me.grpTextWidths)
        Me.Controls.Add(Me.grpTextHeights)
        Me.Name = "TextDimensionsOptions"
        Me.Size = New System.Drawing.Size(579, 450)
        Me.grpTextHeights.ResumeLayout(False)
        Me.grpTextWidths.ResumeLayout(False)
        Me.grpTextStyles.ResumeLayout(False)
        Me.grpTextFonts.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpTextHeights As System.Windows.Forms.GroupBox
    Friend WithEvents btnTHDelete As System.Windows.Forms.Button
    Friend WithEvents btnTHEdit As System.Windows.Forms.Button
    Friend WithEvents btnTHNew As System.Windows.Forms.Button
    Friend WithEvents lbTextHeights As System.Windows.Forms.ListBox
    Friend WithEvents grpTextWidths As System.Windows.Forms.GroupBox
    Friend WithEvents btnTWDelete As System.Windows.Forms.Button
    Friend WithEvents btnTWEdit As System.Windows.Forms.Button
    Friend WithEvents btnTWNew As System.Windows.Forms.Button
    Friend WithEvents lbTextWidths As System.Windows.Forms.ListBox
    Friend WithEvents grpTextStyles As System.Windows.Forms.GroupBox
    Friend WithEvents btnTSDelete As System.Windows.Forms.Button
    Friend WithEvents btnTSEdit As System.Windows.Forms.Button
    Friend WithEvents btnTSNew As System.Windows.Forms.Button
    Friend WithEvents lbTextStyles As System.Windows.Forms.ListBox
    Friend WithEvents grpTextFonts As System.Windows.Forms.GroupBox
    Friend WithEvents btnTFDelete As System.Windows.Forms.Button
    Friend WithEvents btnTFEdit As System.Windows.Forms.Button
    Friend WithEvents btnTFNew As System.Windows.Forms.Button
    Friend WithEvents lbTextFonts As System.Windows.Forms.ListBox
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents DirectoryEntry1 As System.DirectoryServices.DirectoryEntry

End Class
