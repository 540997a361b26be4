' Stand-in for the outside library SJVars: clsShared holds one shared instance of each helper
' (cLog, cSettings, cFile, ...). This file also holds the smaller helpers (cursor, language, help,
' web, fonts, progress drawing, dialogs, folders, menus, registration, password prompt, dates,
' sounds). The web and help addresses start from settings ("UpdateBaseURL", "HelpBaseURL") so a
' try can point them at this machine; pages and files are handed to the desktop's opener, xdg-open.
Imports System.Globalization
Imports System.IO

Namespace SJVars

    Public Class clsShared
        Public Shared cLog As New clsLog
        Public Shared cSettings As New Spacejock.clsSettings(cLog)
        Public Shared cFile As New clsFile
        Public Shared cSubs As New clsSubs
        Public Shared cHtml As New clsHtml
        Public Shared cText As New clsText
        Public Shared cLang As New clsLang
        Public Shared cFileSel As New clsFileSel
        Public Shared cWWW As New clsWWW
        Public Shared cHelp As New clsHelp
        Public Shared cFormFont As New clsFormFont
        Public Shared cProgress As New clsProgress
        Public Shared cDecrypt As New clsDecrypt
        Public Shared cSpecialFolders As New clsSpecialFolders
        Public Shared cMenuSubs As New clsMenuSubs
        Public Shared cReg As New clsReg
        Public Shared cGetPassword As New clsGetPassword
        Public Shared cDateSubs As New clsDateSubs
        Public Shared cSounds As New clsSounds
    End Class

    Public Class clsSubs
        Public Sub BusyMouse()
            Cursor.Current = Cursors.WaitCursor
        End Sub

        Public Sub BusyBGmouse()
            Cursor.Current = Cursors.AppStarting
        End Sub

        Public Sub NormalMouse()
            Cursor.Current = Cursors.Default
        End Sub

        ' The running program's version.
        Public ReadOnly Property AppVersion() As String
            Get
                Dim a As Reflection.Assembly = If(Reflection.Assembly.GetEntryAssembly(), Reflection.Assembly.GetExecutingAssembly())
                Return a.GetName.Version.ToString
            End Get
        End Property
    End Class

    ' No translations are installed: the forms keep their English text.
    Public Class clsLang
        Private Language As String = "English"

        Public Sub SetLanguage(ByVal LanguageID As String)
            Language = LanguageID
        End Sub

        Public Sub TranslateForm(ByVal Frm As Form)
        End Sub

        Public Sub FillLanguageList(ByVal List As ListBox)
            List.Items.Clear()
            List.Items.Add("English")
            List.SelectedIndex = 0
        End Sub
    End Class

    ' Open, save and folder dialogs. A filter such as "*.csv;*.txt" is offered with "All files".
    Public Class clsFileSel
        Private Shared Function DialogFilter(ByVal Pattern As String) As String
            If Pattern = "" OrElse Pattern = "*.*" Then Return "All files (*.*)|*.*"
            Return "Files (" & Pattern & ")|" & Pattern & "|All files (*.*)|*.*"
        End Function

        Private Shared Function Folder(ByVal PathName As String) As String
            Dim p As String = clsFile.Resolve(PathName)
            Return If(Directory.Exists(p), p, "")
        End Function

        ' "" on cancel.
        Public Function AskForFilename(ByVal Title As String, ByVal InitialDir As String, ByVal Filter As String) As String
            Using dlg As New OpenFileDialog With {.Title = Title, .InitialDirectory = Folder(InitialDir), .Filter = DialogFilter(Filter)}
                If dlg.ShowDialog() = DialogResult.OK Then Return dlg.FileName
                Return ""
            End Using
        End Function

        ' The chosen file, or Current on cancel.
        Public Function GetFile(ByVal Current As String) As String
            Using dlg As New OpenFileDialog With {.Filter = DialogFilter(""), .InitialDirectory = Folder(clsShared.cFile.PathOnly(Current)), .FileName = clsShared.cFile.FileOnly(Current)}
                If dlg.ShowDialog() = DialogResult.OK Then Return dlg.FileName
                Return Current
            End Using
        End Function

        ' The chosen files (1-based), or Nothing on cancel.
        Public Function GetFiles(ByVal InitialDir As String, ByVal Title As String, ByVal Filter As String) As Collection
            Using dlg As New OpenFileDialog With {.Title = Title, .InitialDirectory = Folder(InitialDir), .Filter = DialogFilter(Filter), .Multiselect = True}
                If dlg.ShowDialog() <> DialogResult.OK Then Return Nothing
                Dim Col As New Collection
                For Each Name As String In dlg.FileNames
                    Col.Add(Name)
                Next
                Return Col
            End Using
        End Function

        ' "" on cancel.
        Public Function GetOutputFilename(ByVal Title As String, ByVal InitialDir As String, ByVal DefaultName As String, ByVal Filter As String) As String
            Using dlg As New SaveFileDialog With {.Title = Title, .InitialDirectory = Folder(InitialDir), .FileName = DefaultName, .Filter = DialogFilter(Filter)}
                If dlg.ShowDialog() = DialogResult.OK Then Return dlg.FileName
                Return ""
            End Using
        End Function

        ' The chosen folder; on cancel "" when BlankOnCancel, otherwise Current.
        Public Function GetPath(ByVal Current As String, ByVal BlankOnCancel As Boolean) As String
            Using dlg As New FolderBrowserDialog With {.SelectedPath = Folder(Current)}
                If dlg.ShowDialog() = DialogResult.OK Then Return dlg.SelectedPath
                Return If(BlankOnCancel, "", Current)
            End Using
        End Function
    End Class

    Public Class clsWWW
        ' Hands a web address, file or folder to the desktop's opener.
        Friend Shared Sub OpenWithDesktop(ByVal Target As String)
            Try
                Dim psi As New Diagnostics.ProcessStartInfo("xdg-open", """" & Replace(Target, """", "\""") & """")
                psi.UseShellExecute = False
                Diagnostics.Process.Start(psi)
            Catch ex As Exception
                clsShared.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            End Try
        End Sub

        Public Sub WebSiteVisit(ByVal hWnd As Integer, ByVal URL As String)
            OpenWithDesktop(URL)
        End Sub

        Public Sub WebSiteVisit(ByVal URL As String)
            OpenWithDesktop(URL)
        End Sub

        ' Joins an address broken over lines (also in quoted text) and trims what surrounds it.
        Public Function CombineAndCleanURL(ByVal Text As String) As String
            Dim Url As String = ""
            For Each Line As String In Split(Replace(If(Text, ""), vbCrLf, vbLf), vbLf)
                Url &= Line.Trim.TrimStart(">"c).Trim
            Next
            Return Url.Replace(" ", "").Trim("<"c, ">"c, """"c, "'"c, "("c, ")"c)
        End Function

        Private Shared Function BaseURL() As String
            Return clsShared.cSettings.sGet("UpdateBaseURL", "http://www.mailsoft.example/").TrimEnd("/"c) & "/"
        End Function

        ' The version text the updater downloads: <base><ProgName>[Beta]Version.txt.
        Public Function GenVersionLink(ByVal ProgName As String, ByVal Beta As Boolean) As String
            Return BaseURL() & ProgName & If(Beta, "Beta", "") & "Version.txt"
        End Function

        ' The page describing that version: <base><ProgName>[Beta].html.
        Public Function GenDetailsLink(ByVal ProgName As String, ByVal Beta As Boolean) As String
            Return BaseURL() & ProgName & If(Beta, "Beta", "") & ".html"
        End Function
    End Class

    Public Class clsHelp
        Public Sub ShowHelp(Optional ByVal Topic As String = "index.htm")
            clsWWW.OpenWithDesktop(clsShared.cSettings.sGet("HelpBaseURL", "http://www.mailsoft.example/help/").TrimEnd("/"c) & "/" & Topic)
        End Sub
    End Class

    Public Class clsFormFont
        Public ReadOnly Property DefaultUIFont() As Font
            Get
                Return If(SystemFonts.MessageBoxFont, Control.DefaultFont)
            End Get
        End Property

        ' The form's font; controls without a font of their own follow it. A form whose bounds were
        ' restored (placed by hand) keeps them, so the font's scaling doesn't grow it on every open.
        Public Sub SetFormFont(ByVal Frm As Form, ByVal FontName As String, ByVal FontSize As Single)
            Dim Bounds As Rectangle = Frm.Bounds
            Frm.Font = New Font(FontName, FontSize)
            If Frm.StartPosition = FormStartPosition.Manual Then Frm.Bounds = Bounds
        End Sub
    End Class

    ' Draws text and progress bars on a PictureBox.
    Public Class clsProgress
        Private Shared Function Canvas(ByVal Pic As PictureBox, ByVal Clear As Boolean) As Bitmap
            Dim bmp As New Bitmap(Math.Max(1, Pic.ClientSize.Width), Math.Max(1, Pic.ClientSize.Height))
            Using g As Graphics = Graphics.FromImage(bmp)
                If Not Clear AndAlso Pic.Image IsNot Nothing Then g.DrawImage(Pic.Image, 0, 0) Else g.Clear(Pic.BackColor)
            End Using
            Return bmp
        End Function

        Private Shared Sub DrawCentered(ByVal g As Graphics, ByVal Pic As PictureBox, ByVal Text As String, ByVal Colour As Color)
            Using sf As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}, b As New SolidBrush(Colour)
                g.DrawString(Text, Pic.Font, b, New RectangleF(0, 0, Pic.ClientSize.Width, Pic.ClientSize.Height), sf)
            End Using
        End Sub

        Private Shared Sub Show(ByVal Pic As PictureBox, ByVal bmp As Bitmap)
            Dim Old As Image = Pic.Image
            Pic.Image = bmp
            If Old IsNot Nothing Then Old.Dispose()
        End Sub

        Public Sub PrintCentered(ByVal Pic As PictureBox, ByVal Text As String, ByVal Clear As Boolean, ByVal Colour As Color)
            Dim bmp As Bitmap = Canvas(Pic, Clear)
            Using g As Graphics = Graphics.FromImage(bmp)
                DrawCentered(g, Pic, Text, Colour)
            End Using
            Show(Pic, bmp)
        End Sub

        Public Sub ShowProgressString(ByVal Pic As PictureBox, ByVal Value As Integer, ByVal Max As Integer, ByVal Text As String)
            Dim bmp As Bitmap = Canvas(Pic, True)
            Using g As Graphics = Graphics.FromImage(bmp)
                If Max > 0 Then g.FillRectangle(SystemBrushes.Highlight, 0, 0, CInt(bmp.Width * Math.Min(1.0, Value / Max)), bmp.Height)
                DrawCentered(g, Pic, Text, Pic.ForeColor)
            End Using
            Show(Pic, bmp)
        End Sub

        Public Sub ShowProgressPercent(ByVal Pic As PictureBox, ByVal Value As Integer, ByVal Max As Integer)
            ShowProgressString(Pic, Value, Max, If(Max > 0, CInt(100 * Math.Min(1.0, Value / Max)), 0) & "%")
        End Sub
    End Class

    ' The maker's decryption is not available: nothing can be decrypted, so every value reads as "".
    Public Class clsDecrypt
        Public Function DecryptWithUnwrap(ByVal s As String) As String
            Return NotDecrypted(s)
        End Function

        Public Function DecryptWithUnwrapW(ByVal s As String) As String
            Return NotDecrypted(s)
        End Function

        Private Shared Function NotDecrypted(ByVal s As String) As String
            If s <> "" Then clsShared.cLog.AddAction("An encrypted setting could not be read (no decryption available).")
            Return ""
        End Function
    End Class

    Public Class clsSpecialFolders
        Public ReadOnly Property MyDocsFolder() As String
            Get
                Return Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            End Get
        End Property
    End Class

    Public Class clsMenuSubs
        Public Sub EnableDropdownItems(ByVal Menu As ToolStrip)
            For Each Item As ToolStripItem In Menu.Items
                Item.Enabled = True
            Next
        End Sub

        Public Sub DisableDropdownItems(ByVal Menu As ToolStrip)
            For Each Item As ToolStripItem In Menu.Items
                Item.Enabled = False
            Next
        End Sub
    End Class

    ' The licence check stays in force: no key is accepted.
    Public Class clsReg
        Public Function PassedReg(ByVal ShortCode As String, ByVal RegName As String, ByVal RegSerial As String) As Boolean
            Return False
        End Function
    End Class

    Public Class clsGetPassword
        ' Asks for a password. Cancelled is set when the user cancels; HasFound stays False (no
        ' password store is kept).
        Public Function GetPassword(ByVal Key As String, ByVal Prompt As String, ByRef Cancelled As Boolean, ByRef HasFound As Boolean) As String
            HasFound = False
            Using f As New Form, lbl As New Label, txt As New TextBox, ok As New Button, cancel As New Button
                f.Text = Application.ProductName
                f.FormBorderStyle = FormBorderStyle.FixedDialog
                f.StartPosition = FormStartPosition.CenterScreen
                f.MinimizeBox = False
                f.MaximizeBox = False
                f.ClientSize = New Size(360, 110)
                lbl.SetBounds(10, 10, 340, 32)
                lbl.Text = Prompt
                txt.SetBounds(10, 45, 340, 20)
                txt.UseSystemPasswordChar = True
                ok.SetBounds(194, 75, 75, 25)
                ok.Text = "OK"
                ok.DialogResult = DialogResult.OK
                cancel.SetBounds(275, 75, 75, 25)
                cancel.Text = "Cancel"
                cancel.DialogResult = DialogResult.Cancel
                f.Controls.AddRange(New Control() {lbl, txt, ok, cancel})
                f.AcceptButton = ok
                f.CancelButton = cancel
                Cancelled = (f.ShowDialog() <> DialogResult.OK)
                If Cancelled Then Return ""
                Return txt.Text
            End Using
        End Function
    End Class

    Public Class clsDateSubs
        ' Day, month and 4-digit year separated by "/", in the order the user's locale uses.
        Public Function ShortFormatDate(ByVal d As Date) As String
            If CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern.StartsWith("M") Then Return d.ToString("MM'/'dd'/'yyyy")
            Return d.ToString("dd'/'MM'/'yyyy")
        End Function
    End Class

    Public Class clsSounds
        Public Sub PlayWavAndWait(ByVal Filename As String)
            Try
                Using p As New Media.SoundPlayer(clsFile.Resolve(Filename))
                    ' Under Mono PlaySync never returns when there is no sound device: wait at most 5 s, then stop.
                    If Not Threading.Tasks.Task.Run(Sub() p.PlaySync()).Wait(5000) Then p.Stop()
                End Using
            Catch ex As Exception
                clsShared.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            End Try
        End Sub
    End Class

End Namespace
