' Runs a browser form with ten HtmlViewer controls, one per session, and the shared field
' htmlsession (1 to 10) picks which viewer the Refresh, Back, Stop, Shrink and Go commands act on.
' Form1_Load starts on session 1 with an inline start page, applies menu text through SetMenu and
' creates the network object. The session menu handlers set htmlsession, hide every viewer and
' show the chosen one at the form's origin. History and favorites live in XML files read through
' DataSets whose columns come from XSD schema files: InsertHistory appends a URL and time row when
' HtmlViewer1 reports a finished navigation, and the Load routines scan those files for text
' containing "http". Commands that start a page load turn the wait cursor on, and each viewer's
' DocumentCompleted handler turns it off again.
Imports System.Net
Imports System.IO
Imports System.Xml
Imports OpenNETCF.Data
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports OpenNETCF.Win32
Imports Microsoft.Win32
Imports OpenNETCF.Windows.Forms
Imports OpenNETCF.Net
Imports OpenNETCF.Net.Compression

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Startup order matters here: the session number and lang are set before SetMenu uses them,
    ''' and the splash is disposed only after the start page and the menu text are in place.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        wait.showwaitcursor(True)
        ConfirmFiles()
        ' Starting at 1 makes every per-session command target HtmlViewer1, which is the viewer
        ' shown at startup; the session handlers below move this value between 1 and 10.
        htmlsession = 1
        event_count = 0
        Me.WindowState = FormWindowState.Maximized

        HtmlViewer1.EnableClearType = True
        HtmlViewer1.EnableContextMenu = False
        HtmlViewer1.Location = New System.Drawing.Point(0, 0)
        HtmlViewer1.Show()

        Me.Text = "pBrowse 6.1"
        ' SetMenu only recognises this exact string and "Russian", so lang must hold one of them
        ' before the call on the SetMenu line.
        lang = "English (Default)"
        Trial()

        ' The start page is passed to the viewer as an HTML string, so showing it needs neither
        ' the network nor any file.
        HtmlViewer1.AddText("<html><head><title>pBrowse 6.1.2</title></head><body bgcolor='#3366CC'><p><b>" _
        + "<font size='4' color='#FFFFFF'>pBrowse 6.1.2</font></b></p><p><b><font size='4' color='#FFFFFF'>The " _
        + "Multiple&nbsp;</font></b></p><p>&nbsp;&nbsp;&nbsp;<b><font size='4' color='#FFFFFF'>&nbsp;&nbsp;&nbsp;" _
        + "&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;Session Browser</font></b></p></body></html>")
        SetMenu(lang)
        splash.Dispose()
        wait.showwaitcursor(False)

        'This setting is needed in order to work around the invalid Network Unavailable event
        Dim strPath As String
        Dim hModule As IntPtr
        ' The module path of the running assembly is the file ExtractIconEx reads; one icon at
        ' index 0 is asked for.
        strPath = System.Reflection.Assembly.GetExecutingAssembly().GetModules()(0).FullyQualifiedName
        ExtractIconEx(strPath, 0, 0, hModule, 1)
        ' The network object is created last because its constructor takes hModule, which only
        ' holds its value after the ExtractIconEx call.
        net = New Atomic.CF.Network(True, 5, False, "Synchronizing changes for pBrowse", hModule)
    End Sub
    ''' <summary>
    ''' Fetches URL_FilePath with an HttpWebRequest and streams the body to a file in 4096-byte
    ''' blocks. With prompt set, the user picks the target in a save dialog and a progress panel
    ''' tracks bytes written. Without it, the file is saved under the name taken from the response
    ''' URI, with no dialog or progress display. On any failure the partial file is deleted,
    ''' errortext receives the message and a message box shows it.
    ''' </summary>
    Private Sub Download(ByVal URL_FilePath As String, ByVal prompt As Boolean, Optional ByRef errortext As String = "")
        ' Declared outside Try so that a failure can close them and remove the partial file.
        Dim response As HttpWebResponse = Nothing
        Dim fsSaveFile As FileStream = Nothing
        Try
            'This code opens a connection to a website and
            ' retrieves the source (html) for use elsewhere

            'the WebRequest object is used to request the object
            ' specified by the static Create method. The object is
            ' accessed through WebResponse

            Dim request As HttpWebRequest = DirectCast(WebRequest.Create(URL_FilePath), HttpWebRequest)
            response = DirectCast(request.GetResponse(), HttpWebResponse)
            ' Every "/" is removed from the final URI's path rather than only the leading one, so
            ' "/files/a.zip" becomes "filesa.zip", a name relative to the current directory.
            Dim FileName As String = Replace(response.ResponseUri.LocalPath, "/", "")
            'get length of file in bytes (size)
            Dim lFileLength As Long = response.ContentLength
            If prompt = True Then
                'Set filedialog filename to the webpage filename
                Dim SaveFileDialog1 As New SaveFileDialog()
                SaveFileDialog1.FileName = FileName
                ' Cancelling closes the response and returns before any file is created; errortext
                ' keeps its incoming value.
                If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                    FileName = SaveFileDialog1.FileName
                Else
                    response.Close()
                    Exit Sub
                End If
                ' The wait cursor goes on only in the prompt path, but it is turned off at the end
                ' of both paths.
                wait.showwaitcursor(True)

                InputPanel1.Enabled = False
                'Show progress view
                Panel5.Visible = True
                'Set progress bar length to the file length; an unknown length (-1) leaves it empty
                ProgressBar1.Maximum = Math.Max(lFileLength, 0)
                SaveFileDialog1 = Nothing
            End If

            ' FileMode.Create replaces an existing file of the same name. Opening it only after
            ' the dialog means a cancel leaves nothing on disk.
            fsSaveFile = New FileStream(FileName, FileMode.Create)
            'create binary writer - used to write to opened file
            Dim bwSaveFile As New BinaryWriter(fsSaveFile)
            'create binary reader - used to read web request response stream
            Dim bReadFile As New BinaryReader(response.GetResponseStream())

            'loop while binary reader is not null
            Do While Not bReadFile Is Nothing
                'write a specifed number of bytes from the stream into the file
                ' 4096 seems to be "agreed" size as most web servers also
                ' use this block size
                Dim block As Byte() = bReadFile.ReadBytes(4096)
                ' ReadBytes returns fewer than 4096 bytes near the end of the stream and an empty
                ' array once it is exhausted; writing an empty block adds nothing.
                bwSaveFile.Write(block)
                If prompt = True Then
                    'update progress bar by checking the current position in the
                    ' file stream
                    ProgressBar1.Value = Math.Min(bwSaveFile.BaseStream.Position, ProgressBar1.Maximum)
                    ' The label reads, for example, "8192/20000"; when the server sends no length
                    ' it shows "/-1".
                    bytecount.Text = bwSaveFile.BaseStream.Position.ToString + "/" + CStr(lFileLength)
                    'doesn't reflect immediately
                    bytecount.Refresh()
                End If
                'exit the loop at the end of the response, or once the file stream
                ' reaches the length of the file when the server gave one
                If block.Length = 0 Or (lFileLength >= 0 And bwSaveFile.BaseStream.Position >= lFileLength) Then
                    ' This is how the loop ends, because the reader variable is never Nothing. For
                    ' a 10000-byte file the blocks are 4096, 4096 and 1808, and the position
                    ' reaches 10000, so the loop exits without another read. With an unknown
                    ' length of -1, only an empty block ends it.
                    Exit Do
                End If
            Loop
            ' A response that ends before its announced length is a lost connection, not a file.
            If bwSaveFile.BaseStream.Position < lFileLength Then Throw New WebException("Connection closed early")
            'close all open files
            bwSaveFile.Close()
            ' The streams are closed before the progress panel is hidden, so the file is complete
            ' on disk once the panel goes away.
            bReadFile.Close()
            fsSaveFile.Close()
            response.Close()
            ' The panel and bar are reset only when they were shown, that is, in the prompt path.
            If prompt = True Then
                Panel5.Visible = False
                'reset progress bar
                ProgressBar1.Value = 0
            End If
            wait.showwaitcursor(False)
        Catch ex As Exception
            ' The cursor is reset first so it does not stay on while the message box waits for the
            ' user.
            wait.showwaitcursor(False)
            ' A failed download keeps no partial file, closes what it opened and says why.
            If Not fsSaveFile Is Nothing Then
                ' The stream must be closed before File.Delete, because an open file cannot be
                ' deleted; Name holds the path it was opened with.
                fsSaveFile.Close()
                File.Delete(fsSaveFile.Name)
            End If
            ' The response may already be closed by the normal path if the failure came
            ' afterwards; it is closed here for failures that happen earlier.
            If Not response Is Nothing Then response.Close()
            Panel5.Visible = False
            ' Only WebExceptions, including the early-end one thrown above, get the fixed
            ' connection text. Other errors, such as an IOException from opening the file, pass on
            ' their own message.
            errortext = If(TypeOf ex Is WebException, "Web Connection not available", ex.Message)
            MsgBox(errortext, MsgBoxStyle.Information, "pBrowse")

        End Try
    End Sub

    'Load all headings, menu and Form labels based upon the criteria
    'pre-selected in the preference menu. The default is English.
    Public Sub SetMenu(ByVal set_lang As String)
        ' Only the two exact strings below change anything; any other value leaves the current
        ' text untouched. Both branches set the same controls, so switching languages overwrites
        ' every entry.
        Select Case set_lang
            Case "English (Default)"
                Label2.Text = "Select Web Address"
                Label3.Text = "or enter web address"
                Label4.Text = "Langauge"
                MenuItem11.Text = "Exit"
                MenuItem5.Text = "Open"
                MenuItem4.Text = "Back"
                MenuItem6.Text = "Stop"
                MenuItem8.Text = "Refresh"
                MenuItem1.Text = "Display"
                MenuItem2.Text = "Navigate"
                MenuItem3.Text = "Session"
                MenuItem13.Text = "Session 1"
                MenuItem14.Text = "Session 2"
                MenuItem15.Text = "Session 3"
                MenuItem16.Text = "Session 4"
                MenuItem17.Text = "Session 5"
                MenuItem18.Text = "Session 6"
                MenuItem19.Text = "Session 7"
                MenuItem20.Text = "Session 8"
                MenuItem21.Text = "Session 9"
                MenuItem22.Text = "Session 10"
                MenuItem9.Text = "History"
                MenuItem10.Text = "Shrink"
                MenuItem7.Text = "View"
                MenuItem12.Text = "Battery"
            ' This branch mirrors the English one control for control, so a control added to
            ' either branch needs a matching line in the other.
            Case "Russian"
                Label2.Text = "Отборный адрес стержня"
                Label3.Text = "или впишите адрес стержня"
                Label4.Text = "Langauge"
                MenuItem11.Text = "Выход"
                MenuItem5.Text = "Открыто"
                MenuItem4.Text = "Задняя часть"
                MenuItem6.Text = "Стоп"
                MenuItem8.Text = "Освежите"
                MenuItem1.Text = "Индикация"
                MenuItem2.Text = "Navigate"
                MenuItem3.Text = "Встреча"
                MenuItem13.Text = "Встреча 1"
                MenuItem14.Text = "Встреча 2"
                MenuItem15.Text = "Встреча 3"
                MenuItem16.Text = "Встреча 4"
                MenuItem17.Text = "Встреча 5"
                MenuItem18.Text = "Встреча 6"
                MenuItem19.Text = "Встреча 7"
                MenuItem20.Text = "Встреча 8"
                MenuItem21.Text = "Встреча 9"
                MenuItem22.Text = "Встреча 10"
                MenuItem9.Text = "История"
                MenuItem10.Text = "Сигнал"
                MenuItem7.Text = "Взгляд"
                MenuItem12.Text = "Батарея"
        End Select

    End Sub
    ''' <summary>
    ''' Refills the combo with URLs from the history file. An empty first item gives the list a
    ''' blank choice. Every text node containing "http" is added unless it equals the URL added just
    ''' before it, so only back-to-back repeats are dropped: a, a, b, a gives a, b, a. Date text
    ''' written by InsertHistory contains no "http", so it never appears.
    ''' </summary>
    Private Sub LoadURLList(ByVal cbo As System.Windows.Forms.ComboBox)
        cbo.Items.Clear()
        cbo.Items.Add("")
        dgHistory.DataBindings.Clear()
        Dim iLevel As Integer
        Dim xmlDoc As New XmlDocument
        ' Load throws if the file is missing or not well-formed XML; nothing here catches it, so
        ' the exception reaches the caller, such as the Open menu handler.
        xmlDoc.Load(xmlfilename)

        Dim xmlRead As New XmlNodeReader(xmlDoc)
        iLevel = -1
        'store value temporarily so it can be checked for dups.
        Dim old_value As String = ""

        Do While (xmlRead.Read)
            Select Case xmlRead.NodeType
                Case XmlNodeType.Element
                    iLevel += 1
                    ' An empty element like <u/> produces no EndElement, so the depth is taken
                    ' back at once. For <root><u/></root> the depth goes 0, 1, back to 0, then -1
                    ' at </root>.
                    If xmlRead.IsEmptyElement Then iLevel -= 1
                Case XmlNodeType.Text
                    ' CompareMethod.Text makes the match case-insensitive, and InStr returns a
                    ' 1-based position, so any value above 0 means "http" appears somewhere in the
                    ' text.
                    If InStr(xmlRead.Value, "http", CompareMethod.Text) > 0 Then
                        'Add to combo as long as url doesn't already exist
                        If old_value <> xmlRead.Value Then
                            cbo.Items.Add(xmlRead.Value)
                            old_value = xmlRead.Value
                        End If
                    End If

                Case XmlNodeType.EndElement
                    iLevel -= 1
            End Select
        Loop
        xmlRead.Close()
        ' The document is written back to the same path after reading, in XmlDocument's own
        ' formatting.
        xmlDoc.Save(xmlfilename)
        xmlDoc = Nothing
    End Sub

    ''' <summary>
    ''' Walks the history file with the same depth tracking and "http" filter as LoadURLList, but
    ''' writes matches into dgHistory cells instead of a combo. Unlike LoadURLList it keeps
    ''' duplicates and does not save the file back.
    ''' </summary>
    Private Sub LoadHistoryGrid()

        Dim iLevel As Integer
        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(xmlfilename)

        Dim xmlRead As New XmlNodeReader(xmlDoc)
        iLevel = -1
        Dim iColIndex As Integer = 0
        Dim iRowIndex As Integer = 0

        Do While (xmlRead.Read)
            Select Case xmlRead.NodeType
                Case XmlNodeType.Element
                    iLevel += 1
                    If xmlRead.IsEmptyElement Then iLevel -= 1
                Case XmlNodeType.Text

                    If InStr(xmlRead.Value, "http", CompareMethod.Text) > 0 Then
                        dgHistory.Item(iColIndex, iRowIndex) = xmlRead.Value
                        iColIndex = iColIndex + 1
                    End If

                Case XmlNodeType.EndElement
                    iLevel -= 1
            End Select
        Loop
        xmlRead.Close()
        xmlDoc = Nothing
    End Sub

    'Load function created to create the
    ' links that will load favorites to treeview
    Private Sub LoadFavorites()
        Dim iLevel As Integer
        Dim xmlDoc As New XmlDocument
        ' xmlfavorites is the file InsertFavorite writes, so favorites added there show up the
        ' next time this runs.
        xmlDoc.Load(xmlfavorites)

        Dim xmlRead As New XmlNodeReader(xmlDoc)
        iLevel = -1
        Dim iColIndex As Integer = 0
        Dim iRowIndex As Integer = 0
        ' Matches are added under Nodes(0), which is this new root only when the tree was empty
        ' before the call.
        TreeView1.Nodes.Add("Favorites")
        Do While (xmlRead.Read)
            Select Case xmlRead.NodeType
                Case XmlNodeType.Element
                    iLevel += 1
                    If xmlRead.IsEmptyElement Then iLevel -= 1
                Case XmlNodeType.Text

                    If InStr(xmlRead.Value, "http", CompareMethod.Text) > 0 Then
                        TreeView1.Nodes(0).Nodes.Add(New TreeNode(xmlRead.Value))
                        iColIndex = iColIndex + 1
                    End If

                Case XmlNodeType.EndElement
                    iLevel -= 1
            End Select
        Loop
        xmlRead.Close()
        xmlDoc = Nothing
    End Sub

    ''' <summary>
    ''' Refreshes only the viewer for the current session. The wait cursor turned on here is turned
    ''' off by that viewer's DocumentCompleted handler.
    ''' </summary>
    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        wait.showwaitcursor(True)
        Select Case htmlsession
            Case 1
                HtmlViewer1.Refresh()
            Case 2
                HtmlViewer2.Refresh()
            Case 3
                HtmlViewer3.Refresh()
            Case 4
                HtmlViewer4.Refresh()
            Case 5
                HtmlViewer5.Refresh()
            Case 6
                HtmlViewer6.Refresh()
            Case 7
                HtmlViewer7.Refresh()
            Case 8
                HtmlViewer8.Refresh()
            Case 9
                HtmlViewer9.Refresh()
            Case 10
                HtmlViewer10.Refresh()

        End Select
    End Sub

    Private Sub MenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem11.Click
        ' Bindings are cleared before the form closes, so the grid is no longer attached to the
        ' history table while it is torn down.
        dgHistory.DataBindings.Clear()
        Me.Close()
        AppControl.KillApp()
    End Sub

    Private Sub txtURL_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtURL.GotFocus
        ' The soft input panel is enabled while the address box has focus and disabled again on
        ' LostFocus.
        InputPanel1.Enabled = True
    End Sub
    Private Sub txtURL_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtURL.LostFocus
        InputPanel1.Enabled = False
    End Sub
    ''' <summary>
    ''' Switches to session 1. Setting htmlsession first makes later commands target this viewer.
    ''' HideAllHTMLViewers runs before Show, so the chosen viewer is the one left visible at the
    ''' origin. This handler also hides TreeView1, which the handlers for sessions 2 to 10 do not.
    ''' </summary>
    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        htmlsession = 1
        TreeView1.Hide()
        Panel3.Hide()
        Panel6.Hide()
        HideAllHTMLViewers()
        HtmlViewer1.Location = New System.Drawing.Point(0, 0)
        HtmlViewer1.EnableScripting = True
        HtmlViewer1.EnableClearType = True
        HtmlViewer1.Show()
        HtmlViewer1.Enabled = True

    End Sub

    ''' <summary>
    ''' Opens the address panel: the combo is refilled from the history file, the soft keyboard is
    ''' enabled and Panel2 is shown at the origin. Button3 then navigates, and Button1 hides the
    ''' panel without navigating.
    ''' </summary>
    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        Panel6.Hide()
        wait.showwaitcursor(True)
        cboURL.Items.Clear()
        dgHistory.DataBindings.Clear()
        LoadURLList(Me.cboURL)
        InputPanel1.Enabled = True
        Panel2.Location = New System.Drawing.Point(0, 0)
        Panel3.Hide()
        Panel2.Show()
        wait.showwaitcursor(False)

    End Sub

    ''' <summary>
    ''' Same steps as the session 1 handler, for HtmlViewer3. Each of the handlers for sessions 2 to
    ''' 10 differs only in its number and viewer.
    ''' </summary>
    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
        Panel6.Hide()
        htmlsession = 3
        Panel3.Hide()
        HideAllHTMLViewers()
        HtmlViewer3.Location = New System.Drawing.Point(0, 0)
        HtmlViewer3.EnableScripting = True
        HtmlViewer3.EnableClearType = True
        HtmlViewer3.Show()
        HtmlViewer3.Enabled = True

    End Sub

    ''' <summary>
    ''' Session 2 with HtmlViewer2, following the shared switching steps.
    ''' </summary>
    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        Panel6.Hide()
        htmlsession = 2
        Panel3.Hide()
        HideAllHTMLViewers()
        HtmlViewer2.Location = New System.Drawing.Point(0, 0)
        HtmlViewer2.EnableScripting = True
        HtmlViewer2.EnableClearType = True
        HtmlViewer2.Show()
        HtmlViewer2.Enabled = True

    End Sub

    Private Sub MenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem16.Click
        Panel6.Hide()
        htmlsession = 4
        Panel3.Hide()
        HideAllHTMLViewers()
        HtmlViewer4.Location = New System.Drawing.Point(0, 0)
        HtmlViewer4.EnableScripting = True
        HtmlViewer4.EnableClearType = True
        HtmlViewer4.Show()
        HtmlViewer4.Enabled = True

    End Sub

    Private Sub MenuItem17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem17.Click
        Panel6.Hide()
        htmlsession = 5
        Panel3.Hide()
        HideAllHTMLViewers()
        HtmlViewer5.Location = New System.Drawing.Point(0, 0)
        HtmlViewer5.EnableScripting = True
        HtmlViewer5.EnableClearType = True
        HtmlViewer5.Show()
        HtmlViewer5.Enabled = True

    End Sub

    Private Sub MenuItem18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem18.Click
        Panel6.Hide()
        htmlsession = 6
        Panel3.Hide()
        HideAllHTMLViewers()
        HtmlViewer6.Location = New System.Drawing.Point(0, 0)
        HtmlViewer6.EnableScripting = True
        HtmlViewer6.EnableClearType = True
        HtmlViewer6.Show()
        HtmlViewer6.Enabled = True

    End Sub

    Private Sub MenuItem19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem19.Click
        Panel6.Hide()
        htmlsession = 7
        Panel3.Hide()
        HideAllHTMLViewers()
        HtmlViewer7.Location = New System.Drawing.Point(0, 0)
        HtmlViewer7.EnableScripting = True
        HtmlViewer7.EnableClearType = True
        HtmlViewer7.Show()
        HtmlViewer7.Enabled = True

    End Sub

    Private Sub MenuItem20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem20.Click
        Panel6.Hide()
        htmlsession = 8
        Panel3.Hide()
        HideAllHTMLViewers()
        HtmlViewer8.Location = New System.Drawing.Point(0, 0)
        HtmlViewer8.EnableScripting = True
        HtmlViewer8.EnableClearType = True
        HtmlViewer8.Show()
        HtmlViewer8.Enabled = True

    End Sub

    Private Sub MenuItem21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem21.Click
        Panel6.Hide()
        htmlsession = 9
        Panel3.Hide()
        HideAllHTMLViewers()
        HtmlViewer9.Location = New System.Drawing.Point(0, 0)
        HtmlViewer9.EnableScripting = True
        HtmlViewer9.EnableClearType = True
        HtmlViewer9.Show()
        HtmlViewer9.Enabled = True

    End Sub

    Private Sub MenuItem22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem22.Click
        Panel6.Hide()
        htmlsession = 10
        Panel3.Hide()
        HideAllHTMLViewers()
        HtmlViewer10.Location = New System.Drawing.Point(0, 0)
        HtmlViewer10.EnableScripting = True
        HtmlViewer10.EnableClearType = True
        HtmlViewer10.Show()
        HtmlViewer10.Enabled = True

    End Sub

    ''' <summary>
    ''' Each of the ten viewers has a handler like this one, which turns off the wait cursor that
    ''' Go, Back and Refresh turn on.
    ''' </summary>
    Private Sub HtmlViewer1_DocumentCompleted(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles HtmlViewer1.DocumentCompleted
        wait.showwaitcursor(False)
    End Sub

    Private Sub HtmlViewer2_DocumentCompleted(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles HtmlViewer2.DocumentCompleted
        wait.showwaitcursor(False)
    End Sub

    Private Sub HtmlViewer3_DocumentCompleted(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles HtmlViewer3.DocumentCompleted
        wait.showwaitcursor(False)
    End Sub

    Private Sub HtmlViewer4_DocumentCompleted(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles HtmlViewer4.DocumentCompleted
        wait.showwaitcursor(False)
    End Sub

    Private Sub HtmlViewer5_DocumentCompleted(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles HtmlViewer5.DocumentCompleted
        wait.showwaitcursor(False)
    End Sub

    Private Sub HtmlViewer6_DocumentCompleted(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles HtmlViewer6.DocumentCompleted
        wait.showwaitcursor(False)
    End Sub

    Private Sub HtmlViewer10_DocumentCompleted(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles HtmlViewer10.DocumentCompleted
        wait.showwaitcursor(False)
    End Sub

    Private Sub HtmlViewer7_DocumentCompleted(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles HtmlViewer7.DocumentCompleted
        wait.showwaitcursor(False)
    End Sub

    Private Sub HtmlViewer8_DocumentCompleted(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles HtmlViewer8.DocumentCompleted
        wait.showwaitcursor(False)
    End Sub

    Private Sub HtmlViewer9_DocumentCompleted(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles HtmlViewer9.DocumentCompleted
        wait.showwaitcursor(False)
    End Sub

    ''' <summary>
    ''' Navigates the current session's viewer to the typed address, which is passed as entered.
    ''' MenuItem26 stays disabled until a Navigated handler turns it back on; HtmlViewer1's handler
    ''' below does that.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        wait.showwaitcursor(True)
        Me.MenuItem26.Enabled = False
        Select Case htmlsession
            Case 1
                HtmlViewer1.Navigate(webaddresstext.Text)
            Case 2
                HtmlViewer2.Navigate(webaddresstext.Text)
            Case 3
                HtmlViewer3.Navigate(webaddresstext.Text)
            Case 4
                HtmlViewer4.Navigate(webaddresstext.Text)
            Case 5
                HtmlViewer5.Navigate(webaddresstext.Text)
            Case 6
                HtmlViewer6.Navigate(webaddresstext.Text)
            Case 7
                HtmlViewer7.Navigate(webaddresstext.Text)
            Case 8
                HtmlViewer8.Navigate(webaddresstext.Text)
            Case 9
                HtmlViewer9.Navigate(webaddresstext.Text)
            Case 10
                HtmlViewer10.Navigate(webaddresstext.Text)
        End Select
        ' The address panel is hidden right after Navigate is called, while the page is still
        ' loading.
        Panel2.Hide()

    End Sub
    'The New Insert History Function uses xml
    Public Sub InsertHistory(ByVal URL As String)
        ' Each call builds a new DataSet: it reads the schema from xsdfilename, then the rows from
        ' xmlfilename, adds one row and writes the whole set back to xmlfilename. The schema must
        ' put the URL column at index 0 and the time at index 1, because the row is filled by
        ' column position.
        wait.showwaitcursor(True)
        historyDS = New DataSet

        Dim ColHeader As String

        ' FileStream is a class that provides the stream to/from
        ' xml file with string property of xmlfilename
        Dim fs As New FileStream(xmlfilename, FileMode.OpenOrCreate)
        ' FileStream is a class that provides the stream to/from
        ' xsd schema file with string property of xsdfilename
        Dim fsXSD As New FileStream(xsdfilename, FileMode.OpenOrCreate)

        'Create the new rows based upon the text of the html document
        Dim drHistory As DataRow
        'The rowindex indicates the new row number.
        Dim iRowIndex As Integer
        ' The table is looked up by the name "history_url", so the XSD has to define a table with
        ' that name for the lookup to return it.
        Dim dtHistory As DataTable

        'create an Xml reader for the XSD file (column header file with URL and Date tied to it)
        Dim xTR As New Xml.XmlTextReader(fsXSD)
        ' read into the Table, so you can load the init. file to set the header
        'and initial names. It is a schema file that is generalized
        'for populating the grid
        historyDS.ReadXmlSchema(xTR)
        ' The schema is read before the data so that ReadXml fills the tables the schema defines
        ' instead of inferring them from the file.
        xTR.Close()
        fsXSD.Close()
        'Attach the history datastream with the xml stream
        Dim xTR2 As New Xml.XmlTextReader(fs)
        'Fill the dataset table history_url with the stream information 
        historyDS.ReadXml(xTR2)
        'close the xml stream
        xTR2.Close()
        ' Both streams are closed before WriteXml, which opens xmlfilename again for writing and
        ' would clash with a stream still open on it.
        fs.Close()
        'Based upon the "history_url" xml element, define a datatable with those
        ' heading titles.
        dtHistory = historyDS.Tables("history_url")
        ' Binding the grid to the table lets the row added below appear in dgHistory.
        dgHistory.DataSource = dtHistory
        iRowIndex += 1
        'drHistory is a temporary container for saving each new row at a time
        drHistory = dtHistory.NewRow()
        'Col Header position 0 in datatable corresponds to the first grid column (i.e. 'URL').
        ColHeader = dtHistory.Columns(0).ColumnName
        'Encapsulates the key value of "URL" and then stores it with the URL text
        drHistory(ColHeader) = URL.Trim()
        'stores the datetime value of when the html was loaded with date column header
        ColHeader = dtHistory.Columns(1).ColumnName
        ' The time is stored as text in the device's current culture format, so the stored format
        ' follows the device settings.
        drHistory(ColHeader) = DateTime.Now.ToString()
        'add the new row to the table
        dtHistory.Rows.Add(drHistory)
        'Save the table in the historyDS XML dataset
        historyDS.WriteXml(xmlfilename)
        ' AcceptChanges after the write marks the new row as unchanged; the file already holds it
        ' because WriteXml writes current values.
        historyDS.AcceptChanges()
        dgHistory.DataBindings.Clear()
        wait.showwaitcursor(False)
    End Sub
    ''' <summary>
    ''' Same steps as InsertHistory, using the favorites XML and XSD files, the table
    ''' "FAVORITES_URL" and the dgFavorites grid. The URL is trimmed and stored in column 0, and the
    ''' current time in column 1.
    ''' </summary>
    Public Sub InsertFavorite(ByVal url As String)

        wait.showwaitcursor(True)
        favoritesDS = New DataSet
        Dim ColHeader As String
        Dim fs As New FileStream(xmlfavorites, FileMode.OpenOrCreate)
        Dim fsXSD As New FileStream(xsdfavorites, FileMode.OpenOrCreate)
        Dim iFavoritesIndex As Integer
        Dim drFavorites As DataRow
        Dim dtFavorites As DataTable
        Dim xTR As New Xml.XmlTextReader(fsXSD)
        favoritesDS.ReadXmlSchema(xTR)
        xTR.Close()
        fsXSD.Close()
        Dim xTR2 As New Xml.XmlTextReader(fs)
        favoritesDS.ReadXml(xTR2)
        xTR2.Close()
        fs.Close()
        dtFavorites = favoritesDS.Tables("FAVORITES_URL")
        dgFavorites.DataSource = dtFavorites
        iFavoritesIndex += 1

        drFavorites = dtFavorites.NewRow()
        ColHeader = dtFavorites.Columns(0).ColumnName

        drFavorites(ColHeader) = url.Trim()

        ColHeader = dtFavorites.Columns(1).ColumnName
        drFavorites(ColHeader) = DateTime.Now.ToString()

        dtFavorites.Rows.Add(drFavorites)
        ' Writing the set back rewrites the whole favorites file, which LoadFavorites reads.
        favoritesDS.WriteXml(xmlfavorites)
        favoritesDS.AcceptChanges()
        dgFavorites.DataBindings.Clear()
        wait.showwaitcursor(False)
    End Sub

    ''' <summary>
    ''' Unlike InsertHistory, no XSD is read here, so ReadXml infers the table and its columns from
    ''' the file. If the file holds no history_url elements, the grid's DataSource becomes Nothing.
    ''' </summary>
    Private Sub RefreshHistory()
        Dim ds As New DataSet("history")
        Dim dt As DataTable
        dt = ds.Tables("history_url")

        ' OpenOrCreate creates the history file if it does not exist yet.
        Dim fs As New FileStream(xmlfilename, FileMode.OpenOrCreate)
        Dim xTR2 As New Xml.XmlTextReader(fs)
        ds.ReadXml(xTR2)
        xTR2.Close()
        fs.Close()
        dgHistory.DataSource = ds.Tables("history_url")

    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Hides the address panel without navigating, leaving the current session's page as it
        ' was.
        Panel2.Hide()
    End Sub
    ''' <summary>
    ''' Goes back in the current session's viewer only; the other sessions keep their own pages and
    ''' history.
    ''' </summary>
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Panel6.Hide()
        wait.showwaitcursor(True)
        Select Case htmlsession
            Case 1
                HtmlViewer1.GoBack()

            Case 2
                HtmlViewer2.GoBack()

            Case 3
                HtmlViewer3.GoBack()

            Case 4
                HtmlViewer4.GoBack()

            Case 5
                HtmlViewer5.GoBack()

            Case 6
                HtmlViewer6.GoBack()

            Case 7
                HtmlViewer7.GoBack()

            Case 8
                HtmlViewer8.GoBack()

            Case 9
                HtmlViewer9.GoBack()

            Case 10
                HtmlViewer10.GoBack()

        End Select
    End Sub

    ''' <summary>
    ''' Stops loading in the current session's viewer. Unlike Go, Back and Refresh, it does not
    ''' change the wait cursor.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Select Case htmlsession
            Case 1
                HtmlViewer1.Stop()

            Case 2
                HtmlViewer2.Stop()

            Case 3
                HtmlViewer3.Stop()

            Case 4
                HtmlViewer4.Stop()

            Case 5
                HtmlViewer5.Stop()

            Case 6
                HtmlViewer6.Stop()

            Case 7
                HtmlViewer7.Stop()

            Case 8
                HtmlViewer8.Stop()

            Case 9
                HtmlViewer9.Stop()

            Case 10
                HtmlViewer10.Stop()

        End Select
    End Sub

    ''' <summary>
    ''' Toggles shrink-to-fit on the current session's viewer. The check mark is a single menu item
    ''' shared by all sessions, so it is set from whichever viewer this click toggled.
    ''' </summary>
    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        Panel6.Hide()

        Select Case htmlsession
            Case 1
                If HtmlViewer1.EnableShrink = True Then
                    HtmlViewer1.EnableShrink = False
                    MenuItem10.Checked = False
                Else
                    HtmlViewer1.EnableShrink = True
                    MenuItem10.Checked = True
                End If
            Case 2
                If HtmlViewer2.EnableShrink = True Then
                    HtmlViewer2.EnableShrink = False
                    MenuItem10.Checked = False
                Else
                    HtmlViewer2.EnableShrink = True
                    MenuItem10.Checked = True
                End If
            Case 3
                If HtmlViewer3.EnableShrink = True Then
                    HtmlViewer3.EnableShrink = False
                    MenuItem10.Checked = False
                Else
                    HtmlViewer3.EnableShrink = True
                    MenuItem10.Checked = True
                End If
            Case 4
                If HtmlViewer4.EnableShrink = True Then
                    HtmlViewer4.EnableShrink = False
                    MenuItem10.Checked = False
                Else
                    HtmlViewer4.EnableShrink = True
                    MenuItem10.Checked = True
                End If

            Case 5
                If HtmlViewer5.EnableShrink = True Then
                    HtmlViewer5.EnableShrink = False
                    MenuItem10.Checked = False
                Else
                    HtmlViewer5.EnableShrink = True
                    MenuItem10.Checked = True
                End If
            Case 6
                If HtmlViewer6.EnableShrink = True Then
                    HtmlViewer6.EnableShrink = False
                    MenuItem10.Checked = False
                Else
                    HtmlViewer6.EnableShrink = True
                    MenuItem10.Checked = True
                End If
            Case 7
                If HtmlViewer7.EnableShrink = True Then
                    HtmlViewer7.EnableShrink = False
                    MenuItem10.Checked = False
                Else
                    HtmlViewer7.EnableShrink = True
                    MenuItem10.Checked = True
                End If
            Case 8
                If HtmlViewer8.EnableShrink = True Then
                    HtmlViewer8.EnableShrink = False
                    MenuItem10.Checked = False
                Else
                    HtmlViewer8.EnableShrink = True
                    MenuItem10.Checked = True
                End If
            Case 9
                If HtmlViewer9.EnableShrink = True Then
                    HtmlViewer9.EnableShrink = False
                    MenuItem10.Checked = False
                Else
                    HtmlViewer9.EnableShrink = True
                    MenuItem10.Checked = True
                End If
            Case 10
                If HtmlViewer10.EnableShrink = True Then
                    HtmlViewer10.EnableShrink = False
                    MenuItem10.Checked = False
                Else
                    HtmlViewer10.EnableShrink = True
                    MenuItem10.Checked = True
                End If
        End Select

    End Sub

    ' If user cancels a url from loading, there is an error that kills the web
    'browser. This is to prevent from saving such a page. The HTMLEvent navigated
    ' is the event executed if the page loaded ok. If the url is null or if the page
    ' is canceled during load, then this code is not executed.
    Private Sub HtmlViewer1_Navigated(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserNavigatedEventArgs) Handles HtmlViewer1.Navigated
        ' The session 1 menu entry takes the loaded URL as its text, replacing "Session 1" until
        ' SetMenu runs again.
        MenuItem13.Text = e.Url
        ' Mid keeps at most the first 250 characters: a 300-character URL is stored as its first
        ' 250, and a shorter one is stored whole.
        InsertHistory(Mid(e.Url, 1, 250))
        ' currentURL is updated only after the history row is written, so it holds the address of
        ' the page that finished loading.
        currentURL = e.Url
        ' Re-enables the menu item that Button3 disables when a navigation starts.
        Me.MenuItem26.Enabled = True
        ' The counter goes back to 0, the same value Form1_Load gives it, each time a page
        ' finishes navigating.
        event_count = 0
    End Sub

End Class
