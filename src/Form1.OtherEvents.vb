' Routes page navigation in several embedded HTML viewers into the form's shared browsing state.
' The Navigated handlers for HtmlViewer2 to HtmlViewer10 each put the reached URL in their own
' menu item, add it to history, store it in currentURL, enable MenuItem26 and reset event_count.
' The Navigating handlers for HtmlViewer1 to HtmlViewer4 increase that same counter. They send any
' URL containing "@" to TMAIL.EXE. For a URL ending in a listed file extension, they ask whether
' to download it, but only when the counter has reached exactly 2. Because every viewer uses one
' event_count, navigation events from different viewers add to one count.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

#Region " Other Events "
    ''' <summary>
    ''' Mid(e.Url, 1, 250) keeps at most the first 250 characters, so a 300-character URL goes into
    ''' history as its first 250 characters and a shorter one goes in whole. Setting event_count to
    ''' 0 here means the next Navigating event counts from 1 again.
    ''' </summary>
    Private Sub HtmlViewer2_Navigated(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserNavigatedEventArgs) Handles HtmlViewer2.Navigated
        ' Each viewer writes to its own menu item, HtmlViewer2 to MenuItem14, while currentURL and
        ' MenuItem26 are shared by all viewers.
        MenuItem14.Text = e.Url
        InsertHistory(Mid(e.Url, 1, 250))
        currentURL = e.Url
        MenuItem26.Enabled = True
        event_count = 0

    End Sub

    ''' <summary>
    ''' Same steps as HtmlViewer2_Navigated, except the URL is shown in MenuItem15.
    ''' </summary>
    Private Sub HtmlViewer3_Navigated(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserNavigatedEventArgs) Handles HtmlViewer3.Navigated
        MenuItem15.Text = e.Url
        InsertHistory(Mid(e.Url, 1, 250))
        currentURL = e.Url
        MenuItem26.Enabled = True
        event_count = 0
    End Sub

    ''' <summary>
    ''' Same steps as the other Navigated handlers, showing the URL in MenuItem16.
    ''' </summary>
    Private Sub HtmlViewer4_Navigated(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserNavigatedEventArgs) Handles HtmlViewer4.Navigated
        MenuItem16.Text = e.Url
        InsertHistory(Mid(e.Url, 1, 250))
        currentURL = e.Url
        MenuItem26.Enabled = True
        event_count = 0

    End Sub

    ''' <summary>
    ''' Same pattern, with MenuItem17 holding this viewer's URL.
    ''' </summary>
    Private Sub HtmlViewer5_Navigated(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserNavigatedEventArgs) Handles HtmlViewer5.Navigated
        MenuItem17.Text = e.Url
        InsertHistory(Mid(e.Url, 1, 250))
        currentURL = e.Url
        MenuItem26.Enabled = True
        event_count = 0

    End Sub

    ''' <summary>
    ''' Same pattern, with MenuItem18.
    ''' </summary>
    Private Sub HtmlViewer6_Navigated(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserNavigatedEventArgs) Handles HtmlViewer6.Navigated
        MenuItem18.Text = e.Url
        InsertHistory(Mid(e.Url, 1, 250))
        currentURL = e.Url
        MenuItem26.Enabled = True
        event_count = 0

    End Sub

    ''' <summary>
    ''' Same pattern, with MenuItem19.
    ''' </summary>
    Private Sub HtmlViewer7_Navigated(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserNavigatedEventArgs) Handles HtmlViewer7.Navigated
        MenuItem19.Text = e.Url
        InsertHistory(Mid(e.Url, 1, 250))
        currentURL = e.Url
        MenuItem26.Enabled = True
        event_count = 0

    End Sub

    ''' <summary>
    ''' Same pattern, with MenuItem20.
    ''' </summary>
    Private Sub HtmlViewer8_Navigated(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserNavigatedEventArgs) Handles HtmlViewer8.Navigated
        MenuItem20.Text = e.Url
        InsertHistory(Mid(e.Url, 1, 250))
        currentURL = e.Url
        MenuItem26.Enabled = True
        event_count = 0

    End Sub

    ''' <summary>
    ''' Same pattern, with MenuItem21.
    ''' </summary>
    Private Sub HtmlViewer9_Navigated(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserNavigatedEventArgs) Handles HtmlViewer9.Navigated
        MenuItem21.Text = e.Url
        InsertHistory(Mid(e.Url, 1, 250))
        currentURL = e.Url
        MenuItem26.Enabled = True
        event_count = 0

    End Sub

    ''' <summary>
    ''' Same pattern for the last viewer, which shows its URL in MenuItem22.
    ''' </summary>
    Private Sub HtmlViewer10_Navigated(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserNavigatedEventArgs) Handles HtmlViewer10.Navigated
        MenuItem22.Text = e.Url
        InsertHistory(Mid(e.Url, 1, 250))
        currentURL = e.Url
        MenuItem26.Enabled = True
        event_count = 0

    End Sub

    ''' <summary>
    ''' Runs before each navigation and counts calls in event_count. The counter goes back to 0 in
    ''' the mail branch, after the download prompt, or in any Navigated handler. The outcome
    ''' therefore depends on how many Navigating events came before it.
    ''' </summary>
    Private Sub HtmlViewer1_Navigating(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserNavigatingEventArgs) Handles HtmlViewer1.Navigating
        event_count += 1
        Dim x As Integer
        ' InStr returns a 1-based position, or 0 when "@" is absent. An "@" anywhere in the URL,
        ' including the query string, sends it down the mail path.
        If InStr(e.Url, "@") > 0 Then
            ' MailArgument turns the URL into TMAIL.EXE's command line. The URL is also logged to
            ' history, truncated to 250 characters as in the Navigated handlers.
            OpenNETCF.Diagnostics.Process.Start("\Windows\TMAIL.EXE", MailArgument(e.Url))
            InsertHistory(Mid(e.Url, 1, 250))
            event_count = 0
        ElseIf Strings.Right(UCase(Trim(e.Url)), 3) = "ZIP" Or Strings.Right(UCase(Trim(e.Url)), 3) = "MSI" Or Strings.Right(UCase(Trim(e.Url)), 3) = "CAB" Or Strings.Right(UCase(Trim(e.Url)), 3) = "DOC" Or Strings.Right(UCase(Trim(e.Url)), 3) = "JPG" Or Strings.Right(UCase(Trim(e.Url)), 3) = "EXE" Or Strings.Right(UCase(Trim(e.Url)), 3) = "WMA" Or Strings.Right(UCase(Trim(e.Url)), 3) = "MPG" Or Strings.Right(UCase(Trim(e.Url)), 4) = "MPEG" Or Strings.Right(UCase(Trim(e.Url)), 3) = "WMV" Or Strings.Right(UCase(Trim(e.Url)), 3) = "WAV" Or Strings.Right(UCase(Trim(e.Url)), 3) = "JPG" Or Strings.Right(UCase(Trim(e.Url)), 3) = "GIF" Or Strings.Right(UCase(Trim(e.Url)), 3) = "TIF" Or Strings.Right(UCase(Trim(e.Url)), 3) = "RTF" Or Strings.Right(UCase(Trim(e.Url)), 3) = "TXT" Or Strings.Right(UCase(Trim(e.Url)), 3) = "DOT" Or Strings.Right(UCase(Trim(e.Url)), 3) = "PPT" Or Strings.Right(UCase(Trim(e.Url)), 3) = "PDF" Or Strings.Right(UCase(Trim(e.Url)), 3) = "DLL" Or Strings.Right(UCase(Trim(e.Url)), 3) = "XLS" Then
            If event_count = 2 Then
                ' MsgBox returns a MsgBoxResult, which is stored in the Integer x and compared
                ' with vbYes.
                x = MsgBox("Do you wish to download this file?", MsgBoxStyle.YesNo)
                If x = vbYes Then
                    ' Download receives the full untrimmed URL, True and an empty string.
                    ' Resetting the counter afterwards lets a later file link prompt again on its
                    ' own second event.
                    Download(e.Url, True, "")
                    event_count = 0
                Else
                    ' Declining also resets the counter, so the same link can prompt again if two
                    ' more Navigating events arrive.
                    event_count = 0
                    Exit Sub
                End If
            End If

        End If

    End Sub
    ''' <summary>
    ''' Sets the cursor back to the default arrow. Its (sender, EventArgs) signature matches
    ''' EventHandler, so it can be attached to an event, though it has no Handles clause here.
    ''' </summary>
    Sub RestoreCursor(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Cursor.Current changes the cursor at once, with no need to wait for a repaint.
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same logic as HtmlViewer1_Navigating. It shares event_count with the other viewers, so a
    ''' Navigating event here can bring another viewer's count to 2.
    ''' </summary>
    Private Sub HtmlViewer2_Navigating(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserNavigatingEventArgs) Handles HtmlViewer2.Navigating
        event_count += 1
        Dim x As Integer
        If InStr(e.Url, "@") > 0 Then
            OpenNETCF.Diagnostics.Process.Start("\Windows\TMAIL.EXE", MailArgument(e.Url))
            InsertHistory(Mid(e.Url, 1, 250))
            event_count = 0
        ElseIf Strings.Right(UCase(Trim(e.Url)), 3) = "ZIP" Or Strings.Right(UCase(Trim(e.Url)), 3) = "MSI" Or Strings.Right(UCase(Trim(e.Url)), 3) = "CAB" Or Strings.Right(UCase(Trim(e.Url)), 3) = "DOC" Or Strings.Right(UCase(Trim(e.Url)), 3) = "JPG" Or Strings.Right(UCase(Trim(e.Url)), 3) = "EXE" Or Strings.Right(UCase(Trim(e.Url)), 3) = "WMA" Or Strings.Right(UCase(Trim(e.Url)), 3) = "MPG" Or Strings.Right(UCase(Trim(e.Url)), 4) = "MPEG" Or Strings.Right(UCase(Trim(e.Url)), 3) = "WMV" Or Strings.Right(UCase(Trim(e.Url)), 3) = "WAV" Or Strings.Right(UCase(Trim(e.Url)), 3) = "JPG" Or Strings.Right(UCase(Trim(e.Url)), 3) = "GIF" Or Strings.Right(UCase(Trim(e.Url)), 3) = "TIF" Or Strings.Right(UCase(Trim(e.Url)), 3) = "RTF" Or Strings.Right(UCase(Trim(e.Url)), 3) = "TXT" Or Strings.Right(UCase(Trim(e.Url)), 3) = "DOT" Or Strings.Right(UCase(Trim(e.Url)), 3) = "PPT" Or Strings.Right(UCase(Trim(e.Url)), 3) = "PDF" Or Strings.Right(UCase(Trim(e.Url)), 3) = "DLL" Or Strings.Right(UCase(Trim(e.Url)), 3) = "XLS" Then
            If event_count = 2 Then
                x = MsgBox("Do you wish to download this file?", MsgBoxStyle.YesNo)
                If x = vbYes Then
                    Download(e.Url, True, "")
                    event_count = 0
                Else
                    event_count = 0
                    Exit Sub
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Same logic as the other Navigating handlers, applied to HtmlViewer3's events.
    ''' </summary>
    Private Sub HtmlViewer3_Navigating(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserNavigatingEventArgs) Handles HtmlViewer3.Navigating
        event_count += 1
        Dim x As Integer
        If InStr(e.Url, "@") > 0 Then
            OpenNETCF.Diagnostics.Process.Start("\Windows\TMAIL.EXE", MailArgument(e.Url))
            InsertHistory(Mid(e.Url, 1, 250))
            event_count = 0
        ElseIf Strings.Right(UCase(Trim(e.Url)), 3) = "ZIP" Or Strings.Right(UCase(Trim(e.Url)), 3) = "MSI" Or Strings.Right(UCase(Trim(e.Url)), 3) = "CAB" Or Strings.Right(UCase(Trim(e.Url)), 3) = "DOC" Or Strings.Right(UCase(Trim(e.Url)), 3) = "JPG" Or Strings.Right(UCase(Trim(e.Url)), 3) = "EXE" Or Strings.Right(UCase(Trim(e.Url)), 3) = "WMA" Or Strings.Right(UCase(Trim(e.Url)), 3) = "MPG" Or Strings.Right(UCase(Trim(e.Url)), 4) = "MPEG" Or Strings.Right(UCase(Trim(e.Url)), 3) = "WMV" Or Strings.Right(UCase(Trim(e.Url)), 3) = "WAV" Or Strings.Right(UCase(Trim(e.Url)), 3) = "JPG" Or Strings.Right(UCase(Trim(e.Url)), 3) = "GIF" Or Strings.Right(UCase(Trim(e.Url)), 3) = "TIF" Or Strings.Right(UCase(Trim(e.Url)), 3) = "RTF" Or Strings.Right(UCase(Trim(e.Url)), 3) = "TXT" Or Strings.Right(UCase(Trim(e.Url)), 3) = "DOT" Or Strings.Right(UCase(Trim(e.Url)), 3) = "PPT" Or Strings.Right(UCase(Trim(e.Url)), 3) = "PDF" Or Strings.Right(UCase(Trim(e.Url)), 3) = "DLL" Or Strings.Right(UCase(Trim(e.Url)), 3) = "XLS" Then
            If event_count = 2 Then
                x = MsgBox("Do you wish to download this file?", MsgBoxStyle.YesNo)
                If x = vbYes Then
                    Download(e.Url, True, "")
                    event_count = 0
                Else
                    event_count = 0
                    Exit Sub
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Same logic again for HtmlViewer4. Any change to the extension list or prompt rule has to be
    ''' repeated in every Navigating handler.
    ''' </summary>
    Private Sub HtmlViewer4_Navigating(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserNavigatingEventArgs) Handles HtmlViewer4.Navigating
        event_count += 1
        ' x holds only the MsgBox result, which is read just once before the handler returns.
        Dim x As Integer
        If InStr(e.Url, "@") > 0 Then
            OpenNETCF.Diagnostics.Process.Start("\Windows\TMAIL.EXE", MailArgument(e.Url))
            InsertHistory(Mid(e.Url, 1, 250))
            event_count = 0
        ElseIf Strings.Right(UCase(Trim(e.Url)), 3) = "ZIP" Or Strings.Right(UCase(Trim(e.Url)), 3) = "MSI" Or Strings.Right(UCase(Trim(e.Url)), 3) = "CAB" Or Strings.Right(UCase(Trim(e.Url)), 3) = "DOC" Or Strings.Right(UCase(Trim(e.Url)), 3) = "JPG" Or Strings.Right(UCase(Trim(e.Url)), 3) = "EXE" Or Strings.Right(UCase(Trim(e.Url)), 3) = "WMA" Or Strings.Right(UCase(Trim(e.Url)), 3) = "MPG" Or Strings.Right(UCase(Trim(e.Url)), 4) = "MPEG" Or Strings.Right(UCase(Trim(e.Url)), 3) = "WMV" Or Strings.Right(UCase(Trim(e.Url)), 3) = "WAV" Or Strings.Right(UCase(Trim(e.Url)), 3) = "JPG" Or Strings.Right(UCase(Trim(e.Url)), 3) = "GIF" Or Strings.Right(UCase(Trim(e.Url)), 3) = "TIF" Or Strings.Right(UCase(Trim(e.Url)), 3) = "RTF" Or Strings.Right(UCase(Trim(e.Url)), 3) = "TXT" Or Strings.Right(UCase(Trim(e.Url)), 3) = "DOT" Or Strings.Right(UCase(Trim(e.Url)), 3) = "PPT" Or Strings.Right(UCase(Trim(e.Url)), 3) = "PDF" Or Strings.Right(UCase(Trim(e.Url)), 3) = "DLL" Or Strings.Right(UCase(Trim(e.Url)), 3) = "XLS" Then
            If event_count = 2 Then
                x = MsgBox("Do you wish to download this file?", MsgBoxStyle.YesNo)
                If x = vbYes Then
                    Download(e.Url, True, "")
                    event_count = 0
                Else
                    event_count = 0
                    Exit Sub
                End If
            End If

        End If
    End Sub

#End Region


End Class
