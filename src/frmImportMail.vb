Option Strict Off
Option Explicit On

Imports SJVars
Imports SJMail
Imports Spacejock

Friend Class frmImportMail
    Inherits System.Windows.Forms.Form

    '------------------------------------------------------------
    'IMPORT MAIL
    '
    'This module imports a set of EML files into your data store
    '------------------------------------------------------------

    Private Const Modulename As String = "frmImportMail"

    ''' <summary>
    ''' True until an import has run; leaving the form by Exit or by closing the window keeps it.
    ''' </summary>
    Public Cancelled As Boolean = True

    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click

        On Error GoTo ErrLabel

        Me.Hide()

        Spacejock.cDelay.DoEvents()

        Exit Sub

ErrLabel:

        clsShared.cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
        Resume Next

    End Sub

    Private Sub cmdImport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdImport.Click

        On Error GoTo ErrLabel

        Dim vCol As Collection
        Dim FileCount As Integer
        Dim k As Integer
        Dim ImportMail As Boolean
        Dim vMessage As SJMail.clsMessage

        vCol = New Collection
        Cancelled = False

        ' The destination folder is created before any copy is attempted.
        clsShared.cFile.MkMissingDir(IO.Path.Combine(ROOTMESSAGEFOLDER, "Imported"))

        ' True means only unread messages are copied; when False, files are copied without reading
        ' their headers.
        If Me.chkUnreadOnly.CheckState = System.Windows.Forms.CheckState.Checked Then
            ImportMail = True
        Else
            ImportMail = False
        End If

        clsShared.cProgress.ShowProgressString(Me.picProgress, 0, 1, "Scanning Folders")

        If Me.chkSubfolders.CheckState = System.Windows.Forms.CheckState.Checked Then
            clsShared.cFile.FillFilesRecursed(Me.lblMessageStore.Text, "*.EML", vCol)
        Else
            clsShared.cFile.FillFiles(Me.lblMessageStore.Text, "*.EML", vCol)
        End If

        ' Collection indexes start at 1; an empty folder skips the loop.
        For k = 1 To vCol.Count

            If ImportMail = False Then
                ' The destination uses the bare file name, so files from every subfolder land
                ' together in the single Imported folder.
                clsShared.cFile.CopyFile(IO.Path.Combine(lblMessageStore.Text, vCol.Item(k)), IO.Path.Combine(IO.Path.Combine(ROOTMESSAGEFOLDER, "Imported"), clsShared.cFile.FileOnly(vCol.Item(k))))
            Else
                ' The header is read only to decide whether the message is unread.
                vMessage = ReadMessageHeader(IO.Path.Combine(Me.lblMessageStore.Text, vCol.Item(k)))
                If vMessage.Read = False Then
                    clsShared.cFile.CopyFile(IO.Path.Combine(lblMessageStore.Text, vCol.Item(k)), IO.Path.Combine(IO.Path.Combine(ROOTMESSAGEFOLDER, "Imported"), clsShared.cFile.FileOnly(vCol.Item(k))))
                End If
            End If

            clsShared.cProgress.ShowProgressPercent(Me.picProgress, k, vCol.Count)

        Next k

        Exit Sub

ErrLabel:

        clsShared.cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
        ' A failure on one file is logged and the loop carries on with the next.
        Resume Next

    End Sub

    Private Sub cmdSelectPath_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelectPath.Click

        On Error GoTo ErrLabel

        Me.lblMessageStore.Text = clsShared.cFileSel.GetPath(Me.lblMessageStore.Text, False)

        Exit Sub

ErrLabel:

        clsShared.cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
        Resume Next

    End Sub

    Private Sub frmImportMail_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        On Error GoTo ErrLabel

        Me.lblMessageStore.Text = cPathSettings.sGet("ImportMailStore", "")

        Exit Sub

ErrLabel:

        clsShared.cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
        Resume Next

    End Sub

    Private Sub frmImportMail_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason

        ' Cancel is passed back unchanged, so closing is never blocked here.
        eventArgs.Cancel = Cancel

    End Sub

    Private Sub frmImportMail_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' Saved on close and reloaded at load as the default source folder.
        cPathSettings.sSet("ImportMailStore", Me.lblMessageStore.Text)

    End Sub
End Class
