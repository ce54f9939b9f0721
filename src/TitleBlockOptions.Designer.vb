<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TitleBlockOptions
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
        Me.lstNames = New System.Windows.Forms.ListView()
        Me.colName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.grpNames = New System.Windows.Forms.GroupBox()
        Me.btnImport = New System.Windows.Forms.Button()
        Me.cmdDeleteName = New System.Windows.Forms.Button()
        Me.cmdEditName = New System.Windows.Forms.Button()
        Me.cmdNewName = New System.Windows.Forms.Button()
        Me.grpAttributes = New System.Windows.Forms.GroupBox()
        Me.btnAttribImport = New System.Windows.Forms.Button()
        Me.cmdDeleteAttrib = New System.Windows.Forms.Button()
        Me.cmdEditAttrib = New System.Windows.Forms.Button()
        Me.cmdNewAttrib = New System.Windows.Forms.Button()
        Me.lstAttributes = New System.Windows.Forms.ListView()
        Me.colAttrib = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colDescription = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colRequired = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colDrawingName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.grpNames.SuspendLayout()
        Me.grpAttributes.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstNames
        '
        Me.lstNames.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstNames.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName})
        Me.lstNames.FullRowSelect = True
        Me.lstNames.HideSelection = False
        Me.lstNames.Location = New System.Drawing.Point(6, 19)
        Me.lstNames.MultiSelect = False
        Me.lstNames.Name = "lstNames"
        Me.lstNames.Size = New System.Drawing.Size(611, 185)
        Me.lstNames.TabIndex = 0
        Me.lstNames.UseCompatibleStateImageBehavior = False
        Me.lstNames.View = System.Windows.Forms.View.Details
        '
        'colName
        '
        Me.colName.Text = "Name"
        Me.colName.Width = 250
        '
        'grpNames
        '
        Me.grpNames.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpNames.Controls.Add(Me.btnImport)
        Me.grpNames.Controls.Add(Me.cmdDeleteName)
        Me.grpNames.Controls.Add(Me.lstNames)
        Me.grpNames.Controls.Add(Me.cmdEditName)
        Me.grpNames.Controls.Add(Me.cmdNewName)
        Me.grpNames.Location = New System.Drawing.Point(3, 3)
        Me.grpNames.Name = "grpNames"
        Me.grpNames.Size = New System.Drawing.Size(704, 210)
        Me.grpNames.TabIndex = 0
        Me.grpNames.TabStop = False
        Me.grpNames.Text = "Title Block Names"
        '
        'btnImport
        '
        Me.btnImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImport.Enabled = False
        Me.btnImport.Location = New System.Drawing.Point(623, 136)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(75, 23)
        Me.btnImport.TabIndex = 4
        Me.btnImport.Text = "Import"
        Me.btnImport.UseVisualStyleBackColor = True
        '
        'cmdDeleteName
        '
        Me.cmdDeleteName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDeleteName.Enabled = False
        Me.cmdDeleteName.Location = New System.Drawing.Point(623, 94)
        Me.cmdDeleteName.Name = "cmdDeleteName"
        Me.cmdDeleteName.Size = New System.Drawing.Size(75, 23)
        Me.cmdDeleteName.TabIndex = 3
        Me.cmdDeleteName.Text = "Delete"
        Me.cmdDeleteName.UseVisualStyleBackColor = True
        '
        'cmdEditName
        '
        Me.cmdEditName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEditName.Enabled = False
        Me.cmdEditName.Location = New System.Drawing.Point(623, 65)
        Me.cmdEditName.Name = "cmdEditName"
        Me.cmdEditName.Size = New System.Drawing.Size(75, 23)
        Me.cmdEditName.TabIndex = 2
        Me.cmdEditName.Text = "Edit"
        Me.cmdEditName.UseVisualStyleBackColor = True
        '
        'cmdNewName
        '
        Me.cmdNewName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdNewName.Enabled = False
        Me.cmdNewName.Location = New System.Drawing.Point(623, 36)
        Me.cmdNewName.Name = "cmdNewName"
        Me.cmdNewName.Size = New System.Drawing.Size(75, 23)
        Me.cmdNewName.TabIndex = 1
        Me.cmdNewName.Text = "New"
        Me.cmdNewName.UseVisualStyleBackColor = True
        '
        'grpAttributes
        '
        Me.grpAttributes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpAttributes.Controls.Add(Me.btnAttribImport)
        Me.grpAttributes.Controls.Add(Me.cmdDeleteAttrib)
        Me.grpAttributes.Controls.Add(Me.cmdEditAttrib)
        Me.grpAttributes.Controls.Add(Me.cmdNewAttrib)
        Me.grpAttributes.Controls.Add(Me.lstAttributes)
        Me.grpAttributes.Location = New System.Drawing.Point(3, 219)
        Me.grpAttributes.Name = "grpAttributes"
        Me.grpAttributes.Size = New System.Drawing.Size(704, 213)
        Me.grpAttributes.TabIndex = 1
        Me.grpAttributes.TabStop = False
        Me.grpAttributes.Text = "Attributes"
        '
        'btnAttribImport
        '
        Me.btnAttribImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAttribImport.Enabled = False
        Me.btnAttribImport.Location = New System.Drawing.Point(624, 148)
        Me.btnAttribImport.Name = "btnAttribImport"
        Me.btnAttribImport.Size = New System.Drawing.Size(75, 23)
        Me.btnAttribImport.TabIndex = 4
        Me.btnAttribImport.Text = "Import"
        Me.btnAttribImport.UseVisualStyleBackColor = True
        '
        'cmdDeleteAttrib
        '
        Me.cmdDeleteAttrib.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDeleteAttrib.Enabled = False
        Me.cmdDeleteAttrib.Location = New System.Drawing.Point(623, 99)
        Me.cmdDeleteAttrib.Name = "cmdDeleteAttrib"
        Me.cmdDeleteAttrib.Size = New System.Drawing.Size(75, 23)
        Me.cmdDeleteAttrib.TabIndex = 3
        Me.cmdDeleteAttrib.Text = "Delete"
        Me.cmdDeleteAttrib.UseVisualStyleBackColor = True
        '
        'cmdEditAttrib
        '
        Me.cmdEditAttrib.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEditAttrib.Enabled = False
        Me.cmdEditAttrib.Location = New System.Drawing.Point(623, 70)
        Me.cmdEditAttrib.Name = "cmdEditAttrib"
        Me.cmdEditAttrib.Size = New System.Drawing.Size(75, 23)
        Me.cmdEditAttrib.TabIndex = 2
        Me.cmdEditAttrib.Text = "Edit"
        Me.cmdEditAttrib.UseVisualStyleBackColor = True
        '
        'cmdNewAttrib
        '
        Me.cmdNewAttrib.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdNewAttrib.Enabled = False
        Me.cmdNewAttrib.Location = New System.Drawing.Point(623, 41)
        Me.cmdNewAttrib.Name = "cmdNewAttrib"
        Me.cmdNewAttrib.Size = New System.Drawing.Size(75, 23)
        Me.cmdNewAttrib.TabIndex = 1
        Me.cmdNewAttrib.Text = "New"
        Me.cmdNewAttrib.UseVisualStyleBackColor = True
        '
        'lstAttributes
        '
        Me.lstAttributes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstAttributes.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colAttrib, Me.colDescription, Me.colRequired, Me.colDrawingName})
        Me.lstAttributes.FullRowSelect = True
        Me.lstAttributes.HideSelection = False
        Me.lstAttributes.Location = New System.Drawing.Point(6, 19)
        Me.lstAttributes.MultiSelect = False
        Me.lstAttributes.Name = "lstAttributes"
        Me.lstAttributes.Size = New System.Drawing.Size(611, 188)
        Me.lstAttributes.TabIndex = 0
        Me.lstAttributes.UseCompatibleStateImageBehavior = False
        Me.lstAttributes.View = System.Windows.Forms.View.Details
        '
        'colAttrib
        '
        Me.colAttrib.Text = "Attribute"
        Me.colAttrib.Width = 150
        '
        'colDescription
        '
        Me.colDescription.Text = "Description"
        Me.colDescription.Width = 200
        '
        'colRequired
        '
        Me.colRequired.Text = "Required"
        '
        'colDrawingName
        '
        Me.colDrawingName.Text = "Match Drawing Name"
        Me.colDrawingName.Width = 200
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.DefaultExt = "*.txt"
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        Me.OpenFileDialog1.Filter = "Text File|*.txt"
        '
        'TitleBlockOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.Controls.Add(Me.grpAttributes)
        Me.Controls.Add(Me.grpNames)
        Me.Name = "TitleBlockOptions"
        Me.Size = New System.Drawing.Size(710, 435)
        Me.grpNames.ResumeLayout(False)
        Me.grpAttributes.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents lstNames As System.Windows.Forms.ListView
    Private WithEvents grpNames As System.Windows.Forms.GroupBox
    Private WithEvents grpAttributes As System.Windows.Forms.GroupBox
    Private WithEvents cmdDeleteAttrib As System.Windows.Forms.Button
    Private WithEvents cmdEditAttrib As System.Windows.Forms.Button
    Private WithEvents cmdDeleteName As System.Windows.Forms.Button
    Private WithEvents cmdEditName As System.Windows.Forms.Button
    Private WithEvents cmdNewName As System.Windows.Forms.Button
    Private WithEvents cmdNewAttrib As System.Windows.Forms.Button
    Private WithEvents lstAttributes As System.Windows.Forms.ListView
    Private WithEvents colName As System.Windows.Forms.ColumnHeader
    Private WithEvents colAttrib As System.Windows.Forms.ColumnHeader
    Private WithEvents colDescription As System.Windows.Forms.ColumnHeader
    Private WithEvents colRequired As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDrawingName As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnAttribImport As System.Windows.Forms.Button

End Class
