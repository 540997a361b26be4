Option Explicit On

Imports SJVars
Imports Spacejock

Friend Class frmShortcuts
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each loop indexes txtSC(i - 1), so this count must equal the number of boxes placed in
    ''' txtSC; a larger value would run past the array.
    ''' </summary>
    Const MaxSC As Short = 10
    Private txtSC As System.Windows.Forms.TextBox()

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer
        InitializeComponent()

        'Add control to an array so can save settings easier
        txtSC = New System.Windows.Forms.TextBox() {_txtSC_0, _txtSC_1, _txtSC_2, _txtSC_3, _txtSC_4, _txtSC_5, _txtSC_6, _txtSC_7, _txtSC_8, _txtSC_9}
    End Sub

    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click

        ' Hides without writing any settings, so text typed since the last OK is not saved.
        Me.Hide()
        cDelay.DoEvents()

    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click

        Dim i As Short
        For i = 1 To MaxSC
            ' Setting keys run from Shortcut_1 to Shortcut_10 while the array is zero-based, hence
            ' i - 1.
            clsShared.cSettings.sSet("Shortcut_" & i, txtSC(i - 1).Text)
        Next
        Me.Hide()
        cDelay.DoEvents()

    End Sub

    Private Sub frmShortcuts_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Me.Icon = My.Resources.yMail_BlueYIco

        Dim i As Short
        For i = 1 To MaxSC
            AddHandler txtSC(i - 1).Enter, AddressOf txtSC_Enter
            ' The stored text is loaded from the same keys cmdOK_Click writes, with "Shortcut n"
            ' passed as the fallback text.
            txtSC(i - 1).Text = clsShared.cSettings.sGet("Shortcut_" & i, "Shortcut " & i)
        Next

    End Sub

    Private Sub txtSC_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Late-bound call selects the box's text on entry so typing replaces it; a sender
            ' without SelectAll throws, and the error is logged rather than raised.
            sender.selectall()
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

End Class
