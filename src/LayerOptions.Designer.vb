<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LayerOptions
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
        Me.grpFieldLayout = New System.Windows.Forms.GroupBox()
        Me.btnImportFieldTypes = New System.Windows.Forms.Button()
        Me.btnFieldDelete = New System.Windows.Forms.Button()
        Me.btnFieldEdit = New System.Windows.Forms.Button()
        Me.btnFieldNew = New System.Windows.Forms.Button()
        Me.lvwFieldLayout = New System.Windows.Forms.ListView()
        Me.chName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chLength = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chAlias = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chAliasLength = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.grpFieldValues = New System.Windows.Forms.GroupBox()
        Me.btnImportFieldValues = New System.Windows.Forms.Button()
        Me.btnFieldValueDelete = New System.Windows.Forms.Button()
        Me.btnFieldValueEdit = New System.Windows.Forms.Button()
        Me.btnFieldValueNew = New System.Windows.Forms.Button()
        Me.lvwFieldValues = New System.Windows.Forms.ListView()
        Me.chValue = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chFVAlias = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chFVDesc = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lbFieldValueTypes = New System.Windows.Forms.ListBox()
        Me.grpExceptions = New System.Windows.Forms.GroupBox()
        Me.btnImportExceptions = New System.Windows.Forms.Button()
        Me.btnExceptionDelete = New System.Windows.Forms.Button()
        Me.btnExceptionEdit = New System.Windows.Forms.Button()
        Me.btnExceptionNew = New System.Windows.Forms.Button()
        Me.lvwExceptions = New System.Windows.Forms.ListView()
        Me.chLayerName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.grpRequirement = New System.Windows.Forms.GroupBox()
        Me.rbReqNotAllowed = New System.Windows.Forms.RadioButton()
        Me.rbReqNotValidated = New System.Windows.Forms.RadioButton()
        Me.rbReqValidated = New System.Windows.Forms.RadioButton()
        Me.rbReqEnforce = New System.Windows.Forms.RadioButton()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.grpFieldLayout.SuspendLayout()
        Me.grpFieldValues.SuspendLayout()
        Me.grpExceptions.SuspendLayout()
        Me.grpRequirement.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpFieldLayout
        '
        Me.grpFieldLayout.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpFieldLayout.Controls.Add(Me.btnImportFieldTypes)
        Me.grpFieldLayout.Controls.Add(Me.btnFieldDelete)
        Me.grpFieldLayout.Controls.Add(Me.btnFieldEdit)
        Me.grpFieldLayout.Controls.Add(Me.btnFieldNew)
        Me.grpFieldLayout.Controls.Add(Me.lvwFieldLayout)
        Me.grpFieldLayout.Location = New System.Drawing.Point(15, 22)
        Me.grpFieldLayout.Name = "grpFieldLayout"
        Me.grpFieldLayout.Size = New System.Drawing.Size(572, 206)
        Me.grpFieldLayout.TabIndex = 0
        Me.grpFieldLayout.TabStop = False
        Me.grpFieldLayout.Text = "Field Layout"
        '
        'btnImportFieldTypes
        '
        Me.btnImportFieldTypes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImportFieldTypes.Location = New System.Drawing.Point(452, 123)
        Me.btnImportFieldTypes.Name = "btnImportFieldTypes"
        Me.btnImportFieldTypes.Size = New System.Drawing.Size(75, 23)
        Me.btnImportFieldTypes.TabIndex = 4
        Me.btnImportFieldTypes.Text = "Import"
        Me.btnImportFieldTypes.UseVisualStyleBackColor = True
        '
        'btnFieldDelete
        '
        Me.btnFieldDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFieldDelete.Location = New System.Drawing.Point(452, 80)
        Me.btnFieldDelete.Name = "btnFieldDelete"
        Me.btnFieldDelete.Size = New System.Drawing.Size(75, 23)
        Me.btnFieldDelete.TabIndex = 3
        Me.btnFieldDelete.Text = "Delete"
        Me.btnFieldDelete.UseVisualStyleBackColor = True
        '
        'btnFieldEdit
        '
        Me.btnFieldEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFieldEdit.Location = New System.Drawing.Point(452, 50)
        Me.btnFieldEdit.Name = "btnFieldEdit"
        Me.btnFieldEdit.Size = New System.Drawing.Size(75, 23)
        Me.btnFieldEdit.TabIndex = 2
        Me.btnFieldEdit.Text = "Edit"
        Me.btnFieldEdit.UseVisualStyleBackColor = True
        '
        'btnFieldNew
        '
        Me.btnFieldNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFieldNew.Location = New System.Drawing.Point(452, 20)
        Me.btnFieldNew.Name = "btnFieldNew"
        Me.btnFieldNew.Size = New System.Drawing.Size(75, 23)
        Me.btnFieldNew.TabIndex = 1
        Me.btnFieldNew.Text = "New"
        Me.btnFieldNew.UseVisualStyleBackColor = True
        '
        'lvwFieldLayout
        '
        Me.lvwFieldLayout.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvwFieldLayout.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chName, Me.chLength, Me.chType, Me.chAlias, Me.chAliasLength})
        Me.lvwFieldLayout.FullRowSelect = True
        Me.lvwFieldLayout.HideSelection = False
        Me.lvwFieldLayout.Location = New System.Drawing.Point(6, 19)
        Me.lvwFieldLayout.Name = "lvwFieldLayout"
        Me.lvwFieldLayout.Size = New System.Drawing.Size(426, 177)
        Me.lvwFieldLayout.TabIndex = 0
        Me.lvwFieldLayout.UseCompatibleStateImageBehavior = False
        Me.lvwFieldLayout.View = System.Windows.Forms.View.Details
        '
        'chName
        '
        Me.chName.Text = "Name"
        Me.chName.Width = 121
        '
        'chLength
        '
        Me.chLength.Text = "Length"
        '
        'chType
        '
        Me.chType.Text = "Type"
        Me.chType.Width = 112
        '
        'chAlias
        '
        Me.chAlias.Text = "Alias"
        Me.chAlias.Width = 59
        '
        'chAliasLength
        '
        Me.chAliasLength.Text = "Alias Length"
        Me.chAliasLength.Width = 70
        '
        'grpFieldValues
        '
        Me.grpFieldValues.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpFieldValues.Controls.Add(Me.btnImportFieldValues)
        Me.grpFieldValues.Controls.Add(Me.btnFieldValueDelete)
        Me.grpFieldValues.Controls.Add(Me.btnFieldValueEdit)
        Me.grpFieldValues.Controls.Add(Me.btnFieldValueNew)
        Me.grpFieldValues.Controls.Add(Me.lvwFieldValues)
        Me.grpFieldValues.Controls.Add(Me.lbFieldValueTypes)
        Me.grpFieldValues.Location = New System.Drawing.Point(21, 234)
        Me.grpFieldValues.Name = "grpFieldValues"
        Me.grpFieldValues.Size = New System.Drawing.Size(566, 183)
        Me.grpFieldValues.TabIndex = 1
        Me.grpFieldValues.TabStop = False
        Me.grpFieldValues.Text = "Field Values"
        '
        'btnImportFieldValues
        '
        Me.btnImportFieldValues.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImportFieldValues.Location = New System.Drawing.Point(446, 132)
        Me.btnImportFieldValues.Name = "btnImportFieldValues"
        Me.btnImportFieldValues.Size = New System.Drawing.Size(75, 23)
        Me.btnImportFieldValues.TabIndex = 5
        Me.btnImportFieldValues.Text = "Import"
        Me.btnImportFieldValues.UseVisualStyleBackColor = True
        '
        'btnFieldValueDelete
        '
        Me.btnFieldValueDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFieldValueDelete.Location = New System.Drawing.Point(446, 89)
        Me.btnFieldValueDelete.Name = "btnFieldValueDelete"
        Me.btnFieldValueDelete.Size = New System.Drawing.Size(75, 23)
        Me.btnFieldValueDelete.TabIndex = 4
        Me.btnFieldValueDelete.Text = "Delete"
        Me.btnFieldValueDelete.UseVisualStyleBackColor = True
        '
        'btnFieldValueEdit
        '
        Me.btnFieldValueEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFieldValueEdit.Location = New System.Drawing.Point(446, 60)
        Me.btnFieldValueEdit.Name = "btnFieldValueEdit"
        Me.btnFieldValueEdit.Size = New System.Drawing.Size(75, 23)
        Me.btnFieldValueEdit.TabIndex = 3
        Me.btnFieldValueEdit.Text = "Edit"
        Me.btnFieldValueEdit.UseVisualStyleBackColor = True
        '
        'btnFieldValueNew
        '
        Me.btnFieldValueNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFieldValueNew.Location = New System.Drawing.Point(446, 30)
        Me.btnFieldValueNew.Name = "btnFieldValueNew"
        Me.btnFieldValueNew.Size = New System.Drawing.Size(75, 23)
        Me.btnFieldValueNew.TabIndex = 2
        Me.btnFieldValueNew.Text = "New"
        Me.btnFieldValueNew.UseVisualStyleBackColor = True
        '
        'lvwFieldValues
        '
        Me.lvwFieldValues.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvwFieldValues.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chValue, Me.chFVAlias, Me.chFVDesc})
        Me.lvwFieldValues.FullRowSelect = True
        Me.lvwFieldValues.HideSelection = False
        Me.lvwFieldValues.Location = New System.Drawing.Point(137, 19)
        Me.lvwFieldValues.Name = "lvwFieldValues"
        Me.lvwFieldValues.Size = New System.Drawing.Size(289, 149)
        Me.lvwFieldValues.TabIndex = 1
        Me.lvwFieldValues.UseCompatibleStateImageBehavior = False
        Me.lvwFieldValues.View = System.Windows.Forms.View.Details
        '
        'chValue
        '
        Me.chValue.Text = "Value"
        Me.chValue.Width = 64
        '
        'chFVAlias
        '
        Me.chFVAlias.Text = "Alias"
        Me.chFVAlias.Width = 68
        '
        'chFVDesc
        '
        Me.chFVDesc.Text = "Description"
        Me.chFVDesc.Width = 149
        '
        'lbFieldValueTypes
        '
        Me.lbFieldValueTypes.FormattingEnabled = True
        Me.lbFieldValueTypes.Location = New System.Drawing.Point(6, 19)
        Me.lbFieldValueTypes.Name = "lbFieldValueTypes"
        Me.lbFieldValueTypes.Size = New System.Drawing.Size(125, 147)
        Me.lbFieldValueTypes.TabIndex = 0
        '
        'grpExceptions
        '
        Me.grpExceptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpExceptions.Controls.Add(Me.btnImportExceptions)
        Me.grpExceptions.Controls.Add(Me.btnExceptionDelete)
        Me.grpExceptions.Controls.Add(Me.btnExceptionEdit)
        Me.grpExceptions.Controls.Add(Me.btnExceptionNew)
        Me.grpExceptions.Controls.Add(Me.lvwExceptions)
        Me.grpExceptions.Location = New System.Drawing.Point(21, 423)
        Me.grpExceptions.Name = "grpExceptions"
        Me.grpExceptions.Size = New System.Drawing.Size(301, 148)
        Me.grpExceptions.TabIndex = 2
        Me.grpExceptions.TabStop = False
        Me.grpExceptions.Text = "Exceptions To Standard"
        '
        'btnImportExceptions
        '
        Me.btnImportExceptions.Location = New System.Drawing.Point(221, 119)
        Me.btnImportExceptions.Name = "btnImportExceptions"
        Me.btnImportExceptions.Size = New System.Drawing.Size(75, 23)
        Me.btnImportExceptions.TabIndex = 4
        Me.btnImportExceptions.Text = "Import"
        Me.btnImportExceptions.UseVisualStyleBackColor = True
        '
        'btnExceptionDelete
        '
        Me.btnExceptionDelete.Location = New System.Drawing.Point(220, 86)
        Me.btnExceptionDelete.Name = "btnExceptionDelete"
        Me.btnExceptionDelete.Size = New System.Drawing.Size(75, 23)
        Me.btnExceptionDelete.TabIndex = 3
        Me.btnExceptionDelete.Text = "Delete"
        Me.btnExceptionDelete.UseVisualStyleBackColor = True
        '
        'btnExceptionEdit
        '
        Me.btnExceptionEdit.Location = New System.Drawing.Point(220, 56)
        Me.btnExceptionEdit.Name = "btnExceptionEdit"
        Me.btnExceptionEdit.Size = New System.Drawing.Size(75, 23)
        Me.btnExceptionEdit.TabIndex = 2
        Me.btnExceptionEdit.Text = "Edit"
        Me.btnExceptionEdit.UseVisualStyleBackColor = True
        '
        'btnExceptionNew
        '
        Me.btnExceptionNew.Location = New System.Drawing.Point(220, 26)
        Me.btnExceptionNew.Name = "btnExceptionNew"
        Me.btnExceptionNew.Size = New System.Drawing.Size(75, 23)
        Me.btnExceptionNew.TabIndex = 1
        Me.btnExceptionNew.Text = "New"
        Me.btnExceptionNew.UseVisualStyleBackColor = True
        '
        'lvwExceptions
        '
        Me.lvwExceptions.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chLayerName})
        Me.lvwExceptions.FullRowSelect = True
        Me.lvwExceptions.HideSelection = False
        Me.lvwExceptions.Location = New System.Drawing.Point(14, 27)
        Me.lvwExceptions.Name = "lvwExceptions"
        Me.lvwExceptions.Size = New System.Drawing.Size(200, 108)
        Me.lvwExceptions.TabIndex = 0
        Me.lvwExceptions.UseCompatibleStateImageBehavior = False
        Me.lvwExceptions.View = System.Windows.Forms.View.Details
        '
        'chLayerName
        '
        Me.chLayerName.Text = "Layer Name"
        Me.chLayerName.Width = 193
        '
        'grpRequirement
        '
        Me.grpRequirement.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpRequirement.Controls.Add(Me.rbReqNotAllowed)
        Me.grpRequirement.Controls.Add(Me.rbReqNotValidated)
        Me.grpRequirement.Controls.Add(Me.rbReqValidated)
        Me.grpRequirement.Controls.Add(Me.rbReqEnforce)
        Me.grpRequirement.Location = New System.Drawing.Point(328, 433)
        Me.grpRequirement.Name = "grpRequirement"
        Me.grpRequirement.Size = New System.Drawing.Size(259, 138)
        Me.grpRequirement.TabIndex = 3
        Me.grpRequirement.TabStop = False
        Me.grpRequirement.Text = "Alias Requirement"
        '
        'rbReqNotAllowed
        '
        Me.rbReqNotAllowed.AutoSize = True
        Me.rbReqNotAllowed.Location = New System.Drawing.Point(25, 93)
        Me.rbReqNotAllowed.Name = "rbReqNotAllowed"
        Me.rbReqNotAllowed.Size = New System.Drawing.Size(118, 17)
        Me.rbReqNotAllowed.TabIndex = 3
        Me.rbReqNotAllowed.TabStop = True
        Me.rbReqNotAllowed.Text = "Aliases Not Allowed"
        Me.rbReqNotAllowed.UseVisualStyleBackColor = True
        '
        'rbReqNotValidated
        '
        Me.rbReqNotValidated.AutoSize = True
        Me.rbReqNotValidated.Location = New System.Drawing.Point(25, 70)
        Me.rbReqNotValidated.Name = "rbReqNotValidated"
        Me.rbReqNotValidated.Size = New System.Drawing.Size(137, 17)
        Me.rbReqNotValidated.TabIndex = 2
        Me.rbReqNotValidated.TabStop = True
        Me.rbReqNotValidated.Text = "Optional (Not Validated)"
        Me.rbReqNotValidated.UseVisualStyleBackColor = True
        '
        'rbReqValidated
        '
        Me.rbReqValidated.AutoSize = True
        Me.rbReqValidated.Location = New System.Drawing.Point(25, 46)
        Me.rbReqValidated.Name = "rbReqValidated"
        Me.rbReqValidated.Size = New System.Drawing.Size(117, 17)
        Me.rbReqValidated.TabIndex = 1
        Me.rbReqValidated.TabStop = True
        Me.rbReqValidated.Text = "Optional (Validated)"
        Me.rbReqValidated.UseVisualStyleBackColor = True
        '
        'rbReqEnforce
        '
        Me.rbReqEnforce.AutoSize = True
        Me.rbReqEnforce.Location = New System.Drawing.Point(25, 22)
        Me.rbReqEnforce.Name = "rbReqEnforce"
        Me.rbReqEnforce.Size = New System.Drawing.Size(62, 17)
        Me.rbReqEnforce.TabIndex = 0
        Me.rbReqEnforce.TabStop = True
        Me.rbReqEnforce.Text = "Enforce"
        Me.rbReqEnforce.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.DefaultExt = "txt"
        Me.OpenFileDialog1.FileName = "Layer_Def"
        Me.OpenFileDialog1.Filter = "Text File|*.txt"
        '
        'LayerOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.Controls.Add(Me.grpRequirement)
        Me.Controls.Add(Me.grpExceptions)
        Me.Controls.Add(Me.grpFieldValues)
        Me.Controls.Add(Me.grpFieldLayout)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "LayerOptions"
        Me.Size = New System.Drawing.Size(596, 581)
        Me.grpFieldLayout.ResumeLayout(False)
        Me.grpFieldValues.ResumeLayout(False)
        Me.grpExceptions.ResumeLayout(False)
        Me.grpRequirement.ResumeLayout(False)
        Me.grpRequirement.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpFieldLayout As System.Windows.Forms.GroupBox
    Friend WithEvents btnFieldDelete As System.Windows.Forms.Button
    Friend WithEvents btnFieldEdit As System.Windows.Forms.Button
    Friend WithEvents btnFieldNew As System.Windows.Forms.Button
    Friend WithEvents lvwFieldLayout As System.Windows.Forms.ListView
    Friend WithEvents chName As System.Windows.Forms.ColumnHeader
    Friend WithEvents chLength As System.Windows.Forms.ColumnHeader
    Friend WithEvents chType As System.Windows.Forms.ColumnHeader
    Friend WithEvents chAlias As System.Windows.Forms.ColumnHeader
    Friend WithEvents chAliasLength As System.Windows.Forms.ColumnHeader
    Friend WithEvents grpFieldValues As System.Windows.Forms.GroupBox
    Friend WithEvents btnFieldValueDelete As System.Windows.Forms.Button
    Friend WithEvents btnFieldValueEdit As System.Windows.Forms.Button
    Friend WithEvents btnFieldValueNew As System.Windows.Forms.Button
    Friend WithEvents lvwFieldValues As System.Windows.Forms.ListView
    Friend WithEvents chValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents chFVAlias As System.Windows.Forms.ColumnHeader
    Friend WithEvents chFVDesc As System.Windows.Forms.ColumnHeader
    Friend WithEvents lbFieldValueTypes As System.Windows.Forms.ListBox
    Friend WithEvents grpExceptions As System.Windows.Forms.GroupBox
    Friend WithEvents btnExceptionDelete As System.Windows.Forms.Button
    Friend WithEvents btnExceptionEdit As System.Windows.Forms.Button
    Friend WithEvents btnExceptionNew As System.Windows.Forms.Button
    Friend WithEvents lvwExceptions As System.Windows.Forms.ListView
    Friend WithEvents chLayerName As System.Windows.Forms.ColumnHeader
    Friend WithEvents grpRequirement As System.Windows.Forms.GroupBox
    Friend WithEvents rbReqNotAllowed As System.Windows.Forms.RadioButton
    Friend WithEvents rbReqNotValidated As System.Windows.Forms.RadioButton
    Friend WithEvents rbReqValidated As System.Windows.Forms.RadioButton
    Friend WithEvents rbReqEnforce As System.Windows.Forms.RadioButton
    Friend WithEvents btnImportFieldTypes As System.Windows.Forms.Button
    Friend WithEvents btnImportFieldValues As System.Windows.Forms.Button
    Friend WithEvents btnImportExceptions As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog

End Class
