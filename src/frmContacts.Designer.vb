<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmContacts
 Inherits System.Windows.Forms.Form

 <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
  MyBase.New()
  'This call is required by the Windows Form Designer.
  InitializeComponent()
  IsInitializing = False
 End Sub

 'Form overrides dispose to clean up the component list.
 <System.Diagnostics.DebuggerNonUserCode()> _
 Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
  If Disposing Then
   If Not components Is Nothing Then
    components.Dispose()
   End If
  End If
  MyBase.Dispose(Disposing)
 End Sub

 'Required by the Windows Form Designer
 Private components As System.ComponentModel.IContainer
 Public ToolTip1 As System.Windows.Forms.ToolTip
 Public WithEvents cmdSelectAll As System.Windows.Forms.Button
 Public WithEvents cmdSelect As System.Windows.Forms.Button
 Public WithEvents cmdCancel As System.Windows.Forms.Button
 Public WithEvents cmbTags As System.Windows.Forms.ComboBox
 Public WithEvents colName As System.Windows.Forms.ColumnHeader
 Public WithEvents colEmail As System.Windows.Forms.ColumnHeader
 Public WithEvents colTags As System.Windows.Forms.ColumnHeader
 Public WithEvents ListView1 As System.Windows.Forms.ListView
 Public WithEvents fraList As System.Windows.Forms.GroupBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
 <System.Diagnostics.DebuggerStepThrough()> _
 Private Sub InitializeComponent()
Me.components = New System.ComponentModel.Container()
Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
Me.cmdSelectAll = New System.Windows.Forms.Button()
Me.cmdSelect = New System.Windows.Forms.Button()
Me.cmdCancel = New System.Windows.Forms.Button()
Me.fraList = New System.Windows.Forms.GroupBox()
Me.cmbTags = New System.Windows.Forms.ComboBox()
Me.ListView1 = New System.Windows.Forms.ListView()
Me.colName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
Me.colEmail = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
Me.colTags = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
Me.colHmPhone = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
Me.colMobile = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
Me.colWkPhone = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
Me.ctxRightClick = New System.Windows.Forms.ContextMenuStrip(Me.components)
Me.EditSelectedContactToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
Me.DeleteSelectedContactsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
Me.ContactsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
Me.AddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
Me.DeleteSelectedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
Me.ImportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
Me.colInfo = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
Me.fraList.SuspendLayout
Me.ctxRightClick.SuspendLayout
Me.MenuStrip1.SuspendLayout
Me.SuspendLayout
'
'cmdSelectAll
'
Me.cmdSelectAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
Me.cmdSelectAll.BackColor = System.Drawing.SystemColors.Control
Me.cmdSelectAll.Cursor = System.Windows.Forms.Cursors.Default
Me.cmdSelectAll.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.cmdSelectAll.ForeColor = System.Drawing.SystemColors.ControlText
Me.cmdSelectAll.Location = New System.Drawing.Point(529, 407)
Me.cmdSelectAll.Name = "cmdSelectAll"
Me.cmdSelectAll.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.cmdSelectAll.Size = New System.Drawing.Size(104, 44)
Me.cmdSelectAll.TabIndex = 10
Me.cmdSelectAll.Text = "Send to all"
Me.ToolTip1.SetToolTip(Me.cmdSelectAll, "Specifies 'CC:' to all visible names.")
Me.cmdSelectAll.UseVisualStyleBackColor = true
Me.cmdSelectAll.Visible = false
'
'cmdSelect
'
Me.cmdSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
Me.cmdSelect.BackColor = System.Drawing.SystemColors.Control
Me.cmdSelect.Cursor = System.Windows.Forms.Cursors.Default
Me.cmdSelect.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.cmdSelect.ForeColor = System.Drawing.SystemColors.ControlText
Me.cmdSelect.Location = New System.Drawing.Point(675, 407)
Me.cmdSelect.Name = "cmdSelect"
Me.cmdSelect.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.cmdSelect.Size = New System.Drawing.Size(104, 44)
Me.cmdSelect.TabIndex = 8
Me.cmdSelect.Text = "Send to Selected"
Me.cmdSelect.UseVisualStyleBackColor = true
Me.cmdSelect.Visible = false
'
'cmdCancel
'
Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
Me.cmdCancel.Location = New System.Drawing.Point(18, 407)
Me.cmdCancel.Name = "cmdCancel"
Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.cmdCancel.Size = New System.Drawing.Size(104, 44)
Me.cmdCancel.TabIndex = 7
Me.cmdCancel.Text = "Cancel"
Me.cmdCancel.UseVisualStyleBackColor = true
'
'fraList
'
Me.fraList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right,System.Windows.Forms.AnchorStyles)
Me.fraList.BackColor = System.Drawing.SystemColors.Control
Me.fraList.Controls.Add(Me.cmbTags)
Me.fraList.Controls.Add(Me.ListView1)
Me.fraList.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.fraList.ForeColor = System.Drawing.SystemColors.ControlText
Me.fraList.Location = New System.Drawing.Point(12, 29)
Me.fraList.Name = "fraList"
Me.fraList.Padding = New System.Windows.Forms.Padding(0)
Me.fraList.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.fraList.Size = New System.Drawing.Size(767, 368)
Me.fraList.TabIndex = 0
Me.fraList.TabStop = false
'
'cmbTags
'
Me.cmbTags.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
Me.cmbTags.BackColor = System.Drawing.SystemColors.Window
Me.cmbTags.Cursor = System.Windows.Forms.Cursors.Default
Me.cmbTags.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
Me.cmbTags.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.cmbTags.ForeColor = System.Drawing.SystemColors.WindowText
Me.cmbTags.Location = New System.Drawing.Point(6, 336)
Me.cmbTags.Name = "cmbTags"
Me.cmbTags.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.cmbTags.Size = New System.Drawing.Size(198, 24)
Me.cmbTags.TabIndex = 9
'
'ListView1
'
Me.ListView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
Me.ListView1.BackColor = System.Drawing.SystemColors.Window
Me.ListView1.BorderStyle = System.Windows.Forms.BorderStyle.None
Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName, Me.colInfo, Me.colEmail, Me.colTags, Me.colHmPhone, Me.colMobile, Me.colWkPhone})
Me.ListView1.ContextMenuStrip = Me.ctxRightClick
Me.ListView1.Font = New System.Drawing.Font("Arial", 9!)
Me.ListView1.ForeColor = System.Drawing.SystemColors.WindowText
Me.ListView1.FullRowSelect = true
Me.ListView1.HideSelection = false
Me.ListView1.Location = New System.Drawing.Point(6, 17)
Me.ListView1.Name = "ListView1"
Me.ListView1.Size = New System.Drawing.Size(755, 313)
Me.ListView1.Sorting = System.Windows.Forms.SortOrder.Ascending
Me.ListView1.TabIndex = 1
Me.ListView1.UseCompatibleStateImageBehavior = false
Me.ListView1.View = System.Windows.Forms.View.Details
'
'colName
'
Me.colName.Text = "Name"
Me.colName.Width = 211
'
'colEmail
'
Me.colEmail.Text = "Email"
Me.colEmail.Width = 250
'
'colTags
'
Me.colTags.Text = "Tags"
Me.colTags.Width = 167
'
'colHmPhone
'
Me.colHmPhone.Text = "Home"
Me.colHmPhone.Width = 155
'
'colMobile
'
Me.colMobile.Text = "Mobile"
Me.colMobile.Width = 142
'
'colWkPhone
'
Me.colWkPhone.Text = "Work"
Me.colWkPhone.Width = 144
'
'ctxRightClick
'
Me.ctxRightClick.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditSelectedContactToolStripMenuItem, Me.ToolStripMenuItem1, Me.ToolStripSeparator1, Me.DeleteSelectedContactsToolStripMenuItem})
Me.ctxRightClick.Name = "ContextMenuStrip1"
Me.ctxRightClick.Size = New System.Drawing.Size(291, 76)
'
'EditSelectedContactToolStripMenuItem
'
Me.EditSelectedContactToolStripMenuItem.Name = "EditSelectedContactToolStripMenuItem"
Me.EditSelectedContactToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
Me.EditSelectedContactToolStripMenuItem.Text = "Edit selected contact"
'
'ToolStripMenuItem1
'
Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
Me.ToolStripMenuItem1.Size = New System.Drawing.Size(290, 22)
Me.ToolStripMenuItem1.Text = "Add tag to selected contact(s)"
'
'ToolStripSeparator1
'
Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
Me.ToolStripSeparator1.Size = New System.Drawing.Size(287, 6)
'
'DeleteSelectedContactsToolStripMenuItem
'
Me.DeleteSelectedContactsToolStripMenuItem.Name = "DeleteSelectedContactsToolStripMenuItem"
Me.DeleteSelectedContactsToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
Me.DeleteSelectedContactsToolStripMenuItem.Text = "Delete selected contact(s)"
'
'MenuStrip1
'
Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContactsToolStripMenuItem})
Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
Me.MenuStrip1.Name = "MenuStrip1"
Me.MenuStrip1.Size = New System.Drawing.Size(791, 26)
Me.MenuStrip1.TabIndex = 11
Me.MenuStrip1.Text = "MenuStrip1"
'
'ContactsToolStripMenuItem
'
Me.ContactsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddToolStripMenuItem, Me.EditToolStripMenuItem, Me.DeleteSelectedToolStripMenuItem, Me.ImportToolStripMenuItem})
Me.ContactsToolStripMenuItem.Name = "ContactsToolStripMenuItem"
Me.ContactsToolStripMenuItem.Size = New System.Drawing.Size(77, 22)
Me.ContactsToolStripMenuItem.Text = "Contacts"
'
'AddToolStripMenuItem
'
Me.AddToolStripMenuItem.Name = "AddToolStripMenuItem"
Me.AddToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
Me.AddToolStripMenuItem.Text = "Add"
'
'EditToolStripMenuItem
'
Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
Me.EditToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
Me.EditToolStripMenuItem.Text = "Edit selected"
'
'DeleteSelectedToolStripMenuItem
'
Me.DeleteSelectedToolStripMenuItem.Name = "DeleteSelectedToolStripMenuItem"
Me.DeleteSelectedToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
Me.DeleteSelectedToolStripMenuItem.Text = "Delete selected"
'
'ImportToolStripMenuItem
'
Me.ImportToolStripMenuItem.Name = "ImportToolStripMenuItem"
Me.ImportToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
Me.ImportToolStripMenuItem.Text = "Import"
'
'colInfo
'
Me.colInfo.Text = "Info"
Me.colInfo.Width = 202
'
'frmContacts
'
Me.AutoScaleDimensions = New System.Drawing.SizeF(7!, 16!)
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
Me.BackColor = System.Drawing.SystemColors.Control
Me.ClientSize = New System.Drawing.Size(791, 459)
Me.Controls.Add(Me.MenuStrip1)
Me.Controls.Add(Me.cmdCancel)
Me.Controls.Add(Me.fraList)
Me.Controls.Add(Me.cmdSelectAll)
Me.Controls.Add(Me.cmdSelect)
Me.Cursor = System.Windows.Forms.Cursors.Default
Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.Location = New System.Drawing.Point(4, 24)
Me.MainMenuStrip = Me.MenuStrip1
Me.Name = "frmContacts"
Me.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
Me.Text = "Contacts"
Me.fraList.ResumeLayout(false)
Me.ctxRightClick.ResumeLayout(false)
Me.MenuStrip1.ResumeLayout(false)
Me.MenuStrip1.PerformLayout
Me.ResumeLayout(false)
Me.PerformLayout

End Sub
 Friend WithEvents ctxRightClick As System.Windows.Forms.ContextMenuStrip
 Public WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
 Friend WithEvents colHmPhone As System.Windows.Forms.ColumnHeader
 Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
 Friend WithEvents ContactsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
 Friend WithEvents AddToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
 Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
 Friend WithEvents DeleteSelectedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
 Friend WithEvents ImportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
 Friend WithEvents colMobile As System.Windows.Forms.ColumnHeader
 Friend WithEvents colWkPhone As System.Windows.Forms.ColumnHeader
 Friend WithEvents EditSelectedContactToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
 Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
 Friend WithEvents DeleteSelectedContactsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
 Friend WithEvents colInfo As System.Windows.Forms.ColumnHeader
End Class
