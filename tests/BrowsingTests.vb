Imports System.IO

Public Class BrowsingTests
    Implements IDisposable

    Private ReadOnly server As New PageServer()
    Private ReadOnly form As pBrowse6_0.Form1 = Driver.Start()

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not form.IsDisposed Then form.Dispose()
        server.Dispose()
    End Sub

    Private Function History() As String
        Return File.ReadAllText(Path.Combine(Driver.Folder, "history.xml"))
    End Function

    ' Types an address into Open > Go and waits for the current viewer to finish.
    Private Sub Go(ByVal viewer As OpenNETCF.Windows.Forms.WebBrowser, ByVal address As String)
        Dim done As Boolean = False
        Dim handler As OpenNETCF.Windows.Forms.WebBrowser.DocumentCompletedEventHandler = Sub(s, e) done = True
        AddHandler viewer.DocumentCompleted, handler
        form.MenuItem5.PerformClick()
        form.webaddresstext.Text = address
        form.Button3.PerformClick()
        PumpUntil(Function() done)
        RemoveHandler viewer.DocumentCompleted, handler
    End Sub

    <Fact>
    Public Sub OpenGoLoadsTheAddressInTheCurrentSessionAndHidesThePanel()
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
    Public Sub PageLoadUpdatesSessionMenuHistoryCurrentUrlAndFavoritesItem()
        Dim page As String = server.Add("/b.htm", "<html>page B</html>")
        Go(form.HtmlViewer1, page)
        Assert.Equal(page, form.MenuItem13.Text)
        Assert.Contains("<URL>" & page & "</URL>", History())
        Assert.Contains("<CREATE_DATE>", History())
        Assert.Equal(page, form.currentURL)
        Assert.True(form.MenuItem26.Enabled)
    End Sub

    <Fact>
    Public Sub GoWithTheBareSchemeShowsTheErrorAndRecordsNothing()
        Go(form.HtmlViewer1, "http://")
        Assert.DoesNotContain("6.1.2", Shown(form.HtmlViewer1))
        Assert.NotEqual("", Shown(form.HtmlViewer1))
        Assert.DoesNotContain("URL", History())
        Assert.False(form.MenuItem26.Enabled)
    End Sub
End Class
