' A Windows CE browser form that hosts ten HTML viewer controls as separate browsing sessions and
' shows one at a time. The integer htmlsession records the active session, and each action
' (refresh, back, stop, shrink, navigate) dispatches on it through a Select Case over the ten
' viewers. The session menu handlers set htmlsession, hide every viewer and bring the chosen one
' to the form origin. Each completed navigation is appended with a timestamp to an XML history
' file beside the executable, and that same file fills the address combo box and the history grid.
' Navigation turns the wait cursor on, and each viewer's DocumentCompleted handler turns it off
' again.
Imports OpenNETCF.Windows.Forms
Imports System.IO
Imports Microsoft.WindowsCE.Forms

Public Class Form1

    ''' <summary>
    ''' Directory of the assembly's first module, which is the executable's folder, plus the file
    ''' name. LoadURLList, LoadHistoryGrid, InsertHistory and RefreshHistory all read this file, and
    ''' LoadURLList and InsertHistory write it back.
    ''' </summary>
    Public xmlfilename As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().GetModules()(0).FullyQualifiedName) & "\history.xml"
    ''' <summary>
    ''' Schema that InsertHistory loads before the data, so the history table and its columns exist
    ''' before any rows are read into them.
    ''' </summary>
    Public xsdfilename As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().GetModules()(0).FullyQualifiedName) & "\history.xsd"
    ''' <summary>
    ''' InsertHistory replaces this with a new DataSet on every call, so nothing carries over
    ''' between insertions.
    ''' </summary>
    Dim historyDS As DataSet
    Public sw As pBrowse6_0.wait
    ''' <summary>
    ''' Number of the visible viewer, from 1 to 10. Form1_Load sets it to 1 and the session menu
    ''' handlers change it. A value outside 1 to 10 matches no Case, so the dispatching handlers
    ''' would do nothing.
    ''' </summary>
    Private htmlsession As Integer

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Checks only that both files exist, not what they contain. If either is missing, it shows a
    ''' critical message, drops the grid's bindings and closes the form.
    ''' </summary>
    Private Sub ConfirmFiles()
        If System.IO.File.Exists(xmlfilename) = False Or System.IO.File.Exists(xsdfilename) = False Then
            MsgBox("One or more required files are missing or corrupted. Please reinstall pBrowse 6.0", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "pBrowse 6.0")
            Me.dgHistory.DataBindings.Clear()
            Me.Close()

        End If
    End Sub
    ''' <summary>
    ''' Disables MenuItem15 to MenuItem22, which are the entries that select sessions 3 to 10. Only
    ''' sessions 1 and 2, through MenuItem13 and MenuItem14, stay selectable.
    ''' </summary>
    Private Sub Trial()
        MenuItem15.Enabled = False
        MenuItem16.Enabled = False
        MenuItem17.Enabled = False
        MenuItem18.Enabled = False
        MenuItem19.Enabled = False
        MenuItem20.Enabled = False
        MenuItem21.Enabled = False
        MenuItem22.Enabled = False

    End Sub
    ''' <summary>
    ''' Called before a viewer is shown, so that after a session switch only the chosen viewer is
    ''' visible.
    ''' </summary>
    Private Sub HideAllHTMLViewers()
        HtmlViewer1.Hide()
        HtmlViewer2.Hide()
        HtmlViewer3.Hide()
        HtmlViewer4.Hide()
        HtmlViewer5.Hide()
        HtmlViewer6.Hide()
        HtmlViewer7.Hide()
        HtmlViewer8.Hide()
        HtmlViewer9.Hide()
        HtmlViewer10.Hide()
    End Sub
    ''' <summary>
    ''' Application entry point; it runs the message loop until the form closes or Application.Exit
    ''' is called.
    ''' </summary>
    Public Shared Sub Main()
        System.Windows.Forms.Application.Run(New Form1)
    End Sub

    ''' <summary>
    ''' The file check runs first. Session 1 is then made current to match the viewer that gets the
    ''' start page. AddText writes a static page straight into viewer 1 without loading an address,
    ''' and Trial then limits the session menu.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ConfirmFiles()
        htmlsession = 1
        Me.WindowState = FormWindowState.Maximized
        Me.HtmlViewer1.EnableClearType = True
        Me.HtmlViewer1.EnableContextMenu = False
        Me.HtmlViewer1.AddText("<html><body><p><font color=#3366FF size=4><b>pBrowse 6.0</b></font></p><p><font color=#3366FF size=4><b>The Multiple Session Browser</b></font></p></body></html>")
        Trial()

    End Sub
    ''' <summary>
    ''' Rebuilds the combo list from the history file. A blank entry comes first, followed by every
    ''' text node that contains "http". A value is skipped only when it equals the entry added just
    ''' before it. For example, stored URLs A, A, B, A give the items "", A, B, A. The document is
    ''' saved back afterwards.
    ''' </summary>
    Private Sub LoadURLList(ByVal cbo As System.Windows.Forms.ComboBox)
        Dim xDoc As New Xml.XmlDocument
        Dim reader As Xml.XmlNodeReader
        Dim indent As Integer
        Dim LastURL As String
        cbo.Items.Clear()

        ' A blank first item lets the combo show no choice. Choosing it does nothing, because
        ' cboURL_SelectedValueChanged ignores text that is empty after trimming.
        cbo.Items.Add("")
        Me.dgHistory.DataBindings.Clear()

        'Add URLs to combobox
        xDoc.XmlResolver = Nothing
        ' With XmlResolver set to Nothing, no external DTDs or entities are fetched during Load,
        ' so only the file itself is parsed.
        xDoc.Load(xmlfilename)
        reader = New Xml.XmlNodeReader(xDoc)
        indent = -1
        LastURL = ""
        ' The node reader walks the whole document in order, so URLs enter the list in file order,
        ' which is insertion order from InsertHistory.
        While reader.Read()
            Select Case reader.NodeType
                Case Xml.XmlNodeType.Element
                    indent += 1
                    If reader.IsEmptyElement Then
                        indent -= 1
                    End If
                Case Xml.XmlNodeType.Text
                    If InStr(reader.Value, "http", CompareMethod.Text) > 0 Then
                        ' Compares only with the last added URL, so duplicates that are not
                        ' adjacent remain in the list.
                        If LastURL <> reader.Value Then
                            cbo.Items.Add(reader.Value)
                            LastURL = reader.Value
                        End If
                    End If
                Case Xml.XmlNodeType.EndElement
                    indent -= 1
            End Select
        End While
        reader.Close()
        ' Writes the loaded document back to the same path. The result is the same content,
        ' re-serialized by XmlDocument.
        xDoc.Save(xmlfilename)

    End Sub
    ''' <summary>
    ''' Walks the history file like LoadURLList, but writes each "http" text value into the grid
    ''' through its indexer. The first value goes to column 0, row 0, and each later value goes one
    ''' column further to the right.
    ''' </summary>
    Private Sub LoadHistoryGrid()
        Dim xDoc As New Xml.XmlDocument
        Dim reader As Xml.XmlNodeReader
        Dim indent As Integer
        Dim cellcount, rowcount As Integer
        xDoc.XmlResolver = Nothing
        xDoc.Load(xmlfilename)
        reader = New Xml.XmlNodeReader(xDoc)
        indent = -1
        cellcount = 0
        rowcount = 0

        While reader.Read()
            Select Case reader.NodeType
                Case Xml.XmlNodeType.Element
                    indent += 1
                    If reader.IsEmptyElement Then
                        indent -= 1
                    End If
                Case Xml.XmlNodeType.Text
                    If InStr(reader.Value, "http", CompareMethod.Text) > 0 Then
                        ' Assigns through the grid's cell indexer, so the grid must have a bound
                        ' source with at least cellcount+1 columns.
                        dgHistory.Item(cellcount, rowcount) = reader.Value
                        cellcount += 1
                    End If
                Case Xml.XmlNodeType.EndElement
                    indent -= 1
            End Select
        End While
        reader.Close()
    End Sub


    ''' <summary>
    ''' Reloads the active session's page. The wait cursor and the Wait indicator stay on until a
    ''' viewer raises DocumentCompleted.
    ''' </summary>
    Private Sub MenuItem8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        pBrowse6_0.wait.showwaitcursor(True)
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
        Wait.Show()
    End Sub

    ''' <summary>
    ''' Drops the grid's bindings before Application.Exit ends the message loop.
    ''' </summary>
    Private Sub MenuItem11_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem11.Click
        Me.dgHistory.DataBindings.Clear()
        System.Windows.Forms.Application.Exit()

    End Sub
    ''' <summary>
    ''' Shows the on-screen input panel while txtURL has focus; txtURL_LostFocus hides it again.
    ''' </summary>
    Private Sub txtURL_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtURL.GotFocus

        InputPanel1.Enabled = True

    End Sub
    Private Sub txtURL_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtURL.LostFocus

        InputPanel1.Enabled = False

    End Sub
    ''' <summary>
    ''' Selects session 1. Every session handler follows the same steps: set htmlsession, hide the
    ''' history panel, hide all viewers, move the chosen viewer to the origin, enable scripting and
    ''' ClearType, then show and enable it.
    ''' </summary>
    Private Sub MenuItem13_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        htmlsession = 1
        Me.Panel3.Hide()
        HideAllHTMLViewers()
        HtmlViewer1.Location = New System.Drawing.Point(0, 0)
        HtmlViewer1.EnableScripting = True
        HtmlViewer1.EnableClearType = True
        HtmlViewer1.Show()
        HtmlViewer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Opens the address panel with the combo freshly filled from the history file. The wait cursor
    ''' covers the file read and is switched off at the end, because no navigation starts here.
    ''' </summary>
    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        pBrowse6_0.wait.showwaitcursor(True)
        Me.cboURL.Items.Clear()
        Me.dgHistory.DataBindings.Clear()
        LoadURLList(Me.cboURL)
        Me.InputPanel1.Enabled = True
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Hide()
        Me.Panel2.Show()
        pBrowse6_0.wait.showwaitcursor(False)
    End Sub

    ''' <summary>
    ''' Selects session 3, using the same steps as MenuItem13_Click.
    ''' </summary>
    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
        htmlsession = 3
        Me.Panel3.Hide()
        HideAllHTMLViewers()
        HtmlViewer3.Location = New System.Drawing.Point(0, 0)
        HtmlViewer3.EnableScripting = True
        HtmlViewer3.EnableClearType = True
        HtmlViewer3.Show()
        HtmlViewer3.Enabled = True
    End Sub

    ''' <summary>
    ''' Selects session 2, using the same steps as MenuItem13_Click.
    ''' </summary>
    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        htmlsession = 2
        Me.Panel3.Hide()
        HideAllHTMLViewers()
        HtmlViewer2.Location = New System.Drawing.Point(0, 0)
        HtmlViewer2.EnableScripting = True
        HtmlViewer2.EnableClearType = True
        HtmlViewer2.Show()
        HtmlViewer2.Enabled = True
    End Sub

    ''' <summary>
    ''' Selects session 4, using the same steps as MenuItem13_Click.
    ''' </summary>
    Private Sub MenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem16.Click
        htmlsession = 4
        Me.Panel3.Hide()
        HideAllHTMLViewers()
        HtmlViewer4.Location = New System.Drawing.Point(0, 0)
        HtmlViewer4.EnableScripting = True
        HtmlViewer4.EnableClearType = True
        HtmlViewer4.Show()
        HtmlViewer4.Enabled = True
    End Sub

    ''' <summary>
    ''' Selects session 5.
    ''' </summary>
    Private Sub MenuItem17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem17.Click
        htmlsession = 5
        Me.Panel3.Hide()
        HideAllHTMLViewers()
        HtmlViewer5.Location = New System.Drawing.Point(0, 0)
        HtmlViewer5.EnableScripting = True
        HtmlViewer5.EnableClearType = True
        HtmlViewer5.Show()
        HtmlViewer5.Enabled = True
    End Sub

    ''' <summary>
    ''' Selects session 6.
    ''' </summary>
    Private Sub MenuItem18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem18.Click
        htmlsession = 6
        Me.Panel3.Hide()
        HideAllHTMLViewers()
        HtmlViewer6.Location = New System.Drawing.Point(0, 0)
        HtmlViewer6.EnableScripting = True
        HtmlViewer6.EnableClearType = True
        HtmlViewer6.Show()
        HtmlViewer6.Enabled = True
    End Sub

    ''' <summary>
    ''' Selects session 7.
    ''' </summary>
    Private Sub MenuItem19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem19.Click
        htmlsession = 7
        Me.Panel3.Hide()
        HideAllHTMLViewers()
        HtmlViewer7.Location = New System.Drawing.Point(0, 0)
        HtmlViewer7.EnableScripting = True
        HtmlViewer7.EnableClearType = True
        HtmlViewer7.Show()
        HtmlViewer7.Enabled = True
    End Sub

    ''' <summary>
    ''' Selects session 8.
    ''' </summary>
    Private Sub MenuItem20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem20.Click
        htmlsession = 8
        Me.Panel3.Hide()
        HideAllHTMLViewers()
        HtmlViewer8.Location = New System.Drawing.Point(0, 0)
        HtmlViewer8.EnableScripting = True
        HtmlViewer8.EnableClearType = True
        HtmlViewer8.Show()
        HtmlViewer8.Enabled = True
    End Sub

    ''' <summary>
    ''' Selects session 9.
    ''' </summary>
    Private Sub MenuItem21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem21.Click
        htmlsession = 9
        Me.Panel3.Hide()
        HideAllHTMLViewers()
        HtmlViewer9.Location = New System.Drawing.Point(0, 0)
        HtmlViewer9.EnableScripting = True
        HtmlViewer9.EnableClearType = True
        HtmlViewer9.Show()
        HtmlViewer9.Enabled = True
    End Sub

    ''' <summary>
    ''' Selects session 10.
    ''' </summary>
    Private Sub MenuItem22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem22.Click
        htmlsession = 10
        Me.Panel3.Hide()
        HideAllHTMLViewers()
        HtmlViewer10.Location = New System.Drawing.Point(0, 0)
        HtmlViewer10.EnableScripting = True
        HtmlViewer10.EnableClearType = True
        HtmlViewer10.Show()
        HtmlViewer10.Enabled = True
    End Sub

    ''' <summary>
    ''' All ten viewers use this same pair of steps. Whichever viewer finishes loading hides the
    ''' Wait indicator and resets the cursor, whether or not it is the active one.
    ''' </summary>
    Private Sub HtmlViewer1_DocumentCompleted(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles HtmlViewer1.DocumentCompleted
        Me.Wait.Hide()
        pBrowse6_0.wait.showwaitcursor(False)

    End Sub

    Private Sub HtmlViewer2_DocumentCompleted(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles HtmlViewer2.DocumentCompleted
        Me.Wait.Hide()
        pBrowse6_0.wait.showwaitcursor(False)

    End Sub

    Private Sub HtmlViewer3_DocumentCompleted(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles HtmlViewer3.DocumentCompleted
        Me.Wait.Hide()
        pBrowse6_0.wait.showwaitcursor(False)

    End Sub

    Private Sub HtmlViewer4_DocumentCompleted(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles HtmlViewer4.DocumentCompleted
        Me.Wait.Hide()
        pBrowse6_0.wait.showwaitcursor(False)
    End Sub

    Private Sub HtmlViewer5_DocumentCompleted(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles HtmlViewer5.DocumentCompleted
        pBrowse6_0.wait.showwaitcursor(False)

        Me.Wait.Hide()
    End Sub

    Private Sub HtmlViewer6_DocumentCompleted(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles HtmlViewer6.DocumentCompleted
        pBrowse6_0.wait.showwaitcursor(False)
        Me.Wait.Hide()
    End Sub
    Private Sub HtmlViewer10_DocumentCompleted(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles HtmlViewer10.DocumentCompleted
        pBrowse6_0.wait.showwaitcursor(False)
        Me.Wait.Hide()
    End Sub
    Private Sub HtmlViewer7_DocumentCompleted(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles HtmlViewer7.DocumentCompleted
        pBrowse6_0.wait.showwaitcursor(False)
        Me.Wait.Hide()
    End Sub
    Private Sub HtmlViewer8_DocumentCompleted(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles HtmlViewer8.DocumentCompleted
        pBrowse6_0.wait.showwaitcursor(False)
        Me.Wait.Hide()
    End Sub
    Private Sub HtmlViewer9_DocumentCompleted(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles HtmlViewer9.DocumentCompleted
        pBrowse6_0.wait.showwaitcursor(False)
        Me.Wait.Hide()
    End Sub
    ''' <summary>
    ''' Starts loading the typed address in the active viewer and closes the address panel. Navigate
    ''' returns before the page arrives; the viewer's Navigated handler later records the history
    ''' entry, and DocumentCompleted clears the wait state.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        pBrowse6_0.wait.showwaitcursor(True)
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
        Me.Wait.Show()
        Me.Panel2.Hide()
    End Sub
    ''' <summary>
    ''' Loads the schema and then the existing history into a new DataSet. It adds one row with the
    ''' trimmed URL and the current time, then writes the whole DataSet back over the XML file. It
    ''' requires a table named history_url with at least two columns, URL first and time second;
    ''' otherwise the lookups below fail.
    ''' </summary>
    Public Sub InsertHistory(ByVal URL As String)

        pBrowse6_0.wait.showwaitcursor(True)
        'temp dataset
        historyDS = New DataSet
        ' Culture used by the DataSet for string comparison and sorting of its data.
        historyDS.Locale = System.Globalization.CultureInfo.CurrentCulture

        'temp schema file
        Dim fs As New FileStream(Me.xmlfilename, FileMode.OpenOrCreate)
        ' OpenOrCreate means a missing file is created empty rather than raising an error.
        ' ConfirmFiles has already required both files at startup.
        Dim sc As New FileStream(Me.xsdfilename, FileMode.OpenOrCreate)
        Dim rowvalue As Integer
        Dim colName As String

        'read schema and do xml merge
        Dim xmlsc As New System.Xml.XmlTextReader(sc)
        xmlsc.XmlResolver = Nothing
        ' The schema must be read before the data, so that ReadXml fills the tables and columns it
        ' defines. Both readers have XmlResolver set to Nothing, so no external resources are
        ' fetched.
        historyDS.ReadXmlSchema(xmlsc)
        xmlsc.Close()
        sc.Close()
        Dim xmlreader As New System.Xml.XmlTextReader(fs)
        xmlreader.XmlResolver = Nothing
        historyDS.ReadXml(xmlreader)
        xmlreader.Close()
        fs.Close()

        'assume 1 table for now
        Dim tbl As DataTable = historyDS.Tables("history_url")
        ' Binding the grid to the freshly loaded table shows the old rows plus the row added next,
        ' because the table raises change notifications.
        Me.dgHistory.DataSource = tbl

        ''set up table
        rowvalue = rowvalue + 1
        Dim myRow As DataRow = tbl.NewRow()
        ' Columns are looked up by position rather than by name, so the schema's column order
        ' decides where the URL and time go. DateTime.Now.ToString formats the time in the current
        ' culture.
        colName = tbl.Columns(0).ColumnName
        myRow(colName) = URL.Trim()
        colName = tbl.Columns(1).ColumnName
        myRow(colName) = DateTime.Now.ToString()
        tbl.Rows.Add(myRow)

        'Save new dataset
        historyDS.WriteXml(Me.xmlfilename)


        ' Marks the added row as unchanged once the file has been written; the DataSet itself is
        ' replaced on the next call.
        historyDS.AcceptChanges()

        Me.dgHistory.DataBindings.Clear()
        pBrowse6_0.wait.showwaitcursor(False)

    End Sub
    Public Sub DeleteHistory()
    End Sub
    ''' <summary>
    ''' Reads the history file without a schema, so the table and columns are inferred from the
    ''' element names. It binds history_url to the grid and builds a style with a URL column 150
    ''' pixels wide and a CREATE_DATE column 100 pixels wide. The MappingNames must match the
    ''' inferred names exactly, or those columns do not appear.
    ''' </summary>
    Private Sub RefreshHistory()

        'temp dataset
        Dim oDS As New DataSet("history")
        Dim historyTable As DataTable = oDS.Tables("history_url")
        oDS.Locale = System.Globalization.CultureInfo.CurrentCulture

        Dim oFS As New FileStream(Me.xmlfilename, FileMode.OpenOrCreate)

        Dim xtr As New System.Xml.XmlTextReader(oFS)
        xtr.XmlResolver = Nothing
        oDS.ReadXml(xtr)
        xtr.Close()
        oFS.Close()
        Me.dgHistory.DataSource = oDS.Tables("history_url")


        Dim gridTableStyle As New System.Windows.Forms.DataGridTableStyle
        ' DataTable.ToString returns the table name. The grid applies a style only when its
        ' MappingName equals the name of the bound table.
        gridTableStyle.MappingName = oDS.Tables("history_url").ToString()
        Dim stringColumn As New System.Windows.Forms.DataGridTextBoxColumn
        stringColumn.MappingName = "URL"
        stringColumn.HeaderText = "URL"
        stringColumn.Width = 150
        ' An empty NullText shows missing values as blank cells instead of the default null text.
        stringColumn.NullText = ""
        gridTableStyle.GridColumnStyles.Add(stringColumn)

        Dim dateColumn As New System.Windows.Forms.DataGridTextBoxColumn
        dateColumn.MappingName = "CREATE_DATE"
        dateColumn.HeaderText = "CREATE_DATE"
        dateColumn.Width = 100
        dateColumn.NullText = ""
        gridTableStyle.GridColumnStyles.Add(dateColumn)

        ' The style from an earlier call is dropped first; the grid refuses a second one for the
        ' same table.
        dgHistory.TableStyles.Clear()
        dgHistory.TableStyles.Add(gridTableStyle)

    End Sub

    ''' <summary>
    ''' Closes the address panel without navigating.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Panel2.Hide()
    End Sub

    ''' <summary>
    ''' Goes back in the active session's history. The wait state is cleared by that viewer's
    ''' DocumentCompleted.
    ''' </summary>
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        pBrowse6_0.wait.showwaitcursor(True)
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
        Wait.Show()
    End Sub

    ''' <summary>
    ''' Stops loading in the active session. This handler leaves the wait cursor and indicator as
    ''' they are.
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
    ''' Toggles page shrinking for the active viewer and copies the new state into MenuItem10's
    ''' check mark. The check mark is only set here, so it reflects the viewer this handler last
    ''' toggled.
    ''' </summary>
    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        Select Case htmlsession
            Case 1
                If HtmlViewer1.EnableShrink = True Then
                    HtmlViewer1.EnableShrink = False
                    Me.MenuItem10.Checked = False
                Else
                    HtmlViewer1.EnableShrink = True
                    MenuItem10.Checked = True
                End If


            Case 2
                If HtmlViewer2.EnableShrink = True Then
                    HtmlViewer2.EnableShrink = False
                    Me.MenuItem10.Checked = False
                Else
                    HtmlViewer2.EnableShrink = True
                    MenuItem10.Checked = True
                End If
            Case 3
                If HtmlViewer3.EnableShrink = True Then
                    HtmlViewer3.EnableShrink = False
                    Me.MenuItem10.Checked = False
                Else
                    HtmlViewer3.EnableShrink = True
                    MenuItem10.Checked = True
                End If
            Case 4
                If HtmlViewer4.EnableShrink = True Then
                    HtmlViewer4.EnableShrink = False
                    Me.MenuItem10.Checked = False
                Else
                    HtmlViewer4.EnableShrink = True
                    MenuItem10.Checked = True
                End If
            Case 5
                If HtmlViewer5.EnableShrink = True Then
                    HtmlViewer5.EnableShrink = False
                    Me.MenuItem10.Checked = False
                Else
                    HtmlViewer5.EnableShrink = True
                    MenuItem10.Checked = True
                End If
            Case 6
                If HtmlViewer6.EnableShrink = True Then
                    HtmlViewer6.EnableShrink = False
                    Me.MenuItem10.Checked = False
                Else
                    HtmlViewer6.EnableShrink = True
                    MenuItem10.Checked = True
                End If
            Case 7
                If HtmlViewer7.EnableShrink = True Then
                    HtmlViewer7.EnableShrink = False
                    Me.MenuItem10.Checked = False
                Else
                    HtmlViewer7.EnableShrink = True
                    MenuItem10.Checked = True
                End If
            Case 8
                If HtmlViewer8.EnableShrink = True Then
                    HtmlViewer8.EnableShrink = False
                    Me.MenuItem10.Checked = False
                Else
                    HtmlViewer8.EnableShrink = True
                    MenuItem10.Checked = True
                End If
            Case 9
                If HtmlViewer9.EnableShrink = True Then
                    HtmlViewer9.EnableShrink = False
                    Me.MenuItem10.Checked = False
                Else
                    HtmlViewer9.EnableShrink = True
                    MenuItem10.Checked = True
                End If
            Case 10
                If HtmlViewer10.EnableShrink = True Then
                    HtmlViewer10.EnableShrink = False
                    Me.MenuItem10.Checked = False
                Else
                    HtmlViewer10.EnableShrink = True
                    MenuItem10.Checked = True
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Each Navigated handler puts the page address on its session's menu entry, so the session
    ''' menu lists each session's current page. Mid(url, 1, 250) keeps at most the first 250
    ''' characters; a 300-character address is stored as 250, and shorter ones are stored whole.
    ''' </summary>
    Private Sub HtmlViewer1_Navigated(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserNavigatedEventArgs) Handles HtmlViewer1.Navigated
        MenuItem13.Text = e.Url
        InsertHistory(Mid(e.Url, 1, 250))
    End Sub
    Private Sub HtmlViewer2_Navigated(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserNavigatedEventArgs) Handles HtmlViewer2.Navigated
        MenuItem14.Text = e.Url
        InsertHistory(Mid(e.Url, 1, 250))

    End Sub
    Private Sub HtmlViewer3_Navigated(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserNavigatedEventArgs) Handles HtmlViewer3.Navigated
        MenuItem15.Text = e.Url
        InsertHistory(Mid(e.Url, 1, 250))

    End Sub
    Private Sub HtmlViewer4_Navigated(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserNavigatedEventArgs) Handles HtmlViewer4.Navigated
        MenuItem16.Text = e.Url
        InsertHistory(Mid(e.Url, 1, 250))

    End Sub
    Private Sub HtmlViewer5_Navigated(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserNavigatedEventArgs) Handles HtmlViewer5.Navigated
        MenuItem17.Text = e.Url
        InsertHistory(Mid(e.Url, 1, 250))

    End Sub
    Private Sub HtmlViewer6_Navigated(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserNavigatedEventArgs) Handles HtmlViewer6.Navigated
        MenuItem18.Text = e.Url
        InsertHistory(Mid(e.Url, 1, 250))

    End Sub
    Private Sub HtmlViewer7_Navigated(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserNavigatedEventArgs) Handles HtmlViewer7.Navigated
        MenuItem19.Text = e.Url
        InsertHistory(Mid(e.Url, 1, 250))

    End Sub
    Private Sub HtmlViewer8_Navigated(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserNavigatedEventArgs) Handles HtmlViewer8.Navigated
        MenuItem20.Text = e.Url
        InsertHistory(Mid(e.Url, 1, 250))

    End Sub
    Private Sub HtmlViewer9_Navigated(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserNavigatedEventArgs) Handles HtmlViewer9.Navigated
        MenuItem21.Text = e.Url
        InsertHistory(Mid(e.Url, 1, 250))

    End Sub
    Private Sub HtmlViewer10_Navigated(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserNavigatedEventArgs) Handles HtmlViewer10.Navigated
        MenuItem22.Text = e.Url
        InsertHistory(Mid(e.Url, 1, 250))

    End Sub

    Private Shared Function MailArgument(ByVal url As String) As String
        Dim sb As New System.Text.StringBuilder(url.Length)
        For Each c As Char In url
            Select Case c
                Case " "c
                    sb.Append("%20")
                Case """"c
                    sb.Append("%22")
                Case ControlChars.Tab
                    sb.Append("%09")
                Case ControlChars.Cr
                    sb.Append("%0D")
                Case ControlChars.Lf
                    sb.Append("%0A")
                Case Else
                    sb.Append(c)
            End Select
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' An address with "@" anywhere in it is treated as mail. The external program at the fixed
    ''' path is started with the encoded address, and the address is also recorded in history. This
    ''' handler starts the program before recording; the other nine record first.
    ''' </summary>
    Private Sub HtmlViewer1_Navigating(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserNavigatingEventArgs) Handles HtmlViewer1.Navigating
        If InStr(e.Url, "@") > 0 Then

            OpenNETCF.Diagnostics.Process.Start("\Windows\TMAIL.EXE", MailArgument(e.Url))
            InsertHistory(Mid(e.Url, 1, 250))
        End If
    End Sub
    Private Sub HtmlViewer2_Navigating(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserNavigatingEventArgs) Handles HtmlViewer2.Navigating
        If InStr(e.Url, "@") > 0 Then
            InsertHistory(Mid(e.Url, 1, 250))

            OpenNETCF.Diagnostics.Process.Start("\Windows\TMAIL.EXE", MailArgument(e.Url))
        End If
    End Sub
    Private Sub HtmlViewer3_Navigating(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserNavigatingEventArgs) Handles HtmlViewer3.Navigating
        If InStr(e.Url, "@") > 0 Then
            InsertHistory(Mid(e.Url, 1, 250))

            OpenNETCF.Diagnostics.Process.Start("\Windows\TMAIL.EXE", MailArgument(e.Url))
        End If
    End Sub
    Private Sub HtmlViewer4_Navigating(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserNavigatingEventArgs) Handles HtmlViewer4.Navigating
        If InStr(e.Url, "@") > 0 Then
            InsertHistory(Mid(e.Url, 1, 250))

            OpenNETCF.Diagnostics.Process.Start("\Windows\TMAIL.EXE", MailArgument(e.Url))
        End If
    End Sub
    Private Sub HtmlViewer5_Navigating(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserNavigatingEventArgs) Handles HtmlViewer5.Navigating
        If InStr(e.Url, "@") > 0 Then
            InsertHistory(Mid(e.Url, 1, 250))

            OpenNETCF.Diagnostics.Process.Start("\Windows\TMAIL.EXE", MailArgument(e.Url))
        End If
    End Sub
    Private Sub HtmlViewer6_Navigating(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserNavigatingEventArgs) Handles HtmlViewer6.Navigating
        If InStr(e.Url, "@") > 0 Then
            InsertHistory(Mid(e.Url, 1, 250))

            OpenNETCF.Diagnostics.Process.Start("\Windows\TMAIL.EXE", MailArgument(e.Url))
        End If
    End Sub
    Private Sub HtmlViewer7_Navigating(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserNavigatingEventArgs) Handles HtmlViewer7.Navigating
        If InStr(e.Url, "@") > 0 Then
            InsertHistory(Mid(e.Url, 1, 250))

            OpenNETCF.Diagnostics.Process.Start("\Windows\TMAIL.EXE", MailArgument(e.Url))
        End If
    End Sub
    Private Sub HtmlViewer8_Navigating(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserNavigatingEventArgs) Handles HtmlViewer8.Navigating
        If InStr(e.Url, "@") > 0 Then
            InsertHistory(Mid(e.Url, 1, 250))

            OpenNETCF.Diagnostics.Process.Start("\Windows\TMAIL.EXE", MailArgument(e.Url))
        End If
    End Sub
    Private Sub HtmlViewer9_Navigating(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserNavigatingEventArgs) Handles HtmlViewer9.Navigating
        If InStr(e.Url, "@") > 0 Then
            InsertHistory(Mid(e.Url, 1, 250))

            OpenNETCF.Diagnostics.Process.Start("\Windows\TMAIL.EXE", MailArgument(e.Url))
        End If
    End Sub
    Private Sub HtmlViewer10_Navigating(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.WebBrowserNavigatingEventArgs) Handles HtmlViewer10.Navigating
        If InStr(e.Url, "@") > 0 Then
            InsertHistory(Mid(e.Url, 1, 250))
            OpenNETCF.Diagnostics.Process.Start("\Windows\TMAIL.EXE", MailArgument(e.Url))
        End If
    End Sub

    ''' <summary>
    ''' Panel3 is moved over the viewer and stays there until a session entry is chosen, which
    ''' hides it.
    ''' </summary>
    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Panel3.Show()
        ' Reloads the file every time the panel opens, so the grid includes entries added since
        ' the last time it was opened.
        RefreshHistory()

    End Sub

    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Choosing an address in the combo navigates the active session at once. No separate button
    ''' press is needed, unlike Button3 with the typed address.
    ''' </summary>
    Private Sub cboURL_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboURL.SelectedValueChanged
        ' A cleared or blank selection gives an empty string after Trim, and no navigation starts,
        ' so the wait cursor is turned on only inside the check.
        If Trim(CStr(cboURL.SelectedItem)) > "" Then
            pBrowse6_0.wait.showwaitcursor(True)
            Select Case htmlsession
                Case 1
                    HtmlViewer1.Navigate(CStr(cboURL.SelectedItem))
                Case 2
                    HtmlViewer2.Navigate(CStr(cboURL.SelectedItem))
                Case 3
                    HtmlViewer3.Navigate(CStr(cboURL.SelectedItem))
                Case 4
                    HtmlViewer4.Navigate(CStr(cboURL.SelectedItem))
                Case 5
                    HtmlViewer5.Navigate(CStr(cboURL.SelectedItem))
                Case 6
                    HtmlViewer6.Navigate(CStr(cboURL.SelectedItem))
                Case 7
                    HtmlViewer7.Navigate(CStr(cboURL.SelectedItem))
                Case 8
                    HtmlViewer8.Navigate(CStr(cboURL.SelectedItem))
                Case 9
                    HtmlViewer9.Navigate(CStr(cboURL.SelectedItem))
                Case 10
                    HtmlViewer10.Navigate(CStr(cboURL.SelectedItem))
            End Select
            ' After navigation starts, the Wait indicator is shown and the address panel is
            ' closed, the same as after Button3.
            Me.Wait.Show()
            Me.Panel2.Hide()
        End If
    End Sub
End Class
