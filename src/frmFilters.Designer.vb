<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmFilters
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    Public WithEvents _ListView1_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
	Public WithEvents ListView1 As System.Windows.Forms.ListView
	Public WithEvents cmdDown10 As System.Windows.Forms.Button
	Public WithEvents cmdUp10 As System.Windows.Forms.Button
	Public WithEvents cmdBottom As System.Windows.Forms.Button
	Public WithEvents cmdTop As System.Windows.Forms.Button
	Public WithEvents cmdDown As System.Windows.Forms.Button
	Public WithEvents cmdUp As System.Windows.Forms.Button
	Public WithEvents cmdNext As System.Windows.Forms.Button
	Public WithEvents cmdFind As System.Windows.Forms.Button
	Public WithEvents txtSearchString As System.Windows.Forms.TextBox
	Public WithEvents cmdDelete As System.Windows.Forms.Button
	Public WithEvents cmdDuplicate As System.Windows.Forms.Button
	Public WithEvents cmdUpdate As System.Windows.Forms.Button
	Public WithEvents chkStopProcessing As System.Windows.Forms.CheckBox
	Public WithEvents cmbMailFolders As System.Windows.Forms.ComboBox
	Public WithEvents cmbWhenMatched As System.Windows.Forms.ComboBox
	Public WithEvents cmbComparison As System.Windows.Forms.ComboBox
	Public WithEvents cmbField As System.Windows.Forms.ComboBox
	Public WithEvents txtFilterString As System.Windows.Forms.TextBox
	Public WithEvents txtFilterName As System.Windows.Forms.TextBox
	Public WithEvents txtDestFolder As System.Windows.Forms.TextBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents PanelFilter As System.Windows.Forms.GroupBox
    Friend WithEvents PanelUpper As System.Windows.Forms.Panel
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportFiltersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportFiltersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ListRules As System.Windows.Forms.ListView
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents cmdDel As System.Windows.Forms.Button
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Public WithEvents cmdNew As System.Windows.Forms.Button
    Public WithEvents cmdEdit As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents SaveFiltersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkStopProcessing = New System.Windows.Forms.CheckBox
        Me.txtFilterString = New System.Windows.Forms.TextBox
        Me.txtFilterName = New System.Windows.Forms.TextBox
        Me.cmdDel = New System.Windows.Forms.Button
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.ListView1 = New System.Windows.Forms.ListView
        Me._ListView1_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader
        Me.cmdDown10 = New System.Windows.Forms.Button
        Me.cmdUp10 = New System.Windows.Forms.Button
        Me.cmdBottom = New System.Windows.Forms.Button
        Me.cmdTop = New System.Windows.Forms.Button
        Me.cmdDown = New System.Windows.Forms.Button
        Me.cmdUp = New System.Windows.Forms.Button
        Me.cmdNext = New System.Windows.Forms.Button
        Me.cmdFind = New System.Windows.Forms.Button
        Me.txtSearchString = New System.Windows.Forms.TextBox
        Me.cmdDelete = New System.Windows.Forms.Button
        Me.cmdDuplicate = New System.Windows.Forms.Button
        Me.cmdUpdate = New System.Windows.Forms.Button
        Me.PanelFilter = New System.Windows.Forms.GroupBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cmbField = New System.Windows.Forms.ComboBox
        Me.cmbComparison = New System.Windows.Forms.ComboBox
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.ListRules = New System.Windows.Forms.ListView
        Me.cmbWhenMatched = New System.Windows.Forms.ComboBox
        Me.txtDestFolder = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbMailFolders = New System.Windows.Forms.ComboBox
        Me.PanelUpper = New System.Windows.Forms.Panel
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel
        Me.cmdNew = New System.Windows.Forms.Button
        Me.cmdEdit = New System.Windows.Forms.Button
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveFiltersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ImportFiltersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExportFiltersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.PanelFilter.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanelUpper.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkStopProcessing
        '
        Me.chkStopProcessing.BackColor = System.Drawing.SystemColors.Control
        Me.chkStopProcessing.Checked = True
        Me.chkStopProcessing.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkStopProcessing.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkStopProcessing.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkStopProcessing.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkStopProcessing.Location = New System.Drawing.Point(355, 14)
        Me.chkStopProcessing.Name = "chkStopProcessing"
        Me.chkStopProcessing.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkStopProcessing.Size = New System.Drawing.Size(243, 23)
        Me.chkStopProcessing.TabIndex = 42
        Me.chkStopProcessing.Text = "Don't process subsequent rules"
        Me.ToolTip1.SetToolTip(Me.chkStopProcessing, "If you tick this box, matching messages will also skip any bayesian checks. This " & _
                "allows you to set up 'always pass' rules.")
        Me.chkStopProcessing.UseVisualStyleBackColor = False
        '
        'txtFilterString
        '
        Me.txtFilterString.AcceptsReturn = True
        Me.txtFilterString.BackColor = System.Drawing.SystemColors.Window
        Me.txtFilterString.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFilterString.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFilterString.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFilterString.Location = New System.Drawing.Point(235, 3)
        Me.txtFilterString.MaxLength = 0
        Me.txtFilterString.Name = "txtFilterString"
        Me.txtFilterString.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFilterString.Size = New System.Drawing.Size(170, 23)
        Me.txtFilterString.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.txtFilterString, "Enter the string you want SpamTek to look for")
        '
        'txtFilterName
        '
        Me.txtFilterName.AcceptsReturn = True
        Me.txtFilterName.BackColor = System.Drawing.SystemColors.Window
        Me.txtFilterName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFilterName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFilterName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFilterName.Location = New System.Drawing.Point(111, 14)
        Me.txtFilterName.MaxLength = 0
        Me.txtFilterName.Name = "txtFilterName"
        Me.txtFilterName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFilterName.Size = New System.Drawing.Size(238, 23)
        Me.txtFilterName.TabIndex = 5
        Me.txtFilterName.Text = "New Filter"
        Me.ToolTip1.SetToolTip(Me.txtFilterName, "This is just used to identify the filter. It doesn't have any effect on the progr" & _
                "am")
        '
        'cmdDel
        '
        Me.cmdDel.Enabled = False
        Me.cmdDel.Location = New System.Drawing.Point(54, 68)
        Me.cmdDel.Name = "cmdDel"
        Me.cmdDel.Size = New System.Drawing.Size(51, 23)
        Me.cmdDel.TabIndex = 49
        Me.cmdDel.Text = "Del"
        Me.ToolTip1.SetToolTip(Me.cmdDel, "Remove selected rule from this filter")
        Me.cmdDel.UseVisualStyleBackColor = True
        '
        'cmdAdd
        '
        Me.cmdAdd.Location = New System.Drawing.Point(411, 2)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(51, 23)
        Me.cmdAdd.TabIndex = 49
        Me.cmdAdd.Text = "Add"
        Me.ToolTip1.SetToolTip(Me.cmdAdd, "Add new rule as an 'And' match")
        Me.cmdAdd.UseVisualStyleBackColor = True
        '
        'ListView1
        '
        Me.ListView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListView1.BackColor = System.Drawing.SystemColors.Window
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._ListView1_ColumnHeader_1})
        Me.ListView1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListView1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListView1.FullRowSelect = True
        Me.ListView1.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(9, 12)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(586, 169)
        Me.ListView1.TabIndex = 0
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        '_ListView1_ColumnHeader_1
        '
        Me._ListView1_ColumnHeader_1.Width = 294
        '
        'cmdDown10
        '
        Me.cmdDown10.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDown10.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDown10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdDown10.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDown10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDown10.Location = New System.Drawing.Point(87, 37)
        Me.cmdDown10.Name = "cmdDown10"
        Me.cmdDown10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDown10.Size = New System.Drawing.Size(78, 29)
        Me.cmdDown10.TabIndex = 46
        Me.cmdDown10.Text = "Down 10"
        Me.cmdDown10.UseVisualStyleBackColor = True
        '
        'cmdUp10
        '
        Me.cmdUp10.BackColor = System.Drawing.SystemColors.Control
        Me.cmdUp10.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdUp10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdUp10.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUp10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdUp10.Location = New System.Drawing.Point(87, 3)
        Me.cmdUp10.Name = "cmdUp10"
        Me.cmdUp10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdUp10.Size = New System.Drawing.Size(78, 28)
        Me.cmdUp10.TabIndex = 45
        Me.cmdUp10.Text = "Up 10"
        Me.cmdUp10.UseVisualStyleBackColor = True
        '
        'cmdBottom
        '
        Me.cmdBottom.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBottom.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdBottom.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBottom.Location = New System.Drawing.Point(171, 37)
        Me.cmdBottom.Name = "cmdBottom"
        Me.cmdBottom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBottom.Size = New System.Drawing.Size(78, 29)
        Me.cmdBottom.TabIndex = 44
        Me.cmdBottom.Text = "Bottom"
        Me.cmdBottom.UseVisualStyleBackColor = True
        '
        'cmdTop
        '
        Me.cmdTop.BackColor = System.Drawing.SystemColors.Control
        Me.cmdTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdTop.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdTop.Location = New System.Drawing.Point(171, 3)
        Me.cmdTop.Name = "cmdTop"
        Me.cmdTop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdTop.Size = New System.Drawing.Size(78, 28)
        Me.cmdTop.TabIndex = 43
        Me.cmdTop.Text = "Top"
        Me.cmdTop.UseVisualStyleBackColor = True
        '
        'cmdDown
        '
        Me.cmdDown.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDown.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDown.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdDown.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDown.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDown.Location = New System.Drawing.Point(3, 37)
        Me.cmdDown.Name = "cmdDown"
        Me.cmdDown.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDown.Size = New System.Drawing.Size(78, 29)
        Me.cmdDown.TabIndex = 41
        Me.cmdDown.Text = "Down"
        Me.cmdDown.UseVisualStyleBackColor = True
        '
        'cmdUp
        '
        Me.cmdUp.BackColor = System.Drawing.SystemColors.Control
        Me.cmdUp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdUp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdUp.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdUp.Location = New System.Drawing.Point(3, 3)
        Me.cmdUp.Name = "cmdUp"
        Me.cmdUp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdUp.Size = New System.Drawing.Size(78, 28)
        Me.cmdUp.TabIndex = 40
        Me.cmdUp.Text = "Up"
        Me.cmdUp.UseVisualStyleBackColor = True
        '
        'cmdNext
        '
        Me.cmdNext.AutoSize = True
        Me.cmdNext.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdNext.BackColor = System.Drawing.SystemColors.Control
        Me.cmdNext.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNext.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdNext.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNext.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdNext.Location = New System.Drawing.Point(79, 32)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdNext.Size = New System.Drawing.Size(70, 34)
        Me.cmdNext.TabIndex = 39
        Me.cmdNext.Text = "Next"
        Me.cmdNext.UseVisualStyleBackColor = True
        '
        'cmdFind
        '
        Me.cmdFind.AutoSize = True
        Me.cmdFind.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdFind.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFind.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFind.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdFind.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFind.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFind.Location = New System.Drawing.Point(3, 32)
        Me.cmdFind.Name = "cmdFind"
        Me.cmdFind.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFind.Size = New System.Drawing.Size(70, 34)
        Me.cmdFind.TabIndex = 38
        Me.cmdFind.Text = "Find"
        Me.cmdFind.UseVisualStyleBackColor = True
        '
        'txtSearchString
        '
        Me.txtSearchString.AcceptsReturn = True
        Me.txtSearchString.BackColor = System.Drawing.SystemColors.Window
        Me.TableLayoutPanel2.SetColumnSpan(Me.txtSearchString, 2)
        Me.txtSearchString.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSearchString.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSearchString.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSearchString.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSearchString.Location = New System.Drawing.Point(3, 3)
        Me.txtSearchString.MaxLength = 0
        Me.txtSearchString.Name = "txtSearchString"
        Me.txtSearchString.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSearchString.Size = New System.Drawing.Size(146, 23)
        Me.txtSearchString.TabIndex = 37
        Me.txtSearchString.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdDelete
        '
        Me.cmdDelete.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDelete.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdDelete.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDelete.Location = New System.Drawing.Point(91, 37)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDelete.Size = New System.Drawing.Size(82, 29)
        Me.cmdDelete.TabIndex = 27
        Me.cmdDelete.Text = "Delete"
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'cmdDuplicate
        '
        Me.cmdDuplicate.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDuplicate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDuplicate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdDuplicate.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDuplicate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDuplicate.Location = New System.Drawing.Point(3, 37)
        Me.cmdDuplicate.Name = "cmdDuplicate"
        Me.cmdDuplicate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDuplicate.Size = New System.Drawing.Size(82, 29)
        Me.cmdDuplicate.TabIndex = 3
        Me.cmdDuplicate.Text = "Duplicate"
        Me.cmdDuplicate.UseVisualStyleBackColor = True
        '
        'cmdUpdate
        '
        Me.cmdUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdUpdate.BackColor = System.Drawing.SystemColors.Control
        Me.cmdUpdate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdUpdate.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUpdate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdUpdate.Location = New System.Drawing.Point(546, 153)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdUpdate.Size = New System.Drawing.Size(50, 24)
        Me.cmdUpdate.TabIndex = 2
        Me.cmdUpdate.Text = "Save"
        Me.cmdUpdate.UseVisualStyleBackColor = True
        '
        'PanelFilter
        '
        Me.PanelFilter.BackColor = System.Drawing.SystemColors.Control
        Me.PanelFilter.Controls.Add(Me.Panel1)
        Me.PanelFilter.Controls.Add(Me.cmdDel)
        Me.PanelFilter.Controls.Add(Me.cmdCancel)
        Me.PanelFilter.Controls.Add(Me.cmdUpdate)
        Me.PanelFilter.Controls.Add(Me.ListRules)
        Me.PanelFilter.Controls.Add(Me.chkStopProcessing)
        Me.PanelFilter.Controls.Add(Me.cmbWhenMatched)
        Me.PanelFilter.Controls.Add(Me.txtFilterName)
        Me.PanelFilter.Controls.Add(Me.txtDestFolder)
        Me.PanelFilter.Controls.Add(Me.Label2)
        Me.PanelFilter.Controls.Add(Me.Label1)
        Me.PanelFilter.Controls.Add(Me.cmbMailFolders)
        Me.PanelFilter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelFilter.Enabled = False
        Me.PanelFilter.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelFilter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PanelFilter.Location = New System.Drawing.Point(0, 293)
        Me.PanelFilter.Name = "PanelFilter"
        Me.PanelFilter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PanelFilter.Size = New System.Drawing.Size(604, 184)
        Me.PanelFilter.TabIndex = 1
        Me.PanelFilter.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.cmbField)
        Me.Panel1.Controls.Add(Me.txtFilterString)
        Me.Panel1.Controls.Add(Me.cmbComparison)
        Me.Panel1.Controls.Add(Me.cmdAdd)
        Me.Panel1.Location = New System.Drawing.Point(2, 152)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(473, 28)
        Me.Panel1.TabIndex = 50
        '
        'cmbField
        '
        Me.cmbField.BackColor = System.Drawing.SystemColors.Window
        Me.cmbField.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbField.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbField.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbField.Location = New System.Drawing.Point(3, 3)
        Me.cmbField.Name = "cmbField"
        Me.cmbField.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbField.Size = New System.Drawing.Size(100, 24)
        Me.cmbField.TabIndex = 8
        '
        'cmbComparison
        '
        Me.cmbComparison.BackColor = System.Drawing.SystemColors.Window
        Me.cmbComparison.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbComparison.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbComparison.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbComparison.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbComparison.Location = New System.Drawing.Point(109, 3)
        Me.cmbComparison.Name = "cmbComparison"
        Me.cmbComparison.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbComparison.Size = New System.Drawing.Size(120, 24)
        Me.cmbComparison.TabIndex = 9
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(481, 153)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(61, 24)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'ListRules
        '
        Me.ListRules.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListRules.FullRowSelect = True
        Me.ListRules.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ListRules.HideSelection = False
        Me.ListRules.Location = New System.Drawing.Point(111, 68)
        Me.ListRules.Name = "ListRules"
        Me.ListRules.Size = New System.Drawing.Size(431, 80)
        Me.ListRules.TabIndex = 48
        Me.ListRules.UseCompatibleStateImageBehavior = False
        Me.ListRules.View = System.Windows.Forms.View.Details
        '
        'cmbWhenMatched
        '
        Me.cmbWhenMatched.BackColor = System.Drawing.SystemColors.Window
        Me.cmbWhenMatched.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbWhenMatched.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbWhenMatched.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbWhenMatched.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbWhenMatched.Location = New System.Drawing.Point(111, 40)
        Me.cmbWhenMatched.Name = "cmbWhenMatched"
        Me.cmbWhenMatched.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbWhenMatched.Size = New System.Drawing.Size(167, 24)
        Me.cmbWhenMatched.TabIndex = 30
        '
        'txtDestFolder
        '
        Me.txtDestFolder.AcceptsReturn = True
        Me.txtDestFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDestFolder.BackColor = System.Drawing.SystemColors.Window
        Me.txtDestFolder.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDestFolder.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDestFolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDestFolder.Location = New System.Drawing.Point(295, 40)
        Me.txtDestFolder.MaxLength = 0
        Me.txtDestFolder.Name = "txtDestFolder"
        Me.txtDestFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDestFolder.Size = New System.Drawing.Size(247, 23)
        Me.txtDestFolder.TabIndex = 47
        Me.txtDestFolder.Visible = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(6, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(99, 21)
        Me.Label2.TabIndex = 31
        Me.Label2.Text = "When matched:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(7, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(98, 19)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Filter Name:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbMailFolders
        '
        Me.cmbMailFolders.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbMailFolders.BackColor = System.Drawing.SystemColors.Window
        Me.cmbMailFolders.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbMailFolders.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMailFolders.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMailFolders.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbMailFolders.Location = New System.Drawing.Point(295, 40)
        Me.cmbMailFolders.Name = "cmbMailFolders"
        Me.cmbMailFolders.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbMailFolders.Size = New System.Drawing.Size(247, 24)
        Me.cmbMailFolders.Sorted = True
        Me.cmbMailFolders.TabIndex = 32
        '
        'PanelUpper
        '
        Me.PanelUpper.Controls.Add(Me.TableLayoutPanel3)
        Me.PanelUpper.Controls.Add(Me.TableLayoutPanel2)
        Me.PanelUpper.Controls.Add(Me.TableLayoutPanel1)
        Me.PanelUpper.Controls.Add(Me.ListView1)
        Me.PanelUpper.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelUpper.Location = New System.Drawing.Point(0, 28)
        Me.PanelUpper.Name = "PanelUpper"
        Me.PanelUpper.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelUpper.Size = New System.Drawing.Size(604, 265)
        Me.PanelUpper.TabIndex = 48
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.cmdDuplicate, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.cmdDelete, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.cmdNew, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.cmdEdit, 1, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(419, 187)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 2
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(176, 69)
        Me.TableLayoutPanel3.TabIndex = 49
        '
        'cmdNew
        '
        Me.cmdNew.BackColor = System.Drawing.SystemColors.Control
        Me.cmdNew.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNew.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdNew.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNew.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdNew.Location = New System.Drawing.Point(3, 3)
        Me.cmdNew.Name = "cmdNew"
        Me.cmdNew.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdNew.Size = New System.Drawing.Size(82, 28)
        Me.cmdNew.TabIndex = 3
        Me.cmdNew.Text = "New"
        Me.cmdNew.UseVisualStyleBackColor = True
        '
        'cmdEdit
        '
        Me.cmdEdit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdEdit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdEdit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdEdit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEdit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdEdit.Location = New System.Drawing.Point(91, 3)
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdEdit.Size = New System.Drawing.Size(82, 28)
        Me.cmdEdit.TabIndex = 27
        Me.cmdEdit.Text = "Edit"
        Me.cmdEdit.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.cmdNext, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.cmdFind, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.txtSearchString, 0, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(264, 187)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(152, 69)
        Me.TableLayoutPanel2.TabIndex = 48
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.Controls.Add(Me.cmdUp, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdDown, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdUp10, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdDown10, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdTop, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdBottom, 2, 1)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(9, 187)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(252, 69)
        Me.TableLayoutPanel1.TabIndex = 47
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(604, 28)
        Me.MenuStrip1.TabIndex = 49
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveFiltersToolStripMenuItem, Me.ToolStripSeparator2, Me.ImportFiltersToolStripMenuItem, Me.ExportFiltersToolStripMenuItem, Me.ToolStripSeparator1, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(44, 24)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'SaveFiltersToolStripMenuItem
        '
        Me.SaveFiltersToolStripMenuItem.Name = "SaveFiltersToolStripMenuItem"
        Me.SaveFiltersToolStripMenuItem.Size = New System.Drawing.Size(166, 24)
        Me.SaveFiltersToolStripMenuItem.Text = "Save Filters"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(163, 6)
        '
        'ImportFiltersToolStripMenuItem
        '
        Me.ImportFiltersToolStripMenuItem.Name = "ImportFiltersToolStripMenuItem"
        Me.ImportFiltersToolStripMenuItem.Size = New System.Drawing.Size(166, 24)
        Me.ImportFiltersToolStripMenuItem.Text = "Import Filters"
        '
        'ExportFiltersToolStripMenuItem
        '
        Me.ExportFiltersToolStripMenuItem.Name = "ExportFiltersToolStripMenuItem"
        Me.ExportFiltersToolStripMenuItem.Size = New System.Drawing.Size(166, 24)
        Me.ExportFiltersToolStripMenuItem.Text = "Export Filters"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(163, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(166, 24)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(53, 24)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 477)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(604, 22)
        Me.StatusStrip1.TabIndex = 50
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'frmFilters
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(604, 499)
        Me.Controls.Add(Me.PanelUpper)
        Me.Controls.Add(Me.PanelFilter)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(4, 23)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(610, 527)
        Me.Name = "frmFilters"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Filters"
        Me.PanelFilter.ResumeLayout(False)
        Me.PanelFilter.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.PanelUpper.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
