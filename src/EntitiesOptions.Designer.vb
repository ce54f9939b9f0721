<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EntitiesOptions
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.chkLineByLayer = New System.Windows.Forms.CheckBox()
        Me.chkColourByLayer = New System.Windows.Forms.CheckBox()
        Me.chkBlocks = New System.Windows.Forms.CheckBox()
        Me.grpGeneralEntity = New System.Windows.Forms.GroupBox()
        Me.lvEntityOnLayers = New System.Windows.Forms.ListView()
        Me.chEntityType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chLayer = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lblEntityOnLayers = New System.Windows.Forms.Label()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnImport = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.grpGeneralEntity.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkLineByLayer
        '
        Me.chkLineByLayer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkLineByLayer.AutoSize = True
        Me.chkLineByLayer.Checked = True
        Me.chkLineByLayer.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLineByLayer.Location = New System.Drawing.Point(6, 47)
        Me.chkLineByLayer.Name = "chkLineByLayer"
        Me.chkLineByLayer.Size = New System.Drawing.Size(136, 17)
        Me.chkLineByLayer.TabIndex = 0
        Me.chkLineByLayer.Text = "Line Type only ByLayer"
        Me.chkLineByLayer.UseVisualStyleBackColor = True
        '
        'chkColourByLayer
        '
        Me.chkColourByLayer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkColourByLayer.AutoSize = True
        Me.chkColourByLayer.Checked = True
        Me.chkColourByLayer.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkColourByLayer.Location = New System.Drawing.Point(6, 24)
        Me.chkColourByLayer.Name = "chkColourByLayer"
        Me.chkColourByLayer.Size = New System.Drawing.Size(119, 17)
        Me.chkColourByLayer.TabIndex = 1
        Me.chkColourByLayer.Text = "Colour only ByLayer"
        Me.chkColourByLayer.UseVisualStyleBackColor = True
        '
        'chkBlocks
        '
        Me.chkBlocks.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkBlocks.AutoSize = True
        Me.chkBlocks.Checked = True
        Me.chkBlocks.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBlocks.Location = New System.Drawing.Point(6, 70)
        Me.chkBlocks.Name = "chkBlocks"
        Me.chkBlocks.Size = New System.Drawing.Size(129, 17)
        Me.chkBlocks.TabIndex = 1
        Me.chkBlocks.Text = "Check block's entities"
        Me.chkBlocks.UseVisualStyleBackColor = True
        '
        'grpGeneralEntity
        '
        Me.grpGeneralEntity.Controls.Add(Me.chkColourByLayer)
        Me.grpGeneralEntity.Controls.Add(Me.chkBlocks)
        Me.grpGeneralEntity.Controls.Add(Me.chkLineByLayer)
        Me.grpGeneralEntity.Location = New System.Drawing.Point(16, 353)
        Me.grpGeneralEntity.Name = "grpGeneralEntity"
        Me.grpGeneralEntity.Size = New System.Drawing.Size(163, 94)
        Me.grpGeneralEntity.TabIndex = 2
        Me.grpGeneralEntity.TabStop = False
        Me.grpGeneralEntity.Text = "General Entity Options"
        '
        'lvEntityOnLayers
        '
        Me.lvEntityOnLayers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvEntityOnLayers.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chEntityType, Me.chLayer})
        Me.lvEntityOnLayers.FullRowSelect = True
        Me.lvEntityOnLayers.HideSelection = False
        Me.lvEntityOnLayers.Location = New System.Drawing.Point(16, 30)
        Me.lvEntityOnLayers.Name = "lvEntityOnLayers"
        Me.lvEntityOnLayers.Size = New System.Drawing.Size(362, 317)
        Me.lvEntityOnLayers.TabIndex = 3
        Me.lvEntityOnLayers.UseCompatibleStateImageBehavior = False
        Me.lvEntityOnLayers.View = System.Windows.Forms.View.Details
        '
        'chEntityType
        '
        Me.chEntityType.Text = "Entity Type"
        Me.chEntityType.Width = 207
        '
        'chLayer
        '
        Me.chLayer.Text = "Layer"
        Me.chLayer.Width = 151
        '
        'lblEntityOnLayers
        '
        Me.lblEntityOnLayers.AutoSize = True
        Me.lblEntityOnLayers.Location = New System.Drawing.Point(22, 11)
        Me.lblEntityOnLayers.Name = "lblEntityOnLayers"
        Me.lblEntityOnLayers.Size = New System.Drawing.Size(114, 13)
        Me.lblEntityOnLayers.TabIndex = 4
        Me.lblEntityOnLayers.Text = "Entity Only On Layers :"
        '
        'btnNew
        '
        Me.btnNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNew.Location = New System.Drawing.Point(395, 30)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(75, 23)
        Me.btnNew.TabIndex = 5
        Me.btnNew.Text = "New"
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'btnEdit
        '
        Me.btnEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEdit.Location = New System.Drawing.Point(395, 59)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(75, 23)
        Me.btnEdit.TabIndex = 6
        Me.btnEdit.Text = "Edit"
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.Location = New System.Drawing.Point(395, 88)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(75, 23)
        Me.btnDelete.TabIndex = 7
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnImport
        '
        Me.btnImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImport.Location = New System.Drawing.Point(395, 145)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(75, 23)
        Me.btnImport.TabIndex = 8
        Me.btnImport.Text = "Import"
        Me.btnImport.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'EntitiesOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnImport)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnEdit)
        Me.Controls.Add(Me.btnNew)
        Me.Controls.Add(Me.lblEntityOnLayers)
        Me.Controls.Add(Me.lvEntityOnLayers)
        Me.Controls.Add(Me.grpGeneralEntity)
        Me.Name = "EntitiesOptions"
        Me.Size = New System.Drawing.Size(487, 467)
        Me.grpGeneralEntity.ResumeLayout(False)
        Me.grpGeneralEntity.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents chkLineByLayer As System.Windows.Forms.CheckBox
    Private WithEvents chkColourByLayer As System.Windows.Forms.CheckBox
    Private WithEvents chkBlocks As System.Windows.Forms.CheckBox
    Friend WithEvents grpGeneralEntity As System.Windows.Forms.GroupBox
    Friend WithEvents lvEntityOnLayers As System.Windows.Forms.ListView
    Friend WithEvents chEntityType As System.Windows.Forms.ColumnHeader
    Friend WithEvents chLayer As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblEntityOnLayers As System.Windows.Forms.Label
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog

End Class
