Partial Class frmSettings
    Inherits System.Windows.Forms.Form

    Public WithEvents txtAge1 As System.Windows.Forms.TextBox
    Public WithEvents _Label17_0 As System.Windows.Forms.Label
    Public WithEvents _Label18_0 As System.Windows.Forms.Label
    Public WithEvents _Label17_1 As System.Windows.Forms.Label
    Public WithEvents _Label18_1 As System.Windows.Forms.Label
    Public WithEvents _Label17_2 As System.Windows.Forms.Label
    Public WithEvents _Label18_2 As System.Windows.Forms.Label
    Public WithEvents _Label17_3 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents txtFontname As System.Windows.Forms.TextBox
    Public WithEvents cmbFontSize As System.Windows.Forms.ComboBox
    Public WithEvents cmbMsgFontSize As System.Windows.Forms.ComboBox
    Public WithEvents Picture1 As System.Windows.Forms.PictureBox
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label26 As System.Windows.Forms.Label
    Public WithEvents Label27 As System.Windows.Forms.Label
    Public WithEvents FrameFonts As System.Windows.Forms.GroupBox
    Public WithEvents cmdSelectMailPath As System.Windows.Forms.Button
    Public WithEvents txtFilterFolder As System.Windows.Forms.TextBox
    Public WithEvents txtMessageStore As System.Windows.Forms.TextBox
    Public WithEvents txtSpamArchive As System.Windows.Forms.TextBox
    Public WithEvents cmdSelectSpamPath As System.Windows.Forms.Button
    Public WithEvents cmdSelectFilterPath As System.Windows.Forms.Button
    Public WithEvents txtDataFolder As System.Windows.Forms.TextBox
    Public WithEvents cmdSelectDataPath As System.Windows.Forms.Button
    Public WithEvents _Label16_0 As System.Windows.Forms.Label
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents _Label16_1 As System.Windows.Forms.Label
    Public WithEvents Label29 As System.Windows.Forms.Label
    Public WithEvents FraPaths As System.Windows.Forms.GroupBox
End Class
