<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmContact
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents txtTags As System.Windows.Forms.TextBox
    Public WithEvents cmdCopyBus As System.Windows.Forms.Button
    Public WithEvents cmdHomeCopy As System.Windows.Forms.Button
    Public WithEvents buscountry As System.Windows.Forms.TextBox
    Public WithEvents busfax As System.Windows.Forms.TextBox
    Public WithEvents busphone As System.Windows.Forms.TextBox
    Public WithEvents buspostcode As System.Windows.Forms.TextBox
    Public WithEvents busstate As System.Windows.Forms.TextBox
    Public WithEvents bussuburb As System.Windows.Forms.TextBox
    Public WithEvents busaddr1 As System.Windows.Forms.TextBox
    Public WithEvents busaddr2 As System.Windows.Forms.TextBox
    Public WithEvents busaddr3 As System.Windows.Forms.TextBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents Mobile As System.Windows.Forms.TextBox
    Public WithEvents homecountry As System.Windows.Forms.TextBox
    Public WithEvents homefax As System.Windows.Forms.TextBox
    Public WithEvents homepostcode As System.Windows.Forms.TextBox
    Public WithEvents homestate As System.Windows.Forms.TextBox
    Public WithEvents homesuburb As System.Windows.Forms.TextBox
    Public WithEvents homephone As System.Windows.Forms.TextBox
    Public WithEvents homeaddr3 As System.Windows.Forms.TextBox
    Public WithEvents homeaddr2 As System.Windows.Forms.TextBox
    Public WithEvents homeaddr1 As System.Windows.Forms.TextBox
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdSave As System.Windows.Forms.Button
    Public WithEvents txtEmail As System.Windows.Forms.TextBox
    Public WithEvents txtName As System.Windows.Forms.TextBox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents lblEmail As System.Windows.Forms.Label
    Public WithEvents _Label1_0 As System.Windows.Forms.Label
    'Do not modify the next sub using the IDE Code Editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtTags = New System.Windows.Forms.TextBox
        Me.cmdCopyBus = New System.Windows.Forms.Button
        Me.cmdHomeCopy = New System.Windows.Forms.Button
        Me.buscountry = New System.Windows.Forms.TextBox
        Me.Mobile = New System.Windows.Forms.TextBox
        Me.homecountry = New System.Windows.Forms.TextBox
        Me.txtHint = New System.Windows.Forms.TextBox
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.busfax = New System.Windows.Forms.TextBox
        Me.busphone = New System.Windows.Forms.TextBox
        Me.buspostcode = New System.Windows.Forms.TextBox
        Me.busstate = New System.Windows.Forms.TextBox
        Me.bussuburb = New System.Windows.Forms.TextBox
        Me.busaddr1 = New System.Windows.Forms.TextBox
        Me.busaddr2 = New System.Windows.Forms.TextBox
        Me.busaddr3 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.homefax = New System.Windows.Forms.TextBox
        Me.homepostcode = New System.Windows.Forms.TextBox
        Me.homestate = New System.Windows.Forms.TextBox
        Me.homesuburb = New System.Windows.Forms.TextBox
        Me.homephone = New System.Windows.Forms.TextBox
        Me.homeaddr3 = New System.Windows.Forms.TextBox
        Me.homeaddr2 = New System.Windows.Forms.TextBox
        Me.homeaddr1 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdSave = New System.Windows.Forms.Button
        Me.txtEmail = New System.Windows.Forms.TextBox
        Me.txtName = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.lblEmail = New System.Windows.Forms.Label
        Me._Label1_0 = New System.Windows.Forms.Label
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Label10 = New System.Windows.Forms.Label
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtTags
        '
        Me.txtTags.AcceptsReturn = True
        Me.txtTags.BackColor = System.Drawing.SystemColors.Window
        Me.txtTags.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTags.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTags.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTags.Location = New System.Drawing.Point(68, 414)
        Me.txtTags.MaxLength = 0
        Me.txtTags.Name = "txtTags"
        Me.txtTags.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTags.Size = New System.Drawing.Size(331, 23)
        Me.txtTags.TabIndex = 37
        Me.ToolTip1.SetToolTip(Me.txtTags, "Enter tags, comma separated")
        '
        'cmdCopyBus
        '
        Me.cmdCopyBus.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCopyBus.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCopyBus.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCopyBus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCopyBus.Location = New System.Drawing.Point(296, 225)
        Me.cmdCopyBus.Name = "cmdCopyBus"
        Me.cmdCopyBus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCopyBus.Size = New System.Drawing.Size(64, 33)
        Me.cmdCopyBus.TabIndex = 22
        Me.cmdCopyBus.Text = "Copy"
        Me.ToolTip1.SetToolTip(Me.cmdCopyBus, "Copy address details to clipboard")
        Me.cmdCopyBus.UseVisualStyleBackColor = True
        '
        'cmdHomeCopy
        '
        Me.cmdHomeCopy.BackColor = System.Drawing.SystemColors.Control
        Me.cmdHomeCopy.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHomeCopy.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHomeCopy.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHomeCopy.Location = New System.Drawing.Point(296, 225)
        Me.cmdHomeCopy.Name = "cmdHomeCopy"
        Me.cmdHomeCopy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHomeCopy.Size = New System.Drawing.Size(63, 33)
        Me.cmdHomeCopy.TabIndex = 21
        Me.cmdHomeCopy.Text = "Copy"
        Me.ToolTip1.SetToolTip(Me.cmdHomeCopy, "Copy address details to clipboard")
        Me.cmdHomeCopy.UseVisualStyleBackColor = True
        '
        'buscountry
        '
        Me.buscountry.AcceptsReturn = True
        Me.buscountry.BackColor = System.Drawing.SystemColors.Window
        Me.buscountry.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.buscountry.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.buscountry.ForeColor = System.Drawing.SystemColors.WindowText
        Me.buscountry.Location = New System.Drawing.Point(245, 147)
        Me.buscountry.MaxLength = 0
        Me.buscountry.Name = "buscountry"
        Me.buscountry.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.buscountry.Size = New System.Drawing.Size(115, 23)
        Me.buscountry.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.buscountry, "Country")
        '
        'Mobile
        '
        Me.Mobile.AcceptsReturn = True
        Me.Mobile.BackColor = System.Drawing.SystemColors.Window
        Me.Mobile.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Mobile.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Mobile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Mobile.Location = New System.Drawing.Point(67, 155)
        Me.Mobile.MaxLength = 0
        Me.Mobile.Name = "Mobile"
        Me.Mobile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Mobile.Size = New System.Drawing.Size(110, 23)
        Me.Mobile.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.Mobile, "Country")
        '
        'homecountry
        '
        Me.homecountry.AcceptsReturn = True
        Me.homecountry.BackColor = System.Drawing.SystemColors.Window
        Me.homecountry.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.homecountry.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.homecountry.ForeColor = System.Drawing.SystemColors.WindowText
        Me.homecountry.Location = New System.Drawing.Point(259, 155)
        Me.homecountry.MaxLength = 0
        Me.homecountry.Name = "homecountry"
        Me.homecountry.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.homecountry.Size = New System.Drawing.Size(100, 23)
        Me.homecountry.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.homecountry, "Country")
        '
        'txtHint
        '
        Me.txtHint.AcceptsReturn = True
        Me.txtHint.BackColor = System.Drawing.SystemColors.Window
        Me.txtHint.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtHint.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHint.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtHint.Location = New System.Drawing.Point(79, 70)
        Me.txtHint.MaxLength = 0
        Me.txtHint.Name = "txtHint"
        Me.txtHint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtHint.Size = New System.Drawing.Size(326, 23)
        Me.txtHint.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtHint, "Something to remind you who this person is")
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me.buscountry)
        Me.Frame2.Controls.Add(Me.busfax)
        Me.Frame2.Controls.Add(Me.cmdCopyBus)
        Me.Frame2.Controls.Add(Me.busphone)
        Me.Frame2.Controls.Add(Me.buspostcode)
        Me.Frame2.Controls.Add(Me.busstate)
        Me.Frame2.Controls.Add(Me.bussuburb)
        Me.Frame2.Controls.Add(Me.busaddr1)
        Me.Frame2.Controls.Add(Me.busaddr2)
        Me.Frame2.Controls.Add(Me.busaddr3)
        Me.Frame2.Controls.Add(Me.Label7)
        Me.Frame2.Controls.Add(Me.Label5)
        Me.Frame2.Controls.Add(Me.Label4)
        Me.Frame2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(6, 6)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(373, 261)
        Me.Frame2.TabIndex = 28
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Business Details"
        '
        'busfax
        '
        Me.busfax.AcceptsReturn = True
        Me.busfax.BackColor = System.Drawing.SystemColors.Window
        Me.busfax.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.busfax.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.busfax.ForeColor = System.Drawing.SystemColors.WindowText
        Me.busfax.Location = New System.Drawing.Point(246, 178)
        Me.busfax.MaxLength = 0
        Me.busfax.Name = "busfax"
        Me.busfax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.busfax.Size = New System.Drawing.Size(114, 23)
        Me.busfax.TabIndex = 20
        '
        'busphone
        '
        Me.busphone.AcceptsReturn = True
        Me.busphone.BackColor = System.Drawing.SystemColors.Window
        Me.busphone.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.busphone.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.busphone.ForeColor = System.Drawing.SystemColors.WindowText
        Me.busphone.Location = New System.Drawing.Point(74, 178)
        Me.busphone.MaxLength = 0
        Me.busphone.Name = "busphone"
        Me.busphone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.busphone.Size = New System.Drawing.Size(100, 23)
        Me.busphone.TabIndex = 19
        '
        'buspostcode
        '
        Me.buspostcode.AcceptsReturn = True
        Me.buspostcode.BackColor = System.Drawing.SystemColors.Window
        Me.buspostcode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.buspostcode.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.buspostcode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.buspostcode.Location = New System.Drawing.Point(246, 118)
        Me.buspostcode.MaxLength = 0
        Me.buspostcode.Name = "buspostcode"
        Me.buspostcode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.buspostcode.Size = New System.Drawing.Size(114, 23)
        Me.buspostcode.TabIndex = 17
        '
        'busstate
        '
        Me.busstate.AcceptsReturn = True
        Me.busstate.BackColor = System.Drawing.SystemColors.Window
        Me.busstate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.busstate.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.busstate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.busstate.Location = New System.Drawing.Point(129, 118)
        Me.busstate.MaxLength = 0
        Me.busstate.Name = "busstate"
        Me.busstate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.busstate.Size = New System.Drawing.Size(111, 23)
        Me.busstate.TabIndex = 16
        '
        'bussuburb
        '
        Me.bussuburb.AcceptsReturn = True
        Me.bussuburb.BackColor = System.Drawing.SystemColors.Window
        Me.bussuburb.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.bussuburb.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bussuburb.ForeColor = System.Drawing.SystemColors.WindowText
        Me.bussuburb.Location = New System.Drawing.Point(23, 118)
        Me.bussuburb.MaxLength = 0
        Me.bussuburb.Name = "bussuburb"
        Me.bussuburb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bussuburb.Size = New System.Drawing.Size(100, 23)
        Me.bussuburb.TabIndex = 15
        '
        'busaddr1
        '
        Me.busaddr1.AcceptsReturn = True
        Me.busaddr1.BackColor = System.Drawing.SystemColors.Window
        Me.busaddr1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.busaddr1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.busaddr1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.busaddr1.Location = New System.Drawing.Point(23, 31)
        Me.busaddr1.MaxLength = 0
        Me.busaddr1.Name = "busaddr1"
        Me.busaddr1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.busaddr1.Size = New System.Drawing.Size(337, 23)
        Me.busaddr1.TabIndex = 12
        '
        'busaddr2
        '
        Me.busaddr2.AcceptsReturn = True
        Me.busaddr2.BackColor = System.Drawing.SystemColors.Window
        Me.busaddr2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.busaddr2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.busaddr2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.busaddr2.Location = New System.Drawing.Point(23, 60)
        Me.busaddr2.MaxLength = 0
        Me.busaddr2.Name = "busaddr2"
        Me.busaddr2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.busaddr2.Size = New System.Drawing.Size(337, 23)
        Me.busaddr2.TabIndex = 13
        '
        'busaddr3
        '
        Me.busaddr3.AcceptsReturn = True
        Me.busaddr3.BackColor = System.Drawing.SystemColors.Window
        Me.busaddr3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.busaddr3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.busaddr3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.busaddr3.Location = New System.Drawing.Point(23, 89)
        Me.busaddr3.MaxLength = 0
        Me.busaddr3.Name = "busaddr3"
        Me.busaddr3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.busaddr3.Size = New System.Drawing.Size(337, 23)
        Me.busaddr3.TabIndex = 14
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(159, 150)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(75, 19)
        Me.Label7.TabIndex = 34
        Me.Label7.Text = "Country:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(194, 181)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(40, 20)
        Me.Label5.TabIndex = 32
        Me.Label5.Text = "Fax:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(12, 181)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(48, 16)
        Me.Label4.TabIndex = 31
        Me.Label4.Text = "Ph:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.Mobile)
        Me.Frame1.Controls.Add(Me.homecountry)
        Me.Frame1.Controls.Add(Me.homefax)
        Me.Frame1.Controls.Add(Me.cmdHomeCopy)
        Me.Frame1.Controls.Add(Me.homepostcode)
        Me.Frame1.Controls.Add(Me.homestate)
        Me.Frame1.Controls.Add(Me.homesuburb)
        Me.Frame1.Controls.Add(Me.homephone)
        Me.Frame1.Controls.Add(Me.homeaddr3)
        Me.Frame1.Controls.Add(Me.homeaddr2)
        Me.Frame1.Controls.Add(Me.homeaddr1)
        Me.Frame1.Controls.Add(Me.Label8)
        Me.Frame1.Controls.Add(Me.Label6)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(6, 6)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(373, 261)
        Me.Frame1.TabIndex = 27
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Home Address"
        '
        'homefax
        '
        Me.homefax.AcceptsReturn = True
        Me.homefax.BackColor = System.Drawing.SystemColors.Window
        Me.homefax.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.homefax.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.homefax.ForeColor = System.Drawing.SystemColors.WindowText
        Me.homefax.Location = New System.Drawing.Point(239, 184)
        Me.homefax.MaxLength = 0
        Me.homefax.Name = "homefax"
        Me.homefax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.homefax.Size = New System.Drawing.Size(120, 23)
        Me.homefax.TabIndex = 11
        '
        'homepostcode
        '
        Me.homepostcode.AcceptsReturn = True
        Me.homepostcode.BackColor = System.Drawing.SystemColors.Window
        Me.homepostcode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.homepostcode.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.homepostcode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.homepostcode.Location = New System.Drawing.Point(258, 119)
        Me.homepostcode.MaxLength = 0
        Me.homepostcode.Name = "homepostcode"
        Me.homepostcode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.homepostcode.Size = New System.Drawing.Size(101, 23)
        Me.homepostcode.TabIndex = 7
        '
        'homestate
        '
        Me.homestate.AcceptsReturn = True
        Me.homestate.BackColor = System.Drawing.SystemColors.Window
        Me.homestate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.homestate.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.homestate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.homestate.Location = New System.Drawing.Point(160, 119)
        Me.homestate.MaxLength = 0
        Me.homestate.Name = "homestate"
        Me.homestate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.homestate.Size = New System.Drawing.Size(92, 23)
        Me.homestate.TabIndex = 6
        '
        'homesuburb
        '
        Me.homesuburb.AcceptsReturn = True
        Me.homesuburb.BackColor = System.Drawing.SystemColors.Window
        Me.homesuburb.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.homesuburb.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.homesuburb.ForeColor = System.Drawing.SystemColors.WindowText
        Me.homesuburb.Location = New System.Drawing.Point(18, 119)
        Me.homesuburb.MaxLength = 0
        Me.homesuburb.Name = "homesuburb"
        Me.homesuburb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.homesuburb.Size = New System.Drawing.Size(136, 23)
        Me.homesuburb.TabIndex = 5
        '
        'homephone
        '
        Me.homephone.AcceptsReturn = True
        Me.homephone.BackColor = System.Drawing.SystemColors.Window
        Me.homephone.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.homephone.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.homephone.ForeColor = System.Drawing.SystemColors.WindowText
        Me.homephone.Location = New System.Drawing.Point(67, 184)
        Me.homephone.MaxLength = 0
        Me.homephone.Name = "homephone"
        Me.homephone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.homephone.Size = New System.Drawing.Size(110, 23)
        Me.homephone.TabIndex = 10
        '
        'homeaddr3
        '
        Me.homeaddr3.AcceptsReturn = True
        Me.homeaddr3.BackColor = System.Drawing.SystemColors.Window
        Me.homeaddr3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.homeaddr3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.homeaddr3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.homeaddr3.Location = New System.Drawing.Point(18, 90)
        Me.homeaddr3.MaxLength = 0
        Me.homeaddr3.Name = "homeaddr3"
        Me.homeaddr3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.homeaddr3.Size = New System.Drawing.Size(341, 23)
        Me.homeaddr3.TabIndex = 4
        '
        'homeaddr2
        '
        Me.homeaddr2.AcceptsReturn = True
        Me.homeaddr2.BackColor = System.Drawing.SystemColors.Window
        Me.homeaddr2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.homeaddr2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.homeaddr2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.homeaddr2.Location = New System.Drawing.Point(18, 61)
        Me.homeaddr2.MaxLength = 0
        Me.homeaddr2.Name = "homeaddr2"
        Me.homeaddr2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.homeaddr2.Size = New System.Drawing.Size(341, 23)
        Me.homeaddr2.TabIndex = 3
        '
        'homeaddr1
        '
        Me.homeaddr1.AcceptsReturn = True
        Me.homeaddr1.BackColor = System.Drawing.SystemColors.Window
        Me.homeaddr1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.homeaddr1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.homeaddr1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.homeaddr1.Location = New System.Drawing.Point(18, 32)
        Me.homeaddr1.MaxLength = 0
        Me.homeaddr1.Name = "homeaddr1"
        Me.homeaddr1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.homeaddr1.Size = New System.Drawing.Size(341, 23)
        Me.homeaddr1.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(14, 158)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(46, 20)
        Me.Label8.TabIndex = 35
        Me.Label8.Text = "Mob:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(183, 158)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(69, 20)
        Me.Label6.TabIndex = 33
        Me.Label6.Text = "Country:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(183, 187)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(50, 17)
        Me.Label3.TabIndex = 30
        Me.Label3.Text = "Fax:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(17, 187)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(33, 17)
        Me.Label2.TabIndex = 29
        Me.Label2.Text = "Ph:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(16, 448)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(70, 35)
        Me.cmdCancel.TabIndex = 23
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSave.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSave.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSave.Location = New System.Drawing.Point(342, 448)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSave.Size = New System.Drawing.Size(67, 35)
        Me.cmdSave.TabIndex = 24
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'txtEmail
        '
        Me.txtEmail.AcceptsReturn = True
        Me.txtEmail.BackColor = System.Drawing.SystemColors.Window
        Me.txtEmail.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtEmail.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmail.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtEmail.Location = New System.Drawing.Point(79, 41)
        Me.txtEmail.MaxLength = 0
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEmail.Size = New System.Drawing.Size(326, 23)
        Me.txtEmail.TabIndex = 1
        '
        'txtName
        '
        Me.txtName.AcceptsReturn = True
        Me.txtName.BackColor = System.Drawing.SystemColors.Window
        Me.txtName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtName.Location = New System.Drawing.Point(79, 12)
        Me.txtName.MaxLength = 0
        Me.txtName.Name = "txtName"
        Me.txtName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtName.Size = New System.Drawing.Size(326, 23)
        Me.txtName.TabIndex = 0
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(17, 417)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(45, 19)
        Me.Label9.TabIndex = 38
        Me.Label9.Text = "Tags:"
        '
        'lblEmail
        '
        Me.lblEmail.BackColor = System.Drawing.SystemColors.Control
        Me.lblEmail.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEmail.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmail.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEmail.Location = New System.Drawing.Point(17, 44)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEmail.Size = New System.Drawing.Size(56, 20)
        Me.lblEmail.TabIndex = 26
        Me.lblEmail.Text = "Email:"
        Me.lblEmail.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label1_0
        '
        Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_0.Location = New System.Drawing.Point(17, 15)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(56, 20)
        Me._Label1_0.TabIndex = 25
        Me._Label1_0.Text = "Name:"
        Me._Label1_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(16, 105)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(393, 302)
        Me.TabControl1.TabIndex = 39
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Frame1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(385, 273)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Home"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Frame2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(385, 273)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Business"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(17, 73)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(56, 20)
        Me.Label10.TabIndex = 26
        Me.Label10.Text = "Hint:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmContact
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(423, 495)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.txtTags)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.txtHint)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.lblEmail)
        Me.Controls.Add(Me._Label1_0)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(4, 23)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmContact"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Contact"
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents txtHint As System.Windows.Forms.TextBox
End Class
