Option Explicit On 

Imports System
Imports System.IO
Imports System.IO.Ports
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Data.Common
Imports System.Data.SqlTypes
Imports OpenNETCF.Windows.Forms
Imports OpenNETCF.Data
Imports OpenNETCF.Net
Imports OpenNETCF
Imports Atomic.CF
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Percent-encodes quotes, whitespace and control characters as their UTF-8 bytes so the URL
    ''' reaches the mail program as one unbroken argument. For example, a space becomes %20 and a
    ''' quote becomes %22. All other characters pass through unchanged.
    ''' </summary>
    Private Function MailArgument(ByVal url As String) As String
        Dim sb As New System.Text.StringBuilder()
        For Each c As Char In url
            If c = """"c OrElse Char.IsWhiteSpace(c) OrElse Char.IsControl(c) Then
                ' A character may give several UTF-8 bytes, each encoded on its own. For example,
                ' a non-breaking space, which Char.IsWhiteSpace accepts, becomes %C2%A0.
                For Each b As Byte In System.Text.Encoding.UTF8.GetBytes(c.ToString())
                    ' X2 gives two uppercase hex digits per byte, so a tab (9) becomes %09 and a
                    ' carriage return (13) becomes %0D.
                    sb.Append("%" & b.ToString("X2"))
                Next
            Else
                ' A percent sign is not encoded itself, so an already encoded %20 in the URL
                ' passes through once and is not encoded a second time.
                sb.Append(c)
            End If
        Next
        ' Each encoded byte adds three characters, so the result is never shorter than the input,
        ' and an empty URL gives an empty string.
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Runs on every Navigating event of HtmlViewer5. The event_count it increments is shared with
    ''' the other Navigating handlers and reset by HtmlViewer1_Navigated, so whether the download
    ''' prompt shows depends on events from several viewers, not only this one.
    ''' </summary>
    Private Sub HtmlViewer5_Navigating(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserNavigatingEventArgs) Handles HtmlViewer5.Navigating
        ' The count rises on every event, even for URLs that match neither test. For example,
        ' after two ordinary page navigations with no reset between, the count is 2, and a third
        ' navigation to a .zip file makes it 3, so no prompt is shown.
        event_count = event_count + 1
        ' Checked before the file-type test, so any URL holding "@" goes to the mail program even
        ' if it also ends in a download extension.
        If InStr(e.Url, "@") > 0 Then
            ' The whole encoded URL is the only argument, so "mailto:a b@c" reaches the mail
            ' program as "mailto:a%20b@c".
            OpenNETCF.Diagnostics.Process.Start("\Windows\TMAIL.EXE", MailArgument(e.Url))
            ' History keeps at most the first 250 characters of the URL.
            InsertHistory(Mid(e.Url, 1, 250))
            ' Resetting here makes the next download navigation count from 1 again.
            event_count = 0
            Exit Sub
        End If
        ' Looks only at the last three characters (four for MPEG) of the trimmed, uppercased URL.
        ' No dot is required, and the test sees the end of the whole URL, including any query
        ' string.
        If Strings.Right(UCase(Trim(e.Url)), 3) = "ZIP" Or Strings.Right(UCase(Trim(e.Url)), 3) = "MSI" Or Strings.Right(UCase(Trim(e.Url)), 3) = "CAB" Or _
            Strings.Right(UCase(Trim(e.Url)), 3) = "DOC" Or Strings.Right(UCase(Trim(e.Url)), 3) = "JPG" Or Strings.Right(UCase(Trim(e.Url)), 3) = "EXE" Or _
            Strings.Right(UCase(Trim(e.Url)), 3) = "WMA" Or Strings.Right(UCase(Trim(e.Url)), 3) = "MPG" Or Strings.Right(UCase(Trim(e.Url)), 4) = "MPEG" Or _
            Strings.Right(UCase(Trim(e.Url)), 3) = "WMV" Or Strings.Right(UCase(Trim(e.Url)), 3) = "WAV" Or Strings.Right(UCase(Trim(e.Url)), 3) = "JPG" Or _
            Strings.Right(UCase(Trim(e.Url)), 3) = "GIF" Or Strings.Right(UCase(Trim(e.Url)), 3) = "TIF" Or Strings.Right(UCase(Trim(e.Url)), 3) = "RTF" Or _
            Strings.Right(UCase(Trim(e.Url)), 3) = "TXT" Or Strings.Right(UCase(Trim(e.Url)), 3) = "DOT" Or Strings.Right(UCase(Trim(e.Url)), 3) = "PPT" Or _
            Strings.Right(UCase(Trim(e.Url)), 3) = "PDF" Or Strings.Right(UCase(Trim(e.Url)), 3) = "DLL" Or Strings.Right(UCase(Trim(e.Url)), 3) = "XLS" Then
            ' The prompt appears only when this is the second counted event. Any other count
            ' leaves without prompting and without resetting the counter.
            If event_count <> 2 Then Exit Sub
            ' MsgBox returns a MsgBoxResult, which is held here as its Integer value and compared
            ' with MsgBoxResult.Yes.
            Dim doit As Integer = MsgBox("Do you wish to download this file?", MsgBoxStyle.YesNo)
            ' Either answer resets the counter, so counting toward the next prompt starts over.
            If doit = MsgBoxResult.Yes Then
                ' The empty string goes to a ByRef parameter as a literal, so any error text that
                ' Download sets is not seen here. Download shows its own message box instead.
                Download(e.Url, True, "")
                ' Download catches its own exceptions, so this reset is reached after a saved,
                ' cancelled or failed download alike.
                event_count = 0
            Else
                event_count = 0
                Exit Sub
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same steps as HtmlViewer5_Navigating, sharing the same event_count.
    ''' </summary>
    Private Sub HtmlViewer6_Navigating(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserNavigatingEventArgs) Handles HtmlViewer6.Navigating
        ' This adds to the same event_count as HtmlViewer5, so one Navigating event on each of the
        ' two viewers is enough to reach the count of 2 that the prompt needs.
        event_count = event_count + 1
        If InStr(e.Url, "@") > 0 Then
            OpenNETCF.Diagnostics.Process.Start("\Windows\TMAIL.EXE", MailArgument(e.Url))
            InsertHistory(Mid(e.Url, 1, 250))
            event_count = 0
            Exit Sub
        End If
        ' The extension list is repeated in each of the four Navigating handlers, so any change to
        ' it must be made in all four for the viewers to behave alike.
        If Strings.Right(UCase(Trim(e.Url)), 3) = "ZIP" Or Strings.Right(UCase(Trim(e.Url)), 3) = "MSI" Or Strings.Right(UCase(Trim(e.Url)), 3) = "CAB" Or _
            Strings.Right(UCase(Trim(e.Url)), 3) = "DOC" Or Strings.Right(UCase(Trim(e.Url)), 3) = "JPG" Or Strings.Right(UCase(Trim(e.Url)), 3) = "EXE" Or _
            Strings.Right(UCase(Trim(e.Url)), 3) = "WMA" Or Strings.Right(UCase(Trim(e.Url)), 3) = "MPG" Or Strings.Right(UCase(Trim(e.Url)), 4) = "MPEG" Or _
            Strings.Right(UCase(Trim(e.Url)), 3) = "WMV" Or Strings.Right(UCase(Trim(e.Url)), 3) = "WAV" Or Strings.Right(UCase(Trim(e.Url)), 3) = "JPG" Or _
            Strings.Right(UCase(Trim(e.Url)), 3) = "GIF" Or Strings.Right(UCase(Trim(e.Url)), 3) = "TIF" Or Strings.Right(UCase(Trim(e.Url)), 3) = "RTF" Or _
            Strings.Right(UCase(Trim(e.Url)), 3) = "TXT" Or Strings.Right(UCase(Trim(e.Url)), 3) = "DOT" Or Strings.Right(UCase(Trim(e.Url)), 3) = "PPT" Or _
            Strings.Right(UCase(Trim(e.Url)), 3) = "PDF" Or Strings.Right(UCase(Trim(e.Url)), 3) = "DLL" Or Strings.Right(UCase(Trim(e.Url)), 3) = "XLS" Then
            ' The count tested here is shared, so the prompt appears on the second event counted
            ' across all these viewers, not on the second event of this one.
            If event_count <> 2 Then Exit Sub
            Dim doit As Integer = MsgBox("Do you wish to download this file?", MsgBoxStyle.YesNo)
            If doit = MsgBoxResult.Yes Then
                Download(e.Url, True, "")
                event_count = 0
            Else
                event_count = 0
                Exit Sub
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same steps as HtmlViewer5_Navigating, sharing the same event_count.
    ''' </summary>
    Private Sub HtmlViewer7_Navigating(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserNavigatingEventArgs) Handles HtmlViewer7.Navigating
        event_count = event_count + 1
        If InStr(e.Url, "@") > 0 Then
            OpenNETCF.Diagnostics.Process.Start("\Windows\TMAIL.EXE", MailArgument(e.Url))
            ' History is written before the counter is reset, and InsertHistory rereads and
            ' rewrites the whole history file on each call.
            InsertHistory(Mid(e.Url, 1, 250))
            event_count = 0
            Exit Sub
        End If
        If Strings.Right(UCase(Trim(e.Url)), 3) = "ZIP" Or Strings.Right(UCase(Trim(e.Url)), 3) = "MSI" Or Strings.Right(UCase(Trim(e.Url)), 3) = "CAB" Or _
            Strings.Right(UCase(Trim(e.Url)), 3) = "DOC" Or Strings.Right(UCase(Trim(e.Url)), 3) = "JPG" Or Strings.Right(UCase(Trim(e.Url)), 3) = "EXE" Or _
            Strings.Right(UCase(Trim(e.Url)), 3) = "WMA" Or Strings.Right(UCase(Trim(e.Url)), 3) = "MPG" Or Strings.Right(UCase(Trim(e.Url)), 4) = "MPEG" Or _
            Strings.Right(UCase(Trim(e.Url)), 3) = "WMV" Or Strings.Right(UCase(Trim(e.Url)), 3) = "WAV" Or Strings.Right(UCase(Trim(e.Url)), 3) = "JPG" Or _
            Strings.Right(UCase(Trim(e.Url)), 3) = "GIF" Or Strings.Right(UCase(Trim(e.Url)), 3) = "TIF" Or Strings.Right(UCase(Trim(e.Url)), 3) = "RTF" Or _
            Strings.Right(UCase(Trim(e.Url)), 3) = "TXT" Or Strings.Right(UCase(Trim(e.Url)), 3) = "DOT" Or Strings.Right(UCase(Trim(e.Url)), 3) = "PPT" Or _
            Strings.Right(UCase(Trim(e.Url)), 3) = "PDF" Or Strings.Right(UCase(Trim(e.Url)), 3) = "DLL" Or Strings.Right(UCase(Trim(e.Url)), 3) = "XLS" Then
            ' Once the count is above 2, no prompt appears until a reset brings it back to 0.
            If event_count <> 2 Then Exit Sub
            Dim doit As Integer = MsgBox("Do you wish to download this file?", MsgBoxStyle.YesNo)
            If doit = MsgBoxResult.Yes Then
                Download(e.Url, True, "")
                event_count = 0
            Else
                event_count = 0
                Exit Sub
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same steps as HtmlViewer5_Navigating, sharing the same event_count.
    ''' </summary>
    Private Sub HtmlViewer8_Navigating(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserNavigatingEventArgs) Handles HtmlViewer8.Navigating
        event_count = event_count + 1
        If InStr(e.Url, "@") > 0 Then
            OpenNETCF.Diagnostics.Process.Start("\Windows\TMAIL.EXE", MailArgument(e.Url))
            InsertHistory(Mid(e.Url, 1, 250))
            event_count = 0
            Exit Sub
        End If
        If Strings.Right(UCase(Trim(e.Url)), 3) = "ZIP" Or Strings.Right(UCase(Trim(e.Url)), 3) = "MSI" Or Strings.Right(UCase(Trim(e.Url)), 3) = "CAB" Or _
            Strings.Right(UCase(Trim(e.Url)), 3) = "DOC" Or Strings.Right(UCase(Trim(e.Url)), 3) = "JPG" Or Strings.Right(UCase(Trim(e.Url)), 3) = "EXE" Or _
            Strings.Right(UCase(Trim(e.Url)), 3) = "WMA" Or Strings.Right(UCase(Trim(e.Url)), 3) = "MPG" Or Strings.Right(UCase(Trim(e.Url)), 4) = "MPEG" Or _
            Strings.Right(UCase(Trim(e.Url)), 3) = "WMV" Or Strings.Right(UCase(Trim(e.Url)), 3) = "WAV" Or Strings.Right(UCase(Trim(e.Url)), 3) = "JPG" Or _
            Strings.Right(UCase(Trim(e.Url)), 3) = "GIF" Or Strings.Right(UCase(Trim(e.Url)), 3) = "TIF" Or Strings.Right(UCase(Trim(e.Url)), 3) = "RTF" Or _
            Strings.Right(UCase(Trim(e.Url)), 3) = "TXT" Or Strings.Right(UCase(Trim(e.Url)), 3) = "DOT" Or Strings.Right(UCase(Trim(e.Url)), 3) = "PPT" Or _
            Strings.Right(UCase(Trim(e.Url)), 3) = "PDF" Or Strings.Right(UCase(Trim(e.Url)), 3) = "DLL" Or Strings.Right(UCase(Trim(e.Url)), 3) = "XLS" Then
            If event_count <> 2 Then Exit Sub
            Dim doit As Integer = MsgBox("Do you wish to download this file?", MsgBoxStyle.YesNo)
            If doit = MsgBoxResult.Yes Then
                ' Download receives the untrimmed e.Url, while the extension test above worked on
                ' the trimmed URL.
                Download(e.Url, True, "")
                event_count = 0
            Else
                ' Answering No also resets the count, so the next .zip navigation counts as 1 and
                ' leaves without asking.
                event_count = 0
                Exit Sub
            End If
        End If
    End Sub
End Class
