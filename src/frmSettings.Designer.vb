Partial Class frmSettings
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code"
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.txtAccDisplayName = New System.Windows.Forms.TextBox
        Me.txtAccReplyAddress = New System.Windows.Forms.TextBox
        Me.chkRetrieveOnStartup = New System.Windows.Forms.CheckBox
        Me.txtFontname = New System.Windows.Forms.TextBox
        Me.txtFilterFolder = New System.Windows.Forms.TextBox
        Me.txtSpamArchive = New System.Windows.Forms.TextBox
        Me.txtDataFolder = New System.Windows.Forms.TextBox
        Me.cmbSMTP = New System.Windows.Forms.ComboBox
        Me.cmbPOP3 = New System.Windows.Forms.ComboBox
        Me.cmdAddPOP3 = New System.Windows.Forms.Button
        Me.cmdAddSMTP = New System.Windows.Forms.Button
        Me.chkUseServer = New System.Windows.Forms.CheckBox
        Me.cmdSaveAcct = New System.Windows.Forms.Button
        Me._FraContainer_4 = New System.Windows.Forms.GroupBox
        Me.lstLanguages = New System.Windows.Forms.ListBox
        Me._FraContainer_5 = New System.Windows.Forms.GroupBox
        Me.cmdEditSignature = New System.Windows.Forms.Button
        Me.txtSig = New System.Windows.Forms.TextBox
        Me.cmdHelp = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.PanelAccounts = New System.Windows.Forms.GroupBox
        Me.PanelAccount = New System.Windows.Forms.Panel
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtAccTitle = New System.Windows.Forms.TextBox
        Me.ListAccounts = New System.Windows.Forms.ListView
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MoveToTopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MoveToBottomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.optMailerFirst = New System.Windows.Forms.RadioButton
        Me.optScannerFirst = New System.Windows.Forms.RadioButton
        Me.txtSeconds = New System.Windows.Forms.TextBox
        Me.chkAutoDelete = New System.Windows.Forms.CheckBox
        Me.chkAudio = New System.Windows.Forms.CheckBox
        Me.chkStartMinimised = New System.Windows.Forms.CheckBox
        Me.txtBouncePrefix = New System.Windows.Forms.TextBox
        Me.txtBounceSubject = New System.Windows.Forms.TextBox
        Me.chkScanOnStartup = New System.Windows.Forms.CheckBox
        Me.chkDisableReadFromServer = New System.Windows.Forms.CheckBox
        Me.txtTimeout = New System.Windows.Forms.TextBox
        Me.txtMaxSize = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.Panel0 = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.txtAge3 = New System.Windows.Forms.TextBox
        Me.txtAge2 = New System.Windows.Forms.TextBox
        Me.txtAge1 = New System.Windows.Forms.TextBox
        Me._Label17_0 = New System.Windows.Forms.Label
        Me._Label18_0 = New System.Windows.Forms.Label
        Me._Label17_1 = New System.Windows.Forms.Label
        Me._Label18_1 = New System.Windows.Forms.Label
        Me._Label17_2 = New System.Windows.Forms.Label
        Me._Label18_2 = New System.Windows.Forms.Label
        Me._Label17_3 = New System.Windows.Forms.Label
        Me.FrameFonts = New System.Windows.Forms.GroupBox
        Me.cmbFontSize = New System.Windows.Forms.ComboBox
        Me.cmbMsgFontSize = New System.Windows.Forms.ComboBox
        Me.Picture1 = New System.Windows.Forms.PictureBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.FraPaths = New System.Windows.Forms.GroupBox
        Me.cmdSelectMailPath = New System.Windows.Forms.Button
        Me.txtMessageStore = New System.Windows.Forms.TextBox
        Me.cmdSelectSpamPath = New System.Windows.Forms.Button
        Me.cmdSelectFilterPath = New System.Windows.Forms.Button
        Me.cmdSelectDataPath = New System.Windows.Forms.Button
        Me._Label16_0 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me._Label16_1 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage8 = New System.Windows.Forms.TabPage
        Me.cmdDeletePOP3 = New System.Windows.Forms.Button
        Me.ListPOP3 = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader
        Me.TabPage9 = New System.Windows.Forms.TabPage
        Me.cmdDelSMTP = New System.Windows.Forms.Button
        Me.ListSMTP = New System.Windows.Forms.ListView
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader9 = New System.Windows.Forms.ColumnHeader
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.TabPage6 = New System.Windows.Forms.TabPage
        Me.TabPage7 = New System.Windows.Forms.TabPage
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.AccountsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ClickToAddNewAccounToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me._FraContainer_4.SuspendLayout()
        Me._FraContainer_5.SuspendLayout()
        Me.PanelAccounts.SuspendLayout()
        Me.PanelAccount.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.FrameFonts.SuspendLayout()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FraPaths.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        Me.TabPage9.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtAccDisplayName
        '
        Me.txtAccDisplayName.AcceptsReturn = True
        Me.txtAccDisplayName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAccDisplayName.BackColor = System.Drawing.SystemColors.Window
        Me.txtAccDisplayName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAccDisplayName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAccDisplayName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAccDisplayName.Location = New System.Drawing.Point(136, 42)
        Me.txtAccDisplayName.MaxLength = 0
        Me.txtAccDisplayName.Name = "txtAccDisplayName"
        Me.txtAccDisplayName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAccDisplayName.Size = New System.Drawing.Size(287, 23)
        Me.txtAccDisplayName.TabIndex = 62
        Me.ToolTip1.SetToolTip(Me.txtAccDisplayName, "This is the mail server address shown in outbound bounced messages. Usually it's y" & _
                "our POP3 server")
        '
        'txtAccReplyAddress
        '
        Me.txtAccReplyAddress.AcceptsReturn = True
        Me.txtAccReplyAddress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAccReplyAddress.BackColor = System.Drawing.SystemColors.Window
        Me.txtAccReplyAddress.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAccReplyAddress.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAccReplyAddress.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAccReplyAddress.Location = New System.Drawing.Point(136, 71)
        Me.txtAccReplyAddress.MaxLength = 0
        Me.txtAccReplyAddress.Name = "txtAccReplyAddress"
        Me.txtAccReplyAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAccReplyAddress.Size = New System.Drawing.Size(287, 23)
        Me.txtAccReplyAddress.TabIndex = 61
        Me.ToolTip1.SetToolTip(Me.txtAccReplyAddress, "This is the mail server address shown in outbound bounced messages. Usually it's y" & _
                "our POP3 server")
        '
        'chkRetrieveOnStartup
        '
        Me.chkRetrieveOnStartup.BackColor = System.Drawing.Color.Transparent
        Me.chkRetrieveOnStartup.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRetrieveOnStartup.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRetrieveOnStartup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkRetrieveOnStartup.Location = New System.Drawing.Point(315, 51)
        Me.chkRetrieveOnStartup.Name = "chkRetrieveOnStartup"
        Me.chkRetrieveOnStartup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRetrieveOnStartup.Size = New System.Drawing.Size(212, 24)
        Me.chkRetrieveOnStartup.TabIndex = 40
        Me.chkRetrieveOnStartup.Text = "Retrieve mail on startup"
        Me.ToolTip1.SetToolTip(Me.chkRetrieveOnStartup, "Only switch on 'Delete failed messages' if you are completely confident with your" & _
                " spam filters")
        Me.chkRetrieveOnStartup.UseVisualStyleBackColor = False
        '
        'txtFontname
        '
        Me.txtFontname.AcceptsReturn = True
        Me.txtFontname.BackColor = System.Drawing.SystemColors.Window
        Me.txtFontname.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFontname.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFontname.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFontname.Location = New System.Drawing.Point(246, 29)
        Me.txtFontname.MaxLength = 0
        Me.txtFontname.Name = "txtFontname"
        Me.txtFontname.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFontname.Size = New System.Drawing.Size(143, 23)
        Me.txtFontname.TabIndex = 98
        Me.txtFontname.Text = "MS Sans Serif"
        Me.txtFontname.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtFontname, "Enter a font name. Careful with the spelling")
        '
        'txtFilterFolder
        '
        Me.txtFilterFolder.AcceptsReturn = True
        Me.txtFilterFolder.BackColor = System.Drawing.SystemColors.Window
        Me.txtFilterFolder.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFilterFolder.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFilterFolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFilterFolder.Location = New System.Drawing.Point(39, 133)
        Me.txtFilterFolder.MaxLength = 0
        Me.txtFilterFolder.Name = "txtFilterFolder"
        Me.txtFilterFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFilterFolder.Size = New System.Drawing.Size(366, 23)
        Me.txtFilterFolder.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.txtFilterFolder, "This is the folder where all filter-related files will be stored.")
        '
        'txtSpamArchive
        '
        Me.txtSpamArchive.AcceptsReturn = True
        Me.txtSpamArchive.BackColor = System.Drawing.SystemColors.Window
        Me.txtSpamArchive.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSpamArchive.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSpamArchive.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSpamArchive.Location = New System.Drawing.Point(39, 81)
        Me.txtSpamArchive.MaxLength = 0
        Me.txtSpamArchive.Name = "txtSpamArchive"
        Me.txtSpamArchive.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSpamArchive.Size = New System.Drawing.Size(366, 23)
        Me.txtSpamArchive.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.txtSpamArchive, "If your spam archive gets big, move it out of the SpamBayes folder and specify the" & _
                " path here.")
        '
        'txtDataFolder
        '
        Me.txtDataFolder.AcceptsReturn = True
        Me.txtDataFolder.BackColor = System.Drawing.SystemColors.Window
        Me.txtDataFolder.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDataFolder.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataFolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDataFolder.Location = New System.Drawing.Point(39, 186)
        Me.txtDataFolder.MaxLength = 0
        Me.txtDataFolder.Name = "txtDataFolder"
        Me.txtDataFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDataFolder.Size = New System.Drawing.Size(366, 23)
        Me.txtDataFolder.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.txtDataFolder, "This is the folder where contacts and other data will be stored.")
        '
        'cmbSMTP
        '
        Me.cmbSMTP.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbSMTP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSMTP.FormattingEnabled = True
        Me.cmbSMTP.Location = New System.Drawing.Point(136, 130)
        Me.cmbSMTP.Name = "cmbSMTP"
        Me.cmbSMTP.Size = New System.Drawing.Size(287, 24)
        Me.cmbSMTP.TabIndex = 77
        Me.ToolTip1.SetToolTip(Me.cmbSMTP, "Select the SMTP (mail send) server")
        '
        'cmbPOP3
        '
        Me.cmbPOP3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbPOP3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPOP3.FormattingEnabled = True
        Me.cmbPOP3.Location = New System.Drawing.Point(136, 100)
        Me.cmbPOP3.Name = "cmbPOP3"
        Me.cmbPOP3.Size = New System.Drawing.Size(287, 24)
        Me.cmbPOP3.TabIndex = 77
        Me.ToolTip1.SetToolTip(Me.cmbPOP3, "Select the POP3 (mail fetch) server")
        '
        'cmdAddPOP3
        '
        Me.cmdAddPOP3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAddPOP3.Location = New System.Drawing.Point(553, 378)
        Me.cmdAddPOP3.Name = "cmdAddPOP3"
        Me.cmdAddPOP3.Size = New System.Drawing.Size(75, 28)
        Me.cmdAddPOP3.TabIndex = 78
        Me.cmdAddPOP3.Text = "Add"
        Me.ToolTip1.SetToolTip(Me.cmdAddPOP3, "Add a new POP3 server (for inbound email)")
        Me.cmdAddPOP3.UseVisualStyleBackColor = True
        '
        'cmdAddSMTP
        '
        Me.cmdAddSMTP.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAddSMTP.Location = New System.Drawing.Point(553, 378)
        Me.cmdAddSMTP.Name = "cmdAddSMTP"
        Me.cmdAddSMTP.Size = New System.Drawing.Size(75, 28)
        Me.cmdAddSMTP.TabIndex = 78
        Me.cmdAddSMTP.Text = "Add"
        Me.ToolTip1.SetToolTip(Me.cmdAddSMTP, "Add a new SMTP server (for outbound email)")
        Me.cmdAddSMTP.UseVisualStyleBackColor = True
        '
        'chkUseServer
        '
        Me.chkUseServer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkUseServer.BackColor = System.Drawing.Color.Transparent
        Me.chkUseServer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkUseServer.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkUseServer.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseServer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUseServer.Location = New System.Drawing.Point(446, 13)
        Me.chkUseServer.Name = "chkUseServer"
        Me.chkUseServer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUseServer.Size = New System.Drawing.Size(112, 20)
        Me.chkUseServer.TabIndex = 60
        Me.chkUseServer.Text = "Auto check"
        Me.ToolTip1.SetToolTip(Me.chkUseServer, "If ticked, when you scan, delete or send/receive mail this account will be includ" & _
                "ed")
        Me.chkUseServer.UseVisualStyleBackColor = False
        '
        'cmdSaveAcct
        '
        Me.cmdSaveAcct.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSaveAcct.Location = New System.Drawing.Point(446, 111)
        Me.cmdSaveAcct.Name = "cmdSaveAcct"
        Me.cmdSaveAcct.Size = New System.Drawing.Size(138, 41)
        Me.cmdSaveAcct.TabIndex = 78
        Me.cmdSaveAcct.Text = "Save Changes"
        Me.ToolTip1.SetToolTip(Me.cmdSaveAcct, "If you change the account details you must click Save to store them.")
        Me.cmdSaveAcct.UseVisualStyleBackColor = True
        '
        '_FraContainer_4
        '
        Me._FraContainer_4.BackColor = System.Drawing.Color.Transparent
        Me._FraContainer_4.Controls.Add(Me.lstLanguages)
        Me._FraContainer_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._FraContainer_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FraContainer_4.Location = New System.Drawing.Point(153, 37)
        Me._FraContainer_4.Name = "_FraContainer_4"
        Me._FraContainer_4.Padding = New System.Windows.Forms.Padding(0)
        Me._FraContainer_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FraContainer_4.Size = New System.Drawing.Size(331, 196)
        Me._FraContainer_4.TabIndex = 76
        Me._FraContainer_4.TabStop = False
        Me._FraContainer_4.Text = "Select your language"
        '
        'lstLanguages
        '
        Me.lstLanguages.BackColor = System.Drawing.SystemColors.Window
        Me.lstLanguages.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstLanguages.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstLanguages.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstLanguages.ItemHeight = 16
        Me.lstLanguages.Location = New System.Drawing.Point(39, 33)
        Me.lstLanguages.Name = "lstLanguages"
        Me.lstLanguages.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstLanguages.Size = New System.Drawing.Size(250, 116)
        Me.lstLanguages.TabIndex = 77
        '
        '_FraContainer_5
        '
        Me._FraContainer_5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._FraContainer_5.BackColor = System.Drawing.Color.Transparent
        Me._FraContainer_5.Controls.Add(Me.cmdEditSignature)
        Me._FraContainer_5.Controls.Add(Me.txtSig)
        Me._FraContainer_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._FraContainer_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FraContainer_5.Location = New System.Drawing.Point(9, 16)
        Me._FraContainer_5.Name = "_FraContainer_5"
        Me._FraContainer_5.Padding = New System.Windows.Forms.Padding(0)
        Me._FraContainer_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FraContainer_5.Size = New System.Drawing.Size(636, 323)
        Me._FraContainer_5.TabIndex = 17
        Me._FraContainer_5.TabStop = False
        Me._FraContainer_5.Text = "This signature will appear at the end of outbound emails"
        '
        'cmdEditSignature
        '
        Me.cmdEditSignature.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdEditSignature.BackColor = System.Drawing.SystemColors.Control
        Me.cmdEditSignature.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdEditSignature.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEditSignature.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdEditSignature.Location = New System.Drawing.Point(231, 270)
        Me.cmdEditSignature.Name = "cmdEditSignature"
        Me.cmdEditSignature.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdEditSignature.Size = New System.Drawing.Size(177, 40)
        Me.cmdEditSignature.TabIndex = 19
        Me.cmdEditSignature.Text = "Edit Default Signature"
        Me.cmdEditSignature.UseVisualStyleBackColor = True
        '
        'txtSig
        '
        Me.txtSig.AcceptsReturn = True
        Me.txtSig.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSig.BackColor = System.Drawing.SystemColors.Window
        Me.txtSig.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSig.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSig.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSig.Location = New System.Drawing.Point(44, 30)
        Me.txtSig.MaxLength = 0
        Me.txtSig.Multiline = True
        Me.txtSig.Name = "txtSig"
        Me.txtSig.ReadOnly = True
        Me.txtSig.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSig.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtSig.Size = New System.Drawing.Size(554, 225)
        Me.txtSig.TabIndex = 18
        Me.txtSig.WordWrap = False
        '
        'cmdHelp
        '
        Me.cmdHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdHelp.BackColor = System.Drawing.SystemColors.Control
        Me.cmdHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHelp.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHelp.Location = New System.Drawing.Point(140, 467)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHelp.Size = New System.Drawing.Size(67, 37)
        Me.cmdHelp.TabIndex = 2
        Me.cmdHelp.Text = "Help"
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(16, 467)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(79, 37)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(578, 467)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(76, 37)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'PanelAccounts
        '
        Me.PanelAccounts.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelAccounts.BackColor = System.Drawing.Color.Transparent
        Me.PanelAccounts.Controls.Add(Me.PanelAccount)
        Me.PanelAccounts.Controls.Add(Me.ListAccounts)
        Me.PanelAccounts.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelAccounts.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PanelAccounts.Location = New System.Drawing.Point(6, 6)
        Me.PanelAccounts.Name = "PanelAccounts"
        Me.PanelAccounts.Padding = New System.Windows.Forms.Padding(0)
        Me.PanelAccounts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PanelAccounts.Size = New System.Drawing.Size(622, 394)
        Me.PanelAccounts.TabIndex = 59
        Me.PanelAccounts.TabStop = False
        Me.PanelAccounts.Text = "Email accounts"
        '
        'PanelAccount
        '
        Me.PanelAccount.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelAccount.Controls.Add(Me.Label28)
        Me.PanelAccount.Controls.Add(Me.chkUseServer)
        Me.PanelAccount.Controls.Add(Me.Label12)
        Me.PanelAccount.Controls.Add(Me.cmdSaveAcct)
        Me.PanelAccount.Controls.Add(Me.Label14)
        Me.PanelAccount.Controls.Add(Me.cmbSMTP)
        Me.PanelAccount.Controls.Add(Me.Label6)
        Me.PanelAccount.Controls.Add(Me.cmbPOP3)
        Me.PanelAccount.Controls.Add(Me.Label13)
        Me.PanelAccount.Controls.Add(Me.txtAccReplyAddress)
        Me.PanelAccount.Controls.Add(Me.txtAccTitle)
        Me.PanelAccount.Controls.Add(Me.txtAccDisplayName)
        Me.PanelAccount.Enabled = False
        Me.PanelAccount.Location = New System.Drawing.Point(15, 215)
        Me.PanelAccount.Name = "PanelAccount"
        Me.PanelAccount.Size = New System.Drawing.Size(593, 161)
        Me.PanelAccount.TabIndex = 79
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label28.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label28.Location = New System.Drawing.Point(75, 14)
        Me.Label28.Name = "Label28"
        Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label28.Size = New System.Drawing.Size(55, 20)
        Me.Label28.TabIndex = 75
        Me.Label28.Text = "Title:"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(12, 70)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(118, 25)
        Me.Label12.TabIndex = 70
        Me.Label12.Text = "Reply Address:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(11, 42)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(119, 23)
        Me.Label14.TabIndex = 71
        Me.Label14.Text = "Display Name:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(14, 101)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(116, 21)
        Me.Label6.TabIndex = 75
        Me.Label6.Text = "POP3 Account:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(17, 131)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(113, 21)
        Me.Label13.TabIndex = 75
        Me.Label13.Text = "SMTP Account:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtAccTitle
        '
        Me.txtAccTitle.AcceptsReturn = True
        Me.txtAccTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAccTitle.BackColor = System.Drawing.SystemColors.Window
        Me.txtAccTitle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAccTitle.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAccTitle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAccTitle.Location = New System.Drawing.Point(136, 13)
        Me.txtAccTitle.MaxLength = 0
        Me.txtAccTitle.Name = "txtAccTitle"
        Me.txtAccTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAccTitle.Size = New System.Drawing.Size(287, 23)
        Me.txtAccTitle.TabIndex = 67
        '
        'ListAccounts
        '
        Me.ListAccounts.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListAccounts.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7})
        Me.ListAccounts.ContextMenuStrip = Me.ContextMenuStrip1
        Me.ListAccounts.FullRowSelect = True
        Me.ListAccounts.HideSelection = False
        Me.ListAccounts.Location = New System.Drawing.Point(15, 26)
        Me.ListAccounts.Name = "ListAccounts"
        Me.ListAccounts.Size = New System.Drawing.Size(593, 176)
        Me.ListAccounts.TabIndex = 76
        Me.ListAccounts.UseCompatibleStateImageBehavior = False
        Me.ListAccounts.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Title"
        Me.ColumnHeader5.Width = 207
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Name"
        Me.ColumnHeader6.Width = 181
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Return Address"
        Me.ColumnHeader7.Width = 152
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MoveToTopToolStripMenuItem, Me.MoveToBottomToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(188, 52)
        '
        'MoveToTopToolStripMenuItem
        '
        Me.MoveToTopToolStripMenuItem.Name = "MoveToTopToolStripMenuItem"
        Me.MoveToTopToolStripMenuItem.Size = New System.Drawing.Size(187, 24)
        Me.MoveToTopToolStripMenuItem.Text = "Move to Top"
        '
        'MoveToBottomToolStripMenuItem
        '
        Me.MoveToBottomToolStripMenuItem.Name = "MoveToBottomToolStripMenuItem"
        Me.MoveToBottomToolStripMenuItem.Size = New System.Drawing.Size(187, 24)
        Me.MoveToBottomToolStripMenuItem.Text = "Move to Bottom"
        '
        'optMailerFirst
        '
        Me.optMailerFirst.BackColor = System.Drawing.Color.Transparent
        Me.optMailerFirst.Cursor = System.Windows.Forms.Cursors.Default
        Me.optMailerFirst.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optMailerFirst.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMailerFirst.Location = New System.Drawing.Point(107, 31)
        Me.optMailerFirst.Name = "optMailerFirst"
        Me.optMailerFirst.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optMailerFirst.Size = New System.Drawing.Size(72, 20)
        Me.optMailerFirst.TabIndex = 95
        Me.optMailerFirst.TabStop = True
        Me.optMailerFirst.Text = "Mailer"
        Me.optMailerFirst.UseVisualStyleBackColor = False
        '
        'optScannerFirst
        '
        Me.optScannerFirst.BackColor = System.Drawing.Color.Transparent
        Me.optScannerFirst.Checked = True
        Me.optScannerFirst.Cursor = System.Windows.Forms.Cursors.Default
        Me.optScannerFirst.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optScannerFirst.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optScannerFirst.Location = New System.Drawing.Point(107, 7)
        Me.optScannerFirst.Name = "optScannerFirst"
        Me.optScannerFirst.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optScannerFirst.Size = New System.Drawing.Size(84, 20)
        Me.optScannerFirst.TabIndex = 94
        Me.optScannerFirst.TabStop = True
        Me.optScannerFirst.Text = "Scanner"
        Me.optScannerFirst.UseVisualStyleBackColor = False
        '
        'txtSeconds
        '
        Me.txtSeconds.AcceptsReturn = True
        Me.txtSeconds.BackColor = System.Drawing.SystemColors.Window
        Me.txtSeconds.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSeconds.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSeconds.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSeconds.Location = New System.Drawing.Point(274, 236)
        Me.txtSeconds.MaxLength = 0
        Me.txtSeconds.Name = "txtSeconds"
        Me.txtSeconds.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSeconds.Size = New System.Drawing.Size(49, 23)
        Me.txtSeconds.TabIndex = 50
        Me.txtSeconds.Text = "0"
        Me.txtSeconds.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chkAutoDelete
        '
        Me.chkAutoDelete.BackColor = System.Drawing.Color.Transparent
        Me.chkAutoDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAutoDelete.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAutoDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAutoDelete.Location = New System.Drawing.Point(315, 81)
        Me.chkAutoDelete.Name = "chkAutoDelete"
        Me.chkAutoDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAutoDelete.Size = New System.Drawing.Size(267, 24)
        Me.chkAutoDelete.TabIndex = 49
        Me.chkAutoDelete.Text = "Delete failed messages automatically"
        Me.chkAutoDelete.UseVisualStyleBackColor = False
        '
        'chkAudio
        '
        Me.chkAudio.BackColor = System.Drawing.Color.Transparent
        Me.chkAudio.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAudio.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAudio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAudio.Location = New System.Drawing.Point(315, 111)
        Me.chkAudio.Name = "chkAudio"
        Me.chkAudio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAudio.Size = New System.Drawing.Size(267, 24)
        Me.chkAudio.TabIndex = 48
        Me.chkAudio.Text = "Play Audio Alerts on new messages"
        Me.chkAudio.UseVisualStyleBackColor = False
        '
        'chkStartMinimised
        '
        Me.chkStartMinimised.BackColor = System.Drawing.Color.Transparent
        Me.chkStartMinimised.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkStartMinimised.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkStartMinimised.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkStartMinimised.Location = New System.Drawing.Point(16, 111)
        Me.chkStartMinimised.Name = "chkStartMinimised"
        Me.chkStartMinimised.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkStartMinimised.Size = New System.Drawing.Size(292, 24)
        Me.chkStartMinimised.TabIndex = 47
        Me.chkStartMinimised.Text = "Start program minimised to System Tray"
        Me.chkStartMinimised.UseVisualStyleBackColor = False
        '
        'txtBouncePrefix
        '
        Me.txtBouncePrefix.AcceptsReturn = True
        Me.txtBouncePrefix.BackColor = System.Drawing.SystemColors.Window
        Me.txtBouncePrefix.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBouncePrefix.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBouncePrefix.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBouncePrefix.Location = New System.Drawing.Point(133, 146)
        Me.txtBouncePrefix.MaxLength = 0
        Me.txtBouncePrefix.Name = "txtBouncePrefix"
        Me.txtBouncePrefix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBouncePrefix.Size = New System.Drawing.Size(157, 23)
        Me.txtBouncePrefix.TabIndex = 46
        Me.txtBouncePrefix.Text = "MAILER-DAEMON@"
        '
        'txtBounceSubject
        '
        Me.txtBounceSubject.AcceptsReturn = True
        Me.txtBounceSubject.BackColor = System.Drawing.SystemColors.Window
        Me.txtBounceSubject.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBounceSubject.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBounceSubject.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBounceSubject.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBounceSubject.Location = New System.Drawing.Point(133, 175)
        Me.txtBounceSubject.MaxLength = 0
        Me.txtBounceSubject.Name = "txtBounceSubject"
        Me.txtBounceSubject.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBounceSubject.Size = New System.Drawing.Size(157, 23)
        Me.txtBounceSubject.TabIndex = 45
        Me.txtBounceSubject.Text = "Failure Notice"
        '
        'chkScanOnStartup
        '
        Me.chkScanOnStartup.BackColor = System.Drawing.Color.Transparent
        Me.chkScanOnStartup.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkScanOnStartup.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkScanOnStartup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkScanOnStartup.Location = New System.Drawing.Point(16, 51)
        Me.chkScanOnStartup.Name = "chkScanOnStartup"
        Me.chkScanOnStartup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkScanOnStartup.Size = New System.Drawing.Size(207, 24)
        Me.chkScanOnStartup.TabIndex = 44
        Me.chkScanOnStartup.Text = "Scan for mail on startup"
        Me.chkScanOnStartup.UseVisualStyleBackColor = False
        '
        'chkDisableReadFromServer
        '
        Me.chkDisableReadFromServer.BackColor = System.Drawing.Color.Transparent
        Me.chkDisableReadFromServer.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDisableReadFromServer.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDisableReadFromServer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDisableReadFromServer.Location = New System.Drawing.Point(16, 81)
        Me.chkDisableReadFromServer.Name = "chkDisableReadFromServer"
        Me.chkDisableReadFromServer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDisableReadFromServer.Size = New System.Drawing.Size(274, 24)
        Me.chkDisableReadFromServer.TabIndex = 43
        Me.chkDisableReadFromServer.Text = "Disable 'Read email on server' option"
        Me.chkDisableReadFromServer.UseVisualStyleBackColor = False
        '
        'txtTimeout
        '
        Me.txtTimeout.AcceptsReturn = True
        Me.txtTimeout.BackColor = System.Drawing.SystemColors.Window
        Me.txtTimeout.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTimeout.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTimeout.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTimeout.Location = New System.Drawing.Point(274, 212)
        Me.txtTimeout.MaxLength = 3
        Me.txtTimeout.Name = "txtTimeout"
        Me.txtTimeout.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTimeout.Size = New System.Drawing.Size(49, 23)
        Me.txtTimeout.TabIndex = 41
        Me.txtTimeout.Text = "30"
        Me.txtTimeout.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtMaxSize
        '
        Me.txtMaxSize.AcceptsReturn = True
        Me.txtMaxSize.BackColor = System.Drawing.SystemColors.Window
        Me.txtMaxSize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMaxSize.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMaxSize.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMaxSize.Location = New System.Drawing.Point(274, 260)
        Me.txtMaxSize.MaxLength = 0
        Me.txtMaxSize.Name = "txtMaxSize"
        Me.txtMaxSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMaxSize.Size = New System.Drawing.Size(49, 23)
        Me.txtMaxSize.TabIndex = 39
        Me.txtMaxSize.Text = "0"
        Me.txtMaxSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(6, 9)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(95, 20)
        Me.Label9.TabIndex = 93
        Me.Label9.Text = "Display first:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(93, 240)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(174, 16)
        Me.Label4.TabIndex = 58
        Me.Label4.Text = "Check mail every:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(329, 240)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(171, 19)
        Me.Label5.TabIndex = 57
        Me.Label5.Text = "seconds (0 for never)"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(13, 149)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(114, 16)
        Me.Label8.TabIndex = 56
        Me.Label8.Text = "Bounce Prefix:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(60, 175)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(67, 20)
        Me.Label7.TabIndex = 55
        Me.Label7.Text = "Subject:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(114, 216)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(153, 20)
        Me.Label22.TabIndex = 54
        Me.Label22.Text = "Mail retrieval timeout:"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(329, 216)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(102, 20)
        Me.Label23.TabIndex = 53
        Me.Label23.Text = "seconds"
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(329, 264)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(167, 19)
        Me.Label24.TabIndex = 52
        Me.Label24.Text = "Kb (0 for none)"
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label25.Location = New System.Drawing.Point(96, 264)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(172, 19)
        Me.Label25.TabIndex = 51
        Me.Label25.Text = "Ignore mail bigger than:"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.Panel0)
        Me.Frame1.Controls.Add(Me.Panel1)
        Me.Frame1.Controls.Add(Me.Panel2)
        Me.Frame1.Controls.Add(Me.Panel3)
        Me.Frame1.Controls.Add(Me.txtAge3)
        Me.Frame1.Controls.Add(Me.txtAge2)
        Me.Frame1.Controls.Add(Me.txtAge1)
        Me.Frame1.Controls.Add(Me._Label17_0)
        Me.Frame1.Controls.Add(Me._Label18_0)
        Me.Frame1.Controls.Add(Me._Label17_1)
        Me.Frame1.Controls.Add(Me._Label18_1)
        Me.Frame1.Controls.Add(Me._Label17_2)
        Me.Frame1.Controls.Add(Me._Label18_2)
        Me.Frame1.Controls.Add(Me._Label17_3)
        Me.Frame1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(91, 59)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(412, 150)
        Me.Frame1.TabIndex = 21
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Message Age"
        '
        'Panel0
        '
        Me.Panel0.BackColor = System.Drawing.Color.Green
        Me.Panel0.Location = New System.Drawing.Point(31, 111)
        Me.Panel0.Name = "Panel0"
        Me.Panel0.Size = New System.Drawing.Size(37, 20)
        Me.Panel0.TabIndex = 32
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.SteelBlue
        Me.Panel1.Location = New System.Drawing.Point(31, 85)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(37, 20)
        Me.Panel1.TabIndex = 32
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.DarkGray
        Me.Panel2.Location = New System.Drawing.Point(31, 60)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(37, 20)
        Me.Panel2.TabIndex = 32
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.LightGray
        Me.Panel3.Location = New System.Drawing.Point(31, 34)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(37, 20)
        Me.Panel3.TabIndex = 32
        '
        'txtAge3
        '
        Me.txtAge3.AcceptsReturn = True
        Me.txtAge3.BackColor = System.Drawing.SystemColors.Window
        Me.txtAge3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAge3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAge3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAge3.Location = New System.Drawing.Point(256, 34)
        Me.txtAge3.MaxLength = 0
        Me.txtAge3.Name = "txtAge3"
        Me.txtAge3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAge3.Size = New System.Drawing.Size(58, 23)
        Me.txtAge3.TabIndex = 24
        Me.txtAge3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtAge2
        '
        Me.txtAge2.AcceptsReturn = True
        Me.txtAge2.BackColor = System.Drawing.SystemColors.Window
        Me.txtAge2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAge2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAge2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAge2.Location = New System.Drawing.Point(256, 60)
        Me.txtAge2.MaxLength = 0
        Me.txtAge2.Name = "txtAge2"
        Me.txtAge2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAge2.Size = New System.Drawing.Size(58, 23)
        Me.txtAge2.TabIndex = 23
        Me.txtAge2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtAge1
        '
        Me.txtAge1.AcceptsReturn = True
        Me.txtAge1.BackColor = System.Drawing.SystemColors.Window
        Me.txtAge1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAge1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAge1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAge1.Location = New System.Drawing.Point(256, 86)
        Me.txtAge1.MaxLength = 0
        Me.txtAge1.Name = "txtAge1"
        Me.txtAge1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAge1.Size = New System.Drawing.Size(58, 23)
        Me.txtAge1.TabIndex = 22
        Me.txtAge1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Label17_0
        '
        Me._Label17_0.BackColor = System.Drawing.Color.Transparent
        Me._Label17_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label17_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label17_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label17_0.Location = New System.Drawing.Point(85, 37)
        Me._Label17_0.Name = "_Label17_0"
        Me._Label17_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label17_0.Size = New System.Drawing.Size(165, 20)
        Me._Label17_0.TabIndex = 31
        Me._Label17_0.Text = "Message is older than"
        Me._Label17_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label18_0
        '
        Me._Label18_0.BackColor = System.Drawing.Color.Transparent
        Me._Label18_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label18_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label18_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label18_0.Location = New System.Drawing.Point(325, 37)
        Me._Label18_0.Name = "_Label18_0"
        Me._Label18_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label18_0.Size = New System.Drawing.Size(52, 20)
        Me._Label18_0.TabIndex = 30
        Me._Label18_0.Text = "days"
        '
        '_Label17_1
        '
        Me._Label17_1.BackColor = System.Drawing.Color.Transparent
        Me._Label17_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label17_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label17_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label17_1.Location = New System.Drawing.Point(88, 63)
        Me._Label17_1.Name = "_Label17_1"
        Me._Label17_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label17_1.Size = New System.Drawing.Size(162, 20)
        Me._Label17_1.TabIndex = 29
        Me._Label17_1.Text = "Message is older than"
        Me._Label17_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label18_1
        '
        Me._Label18_1.BackColor = System.Drawing.Color.Transparent
        Me._Label18_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label18_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label18_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label18_1.Location = New System.Drawing.Point(325, 63)
        Me._Label18_1.Name = "_Label18_1"
        Me._Label18_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label18_1.Size = New System.Drawing.Size(52, 20)
        Me._Label18_1.TabIndex = 28
        Me._Label18_1.Text = "days"
        '
        '_Label17_2
        '
        Me._Label17_2.BackColor = System.Drawing.Color.Transparent
        Me._Label17_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label17_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label17_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label17_2.Location = New System.Drawing.Point(88, 89)
        Me._Label17_2.Name = "_Label17_2"
        Me._Label17_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label17_2.Size = New System.Drawing.Size(162, 16)
        Me._Label17_2.TabIndex = 27
        Me._Label17_2.Text = "Message is older than"
        Me._Label17_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label18_2
        '
        Me._Label18_2.BackColor = System.Drawing.Color.Transparent
        Me._Label18_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label18_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label18_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label18_2.Location = New System.Drawing.Point(325, 89)
        Me._Label18_2.Name = "_Label18_2"
        Me._Label18_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label18_2.Size = New System.Drawing.Size(52, 20)
        Me._Label18_2.TabIndex = 26
        Me._Label18_2.Text = "days"
        '
        '_Label17_3
        '
        Me._Label17_3.BackColor = System.Drawing.Color.Transparent
        Me._Label17_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label17_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label17_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label17_3.Location = New System.Drawing.Point(126, 112)
        Me._Label17_3.Name = "_Label17_3"
        Me._Label17_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label17_3.Size = New System.Drawing.Size(188, 19)
        Me._Label17_3.TabIndex = 25
        Me._Label17_3.Text = "Message is current"
        Me._Label17_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FrameFonts
        '
        Me.FrameFonts.BackColor = System.Drawing.Color.Transparent
        Me.FrameFonts.Controls.Add(Me.txtFontname)
        Me.FrameFonts.Controls.Add(Me.cmbFontSize)
        Me.FrameFonts.Controls.Add(Me.cmbMsgFontSize)
        Me.FrameFonts.Controls.Add(Me.Picture1)
        Me.FrameFonts.Controls.Add(Me.Label11)
        Me.FrameFonts.Controls.Add(Me.Label26)
        Me.FrameFonts.Controls.Add(Me.Label27)
        Me.FrameFonts.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameFonts.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameFonts.Location = New System.Drawing.Point(26, 19)
        Me.FrameFonts.Name = "FrameFonts"
        Me.FrameFonts.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameFonts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameFonts.Size = New System.Drawing.Size(544, 234)
        Me.FrameFonts.TabIndex = 33
        Me.FrameFonts.TabStop = False
        '
        'cmbFontSize
        '
        Me.cmbFontSize.BackColor = System.Drawing.SystemColors.Window
        Me.cmbFontSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbFontSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFontSize.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFontSize.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbFontSize.Location = New System.Drawing.Point(246, 60)
        Me.cmbFontSize.Name = "cmbFontSize"
        Me.cmbFontSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbFontSize.Size = New System.Drawing.Size(143, 24)
        Me.cmbFontSize.TabIndex = 36
        '
        'cmbMsgFontSize
        '
        Me.cmbMsgFontSize.BackColor = System.Drawing.SystemColors.Window
        Me.cmbMsgFontSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbMsgFontSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMsgFontSize.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMsgFontSize.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbMsgFontSize.Location = New System.Drawing.Point(246, 90)
        Me.cmbMsgFontSize.Name = "cmbMsgFontSize"
        Me.cmbMsgFontSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbMsgFontSize.Size = New System.Drawing.Size(143, 24)
        Me.cmbMsgFontSize.TabIndex = 35
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.Control
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Location = New System.Drawing.Point(117, 144)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(272, 67)
        Me.Picture1.TabIndex = 34
        Me.Picture1.TabStop = False
        Me.Picture1.Visible = False
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(41, 32)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(196, 22)
        Me.Label11.TabIndex = 99
        Me.Label11.Text = "Message && preview font:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label26.Location = New System.Drawing.Point(44, 63)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(193, 20)
        Me.Label26.TabIndex = 38
        Me.Label26.Text = "Font size for lists:"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label27.Location = New System.Drawing.Point(41, 93)
        Me.Label27.Name = "Label27"
        Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label27.Size = New System.Drawing.Size(196, 20)
        Me.Label27.TabIndex = 37
        Me.Label27.Text = "Font size for messages:"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FraPaths
        '
        Me.FraPaths.BackColor = System.Drawing.Color.Transparent
        Me.FraPaths.Controls.Add(Me.cmdSelectMailPath)
        Me.FraPaths.Controls.Add(Me.txtFilterFolder)
        Me.FraPaths.Controls.Add(Me.txtMessageStore)
        Me.FraPaths.Controls.Add(Me.txtSpamArchive)
        Me.FraPaths.Controls.Add(Me.cmdSelectSpamPath)
        Me.FraPaths.Controls.Add(Me.cmdSelectFilterPath)
        Me.FraPaths.Controls.Add(Me.txtDataFolder)
        Me.FraPaths.Controls.Add(Me.cmdSelectDataPath)
        Me.FraPaths.Controls.Add(Me._Label16_0)
        Me.FraPaths.Controls.Add(Me.Label19)
        Me.FraPaths.Controls.Add(Me._Label16_1)
        Me.FraPaths.Controls.Add(Me.Label29)
        Me.FraPaths.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FraPaths.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraPaths.Location = New System.Drawing.Point(28, 23)
        Me.FraPaths.Name = "FraPaths"
        Me.FraPaths.Padding = New System.Windows.Forms.Padding(0)
        Me.FraPaths.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FraPaths.Size = New System.Drawing.Size(541, 296)
        Me.FraPaths.TabIndex = 4
        Me.FraPaths.TabStop = False
        Me.FraPaths.Text = "Set up the paths for mail store, filters, etc"
        '
        'cmdSelectMailPath
        '
        Me.cmdSelectMailPath.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSelectMailPath.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSelectMailPath.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelectMailPath.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSelectMailPath.Location = New System.Drawing.Point(425, 33)
        Me.cmdSelectMailPath.Name = "cmdSelectMailPath"
        Me.cmdSelectMailPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSelectMailPath.Size = New System.Drawing.Size(43, 24)
        Me.cmdSelectMailPath.TabIndex = 12
        Me.cmdSelectMailPath.Text = ". . ."
        Me.cmdSelectMailPath.UseVisualStyleBackColor = True
        '
        'txtMessageStore
        '
        Me.txtMessageStore.AcceptsReturn = True
        Me.txtMessageStore.BackColor = System.Drawing.SystemColors.Window
        Me.txtMessageStore.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMessageStore.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMessageStore.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMessageStore.Location = New System.Drawing.Point(39, 33)
        Me.txtMessageStore.MaxLength = 0
        Me.txtMessageStore.Name = "txtMessageStore"
        Me.txtMessageStore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMessageStore.Size = New System.Drawing.Size(366, 23)
        Me.txtMessageStore.TabIndex = 10
        '
        'cmdSelectSpamPath
        '
        Me.cmdSelectSpamPath.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSelectSpamPath.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSelectSpamPath.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelectSpamPath.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSelectSpamPath.Location = New System.Drawing.Point(425, 81)
        Me.cmdSelectSpamPath.Name = "cmdSelectSpamPath"
        Me.cmdSelectSpamPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSelectSpamPath.Size = New System.Drawing.Size(43, 24)
        Me.cmdSelectSpamPath.TabIndex = 8
        Me.cmdSelectSpamPath.Text = ". . ."
        Me.cmdSelectSpamPath.UseVisualStyleBackColor = True
        '
        'cmdSelectFilterPath
        '
        Me.cmdSelectFilterPath.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSelectFilterPath.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSelectFilterPath.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelectFilterPath.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSelectFilterPath.Location = New System.Drawing.Point(425, 133)
        Me.cmdSelectFilterPath.Name = "cmdSelectFilterPath"
        Me.cmdSelectFilterPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSelectFilterPath.Size = New System.Drawing.Size(43, 24)
        Me.cmdSelectFilterPath.TabIndex = 7
        Me.cmdSelectFilterPath.Text = ". . ."
        Me.cmdSelectFilterPath.UseVisualStyleBackColor = True
        '
        'cmdSelectDataPath
        '
        Me.cmdSelectDataPath.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSelectDataPath.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSelectDataPath.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelectDataPath.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSelectDataPath.Location = New System.Drawing.Point(425, 186)
        Me.cmdSelectDataPath.Name = "cmdSelectDataPath"
        Me.cmdSelectDataPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSelectDataPath.Size = New System.Drawing.Size(43, 24)
        Me.cmdSelectDataPath.TabIndex = 5
        Me.cmdSelectDataPath.Text = ". . ."
        Me.cmdSelectDataPath.UseVisualStyleBackColor = True
        '
        '_Label16_0
        '
        Me._Label16_0.BackColor = System.Drawing.Color.Transparent
        Me._Label16_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label16_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label16_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label16_0.Location = New System.Drawing.Point(36, 59)
        Me._Label16_0.Name = "_Label16_0"
        Me._Label16_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label16_0.Size = New System.Drawing.Size(142, 21)
        Me._Label16_0.TabIndex = 16
        Me._Label16_0.Text = "Mail Store"
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(36, 159)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(122, 26)
        Me.Label19.TabIndex = 15
        Me.Label19.Text = "Filter Location"
        '
        '_Label16_1
        '
        Me._Label16_1.BackColor = System.Drawing.Color.Transparent
        Me._Label16_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label16_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label16_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label16_1.Location = New System.Drawing.Point(36, 107)
        Me._Label16_1.Name = "_Label16_1"
        Me._Label16_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label16_1.Size = New System.Drawing.Size(122, 25)
        Me._Label16_1.TabIndex = 14
        Me._Label16_1.Text = "Spam Archive"
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label29.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label29.Location = New System.Drawing.Point(36, 215)
        Me.Label29.Name = "Label29"
        Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label29.Size = New System.Drawing.Size(93, 19)
        Me.Label29.TabIndex = 13
        Me.Label29.Text = "Other Data"
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage8)
        Me.TabControl1.Controls.Add(Me.TabPage9)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage7)
        Me.TabControl1.Location = New System.Drawing.Point(12, 29)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(642, 435)
        Me.TabControl1.TabIndex = 77
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.PanelAccounts)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(634, 406)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Accounts"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.cmdDeletePOP3)
        Me.TabPage8.Controls.Add(Me.cmdAddPOP3)
        Me.TabPage8.Controls.Add(Me.ListPOP3)
        Me.TabPage8.Location = New System.Drawing.Point(4, 25)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage8.Size = New System.Drawing.Size(683, 440)
        Me.TabPage8.TabIndex = 7
        Me.TabPage8.Text = "POP3 servers"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'cmdDeletePOP3
        '
        Me.cmdDeletePOP3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDeletePOP3.Location = New System.Drawing.Point(472, 378)
        Me.cmdDeletePOP3.Name = "cmdDeletePOP3"
        Me.cmdDeletePOP3.Size = New System.Drawing.Size(75, 28)
        Me.cmdDeletePOP3.TabIndex = 78
        Me.cmdDeletePOP3.Text = "Delete"
        Me.cmdDeletePOP3.UseVisualStyleBackColor = True
        '
        'ListPOP3
        '
        Me.ListPOP3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListPOP3.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader8})
        Me.ListPOP3.FullRowSelect = True
        Me.ListPOP3.HideSelection = False
        Me.ListPOP3.Location = New System.Drawing.Point(18, 21)
        Me.ListPOP3.Name = "ListPOP3"
        Me.ListPOP3.Size = New System.Drawing.Size(610, 351)
        Me.ListPOP3.TabIndex = 77
        Me.ListPOP3.UseCompatibleStateImageBehavior = False
        Me.ListPOP3.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Title"
        Me.ColumnHeader1.Width = 186
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Address"
        Me.ColumnHeader2.Width = 196
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Username"
        Me.ColumnHeader8.Width = 122
        '
        'TabPage9
        '
        Me.TabPage9.Controls.Add(Me.cmdDelSMTP)
        Me.TabPage9.Controls.Add(Me.cmdAddSMTP)
        Me.TabPage9.Controls.Add(Me.ListSMTP)
        Me.TabPage9.Location = New System.Drawing.Point(4, 25)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage9.Size = New System.Drawing.Size(683, 440)
        Me.TabPage9.TabIndex = 8
        Me.TabPage9.Text = "SMTP servers"
        Me.TabPage9.UseVisualStyleBackColor = True
        '
        'cmdDelSMTP
        '
        Me.cmdDelSMTP.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDelSMTP.Location = New System.Drawing.Point(472, 378)
        Me.cmdDelSMTP.Name = "cmdDelSMTP"
        Me.cmdDelSMTP.Size = New System.Drawing.Size(75, 28)
        Me.cmdDelSMTP.TabIndex = 78
        Me.cmdDelSMTP.Text = "Delete"
        Me.cmdDelSMTP.UseVisualStyleBackColor = True
        '
        'ListSMTP
        '
        Me.ListSMTP.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListSMTP.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader9})
        Me.ListSMTP.FullRowSelect = True
        Me.ListSMTP.HideSelection = False
        Me.ListSMTP.Location = New System.Drawing.Point(18, 21)
        Me.ListSMTP.Name = "ListSMTP"
        Me.ListSMTP.Size = New System.Drawing.Size(610, 351)
        Me.ListSMTP.TabIndex = 78
        Me.ListSMTP.UseCompatibleStateImageBehavior = False
        Me.ListSMTP.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Title"
        Me.ColumnHeader3.Width = 202
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Address"
        Me.ColumnHeader4.Width = 204
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Username"
        Me.ColumnHeader9.Width = 145
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Panel5)
        Me.TabPage2.Controls.Add(Me.chkScanOnStartup)
        Me.TabPage2.Controls.Add(Me.txtSeconds)
        Me.TabPage2.Controls.Add(Me.Label25)
        Me.TabPage2.Controls.Add(Me.chkAutoDelete)
        Me.TabPage2.Controls.Add(Me.Label24)
        Me.TabPage2.Controls.Add(Me.chkAudio)
        Me.TabPage2.Controls.Add(Me.Label23)
        Me.TabPage2.Controls.Add(Me.chkStartMinimised)
        Me.TabPage2.Controls.Add(Me.Label22)
        Me.TabPage2.Controls.Add(Me.txtBouncePrefix)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.txtBounceSubject)
        Me.TabPage2.Controls.Add(Me.Label8)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.chkDisableReadFromServer)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.txtTimeout)
        Me.TabPage2.Controls.Add(Me.txtMaxSize)
        Me.TabPage2.Controls.Add(Me.chkRetrieveOnStartup)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(683, 440)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Settings"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Label9)
        Me.Panel5.Controls.Add(Me.optMailerFirst)
        Me.Panel5.Controls.Add(Me.optScannerFirst)
        Me.Panel5.Location = New System.Drawing.Point(340, 141)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(207, 57)
        Me.Panel5.TabIndex = 96
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.FraPaths)
        Me.TabPage3.Location = New System.Drawing.Point(4, 25)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(683, 440)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Paths"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.FrameFonts)
        Me.TabPage4.Location = New System.Drawing.Point(4, 25)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(683, 440)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Fonts"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me._FraContainer_4)
        Me.TabPage5.Location = New System.Drawing.Point(4, 25)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(683, 440)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Language"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me._FraContainer_5)
        Me.TabPage6.Location = New System.Drawing.Point(4, 25)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(683, 440)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "Sig"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.Frame1)
        Me.TabPage7.Location = New System.Drawing.Point(4, 25)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Size = New System.Drawing.Size(683, 440)
        Me.TabPage7.TabIndex = 6
        Me.TabPage7.Text = "Colours"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AccountsToolStripMenuItem, Me.ClickToAddNewAccounToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(666, 28)
        Me.MenuStrip1.TabIndex = 78
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'AccountsToolStripMenuItem
        '
        Me.AccountsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddToolStripMenuItem, Me.DeleteToolStripMenuItem})
        Me.AccountsToolStripMenuItem.Name = "AccountsToolStripMenuItem"
        Me.AccountsToolStripMenuItem.Size = New System.Drawing.Size(81, 24)
        Me.AccountsToolStripMenuItem.Text = "Accounts"
        '
        'AddToolStripMenuItem
        '
        Me.AddToolStripMenuItem.Name = "AddToolStripMenuItem"
        Me.AddToolStripMenuItem.Size = New System.Drawing.Size(122, 24)
        Me.AddToolStripMenuItem.Text = "Add"
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(122, 24)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'ClickToAddNewAccounToolStripMenuItem
        '
        Me.ClickToAddNewAccounToolStripMenuItem.Name = "ClickToAddNewAccounToolStripMenuItem"
        Me.ClickToAddNewAccounToolStripMenuItem.Size = New System.Drawing.Size(213, 24)
        Me.ClickToAddNewAccounToolStripMenuItem.Text = "<-- Click to add new account"
        '
        'frmSettings
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(666, 512)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(4, 23)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = Modulename
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Settings"
        Me._FraContainer_4.ResumeLayout(False)
        Me._FraContainer_5.ResumeLayout(False)
        Me._FraContainer_5.PerformLayout()
        Me.PanelAccounts.ResumeLayout(False)
        Me.PanelAccount.ResumeLayout(False)
        Me.PanelAccount.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.FrameFonts.ResumeLayout(False)
        Me.FrameFonts.PerformLayout()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FraPaths.ResumeLayout(False)
        Me.FraPaths.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage8.ResumeLayout(False)
        Me.TabPage9.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage7.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
