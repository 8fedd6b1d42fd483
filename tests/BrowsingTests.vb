Imports System.IO
Imports System.Net
Imports OpenNETCF.Windows.Forms

''' <summary>
''' Reads the history file that Driver.Start resets to an empty history element before each form is
''' built, so its contents reflect only the loads made in the current test.
''' </summary>
Public Class BrowsingTests
    Inherits FormTest

    Private Function History() As String
        Return File.ReadAllText(Path.Combine(Driver.Folder, "history.xml"))
    End Function

    <Fact>
    Public Sub OpenGoLoadsTheAddressInTheCurrentSessionAndHidesThePanel()
        ' PageServer.Add returns the server root joined to the path. MenuItem5 opens the address
        ' panel and Button1 closes it without loading. A later Go reopens the panel through Type,
        ' and the panel must be hidden again once the load completes.
        Dim page As String = server.Add("/a.htm", "<html>page A</html>")
        form.MenuItem5.PerformClick()
        Assert.True(form.Panel2.Visible)
        form.Button1.PerformClick()
        Assert.False(form.Panel2.Visible)
        Go(form.HtmlViewer1, page)
        Assert.False(form.Panel2.Visible)
        Assert.Contains("page A", Shown(form.HtmlViewer1))
    End Sub

    <Fact>
    Public Sub OpenListHasABlankEntryThenHistoryWithoutRepeatsThatFollowThemselves()
        Dim a As String = server.Add("/a.htm", "page A"), b As String = server.Add("/b.htm", "page B")
        ' Of the loads a, a, b, a, the second a repeats the one just before it and is dropped. The
        ' last a follows b, so it stays, giving the expected blank entry followed by a, b, a.
        For Each address As String In {a, a, b, a}
            Go(form.HtmlViewer1, address)
        Next
        form.MenuItem5.PerformClick()
        Assert.Equal({"", a, b, a}, form.cboURL.Items.Cast(Of String)())
        ' Picking the blank entry at index 0 loads nothing and leaves the panel open. Index 2
        ' holds b, and picking it both loads b and hides the panel.
        form.cboURL.SelectedIndex = 0
        Assert.True(form.Panel2.Visible)
        Loaded(form.HtmlViewer1, Sub() form.cboURL.SelectedIndex = 2)
        Assert.False(form.Panel2.Visible)
        Assert.Contains("page B", Shown(form.HtmlViewer1))
    End Sub

    <Fact>
    Public Sub PageLoadUpdatesSessionMenuHistoryCurrentUrlAndFavoritesItem()
        Dim page As String = server.Add("/b.htm", "<html>page B</html>")
        ' One load must name session one's menu item after the address, add URL and CREATE_DATE
        ' elements to history.xml, set currentURL and enable the favorites item MenuItem26.
        Go(form.HtmlViewer1, page)
        Assert.Equal(page, form.MenuItem13.Text)
        Assert.Contains("<URL>" & page & "</URL>", History())
        Assert.Contains("<CREATE_DATE>", History())
        Assert.Equal(page, form.currentURL)
        Assert.True(form.MenuItem26.Enabled)
    End Sub

    <Fact>
    Public Sub HistoryKeepsTheFirst250CharactersOfALongAddress()
        ' A query of 300 'q' characters makes the address longer than 250 characters. The history
        ' entry must be cut to exactly 250 characters, so the 251-character prefix must be absent,
        ' while currentURL keeps the whole address.
        Dim page As String = server.Add("/long?" & New String("q"c, 300), "long page")
        Go(form.HtmlViewer1, page)
        Assert.Equal(page, form.currentURL)
        Assert.Contains("<URL>" & page.Substring(0, 250) & "</URL>", History())
        Assert.DoesNotContain(page.Substring(0, 251), History())
    End Sub

    <Fact>
    Public Sub BackStopAndRefreshActOnTheCurrentViewer()
        Dim a As String = server.Add("/a.htm", "page A"), b As String = server.Add("/b.htm", "page B")
        Go(form.HtmlViewer1, a)
        Go(form.HtmlViewer1, b)
        ' MenuItem4 goes back from b to a. The page a is then re-registered with new content, so
        ' MenuItem8's refresh must fetch it again rather than show the old text.
        Loaded(form.HtmlViewer1, Sub() form.MenuItem4.PerformClick())
        Assert.Contains("page A", Shown(form.HtmlViewer1))
        server.Add("/a.htm", "page A again")
        Loaded(form.HtmlViewer1, Sub() form.MenuItem8.PerformClick())
        Assert.Contains("page A again", Shown(form.HtmlViewer1))
        ' The slow page holds its reply for 1500 ms. MenuItem6 stops the load right after typing,
        ' and pumping for 2.5 s, past the delay, shows that DocumentCompleted never fired and the
        ' old page remained.
        Dim slow As String = server.Add("/slow.htm", "slow page", delayMs:=1500)
        Dim completed As Boolean = False
        AddHandler form.HtmlViewer1.DocumentCompleted, Sub(s, e) completed = True
        Type(slow)
        form.MenuItem6.PerformClick()
        Pump(2.5)
        Assert.False(completed)
        Assert.Contains("page A again", Shown(form.HtmlViewer1))
    End Sub

    <Fact>
    Public Sub SessionsShowTheirOwnViewerAndTakeTheNextGo()
        Dim a As String = server.Add("/a.htm", "page A"), b As String = server.Add("/b.htm", "page B")
        ' MenuItem14 switches to session two, which shows HtmlViewer2 in place of HtmlViewer1. The
        ' next Go loads into that viewer and names the session's menu item after the address.
        form.MenuItem14.PerformClick()
        Assert.True(form.HtmlViewer2.Visible)
        Assert.False(form.HtmlViewer1.Visible)
        Go(form.HtmlViewer2, b)
        Assert.Contains("page B", Shown(form.HtmlViewer2))
        Assert.Equal(b, form.MenuItem14.Text)
        form.MenuItem13.PerformClick()
        Assert.True(form.HtmlViewer1.Visible)
        Assert.False(form.HtmlViewer2.Visible)
        ' Back in session one, its viewer still holds the welcome page containing "6.1.2", and a
        ' load there leaves session two's page untouched.
        Assert.Contains("6.1.2", Shown(form.HtmlViewer1))
        Go(form.HtmlViewer1, a)
        Assert.Contains("page A", Shown(form.HtmlViewer1))
        Assert.Contains("page B", Shown(form.HtmlViewer2))
    End Sub

    <Fact>
    Public Sub BackShrinkAndRefreshInSessionTwoLeaveSessionOneAlone()
        Dim a As String = server.Add("/a.htm", "page A"), b As String = server.Add("/b.htm", "page B")
        ' Session one holds b, while session two loads a and then b. This lets Back, Shrink and
        ' Refresh in session two be checked against session one's unchanged b.
        Go(form.HtmlViewer1, b)
        form.MenuItem14.PerformClick()
        Go(form.HtmlViewer2, a)
        Go(form.HtmlViewer2, b)
        Loaded(form.HtmlViewer2, Sub() form.MenuItem4.PerformClick())
        Assert.Contains("page A", Shown(form.HtmlViewer2))
        Assert.Contains("page B", Shown(form.HtmlViewer1))
        form.MenuItem10.PerformClick()
        Assert.True(form.HtmlViewer2.EnableShrink)
        Assert.False(form.HtmlViewer1.EnableShrink)
        ' The page b is re-registered as "page B again". Session two's current page is a after
        ' Back, so its refresh must not bring the new b text into either viewer.
        server.Add("/b.htm", "page B again")
        Loaded(form.HtmlViewer2, Sub() form.MenuItem8.PerformClick())
        Assert.Contains("page A", Shown(form.HtmlViewer2))
        Assert.Contains("page B", Shown(form.HtmlViewer1))
        Assert.DoesNotContain("again", Shown(form.HtmlViewer1))
    End Sub

    <Fact>
    Public Sub ShrinkSwitchesWrappingAndTheCheckMark()
        ' Shrink toggles EnableShrink, the menu check mark and the inner TextBox's WordWrap
        ' together, so a second click turns all three off again.
        Dim text As TextBox = CType(form.HtmlViewer1.Controls(0), TextBox)
        form.MenuItem10.PerformClick()
        Assert.True(form.HtmlViewer1.EnableShrink AndAlso form.MenuItem10.Checked AndAlso text.WordWrap)
        form.MenuItem10.PerformClick()
        Assert.False(form.HtmlViewer1.EnableShrink OrElse form.MenuItem10.Checked OrElse text.WordWrap)
    End Sub

    <Fact>
    Public Sub HistoryShowsTheGridBoundToTheHistoryRows()
        Dim a As String = server.Add("/a.htm", "page A"), b As String = server.Add("/b.htm", "page B")
        Go(form.HtmlViewer1, a)
        Go(form.HtmlViewer1, b)
        ' MenuItem9 shows Panel3, with dgHistory bound to a DataTable whose URL column lists the
        ' two loads in the order they were made.
        form.MenuItem9.PerformClick()
        Assert.True(form.Panel3.Visible)
        Dim rows As DataTable = CType(form.dgHistory.DataSource, DataTable)
        Assert.Equal({a, b}, rows.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("URL"))))
    End Sub

    <Fact>
    Public Sub AddedFavoriteShowsInTheTreeAndLoadsWhenPicked()
        Dim a As String = server.Add("/a.htm", "page A"), b As String = server.Add("/b.htm", "page B")
        Go(form.HtmlViewer1, a)
        ' MenuItem26 saves the current page, a, to favorites.xml. Loading b afterwards shows that
        ' the tree lists the saved address, not the current one, as the only child of the
        ' Favorites root.
        form.MenuItem26.PerformClick()
        Assert.Contains("<URL>" & a & "</URL>", File.ReadAllText(Path.Combine(Driver.Folder, "favorites.xml")))
        Go(form.HtmlViewer1, b)
        form.MenuItem24.PerformClick()
        Assert.True(form.TreeView1.Visible)
        Assert.Equal("Favorites", form.TreeView1.Nodes(0).Text)
        Dim saved As TreeNode = Assert.Single(form.TreeView1.Nodes(0).Nodes.Cast(Of TreeNode)())
        Assert.Equal(a, saved.Text)
        ' Selecting the saved node must hide the tree, show session one's viewer and load a.
        Loaded(form.HtmlViewer1, Sub() form.TreeView1.SelectedNode = saved)
        Assert.False(form.TreeView1.Visible)
        Assert.True(form.HtmlViewer1.Visible)
        Assert.Contains("page A", Shown(form.HtmlViewer1))
    End Sub

    <Fact>
    Public Sub CheckForUpdateLoadsTheVersionPageInSessionOne()
        server.Add("/version.htm", "version 6.1.3")
        ' The default proxy is pointed at the page server, so the update check's request arrives
        ' there and Answer reduces its absolute target to the path. Finally restores the proxy
        ' even if the wait times out.
        Dim proxy As IWebProxy = WebRequest.DefaultWebProxy
        WebRequest.DefaultWebProxy = New WebProxy(server.Root)
        Try
            ' The check is started from session two. Afterwards the private htmlsession field must
            ' be 1 and only HtmlViewer1 visible.
            form.MenuItem14.PerformClick()
            Loaded(form.HtmlViewer1, Sub() form.MenuItem23.PerformClick())
        Finally
            WebRequest.DefaultWebProxy = proxy
        End Try
        Assert.Equal(1, Field(form, "htmlsession"))
        Assert.True(form.HtmlViewer1.Visible AndAlso Not form.HtmlViewer2.Visible)
        Assert.Contains("version 6.1.3", Shown(form.HtmlViewer1))
    End Sub

    <Fact>
    Public Sub AboutShowsTheVersion()
        ' Dialogs answers the About box with OK and records its text, which must be the only box
        ' shown.
        Using boxes As New Dialogs(DialogResult.OK)
            form.MenuItem25.PerformClick()
            Assert.Contains("6.1.2", Assert.Single(boxes.Texts))
        End Using
    End Sub

    <Fact>
    Public Sub ExitClosesTheProgram()
        ' Exit must dispose the form; FormTest.Dispose skips a second dispose when IsDisposed is
        ' already true.
        form.MenuItem11.PerformClick()
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub GoWithTheBareSchemeShowsTheErrorAndRecordsNothing()
        ' A bare scheme must replace the welcome page with some non-empty error text, add no URL
        ' element to history and leave the favorites item disabled.
        Go(form.HtmlViewer1, "http://")
        Assert.DoesNotContain("6.1.2", Shown(form.HtmlViewer1))
        Assert.NotEqual("", Shown(form.HtmlViewer1))
        Assert.DoesNotContain("URL", History())
        Assert.False(form.MenuItem26.Enabled)
    End Sub
End Class
