' Stand-in for the outside library Spacejock (clsSettings), also used as SJVars.clsShared.cSettings:
' typed key/values kept in memory and saved as "Key=Value" lines in the ini file named on each
' Load/Save. Values are stored as text and converted to the default's type when read.
Imports System.Globalization
Imports System.IO

Namespace Spacejock

    Public Class clsSettings

        Private mLog As SJVars.clsLog
        Private Values As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        Public Sub New(ByVal cLog As SJVars.clsLog)
            mLog = cLog
        End Sub

        Public Sub LoadSettings(ByVal Filename As String)
            Try
                Dim p As String = SJVars.clsFile.Resolve(Filename)
                SyncLock Values
                    Values.Clear()
                    If Not File.Exists(p) Then Exit Sub
                    For Each Line As String In File.ReadAllLines(p, New Text.UTF8Encoding(False))
                        Dim i As Integer = Line.IndexOf("="c)
                        If i > 0 Then Values(Line.Substring(0, i).Trim) = Unescape(Line.Substring(i + 1))
                    Next
                End SyncLock
            Catch ex As Exception
                mLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            End Try
        End Sub

        ''' <summary>Writes the settings to the file; with no settings held, no file is made.</summary>
        Public Sub SaveSettings(ByVal Filename As String)
            Try
                Dim sb As New Text.StringBuilder
                SyncLock Values
                    If Values.Count = 0 AndAlso Not File.Exists(SJVars.clsFile.Resolve(Filename)) Then Exit Sub
                    Dim Keys As New List(Of String)(Values.Keys)
                    Keys.Sort(StringComparer.OrdinalIgnoreCase)
                    For Each Key As String In Keys
                        sb.Append(Key).Append("=").Append(Escape(Values(Key))).Append(vbCrLf)
                    Next
                End SyncLock
                File.WriteAllText(SJVars.clsFile.Resolve(Filename), sb.ToString, New Text.UTF8Encoding(False))
            Catch ex As Exception
                mLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            End Try
        End Sub

        ''' <summary>Returns the stored value converted to the default's type, or the default when
        ''' the key is missing or its value does not convert.</summary>
        Public Function sGet(Of T)(ByVal Key As String, ByVal DefaultValue As T) As T
            Dim s As String = Nothing
            SyncLock Values
                If Not Values.TryGetValue(Key, s) Then Return DefaultValue
            End SyncLock
            Dim Result As Object = FromText(s, If(DefaultValue Is Nothing, GetType(T), DefaultValue.GetType))
            If Result Is Nothing Then Return DefaultValue
            Return CType(Result, T)
        End Function

        Public Function sGet(ByVal Key As String) As Boolean
            Return sGet(Key, False)
        End Function

        ' Like sGet for text.
        Public Function RetrieveWithDefault(ByVal Key As String, ByVal DefaultValue As String) As String
            Return sGet(Key, DefaultValue)
        End Function

        Public Sub sSet(ByVal Key As String, ByVal Value As Object)
            SyncLock Values
                Values(Key) = ToText(Value)
            End SyncLock
        End Sub

        Public Sub DeleteSettingByName(ByVal Key As String)
            SyncLock Values
                Values.Remove(Key)
            End SyncLock
        End Sub

        Public Sub DeleteSettingsStartingWith(ByVal Prefix As String)
            SyncLock Values
                For Each Key As String In New List(Of String)(Values.Keys)
                    If Key.StartsWith(Prefix, StringComparison.OrdinalIgnoreCase) Then Values.Remove(Key)
                Next
            End SyncLock
        End Sub

        ' Position, size and (when RestoreState is set) a maximised state, under Key_Left etc.
        Public Sub ReadWindowSettings(ByVal Key As String, ByVal Frm As Form, ByVal RestoreState As Boolean)
            Try
                Dim w As Integer = sGet(Key & "_Width", 0)
                Dim h As Integer = sGet(Key & "_Height", 0)
                If w <= 0 OrElse h <= 0 Then Exit Sub
                Frm.StartPosition = FormStartPosition.Manual
                Frm.SetBounds(sGet(Key & "_Left", Frm.Left), sGet(Key & "_Top", Frm.Top), w, h)
                If RestoreState AndAlso sGet(Key & "_State", FormWindowState.Normal) = FormWindowState.Maximized Then
                    Frm.WindowState = FormWindowState.Maximized
                End If
            Catch ex As Exception
                mLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            End Try
        End Sub

        Public Sub StoreWindowSettings(ByVal Key As String, ByVal Frm As Form)
            Try
                Dim r As Rectangle = If(Frm.WindowState = FormWindowState.Normal, Frm.Bounds, Frm.RestoreBounds)
                sSet(Key & "_Left", r.Left)
                sSet(Key & "_Top", r.Top)
                sSet(Key & "_Width", r.Width)
                sSet(Key & "_Height", r.Height)
                sSet(Key & "_State", If(Frm.WindowState = FormWindowState.Maximized, FormWindowState.Maximized, FormWindowState.Normal))
            Catch ex As Exception
                mLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            End Try
        End Sub

        Public Sub ReadColumnSettings(ByVal Key As String, ByVal Lv As ListView)
            For i As Integer = 0 To Lv.Columns.Count - 1
                Lv.Columns(i).Width = sGet(Key & "_" & i, Lv.Columns(i).Width)
            Next
        End Sub

        Public Sub StoreColumnSettings(ByVal Key As String, ByVal Lv As ListView)
            For i As Integer = 0 To Lv.Columns.Count - 1
                sSet(Key & "_" & i, Lv.Columns(i).Width)
            Next
        End Sub

        ' Booleans are kept as 1/0, colours as their ARGB number, numbers in invariant form.
        Private Shared Function ToText(ByVal Value As Object) As String
            If Value Is Nothing Then Return ""
            If TypeOf Value Is Boolean Then Return If(CBool(Value), "1", "0")
            If TypeOf Value Is Color Then Return CType(Value, Color).ToArgb.ToString(CultureInfo.InvariantCulture)
            If TypeOf Value Is [Enum] Then Return Convert.ToInt64(Value).ToString(CultureInfo.InvariantCulture)
            If TypeOf Value Is IFormattable Then Return CType(Value, IFormattable).ToString(Nothing, CultureInfo.InvariantCulture)
            Return Value.ToString
        End Function

        ' Nothing when the text does not convert to the type.
        Private Shared Function FromText(ByVal s As String, ByVal Target As Type) As Object
            Dim d As Double
            Dim t As String = s.Trim
            If Target Is GetType(String) OrElse Target Is GetType(Object) Then Return s
            If Target Is GetType(Boolean) Then
                If Boolean.TryParse(t, Nothing) Then Return Boolean.Parse(t)
                If Double.TryParse(t, NumberStyles.Float, CultureInfo.InvariantCulture, d) Then Return d <> 0
                Return Nothing
            End If
            If Target Is GetType(Color) Then
                Dim n As Integer
                If Integer.TryParse(t, NumberStyles.Integer, CultureInfo.InvariantCulture, n) Then Return Color.FromArgb(n)
                Try
                    Return ColorTranslator.FromHtml(t)
                Catch
                    Return Nothing
                End Try
            End If
            If Target Is GetType(Date) Then
                Dim dt As Date
                If Date.TryParse(t, CultureInfo.InvariantCulture, DateTimeStyles.None, dt) OrElse Date.TryParse(t, dt) Then Return dt
                Return Nothing
            End If
            ' Numbers and enums; "True"/"False" count as 1/0.
            If String.Equals(t, "True", StringComparison.OrdinalIgnoreCase) Then
                d = 1
            ElseIf String.Equals(t, "False", StringComparison.OrdinalIgnoreCase) Then
                d = 0
            ElseIf Not (Double.TryParse(t, NumberStyles.Float, CultureInfo.InvariantCulture, d) OrElse Double.TryParse(t, NumberStyles.Float, CultureInfo.CurrentCulture, d)) Then
                Return Nothing
            End If
            Try
                If Target.IsEnum Then Return [Enum].ToObject(Target, CLng(d))
                If Target Is GetType(Integer) OrElse Target Is GetType(Short) OrElse Target Is GetType(Long) OrElse Target Is GetType(Byte) Then d = Math.Round(d)
                Return Convert.ChangeType(d, Target, CultureInfo.InvariantCulture)
            Catch
                Return Nothing
            End Try
        End Function

        Private Shared Function Escape(ByVal s As String) As String
            Return s.Replace("\", "\\").Replace(vbCr, "\r").Replace(vbLf, "\n")
        End Function

        Private Shared Function Unescape(ByVal s As String) As String
            Dim sb As New Text.StringBuilder
            Dim i As Integer = 0
            While i < s.Length
                If s(i) = "\"c AndAlso i + 1 < s.Length Then
                    i += 1
                    Select Case s(i)
                        Case "r"c : sb.Append(vbCr)
                        Case "n"c : sb.Append(vbLf)
                        Case Else : sb.Append(s(i))
                    End Select
                Else
                    sb.Append(s(i))
                End If
                i += 1
            End While
            Return sb.ToString
        End Function

    End Class

End Namespace
