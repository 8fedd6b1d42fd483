' Handles the browser form's menus, navigation and status screens. Navigation requests come from
' the address combo box or the favorites tree. They go to whichever of ten viewers the shared
' htmlsession value names. Viewers 9 and 10 inspect outgoing links, handing mail addresses to the
' device mail program and offering downloads for file links, with a shared event_count deciding
' when that prompt appears. LoadSystem fills the status panel from two native power-status calls
' and the network details, and MenuItem12 starts Timer1 so the panel refreshes every five seconds
' until the form closes.
Imports OpenNETCF.Windows.Forms
Imports OpenNETCF.Data.SqlServerCe
Imports System.IO
Imports System.Runtime.InteropServices
Imports OpenNETCF


Partial Public Class Form1
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Every Navigating event on this viewer adds one to event_count, which HtmlViewer10's handler
    ''' also uses. Only the mail path and an answered download prompt reset it to zero, so other
    ''' links leave the count climbing.
    ''' </summary>
    Private Sub HtmlViewer9_Navigating(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserNavigatingEventArgs) Handles HtmlViewer9.Navigating
        event_count = event_count + 1
        ' InStr gives the 1-based position of "@", or 0 when it is absent. Any URL containing "@"
        ' therefore goes to the mail program with MailArgument's result as its argument, and is
        ' logged to history cut to its first 250 characters.
        If InStr(e.Url, "@") > 0 Then       'it's an email address...launch tmail...
            OpenNETCF.Diagnostics.Process.Start("\Windows\TMAIL.EXE", MailArgument(e.Url))
            'add it to history...
            InsertHistory(Mid(e.Url, 1, 250))
            event_count = 0
        ElseIf Strings.Right(UCase(Trim(e.Url)), 3) = "ZIP" Or Strings.Right(UCase(Trim(e.Url)), 3) = "MSI" Or Strings.Right(UCase(Trim(e.Url)), 3) = "CAB" Or Strings.Right(UCase(Trim(e.Url)), 3) = "DOC" Or Strings.Right(UCase(Trim(e.Url)), 3) = "JPG" Or Strings.Right(UCase(Trim(e.Url)), 3) = "EXE" Or Strings.Right(UCase(Trim(e.Url)), 3) = "WMA" Or Strings.Right(UCase(Trim(e.Url)), 3) = "MPG" Or Strings.Right(UCase(Trim(e.Url)), 4) = "MPEG" Or Strings.Right(UCase(Trim(e.Url)), 3) = "WMV" Or Strings.Right(UCase(Trim(e.Url)), 3) = "WAV" Or Strings.Right(UCase(Trim(e.Url)), 3) = "JPG" Or Strings.Right(UCase(Trim(e.Url)), 3) = "GIF" Or Strings.Right(UCase(Trim(e.Url)), 3) = "TIF" Or Strings.Right(UCase(Trim(e.Url)), 3) = "RTF" Or Strings.Right(UCase(Trim(e.Url)), 3) = "TXT" Or Strings.Right(UCase(Trim(e.Url)), 3) = "DOT" Or Strings.Right(UCase(Trim(e.Url)), 3) = "PPT" Or Strings.Right(UCase(Trim(e.Url)), 3) = "PDF" Or Strings.Right(UCase(Trim(e.Url)), 3) = "DLL" Or Strings.Right(UCase(Trim(e.Url)), 3) = "XLS" Then
            If event_count = 2 Then
                Dim a As Integer
                a = MsgBox("Do you wish to download this file?", MsgBoxStyle.YesNo)
                ' Yes hands the URL to Download and No returns. Either answer resets event_count,
                ' so the next link starts counting from zero.
                If a = vbYes Then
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
    ''' Same routing as HtmlViewer9's handler, and it uses the same event_count, so events from both
    ''' viewers add to one count.
    ''' </summary>
    Private Sub HtmlViewer10_Navigating(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserNavigatingEventArgs) Handles HtmlViewer10.Navigating
        event_count = event_count + 1
        If InStr(e.Url, "@") > 0 Then       'it's an email address...launch tmail...
            OpenNETCF.Diagnostics.Process.Start("\Windows\TMAIL.EXE", MailArgument(e.Url))
            'add it to history...
            InsertHistory(Mid(e.Url, 1, 250))
            event_count = 0
        ElseIf Strings.Right(UCase(Trim(e.Url)), 3) = "ZIP" Or Strings.Right(UCase(Trim(e.Url)), 3) = "MSI" Or Strings.Right(UCase(Trim(e.Url)), 3) = "CAB" Or Strings.Right(UCase(Trim(e.Url)), 3) = "DOC" Or Strings.Right(UCase(Trim(e.Url)), 3) = "JPG" Or Strings.Right(UCase(Trim(e.Url)), 3) = "EXE" Or Strings.Right(UCase(Trim(e.Url)), 3) = "WMA" Or Strings.Right(UCase(Trim(e.Url)), 3) = "MPG" Or Strings.Right(UCase(Trim(e.Url)), 4) = "MPEG" Or Strings.Right(UCase(Trim(e.Url)), 3) = "WMV" Or Strings.Right(UCase(Trim(e.Url)), 3) = "WAV" Or Strings.Right(UCase(Trim(e.Url)), 3) = "JPG" Or Strings.Right(UCase(Trim(e.Url)), 3) = "GIF" Or Strings.Right(UCase(Trim(e.Url)), 3) = "TIF" Or Strings.Right(UCase(Trim(e.Url)), 3) = "RTF" Or Strings.Right(UCase(Trim(e.Url)), 3) = "TXT" Or Strings.Right(UCase(Trim(e.Url)), 3) = "DOT" Or Strings.Right(UCase(Trim(e.Url)), 3) = "PPT" Or Strings.Right(UCase(Trim(e.Url)), 3) = "PDF" Or Strings.Right(UCase(Trim(e.Url)), 3) = "DLL" Or Strings.Right(UCase(Trim(e.Url)), 3) = "XLS" Then
            If event_count = 2 Then
                Dim a As Integer
                a = MsgBox("Do you wish to download this file?", MsgBoxStyle.YesNo)
                If a = vbYes Then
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
    ''' Places the history panel at the form's top-left over everything else, then reloads its
    ''' contents through RefreshHistory.
    ''' </summary>
    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        'this code will show the history for the current browser window...
        Panel6.Hide() 'hide refresh
        Panel3.Location = New Point(0, 0)
        Panel3.Show()
        RefreshHistory()
    End Sub


    Private Sub cboURL_SelectedValueChanged( _
            ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles cboURL.SelectedValueChanged
        ' Disables MenuItem26, which saves currentURL as a favorite, as soon as the selection
        ' changes.
        MenuItem26.Enabled = False
        ' Any non-blank text compares greater than "", so only an empty or all-space selection is
        ' skipped, and only a navigation turns the wait cursor on.
        If Trim(cboURL.SelectedItem) > "" Then
            wait.showwaitcursor(True)
            ' htmlsession picks which of the ten viewers loads the selected URL; a value outside 1
            ' to 10 loads nothing, yet Panel2 is still hidden.
            Select Case htmlsession
                Case 1
                    HtmlViewer1.Navigate(cboURL.SelectedItem)
                Case 2
                    HtmlViewer2.Navigate(cboURL.SelectedItem)
                Case 3
                    HtmlViewer3.Navigate(cboURL.SelectedItem)
                Case 4
                    HtmlViewer4.Navigate(cboURL.SelectedItem)
                Case 5
                    HtmlViewer5.Navigate(cboURL.SelectedItem)
                Case 6
                    HtmlViewer6.Navigate(cboURL.SelectedItem)
                Case 7
                    HtmlViewer7.Navigate(cboURL.SelectedItem)
                Case 8
                    HtmlViewer8.Navigate(cboURL.SelectedItem)
                Case 9
                    HtmlViewer9.Navigate(cboURL.SelectedItem)
                Case 10
                    HtmlViewer10.Navigate(cboURL.SelectedItem)
            End Select
            Panel2.Hide()
        End If
    End Sub
    ''' <summary>
    ''' Shows the language panel whose Button2 applies the choice. Neither this nor
    ''' MenuItem12_Click_2 carries a Handles clause, so no event in this file runs them.
    ''' </summary>
    Private Sub MenuItem12_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Panel4.Location = New Point(0, 0)
        Panel4.Show()
    End Sub

    ''' <summary>
    ''' Both listed languages pass the selection to SetMenu, and any other item leaves the menus
    ''' unchanged. In every case the panel still closes and statesDS is written to xmlfilename, so
    ''' the saved settings are rewritten on each press.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Select Case langCBO.SelectedItem
            Case "English (Default)"
                SetMenu(langCBO.SelectedItem)
            Case "Russian"
                SetMenu(langCBO.SelectedItem)
        End Select
        Panel4.Hide()
        statesDS.WriteXml(xmlfilename)
    End Sub

    ''' <summary>
    ''' Refreshes the status panel, branching on the lang field for its text. It clears the labels
    ''' and bars first, so a failed native call leaves blanks rather than the figures from the
    ''' previous tick.
    ''' </summary>
    Private Sub LoadSystem(ByVal setlang As String)
        Dim power As New SYSTEM_POWER_STATUS_EX
        Dim power_ex2 As New SYSTEM_POWER_STATUS_EX2
        Label6.Text = ""
        progressBattery1.Value = 0
        pbarVolt.Value = 0
        pbarBackup.Value = 0
        lbl1.Text = net.IPAddress.ToString
        If net.IsConnected Then
            lbl2.Text = "Connected"
        Else
            lbl2.Text = "Disconnected"
        End If

        ' Only a return value of 1 counts as success here; any other result skips the AC, backup
        ' and main battery readings entirely.
        If GetSystemPowerStatusEx(power, True) = 1 Then
            ' An unknown percentage leaves the bar at the zero set above.
            If power.BackupBatteryLifePercent <> BATTERY_PERCENTAGE_UNKNOWN Then pbarBackup.Value = power.BackupBatteryLifePercent
            ' Only the English setting writes Label6, so any other lang leaves the AC line text
            ' empty.
            Select Case lang

                ''''''''''''' english
                Case Is = "English (Default)"
                    Select Case power.ACLineStatus
                        Case AC_LINE_OFFLINE
                            Label6.Text = "AC Power Off"
                        Case AC_LINE_ONLINE
                            Label6.Text = "AC Power On"
                        Case AC_LINE_BACKUP_POWER
                            Label6.Text = "AC Power backup"
                        Case Else
                            Label6.Text = "AC Power status unknown"
                    End Select
            End Select
            ' BatteryFlag is compared as a whole value, so a combination such as high plus
            ' charging (9) matches no case and falls to the default light blue.
            Select Case power.BatteryFlag
                Case BATTERY_FLAG_HIGH
                    progressBattery1.BarGradientColor = Color.LightBlue
                Case BATTERY_FLAG_LOW
                    progressBattery1.BarGradientColor = Color.Yellow
                Case BATTERY_FLAG_CRITICAL
                    progressBattery1.BarGradientColor = Color.Red
                Case BATTERY_FLAG_CHARGING
                    progressBattery1.BarGradientColor = Color.LimeGreen
                Case Else
                    progressBattery1.BarGradientColor = Color.LightBlue
            End Select
            ' An unknown percentage keeps the zero set at the top instead of writing the marker
            ' value into the bar.
            If power.BatteryLifePercent <> BATTERY_PERCENTAGE_UNKNOWN Then progressBattery1.Value = power.BatteryLifePercent
        End If

        ' The extended call reports how many bytes it filled. The readings are used only when that
        ' count equals the marshalled size of the structure, meaning a full copy.
        If GetSystemPowerStatusEx2(power_ex2, Marshal.SizeOf(power_ex2), False) = Marshal.SizeOf(power_ex2) Then
            ' Display the new data
            Label9.Text = (power_ex2.BatteryVoltage / 1000) & " V "
            ' The label divides by 1000 to show volts, so 3900 becomes "3.9 V ", while the bar
            ' receives the raw 3900.
            pbarVolt.Value = power_ex2.BatteryVoltage

            ' Any chemistry code without its own case falls to the generic text.
            Select Case power_ex2.BatteryChemistry
                Case BATTERY_CHEMISTRY_ALKALINE
                    lblBattery.Text = "Alkaline battery"
                Case BATTERY_CHEMISTRY_NICD
                    lblBattery.Text = "NICD battery"
                Case BATTERY_CHEMISTRY_NIMH
                    lblBattery.Text = "NIMH battery"
                Case BATTERY_CHEMISTRY_LION
                    lblBattery.Text = "LION battery"
                Case BATTERY_CHEMISTRY_LIPOLY
                    lblBattery.Text = "LIPOLY battery"
                Case Else
                    lblBattery.Text = "Unknown battery chemistry"
            End Select
            'set ext power color
            Select Case power_ex2.BatteryFlag
                ' Colours the voltage bar from the extended call's BatteryFlag with the same
                ' whole-value mapping as the main battery bar, so combined flags also end up light
                ' blue.
                Case BATTERY_FLAG_HIGH
                    pbarVolt.BarGradientColor = Color.LightBlue
                Case BATTERY_FLAG_LOW
                    pbarVolt.BarGradientColor = Color.Yellow
                Case BATTERY_FLAG_CRITICAL
                    pbarVolt.BarGradientColor = Color.Red
                Case BATTERY_FLAG_CHARGING
                    pbarVolt.BarGradientColor = Color.LimeGreen
                Case Else
                    pbarVolt.BarGradientColor = Color.LightBlue
            End Select
        End If
    End Sub


    Private Sub MenuItem12_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Panel4.Location = New Point(0, 0)
        Panel4.Show()
    End Sub

    ''' <summary>
    ''' Shows the status panel full-screen and starts Timer1 at 5000 ms, so that each tick calls
    ''' LoadSystem.
    ''' </summary>
    Private Sub MenuItem12_Click_3(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
        Timer1.Interval = 5000
        Timer1.Enabled = True
        Panel6.Location = New Point(0, 0)
        Panel6.Show()
        Me.WindowState = FormWindowState.Maximized
    End Sub

    ''' <summary>
    ''' Sets checkforupdate and switches the session to viewer 1, then loads the version page there
    ''' with scripting enabled. Any exception ends the handler without a message.
    ''' </summary>
    Private Sub MenuItem23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem23.Click
        Try
            checkforupdate = True
            htmlsession = 1
            Panel3.Hide()
            Panel6.Hide()
            HideAllHTMLViewers()
            HtmlViewer1.Location = New Point(0, 0)
            HtmlViewer1.EnableScripting = True
            HtmlViewer1.EnableClearType = True
            HtmlViewer1.Show()
            HtmlViewer1.Enabled = True
            HtmlViewer1.Navigate("http://www.vendor.example/version.htm")
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' DoEvents lets pending messages run right after the refresh, so the panel repaints between
    ''' ticks.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        LoadSystem(lang)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Disposes net and stops the timer, so that no further tick calls LoadSystem while the form
    ''' closes.
    ''' </summary>
    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        net.Dispose()
        Timer1.Enabled = False
    End Sub

    ''' <summary>
    ''' Rebuilds the favorites tree from scratch each time, clearing the old nodes before
    ''' LoadFavorites adds new ones. Any error's message is shown instead of the tree.
    ''' </summary>
    Private Sub MenuItem24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem24.Click
        Try
            ' Error Handler
            ' Hides all the HTMLViewers
            HideAllHTMLViewers()
            TreeView1.Nodes.Clear()
            LoadFavorites()
            TreeView1.Location = New Point(0, 0)
            TreeView1.Show()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "pBrowse")
            Exit Sub
        End Try
    End Sub

    Private Sub MenuItem25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem25.Click
        MsgBox("pBrowse " & ReleaseVersion & vbCr & "Ó2004 Sample Vendor", MsgBoxStyle.OKOnly, "About")
    End Sub
    Private Sub MenuItem26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem26.Click
        ' Saves the current page's URL cut to 250 characters, the same cap used for history
        ' entries.
        InsertFavorite(Mid(currentURL, 1, 250))
    End Sub
    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        ' The root node reads "Favorites" and is skipped. Any other node's text is taken as the
        ' URL and sent to the viewer htmlsession names, which is then shown while the tree and
        ' Panel2 are hidden.
        If TreeView1.SelectedNode.Text <> "Favorites" Then
            MenuItem26.Enabled = False
            wait.showwaitcursor(True)
            Select Case htmlsession
                Case 1
                    HtmlViewer1.Navigate(TreeView1.SelectedNode.Text)
                    HtmlViewer1.Show()
                Case 2
                    HtmlViewer2.Navigate(TreeView1.SelectedNode.Text)
                    HtmlViewer2.Show()
                Case 3
                    HtmlViewer3.Navigate(TreeView1.SelectedNode.Text)
                    HtmlViewer3.Show()
                Case 4
                    HtmlViewer4.Navigate(TreeView1.SelectedNode.Text)
                    HtmlViewer4.Show()
                Case 5
                    HtmlViewer5.Navigate(TreeView1.SelectedNode.Text)
                    HtmlViewer5.Show()
                Case 6
                    HtmlViewer6.Navigate(TreeView1.SelectedNode.Text)
                    HtmlViewer6.Show()
                Case 7
                    HtmlViewer7.Navigate(TreeView1.SelectedNode.Text)
                    HtmlViewer7.Show()
                Case 8
                    HtmlViewer8.Navigate(TreeView1.SelectedNode.Text)
                    HtmlViewer8.Show()
                Case 9
                    HtmlViewer9.Navigate(TreeView1.SelectedNode.Text)
                    HtmlViewer9.Show()
                Case 10
                    HtmlViewer10.Navigate(TreeView1.SelectedNode.Text)
                    HtmlViewer10.Show()
            End Select
            Panel2.Hide()
            TreeView1.Hide()
        End If

    End Sub


    ''' <summary>
    ''' Packs the IP address and then the reason into an array and passes it to inv.Invoke with
    ''' UICallback, rather than setting the labels from this handler.
    ''' </summary>
    Private Sub ConnectedEvent(ByVal sender As Object, ByVal e As Atomic.CF.NetworkEventArgs)
        inv.Invoke(UICallback, New Object() {e.IPAddress, e.EventReason})
    End Sub

    ''' <summary>
    ''' Expects args(0) to hold the IP address and args(1) the connection reason, the order
    ''' ConnectedEvent builds the array in.
    ''' </summary>
    Private Sub UpdateUI(ByVal args() As Object)
        lbl1.Text = args(0).ToString
        lbl2.Text = args(1).ToString
    End Sub

    ''' <summary>
    ''' Neither checkbox handler carries a Handles clause. This one turns net's notifications off,
    ''' and the next turns its event raising on.
    ''' </summary>
    Private Sub CheckBox1_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'checkbox1 goes here
        net.ShowNotification = False
        Exit Sub
    End Sub

    Private Sub CheckBox2_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'this is enable events
        net.EnableRaisingEvents = True
        Exit Sub
    End Sub

    ''' <summary>
    ''' Reads the shared Atomic.CF.Network properties rather than the net instance, and fills the
    ''' same two labels LoadSystem fills.
    ''' </summary>
    Private Sub Button5_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If Atomic.CF.Network.Connected Then
            lbl2.Text = "Connected"
        Else
            lbl2.Text = "Disconnected"
        End If
        lbl1.Text = Atomic.CF.Network.NetIPAddress.ToString
    End Sub

    'ACLineStatus: 0 = offline (battery), 1 = online (external power), 2 = backup power, 255 = unknown
    'BatteryFlag: 1 = high, 2 = low, 4 = critical, 8 = charging
    <StructLayout(LayoutKind.Sequential)>
    Public Class SYSTEM_POWER_STATUS_EX2
        ''' <summary>
        ''' Sequential layout keeps the fields in declared order for marshalling to the extended
        ''' native power call, and Marshal.SizeOf of this class is the byte count that LoadSystem
        ''' compares against. The first twelve fields repeat SYSTEM_POWER_STATUS_EX, followed by
        ''' voltage, current, temperature and chemistry readings, and the reserved bytes hold their
        ''' places so that later fields line up.
        ''' </summary>
        Public ACLineStatus As Byte
        Public BatteryFlag As Byte
        Public BatteryLifePercent As Byte
        Public Reserved1 As Byte
        Public BatteryLifeTime As Int32
        Public BatteryFullLifeTime As Int32
        Public Reserved2 As Byte
        Public BackupBatteryFlag As Byte
        Public BackupBatteryLifePercent As Byte
        Public Reserved3 As Byte
        Public BackupBatteryLifeTime As Int32
        Public BackupBatteryFullLifeTime As Int32

        Public BatteryVoltage As Int32
        Public BatteryCurrent As Int32
        Public BatteryAverageCurrent As Int32
        Public BatteryAverageInterval As Int32
        Public BatterymAHourConsumed As Int32
        Public BatteryTemperature As Int32
        Public BackupBatteryVoltage As Int32
        Public BatteryChemistry As Byte
    End Class

    ''' <summary>
    ''' Sequential layout ties this class to the native GetSystemPowerStatusEx call, so the fields
    ''' must keep their declared order and sizes.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Public Class SYSTEM_POWER_STATUS_EX
        Public ACLineStatus As Byte
        Public BatteryFlag As Byte
        Public BatteryLifePercent As Byte
        Public Reserved1 As Byte
        Public BatteryLifeTime As Int32
        Public BatteryFullLifeTime As Int32
        Public Reserved2 As Byte
        Public BackupBatteryFlag As Byte
        Public BackupBatteryLifePercent As Byte
        Public Reserved3 As Byte
        Public BackupBatteryLifeTime As Int32
        Public BackupBatteryFullLifeTime As Int32
    End Class

End Class
