<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FoldersFileOptions
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Me.TreeImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lstFolderVariables = New System.Windows.Forms.ListView()
        Me.ColVarDescription = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.colVarName = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.colVarType = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.colVarOpt = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.cmdEditVariable = New System.Windows.Forms.Button()
        Me.cmdDelVariable = New System.Windows.Forms.Button()
        Me.cmdAddVariable = New System.Windows.Forms.Button()
        Me.grpBoxFileName = New System.Windows.Forms.GroupBox()
        Me.txtFileNameSeperator = New System.Windows.Forms.TextBox()
        Me.lblFilenameSeperator = New System.Windows.Forms.Label()
        Me.btnFileDelete = New System.Windows.Forms.Button()
        Me.btnFileEdit = New System.Windows.Forms.Button()
        Me.btnFileAdd = New System.Windows.Forms.Button()
        Me.lstFilenameVariables = New System.Windows.Forms.ListView()
        Me.colFileVarDescription = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.colFileVarName = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.colFileVarType = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.colFileVarOpt = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.GroupBox1.SuspendLayout
        Me.grpBoxFileName.SuspendLayout
        Me.SuspendLayout
        '
        'TreeImageList
        '
        Me.TreeImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.TreeImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.TreeImageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.lstFolderVariables)
        Me.GroupBox1.Controls.Add(Me.cmdEditVariable)
        Me.GroupBox1.Controls.Add(Me.cmdDelVariable)
        Me.GroupBox1.Controls.Add(Me.cmdAddVariable)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(577, 255)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = false
        Me.GroupBox1.Text = "Folder Name"
        '
        'lstFolderVariables
        '
        Me.lstFolderVariables.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.lstFolderVariables.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColVarDescription, Me.colVarName, Me.colVarType, Me.colVarOpt})
        Me.lstFolderVariables.FullRowSelect = true
        Me.lstFolderVariables.HideSelection = false
        Me.lstFolderVariables.Location = New System.Drawing.Point(6, 19)
        Me.lstFolderVariables.MultiSelect = false
        Me.lstFolderVariables.Name = "lstFolderVariables"
        Me.lstFolderVariables.Size = New System.Drawing.Size(503, 230)
        Me.lstFolderVariables.TabIndex = 0
        Me.lstFolderVariables.UseCompatibleStateImageBehavior = false
        Me.lstFolderVariables.View = System.Windows.Forms.View.Details
        '
        'ColVarDescription
        '
        Me.ColVarDescription.Text = "Description"
        Me.ColVarDescription.Width = 100
        '
        'colVarName
        '
        Me.colVarName.Text = "Variable"
        Me.colVarName.Width = 100
        '
        'colVarType
        '
        Me.colVarType.Text = "Type"
        Me.colVarType.Width = 100
        '
        'colVarOpt
        '
        Me.colVarOpt.Text = "Optional"
        '
        'cmdEditVariable
        '
        Me.cmdEditVariable.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cmdEditVariable.Location = New System.Drawing.Point(515, 48)
        Me.cmdEditVariable.Name = "cmdEditVariable"
        Me.cmdEditVariable.Size = New System.Drawing.Size(56, 23)
        Me.cmdEditVariable.TabIndex = 2
        Me.cmdEditVariable.Text = "Edit"
        Me.cmdEditVariable.UseVisualStyleBackColor = true
        '
        'cmdDelVariable
        '
        Me.cmdDelVariable.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cmdDelVariable.Location = New System.Drawing.Point(515, 77)
        Me.cmdDelVariable.Name = "cmdDelVariable"
        Me.cmdDelVariable.Size = New System.Drawing.Size(56, 23)
        Me.cmdDelVariable.TabIndex = 3
        Me.cmdDelVariable.Text = "Delete"
        Me.cmdDelVariable.UseVisualStyleBackColor = true
        '
        'cmdAddVariable
        '
        Me.cmdAddVariable.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cmdAddVariable.Location = New System.Drawing.Point(515, 19)
        Me.cmdAddVariable.Name = "cmdAddVariable"
        Me.cmdAddVariable.Size = New System.Drawing.Size(56, 23)
        Me.cmdAddVariable.TabIndex = 1
        Me.cmdAddVariable.Text = "Add"
        Me.cmdAddVariable.UseVisualStyleBackColor = true
        '
        'grpBoxFileName
        '
        Me.grpBoxFileName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.grpBoxFileName.Controls.Add(Me.txtFileNameSeperator)
        Me.grpBoxFileName.Controls.Add(Me.lblFilenameSeperator)
        Me.grpBoxFileName.Controls.Add(Me.btnFileDelete)
        Me.grpBoxFileName.Controls.Add(Me.btnFileEdit)
        Me.grpBoxFileName.Controls.Add(Me.btnFileAdd)
        Me.grpBoxFileName.Controls.Add(Me.lstFilenameVariables)
        Me.grpBoxFileName.Location = New System.Drawing.Point(3, 272)
        Me.grpBoxFileName.Name = "grpBoxFileName"
        Me.grpBoxFileName.Size = New System.Drawing.Size(577, 290)
        Me.grpBoxFileName.TabIndex = 1
        Me.grpBoxFileName.TabStop = false
        Me.grpBoxFileName.Text = "File Name"
        '
        'txtFileNameSeperator
        '
        Me.txtFileNameSeperator.Location = New System.Drawing.Point(123, 259)
        Me.txtFileNameSeperator.Name = "txtFileNameSeperator"
        Me.txtFileNameSeperator.Size = New System.Drawing.Size(80, 20)
        Me.txtFileNameSeperator.TabIndex = 6
        '
        'lblFilenameSeperator
        '
        Me.lblFilenameSeperator.AutoSize = true
        Me.lblFilenameSeperator.Location = New System.Drawing.Point(11, 262)
        Me.lblFilenameSeperator.Name = "lblFilenameSeperator"
        Me.lblFilenameSeperator.Size = New System.Drawing.Size(96, 13)
        Me.lblFilenameSeperator.TabIndex = 5
        Me.lblFilenameSeperator.Text = "Filename seperator"
        '
        'btnFileDelete
        '
        Me.btnFileDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnFileDelete.Location = New System.Drawing.Point(515, 79)
        Me.btnFileDelete.Name = "btnFileDelete"
        Me.btnFileDelete.Size = New System.Drawing.Size(56, 23)
        Me.btnFileDelete.TabIndex = 4
        Me.btnFileDelete.Text = "Delete"
        Me.btnFileDelete.UseVisualStyleBackColor = true
        '
        'btnFileEdit
        '
        Me.btnFileEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnFileEdit.Location = New System.Drawing.Point(515, 50)
        Me.btnFileEdit.Name = "btnFileEdit"
        Me.btnFileEdit.Size = New System.Drawing.Size(56, 23)
        Me.btnFileEdit.TabIndex = 3
        Me.btnFileEdit.Text = "Edit"
        Me.btnFileEdit.UseVisualStyleBackColor = true
        '
        'btnFileAdd
        '
        Me.btnFileAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnFileAdd.Location = New System.Drawing.Point(515, 20)
        Me.btnFileAdd.Name = "btnFileAdd"
        Me.btnFileAdd.Size = New System.Drawing.Size(56, 23)
        Me.btnFileAdd.TabIndex = 1
        Me.btnFileAdd.Text = "Add"
        Me.btnFileAdd.UseVisualStyleBackColor = true
        '
        'lstFilenameVariables
        '
        Me.lstFilenameVariables.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.lstFilenameVariables.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colFileVarDescription, Me.colFileVarName, Me.colFileVarType, Me.colFileVarOpt})
        Me.lstFilenameVariables.FullRowSelect = true
        Me.lstFilenameVariables.Location = New System.Drawing.Point(11, 19)
        Me.lstFilenameVariables.Name = "lstFilenameVariables"
        Me.lstFilenameVariables.Size = New System.Drawing.Size(498, 229)
        Me.lstFilenameVariables.TabIndex = 0
        Me.lstFilenameVariables.UseCompatibleStateImageBehavior = false
        Me.lstFilenameVariables.View = System.Windows.Forms.View.Details
        '
        'colFileVarDescription
        '
        Me.colFileVarDescription.Text = "Description"
        '
        'colFileVarName
        '
        Me.colFileVarName.Text = "Variable"
        Me.colFileVarName.Width = 113
        '
        'colFileVarType
        '
        Me.colFileVarType.Text = "Type"
        Me.colFileVarType.Width = 124
        '
        'colFileVarOpt
        '
        Me.colFileVarOpt.Text = "Optional"
        '
        'FoldersFileOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = true
        Me.Controls.Add(Me.grpBoxFileName)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "FoldersFileOptions"
        Me.Size = New System.Drawing.Size(583, 565)
        Me.GroupBox1.ResumeLayout(false)
        Me.grpBoxFileName.ResumeLayout(false)
        Me.grpBoxFileName.PerformLayout
        Me.ResumeLayout(false)

End Sub
    Private WithEvents TreeImageList As ImageList
    Private WithEvents GroupBox1 As GroupBox
    Private WithEvents lstFolderVariables As ListView
    Private WithEvents colVarName As ColumnHeader
    Private WithEvents cmdDelVariable As Button
    Private WithEvents cmdAddVariable As Button
    Private WithEvents colVarOpt As ColumnHeader
    Private WithEvents cmdEditVariable As Button
    Private WithEvents colVarType As ColumnHeader
    Friend WithEvents grpBoxFileName As GroupBox
    Friend WithEvents btnFileDelete As Button
    Friend WithEvents btnFileEdit As Button
    Friend WithEvents btnFileAdd As Button
    Friend WithEvents lstFilenameVariables As ListView
    Friend WithEvents colFileVarName As ColumnHeader
    Friend WithEvents colFileVarType As ColumnHeader
    Friend WithEvents colFileVarOpt As ColumnHeader
    Friend WithEvents ColVarDescription As ColumnHeader
    Friend WithEvents colFileVarDescription As ColumnHeader
    Friend WithEvents txtFileNameSeperator As TextBox
    Friend WithEvents lblFilenameSeperator As Label
End Class
